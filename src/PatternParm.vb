' Manages one pattern entry of a property editor. The user picks an image file, which is drawn
' into a black-and-white grayscale thumbnail and announced through the ChangePatternImage event
' with its index, full-size bitmap and path. The full-size image is not kept here: the save and
' view menus read it back from the property form's PtrnParmList at MyPatternNo. Adding and
' deleting entries is handed to the property form. Adding, deleting, loading an image and changing
' the numeric or check box values clear the main form's DataSaved flag. The folders chosen for
' loading and saving are remembered on the main form between dialogs.
Imports System.IO
Imports System.Drawing.Imaging

Public Class PatternParm

    '親フォーム
    Private MyMainForm As MainForm
    Private BackColorSave As System.Drawing.Color       '閉じるボタン用の保存しておくバックカラー
    Private MyPropertyForm As PropertyForm              'Property用の親フォーム
    ''' <summary>
    ''' Index of this entry, used both as the key into MyPropertyForm.PtrnParmList and as the
    ''' PatternNo argument of ChangePatternImage; Friend, so other code in the same assembly can
    ''' read or change it.
    ''' </summary>
    Friend MyPatternNo As Integer                       '自分がPropertyフォームの何番目のパターン設定であるかを覚えておくための変数
    ''' <summary>
    ''' Holds only the file name, without its folder, and stays empty until SetPattern runs; it then
    ''' seeds the save dialog's file name and filter and is passed to PatternView.
    ''' </summary>
    Private _ImageFileName As String = ""               'イメージファイル名

    '#################################################################################
    'イベント定義
    '#################################################################################
    Public Event ChangePatternImage(sender As Object, PatternNo As Integer, PatternImage As Bitmap, ImageFileName As String)

    '#################################################################################
    'コンストラクタ
    '#################################################################################
    Public Sub New(MainForm As MainForm, PropertyForm As PropertyForm, PatternNo As Integer)

        '------------------------------------------------------------
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '------------------------------------------------------------
        '親フォームを保持
        MyMainForm = MainForm
        ' Captured after InitializeComponent so that the MouseLeave handler can put back the
        ' designer's close button colour after the red hover highlight.
        BackColorSave = btnClose.BackColor

        'デフォルトのパターン設定を行う
        MyPropertyForm = PropertyForm                   'Propertyフォームのインスタンスを登録
        MyPatternNo = PatternNo

    End Sub

    '#################################################################################
    '読み込み時にツールチップを設定
    '#################################################################################
    Private Sub PatternParm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '------------------------------------------------------------
        'ツールチップのパラメータを設定
        Dim toolTip1 As ToolTip = New ToolTip
        ' Delays are in milliseconds: 200 before the first tip appears, 500 before a tip shows
        ' when moving to another control, and 10000 before it hides; ShowAlways keeps tips shown
        ' even when the form is inactive.
        toolTip1.InitialDelay = 200
        toolTip1.ReshowDelay = 500
        toolTip1.AutoPopDelay = 10000
        toolTip1.ShowAlways = True
    End Sub

    '#################################################################################
    'マウスがホバーした時に強調する
    '#################################################################################
    Private Sub btnClose_MouseHover(sender As Object, e As EventArgs) Handles btnClose.MouseHover
        btnClose.BackColor = Color.Red
        btnClose.ForeColor = Color.White
    End Sub

    '#################################################################################
    'マウスがホバー状態を抜けた時に強調を解除する
    '#################################################################################
    Private Sub btnClose_MouseLeave(sender As Object, e As EventArgs) Handles btnClose.MouseLeave
        ' Restores the colour saved in the constructor rather than a fixed colour, so a designer
        ' change to the button still comes back after hovering.
        btnClose.BackColor = BackColorSave
        btnClose.ForeColor = Color.Black
    End Sub

    '#################################################################################
    '「パターン画像を追加」ボタンが押された時の処理
    '#################################################################################
    Private Sub btnAddNextImage_Click(sender As Object, e As EventArgs) Handles btnAddNextImage.Click
        ' The property form creates the new entry; this control only marks the document unsaved
        ' afterwards.
        MyPropertyForm.AddPatternParm()                         '編集フォーム上にパターンを追加
        MyMainForm.DataSaved = False
    End Sub

    '#################################################################################
    'パターン設定を破棄する（×ボタン押下時の処理）
    '#################################################################################
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        If MessageBox.Show("パターン画像を破棄します。 よろしいですか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            ' The clicked close button itself is what is passed to the property form, not
            ' MyPatternNo; the document is marked unsaved only when the user answers Yes.
            MyPropertyForm.DeletePatternParm(DirectCast(sender, Button))     'パネル上のパターンを１つ削除
            MyMainForm.DataSaved = False
        End If
    End Sub

    '#################################################################################
    'パターン画像を選択するダイアログを開いて、返された画像ファイルをセットする
    '#################################################################################
    Private Sub btnSetImage_Click(sender As Object, e As EventArgs) Handles btnSetImage.Click

        'ファイルを開くダイアログ関係の設定
        Dim openFileDialog As New OpenFileDialog()
        Dim fltr As String

        'ファイルフィルタの設定
        fltr = "ビットマップファイル(*.bmp;*.dib)|*.bmp;*.dib"
        fltr &= "|JPEG(*.jpg;*.jpeg)|*.jpg;*.jpeg"
        fltr &= "|GIF(*.gif)|*.gif"
        fltr &= "|TIFF(*.tif;*.tiff)|*.tif;*.tiff"
        fltr &= "|PNG(*.png)|*.png"
        fltr &= "|メタファイル(*.wmf;*.emf)|*.wmf;*.emf"
        fltr &= "|アイコンファイル(*.ico)|*.ico"
        fltr &= "|すべての画像ファイル(*.すべての形式)|*.bmp;*.dib;*.jpg;*.jpeg;*.gif;*.tif;*.tiff;*.png;*.wmf;*.emf;*.ico"
        fltr &= "|すべてのファイル|*.*"
        ' The folder of the last chosen image is stored here, so the next dialog starts in that
        ' folder.
        openFileDialog.InitialDirectory = MyMainForm.MyConfig.PatternDirectory          'イメージファイルのある最終ディレクトリを設定（有れば）
        openFileDialog.Filter = fltr                                    'フィルタを設定
        ' FilterIndex is 1-based. Counting the filters built above, 8 is the combined
        ' all-image-files entry, so every supported extension is listed at first.
        openFileDialog.FilterIndex = 8                                  'すべての形式を選択にする
        openFileDialog.Title = "パターンに使用する画像ファイルを選択してください"   'タイトルを設定
        ' Left False, so the process's working directory may stay at the folder the user browsed
        ' to; the folder is also saved to PatternDirectory after a successful load.
        openFileDialog.RestoreDirectory = False                         'ダイアログを閉じる前のディレクトリを復元しない
        openFileDialog.CheckFileExists = True                           '存在しないファイルを指定するとエラー
        openFileDialog.CheckPathExists = True                           '存在しないパスを指定するとエラー

        'ダイアログを表示する
        If openFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            'イメージファイル名とパスを取得
            Dim ImageFileName As String
            ImageFileName = openFileDialog.FileName
            Dim PatternImage As Bitmap

            'イメージファイルを読み込む
            Try
                ' Any load failure, such as a file with an image extension that GDI+ cannot
                ' decode, shows a message and returns before the thumbnail, folder setting or
                ' unsaved flag change.
                PatternImage = New Bitmap(ImageFileName)

            Catch ex As Exception
                MessageBox.Show("画像ファイルが読み取りできませんでした", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            '------------------------------------------------------------
            '読み込んだイメージファイルをセットする
            SetPattern(PatternImage, ImageFileName)

            'パターン画像を選択したディレクトリを記録
            MyMainForm.MyConfig.PatternDirectory = System.IO.Path.GetDirectoryName(ImageFileName)
            ' The folder and unsaved flag are updated only after SetPattern has run, so a
            ' cancelled dialog or an unreadable file changes nothing.
            MyMainForm.DataSaved = False            '未保存フラグをON
        End If

    End Sub

    '#################################################################################
    'パターンをセットする
    '#################################################################################
    Public Sub SetPattern(PatternImage As Bitmap, ImageFileName As String)

        '------------------------------------------------------------
        'サムネイル用にイメージファイルを編集（縮小、高速グレースケール変換）
        '参考：http://www.techscore.com/tech/dotNET/GraphicsProgramming/frameworks/imagecolor3/GrayScale2/
        'グレースケール化用カラーマトリックスのパラメータを作成
        Dim ptnArray As Single()() = {
            New Single() {0.298912F, 0.298912F, 0.298912F, 0, 0},
            New Single() {0.586611F, 0.586611F, 0.586611F, 0, 0},
            New Single() {0.114478F, 0.114478F, 0.114478F, 0, 0},
            New Single() {0, 0, 0, 1, 0},
            New Single() {0, 0, 0, 0, 1}
            }

        ' Each of the first three rows feeds one input channel into all three outputs with the
        ' same weight, so R, G and B all become 0.298912·R + 0.586611·G + 0.114478·B, a single
        ' gray level; alpha passes through unchanged.
        Dim cm As New ColorMatrix(ptnArray)
        Dim ia As New ImageAttributes()
        ia.SetColorMatrix(cm)
        ' The threshold then snaps each channel to full or zero around half of its range, so the
        ' thumbnail shows only black and white.
        ia.SetThreshold(0.5)

        '長辺をpictureBox１の長辺の大きさにあわせた場合の縮小率を求める
        Dim ZoomRatio As Single = CSng(ImgThumbnail.Width / Math.Max(PatternImage.Width, PatternImage.Height))

        'アスペクト比を保ったままイメージファイルのサイズを変更する
        Dim SmallImage As Bitmap = New Bitmap(ImgThumbnail.Width, ImgThumbnail.Height)
        ' SmallImage has the full control size, so the areas outside DestRec stay transparent and
        ' the picture appears centred on the control's background.
        Dim grf As Graphics = Graphics.FromImage(SmallImage)
        grf.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic      '補間方法として高品質双三次補間を指定
        ' Both default to the control width, which is the size used for a square source image,
        ' where neither branch below runs.
        Dim PictW As Integer = ImgThumbnail.Width
        Dim PictH As Integer = ImgThumbnail.Width
        Dim PictX As Integer = 0
        Dim PictY As Integer = 0
        ' Example: with a 100×100 thumbnail and a 400×200 image, ZoomRatio is 100/400 = 0.25, so
        ' PictH = 50 and PictY = (100-50)/2 = 25, giving a 100×50 picture centred vertically; a
        ' tall image takes the other branch and is centred horizontally.
        If PatternImage.Width > PatternImage.Height Then
            PictH = CInt(Math.Round(PatternImage.Height * ZoomRatio))
            PictY = CInt(Math.Round((ImgThumbnail.Height - PictH) / 2))
        ElseIf PatternImage.Width < PatternImage.Height Then
            PictW = CInt(Math.Round(PatternImage.Width * ZoomRatio))
            PictX = CInt(Math.Round((ImgThumbnail.Width - PictW) / 2))
        End If
        Dim SrcRec As Rectangle = New Rectangle(0, 0, PatternImage.Width, PatternImage.Height)
        Dim DestRec As Rectangle = New Rectangle(PictX, PictY, PictW, PictH)
        ' Drawing through ia applies the gray matrix and threshold during the scaling, so no
        ' separate per-pixel pass is needed.
        grf.DrawImage(PatternImage, DestRec, SrcRec.X, SrcRec.Y, SrcRec.Width, SrcRec.Height, GraphicsUnit.Pixel, ia)

        '縮小した画像データを設定
        ImgThumbnail.Image = SmallImage
        ' The event raised next carries the original full-size bitmap and full path, not the
        ' thumbnail, and _ImageFileName is updated only after the handlers return.
        lblNoSet.Visible = False            ' パターン未設定ラベルを不可視にする

        '使用済みのGraphicsを解放
        grf.Dispose()

        'パターン画像が設定されたことをイベントで通知
        RaiseEvent ChangePatternImage(Me, MyPatternNo, PatternImage, ImageFileName)

        'パターン画像のイメージファイル名（パスを含まない）を記録
        _ImageFileName = Path.GetFileName(ImageFileName)

    End Sub

    '#################################################################################
    'フォーカスを受け取った時に内容を全選択表示する
    '#################################################################################
    Private Sub numPtrnDensity_GotFocus(sender As Object, e As EventArgs) Handles numPtrnDensity.GotFocus

        '全選択する
        numPtrnDensity.Select(0, numPtrnDensity.Value.ToString().Length)

    End Sub

    '#################################################################################
    'フォーカスを受け取った時に内容を全選択表示する
    '#################################################################################
    Private Sub numZoomRatio_GotFocus(sender As Object, e As EventArgs) Handles numZoomRatio.GotFocus

        '全選択する
        numZoomRatio.Select(0, numZoomRatio.Value.ToString().Length)

    End Sub

    '#################################################################################
    'コントロールの値が変わった時の通知（未保存フラグを立てる）
    '#################################################################################
    Private Sub numPtrnDensity_ValueChanged(sender As Object, e As EventArgs) _
        Handles numPtrnDensity.ValueChanged, _
                 chkRndReverseLR.CheckedChanged, _
                 chkRndReverseUD.CheckedChanged, _
                 chkRndRotate.CheckedChanged, _
                 numZoomRatio.ValueChanged
        ' Change events can fire while InitializeComponent assigns initial values, and
        ' InitializeComponent runs before the constructor stores MyMainForm.
        If Not MyMainForm Is Nothing Then
            MyMainForm.DataSaved = False            '未保存フラグをON
        End If
    End Sub

    '#################################################################################
    'サブメニュー制御
    '#################################################################################
    Private Sub SubMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles SubMenu.Opening
        ' In this class the thumbnail is set only by SetPattern, so an empty thumbnail means no
        ' pattern has been loaded and there is nothing to save or view.
        If ImgThumbnail.Image Is Nothing Then
            SubMenu_ImgFileOutput.Enabled = False
            SubMenu_PatternView.Enabled = False
        Else
            SubMenu_ImgFileOutput.Enabled = True
            SubMenu_PatternView.Enabled = True
        End If
    End Sub

    '#################################################################################
    '「パターン画像を保存」メニューを押された時の処理
    '#################################################################################
    Private Sub SubMenu_ImgFileOutput_Click(sender As Object, e As EventArgs) Handles SubMenu_ImgFileOutput.Click
        ' SFDファイルダイアログの作成
        Dim dlg As New SaveFileDialog()
        Dim ext As String

        ' Example: a stored name of leaf.jpeg gives .JPEG and preselects the JPEG filter (3); an
        ' empty name or an unlisted type such as .ico falls back to PNG.
        ext = Path.GetExtension(_ImageFileName)
        dlg.FileName = _ImageFileName
        ' Uses the main form's save folder, which is kept apart from the PatternDirectory used for
        ' loading.
        dlg.InitialDirectory = MyMainForm.SaveImageFolder         ' Bmp画像を読み込む時に使われたフォルダを初期設定にする

        ' ファイルフィルタの設定
        Dim fltr As String
        fltr = "PNG(*.png)|*.png"
        fltr &= "|ビットマップ(*.bmp)|*.bmp"
        fltr &= "|JPEG(*.jpg)|*.jpg"
        fltr &= "|GIF(*.gif)|*.gif"
        fltr &= "|TIFF(*.tif)|*.tif"
        dlg.Filter = fltr
        Select Case ext.ToUpper
            Case ".PNG"
                dlg.FilterIndex = 1             ' index=1を選択
            Case ".BMP"
                dlg.FilterIndex = 2             ' index=2を選択
            Case ".JPG", ".JPEG"
                dlg.FilterIndex = 3             ' index=3を選択
            Case ".GIF"
                dlg.FilterIndex = 4             ' index=4を選択
            Case ".TIF", ".TIFF"
                dlg.FilterIndex = 5             ' index=5を選択
            Case Else
                dlg.FilterIndex = 1             ' デフォルトのindex=1を選択
        End Select

        dlg.Title = "名前をつけて画像を保存"
        ' RestoreDirectory puts the working directory back after the dialog; the chosen folder is
        ' still recorded in SaveImageFolder after a successful save.
        dlg.RestoreDirectory = True
        dlg.OverwritePrompt = True
        dlg.CheckPathExists = True

        If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            '選択したファイルを保存
            Try

                '（初期で白塗り）のBMP画像をセットし、Graphicsオブジェクトを生成
                Dim PatternImage As Bitmap = MyPropertyForm.PtrnParmList(MyPatternNo).PatternImage
                ' Reads the full-size image from the property form's list rather than the
                ' thumbnail, so the file keeps the original resolution and colours; if this index
                ' has no entry or image, the resulting exception is reported by the Catch below.
                Dim SaveImage As New Bitmap(PatternImage.Width, PatternImage.Height)
                ' The new bitmap starts transparent. Painting it white before drawing the pattern
                ' means transparent areas of the source come out white in every format, including
                ' those without alpha such as JPEG and BMP.
                Dim grf As Graphics = Graphics.FromImage(SaveImage)

                'イメージの転送元と転送先の矩形を指定
                Dim FillArea As Rectangle = New Rectangle(0, 0, PatternImage.Width, PatternImage.Height)
                Dim RectSrc As Rectangle = New Rectangle(0, 0, PatternImage.Width, PatternImage.Height)
                Dim RectDest As Rectangle = New Rectangle(0, 0, PatternImage.Width, PatternImage.Height)

                '背景を白く塗りつぶす
                grf.FillRectangle(Brushes.White, FillArea)

                'イメージを描画先に描画する
                grf.DrawImage(PatternImage, RectDest, RectSrc, GraphicsUnit.Pixel)

                'ファイルタイプ別にセーブ
                Select Case dlg.FilterIndex
                    ' FilterIndex now holds the type the user picked in the dialog, and that type
                    ' decides the encoding regardless of the extension typed in the file name.
                    Case 1
                        SaveImage.Save(dlg.FileName, Imaging.ImageFormat.Png)
                    Case 2
                        SaveImage.Save(dlg.FileName, Imaging.ImageFormat.Bmp)
                    Case 3
                        SaveImage.Save(dlg.FileName, Imaging.ImageFormat.Jpeg)
                    Case 4
                        SaveImage.Save(dlg.FileName, Imaging.ImageFormat.Gif)
                    Case 5
                        SaveImage.Save(dlg.FileName, Imaging.ImageFormat.Tiff)
                    Case Else
                        SaveImage.Save(dlg.FileName, Imaging.ImageFormat.Bmp)
                End Select

                '画像を保存したディレクトリを記録
                MyMainForm.SaveImageFolder = System.IO.Path.GetDirectoryName(dlg.FileName)

                '使用済みのGraphicsを解放
                grf.Dispose()

                'イメージを解放
                SaveImage.Dispose()

            Catch ex As Exception
                ' Reports any failure, from reading the image to writing the file, with the
                ' exception text appended.
                MessageBox.Show("画像ファイルの保存が失敗しました" & vbCr & vbCr & ex.Message, "保存エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

    End Sub

    '#################################################################################
    '「パターン画像を見る」メニューを押された時の処理
    '#################################################################################
    Private Sub SubMenu_PatternView_Click(sender As Object, e As EventArgs) Handles SubMenu_PatternView.Click

        'ダイアログ表示（閉じるときに消去）
        Dim dlg As PatternView
        ' The viewer gets the full-size image from the property form's list and is disposed as
        ' soon as the modal dialog closes.
        dlg = New PatternView(MyPropertyForm.PtrnParmList(MyPatternNo).PatternImage, _ImageFileName, MyMainForm)
        dlg.ShowDialog()
        dlg.Dispose()
    End Sub

End Class
