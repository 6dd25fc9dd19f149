''' <summary>
''' Shows a pattern bitmap in a scrollable picture box, lets the user pan it by dragging with the
''' left mouse button, and saves it in a format picked in a save dialog. The constructor makes a
''' private copy of the passed bitmap. Load displays that copy, and the save handler writes it to
''' disk. The copy is disposed when the form closes, so nothing may use it afterwards. The main form
''' supplies the last folder used for saving and receives it back after a successful save.
''' </summary>
Public Class PatternView

    ' パターン画像（再描画機能用）
    Private _PatternImage As Bitmap

    ' メインフォームハンドル
    Private _MyMainForm As MainForm

    ' 画像名
    Private _ImageName As String

    ' マウス座標　X
    Private PicPositionX As Integer

    ' マウス座標　Y
    Private PicPositionY As Integer

    ' デフォルトコンストラクタ
    Public Sub New(ByVal PatternImage As Bitmap, ByVal ImageName As String, ByVal MyMainForm As MainForm)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _MyMainForm = MyMainForm
        _ImageName = ImageName

        ' The copy has the source's size and is filled with white before the source is drawn, so
        ' transparent pixels of the source come out white. The caller's bitmap also stays separate
        ' from this form.
        _PatternImage = New Bitmap(PatternImage.Width, PatternImage.Height)

        Dim gr As Graphics = Graphics.FromImage(_PatternImage)
        Dim rectDestFill As New Rectangle(0, 0, PatternImage.Width, PatternImage.Height)
        Dim rectDestImage As New Rectangle(0, 0, PatternImage.Width, PatternImage.Height)
        Dim rectSrcImage As New Rectangle(0, 0, PatternImage.Width, PatternImage.Height)

        gr.FillRectangle(Brushes.White, rectDestFill)
        gr.DrawImage(PatternImage, rectSrcImage, rectDestImage, GraphicsUnit.Pixel)
        gr.Dispose()

    End Sub


    ' 画面オープン時処理
    Private Sub PatternView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The picture box is sized to the image so the enclosing scroll panel can scroll over the
        ' whole image.
        picPatternImage.Width = _PatternImage.Width
        picPatternImage.Height = _PatternImage.Height

        picPatternImage.Image = _PatternImage

        picPatternImage.Cursor = New Cursor(My.Resources.hand32x32.Handle)

        ' For a 64 by 32 image named a.png, the title reads "パターン画像 - a.png (64 × 32)".
        Me.Text = String.Format("パターン画像 - {0} ({1} × {2})", _ImageName, _PatternImage.Width.ToString(), _PatternImage.Height.ToString())

    End Sub


    ' [ファイル] - [画像を保存] 機能呼び出し
    Private Sub MenuFile_ImageSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFile_ImageSave.Click

        Dim sfdMain As New SaveFileDialog()

        ' The original name's extension only preselects the filter. An empty or unknown extension
        ' falls to Case Else and preselects PNG.
        Dim strExt As String = IO.Path.GetExtension(_ImageName)

        sfdMain.FileName = _ImageName

        sfdMain.InitialDirectory = _MyMainForm.SaveImageFolder
        sfdMain.Filter = _
            "PNG(*.png)|*.png|" & _
            "ビットマップ(*.bmp)|*.bmp|" & _
            "JPEG(*.jpg)|*.jpg|" & _
            "GIF(*.gif)|*.gif|" & _
            "TIFF(*.tif)|*.tif"

        Select Case strExt.ToUpper()

            Case ".PNG"
                sfdMain.FilterIndex = 1

            Case ".BMP"
                sfdMain.FilterIndex = 2

            Case ".JPG"
                sfdMain.FilterIndex = 3

            Case ".JPEG"
                sfdMain.FilterIndex = 3

            Case ".GIF"
                sfdMain.FilterIndex = 4

            Case ".TIF"
                sfdMain.FilterIndex = 5

            Case ".TIFF"
                sfdMain.FilterIndex = 5

            Case Else
                sfdMain.FilterIndex = 1

        End Select

        sfdMain.Title = "名前をつけて画像を保存"
        sfdMain.RestoreDirectory = True
        sfdMain.OverwritePrompt = True
        sfdMain.CheckPathExists = True

        If sfdMain.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            Try

                ' The format follows the filter the user left selected, not the extension typed,
                ' so a name ending in .jpg saved under the PNG filter is written as PNG.
                Select Case sfdMain.FilterIndex

                    Case 1
                        _PatternImage.Save(sfdMain.FileName, System.Drawing.Imaging.ImageFormat.Png)
                    Case 2
                        _PatternImage.Save(sfdMain.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                    Case 3
                        _PatternImage.Save(sfdMain.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                    Case 4
                        _PatternImage.Save(sfdMain.FileName, System.Drawing.Imaging.ImageFormat.Gif)
                    Case 5
                        _PatternImage.Save(sfdMain.FileName, System.Drawing.Imaging.ImageFormat.Tiff)
                    Case Else
                        _PatternImage.Save(sfdMain.FileName, System.Drawing.Imaging.ImageFormat.Bmp)

                End Select

                ' 画像保存先フォルダを記憶
                _MyMainForm.SaveImageFolder = IO.Path.GetDirectoryName(sfdMain.FileName)

            Catch ex As Exception
                ' When saving fails, the folder is not remembered, because that assignment comes
                ' after Save inside the Try.
                MessageBox.Show("画像ファイルの保存が失敗しました" & vbCr & vbCr & ex.Message, "保存エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

    End Sub


    ' [ファイル] - [閉じる] 機能呼び出し
    Private Sub MenuFile_FormClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFile_FormClose.Click

        Me.Close()

    End Sub


    ' マウスボタン押下・移動
    Private Sub picPatternImage_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPatternImage.MouseMove

        ' ドラッグ処理
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The AutoScrollPosition getter returns negated offsets while the setter takes
            ' positive ones, hence the minus signs. Example: scrolled to (100, 50), anchor X 200
            ' and pointer now at X 190 give a new X of 100 + 10 = 110, so the view follows the
            ' drag.
            pnlImgScrollArea.AutoScrollPosition = _
                New Point(-pnlImgScrollArea.AutoScrollPosition.X + (PicPositionX - e.X), -pnlImgScrollArea.AutoScrollPosition.Y + (PicPositionY - e.Y))
        Else

            ' マウス座標を記憶
            PicPositionX = e.X
            ' The anchor is updated only while the left button is up, so during a drag it holds
            ' the last point seen before the button went down.
            PicPositionY = e.Y

        End If

    End Sub


    ' 終了処理
    Private Sub PatternView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' 保持しているBitmap破棄
        _PatternImage.Dispose()

    End Sub

End Class
