' Holds the settings panel for one camouflage layer and renders that layer into a bitmap that
' MainForm combines with the others. The constructor builds the layer-type combo and, for
' non-background layers, sizes the trackbars from MainForm's configuration. The combo's change
' handler then switches between the shared settings panel and the panel of pattern rows.
' DrawLayerBitmap makes a black-and-white mask in one of three ways: random gray regions that are
' merged, blurred and thresholded; the same mask quantised into square cells; or pattern images
' scattered at random. It then maps black to the layer colour and white to a transparent key, and
' records the size and ratio it drew with, which DrawButton_Click checks before redrawing a single
' layer.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Public Class PropertyForm

    Public Event LayerNameChanged()
    ''' <summary>
    ''' While True, chkCellSize_CheckedChanged returns at once, so the type-change handler can align
    ''' the checkbox with MainForm's shared cell size without that change being sent back to
    ''' MainForm.
    ''' </summary>
    Public ProgramToValueChange As Boolean = False
    Private MyMainForm As MainForm '主窗体
    Private MyLayerName As String
    Private MyLayerNo As Integer
    ''' <summary>
    ''' One entry per pattern row, in the same order as the rows of PropertyPanel3. It is Nothing
    ''' until AddPatternParm first runs, which the pattern type triggers when it is selected.
    ''' </summary>
    Public PtrnParmList As List(Of PATTERN_PARAMETERS)
    Private LayerBitmap As Bitmap = Nothing '迷彩图像
    ''' <summary>
    ''' Cleared by DrawButton_Click before a redraw and set at the end of DrawLayerBitmap; the
    ''' background branch returns before that point and leaves it unchanged.
    ''' </summary>
    Private BitmapDrawn As Boolean = False '是否已描画
    ''' <summary>
    ''' Read only by RandomColour; while True, each country gets a single gray level for the later
    ''' threshold to split into black or white.
    ''' </summary>
    Private Grayscale As Boolean = True '是否用灰度颜色生成数字伪装
    ''' <summary>
    ''' Filled from the chosen SIZE_PARM in DrawLayerBitmap: InitialSize sets the cell pitch,
    ''' FinalSize over InitialSize sets how many cells merge into one region, and BokashiLevel is
    ''' the blur factor.
    ''' </summary>
    Private DrawParameter As MainForm.SIZE_PARM '伪装大小参数
    ''' <summary>
    ''' TypeID taken from the combo: 1 is the normal type, 2 the digital type and 3 the pattern
    ''' type.
    ''' </summary>
    Private MyLayerType As Integer '迷彩种类
    Private LayerTypeList As New DataTable '迷彩一览
    ''' <summary>
    ''' Form heights saved for the shared-panel layout (constructor) and the pattern layout
    ''' (AddPatternParm); the type-change handler restores one of them.
    ''' </summary>
    Private PropertyPanelHeight1 As Integer
    Private PropertyPanelHeight3 As Integer
    ''' <summary>
    ''' Grid size in domains for the current draw, set in DrawLayerBitmap before Domains is sized
    ''' and ColonizeLand fills it.
    ''' </summary>
    Private FieldsX As Integer
    Private FieldsY As Integer
    ''' <summary>
    ''' Countries still alive during map generation; each attack removes one, and
    ''' UnleashContinentalWar stops at a target count.
    ''' </summary>
    Private Continent As New List(Of Country)
    ''' <summary>
    ''' Fixed grid of cells indexed (X, Y). Merges change only the owner of each cell, never the
    ''' grid itself.
    ''' </summary>
    Private Domains As Domain(,)
    Private Structure BorderPost
        Public X As Integer
        Public Y As Integer
        Public Neighbour As Country
    End Structure

    Private map As Bitmap

    Private blockMap As Bitmap

    ''' <summary>
    ''' One grid cell. The four direction links start out pointing at the cell itself, so at the
    ''' grid edge they remain self-references; MeetNeighbours replaces them with the adjacent cell
    ''' wherever one exists.
    ''' </summary>
    Private Class Domain
        Public X As Integer
        Public Y As Integer
        Public Owner As Country
        Public DomainLeft As Domain = Me
        Public DomainRight As Domain = Me
        Public DomainUp As Domain = Me
        Public DomainDown As Domain = Me
        Public Bounds As RectangleF

        Public Sub New(ByVal nx As Integer, ByVal ny As Integer)
            Me.X = nx
            Me.Y = ny
        End Sub
    End Class

    ''' <summary>
    ''' A region of merged cells. Territory holds every cell it owns, Neighbours the countries that
    ''' border it, and MapColour the single fill that GenerateMap uses for all of its cells.
    ''' </summary>
    Private Class Country
        Public HomeLand As Domain
        Public Territory As New List(Of Domain)
        Public Name As String
        Public Neighbours As New List(Of Country)
        Public Power As Integer
        Public MapColour As Color
    End Class
    ''' <summary>
    ''' Used by map generation to choose attackers, victims and colours; DrawPattern creates its own
    ''' local generator instead.
    ''' </summary>
    Private RNG As New Random()
    Private SW As New Stopwatch

    ''' <summary>
    ''' A value type: an item read from PtrnParmList is a copy, so changes to PatternImage,
    ''' ImageName or PatternNo only last once the copy is written back to the list. The control
    ''' fields are references to the controls of one PatternParm row, so setting their properties
    ''' acts on the row directly.
    ''' </summary>
    Public Structure PATTERN_PARAMETERS
        Public PatternNo As Integer
        Public ThisParm As PatternParm
        Public ImageName As String '画像パス(ファイル名のみ、実体ではない)
        Public PatternImage As Bitmap
        Public ImgThumbnail As PictureBox
        Public lblNoSet As Label
        Public btnSetImage As Button
        Public numPtrnDensity As NumericUpDown
        Public numZoomRatio As NumericUpDown
        Public chkRndReverseLR As CheckBox '反転有無（左右反転）
        Public chkRndReverseUD As CheckBox '反転有無（上下反転）
        Public chkRndRotate As CheckBox '回転有無
        Public btnClose As Button
        Public btnAddNextImage As Button
    End Structure

    ''' <summary>
    ''' Per-pattern scratch images built in DrawPattern: TL is the zoomed image, TR its left-right
    ''' mirror, BL its top-bottom mirror and BR both mirrors. RotateAreaSize is the zoomed diagonal
    ''' rounded up, so 30 x 40 gives 50.
    ''' </summary>
    Public Class PATTERN_IMAGE_DATA
        Public PasteImgTL As Bitmap 'バッファ生成時に貼り付け基となる四方の画像（時計周りで左上から右上、右下、左下の順）
        Public PasteImgTR As Bitmap
        Public PasteImgBL As Bitmap
        Public PasteImgBR As Bitmap
        Public RotateAreaSize As Integer '90度以外の回転を行う際の、切り出し幅（撒布画像の各辺から90度、４５度の角にあたる座標を論理和した矩形）
    End Class

    '
    'コンストラクタ
    '
    Public Sub New(ByVal MainForm As MainForm, ByVal LayerName As String, ByVal LayerNo As Integer)
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        '初期化をInitializeComponent()呼び出しの後で追加します。
        MyMainForm = MainForm
        MyLayerName = LayerName
        txtLayerName.Text = MyLayerName
        MyLayerNo = LayerNo
        LayerBitmap = Nothing

        If MyLayerNo = 0 Then '背景レイヤーの場合
            lblLayerType.Visible = False
            cmbLayerType.Visible = False
            lblCamoSize.Visible = False
            barCamoSize.Visible = False
            numCamoSize.Visible = False
            lblNuriRate.Visible = False
            barFillRatio.Visible = False
            numFillRatio.Visible = False
            ' The numeric box's ValueChanged handler runs here with MyMainForm already set, so
            ' barFillRatio is moved to 100 as well.
            numFillRatio.Value = 100 '背景レイヤは密度100%固定
            ColorBox.BackColor = Color.White
        Else '背景レイヤー以外の場合
            ' The trackbars run from 1 to Count so that Value - 1 indexes the zero-based
            ' configuration lists in DrawLayerBitmap. The up-down boxes get the same limits, so
            ' their handlers can copy values onto the bars without going out of range.
            barCamoSize.Minimum = 1 '伪装サイズの最小値を設定
            barCamoSize.Maximum = MyMainForm.MyConfig.NormalParameters.Count '伪装サイズの最大値を設定
            numCamoSize.Minimum = 1 '伪装サイズの最小値を設定
            numCamoSize.Maximum = MyMainForm.MyConfig.NormalParameters.Count '伪装サイズの最大値を設定
            barCellSize.Minimum = 1 '数字迷彩セルサイズの最小値を設定
            barCellSize.Maximum = MyMainForm.MyConfig.CellSize.Count '数字迷彩セルサイズの最大値を設定
            numCellSize.Value = barCellSize.Value '数字迷彩セルサイズをトラックバーに合わせる
            numCellSize.Maximum = MyMainForm.MyConfig.CellSize.Count '数字迷彩セルサイズの最大値を設定
            '新規レイヤーの背景色を現在の描画色よりも暗い色に設定
            For Each lObj As MainForm.LAYER_OBJECT In MyMainForm.LayerList
                If lObj.LayerForm.BackColor = MyMainForm.picCurrentColor.BackColor Then
                    Dim colHSV(2) As Integer '色情報
                    Dim colRGB(2) As Integer '色情報
                    With lObj.LayerForm.GetPropertyForm.ColorBox
                        colHSV = RGBtoHSV(.BackColor.R, .BackColor.G, .BackColor.B) '色補正しやすいようにいったんHSV変換
                        ' Only V changes: it drops by 36 and is clamped at 0. Example: RGB(200,
                        ' 100, 50) gives H 20, S 191, V 200; V becomes 164, and HSVtoRGB returns
                        ' about (164, 82, 41).
                        colRGB = HSVtoRGB(colHSV(0), colHSV(1), Math.Max(colHSV(2) - 36, 0)) '明るさを下げて加工しRGB変換
                        ColorBox.BackColor = ColorTranslator.FromOle(RGB(colRGB(0), colRGB(1), colRGB(2))) '色設定
                    End With
                    Exit For
                End If
            Next
        End If
        '数字迷彩セルサイズは後でデータを追加するので一旦隠す
        lblCellSize.Visible = False
        barCellSize.Visible = False
        numCellSize.Visible = False
        chkCellSize.Visible = False
        '迷彩タイプコンボボックス設定
        LayerTypeList.Columns.Add("TypeID", GetType(Integer))
        LayerTypeList.Columns.Add("TypeName", GetType(String))
        Dim NewRow As DataRow
        NewRow = LayerTypeList.NewRow()
        NewRow("TypeID") = 1
        NewRow("TypeName") = "通常迷彩"
        LayerTypeList.Rows.Add(NewRow)
        NewRow = LayerTypeList.NewRow()
        NewRow("TypeID") = 2
        NewRow("TypeName") = "デジタル迷彩"
        LayerTypeList.Rows.Add(NewRow)
        NewRow = LayerTypeList.NewRow()
        NewRow("TypeID") = 3
        NewRow("TypeName") = "パターン迷彩"
        LayerTypeList.Rows.Add(NewRow)
        ' The members are set before the source: Mono raises no SelectedValueChanged when
        ' ValueMember is set, so binding last gives the normal type its TypeID at once.
        cmbLayerType.DisplayMember = "TypeName"
        cmbLayerType.ValueMember = "TypeID"
        cmbLayerType.DataSource = LayerTypeList
        '通常迷彩を表示
        PropertyPanel1.Visible = True
        ' The form is cut off just below PropertyPanel1, which hides anything laid out beneath it
        ' until another type resizes the form.
        Me.Height = PropertyPanel1.Top + PropertyPanel1.Height
        'デフォルト状態の高さを保持
        PropertyPanelHeight1 = Me.Height
    End Sub

    ''' <summary>
    ''' Copies this layer's settings into another form. Limits are set before values so each value
    ''' falls inside the target's range. SelectedIndex is set first so the target's type-change
    ''' handler runs; for the pattern type, that handler creates the target's first row before the
    ''' row counts are compared.
    ''' </summary>
    Public Sub Copy(ByRef CopyTarget As PropertyForm)
        CopyTarget.ColorBox.BackColor = Me.ColorBox.BackColor
        CopyTarget.cmbLayerType.SelectedIndex = Me.cmbLayerType.SelectedIndex
        CopyTarget.numCamoSize.Minimum = Me.numCamoSize.Minimum
        CopyTarget.numCamoSize.Maximum = Me.numCamoSize.Maximum
        CopyTarget.numCamoSize.Value = Me.numCamoSize.Value
        CopyTarget.numFillRatio.Minimum = Me.numFillRatio.Minimum
        CopyTarget.numFillRatio.Maximum = Me.numFillRatio.Maximum
        CopyTarget.numFillRatio.Value = Me.numFillRatio.Value
        CopyTarget.numCellSize.Minimum = Me.numCellSize.Minimum
        CopyTarget.numCellSize.Maximum = Me.numCellSize.Maximum
        CopyTarget.numCellSize.Value = Me.numCellSize.Value
        CopyTarget.chkCellSize.Checked = Me.chkCellSize.Checked
        If MyLayerType = 3 Then
            ' Rows are only ever added here, one per AddPatternParm call, until both lists have
            ' the same length.
            Do While Not CopyTarget.PtrnParmList.Count = Me.PtrnParmList.Count
                CopyTarget.AddPatternParm()
            Loop
            Dim PtrnParm As PATTERN_PARAMETERS
            For i = 0 To Me.PtrnParmList.Count - 1
                PtrnParm = CopyTarget.PtrnParmList(i)
                PtrnParm.btnClose.Enabled = Me.PtrnParmList(i).btnClose.Enabled
                PtrnParm.numPtrnDensity.Value = Me.PtrnParmList(i).numPtrnDensity.Value
                PtrnParm.numZoomRatio.Value = Me.PtrnParmList(i).numZoomRatio.Value
                PtrnParm.chkRndReverseLR.Checked = Me.PtrnParmList(i).chkRndReverseLR.Checked
                PtrnParm.chkRndReverseUD.Checked = Me.PtrnParmList(i).chkRndReverseUD.Checked
                PtrnParm.chkRndRotate.Checked = Me.PtrnParmList(i).chkRndRotate.Checked
                PtrnParm.lblNoSet.Visible = Me.PtrnParmList(i).lblNoSet.Visible
                ' Bitmaps are copied with New Bitmap so the two layers hold separate image
                ' objects. A source row with no thumbnail clears the target row's image and name.
                If Me.PtrnParmList(i).ImgThumbnail.Image IsNot Nothing Then
                    PtrnParm.ImgThumbnail.Image = New Bitmap(Me.PtrnParmList(i).ImgThumbnail.Image)
                    PtrnParm.PatternImage = New Bitmap(Me.PtrnParmList(i).PatternImage)
                    PtrnParm.ImageName = Me.PtrnParmList(i).ImageName
                Else
                    PtrnParm.ImgThumbnail.Image = Nothing
                    PtrnParm.PatternImage = Nothing
                    PtrnParm.ImageName = Nothing
                End If
                ' PtrnParm is a copy of the structure, so it must be stored back for PatternImage
                ' and ImageName to take effect.
                CopyTarget.PtrnParmList(i) = PtrnParm
            Next
        End If
    End Sub

    ''' <summary>
    ''' Appends one pattern row. The first call only creates the list and fills the row the panel
    ''' already has; later calls grow PropertyPanel3 and the form by the average row height.
    ''' Example: a 120-pixel panel with 1 row becomes 240 pixels with 2 rows, and the new row gets
    ''' number 1.
    ''' </summary>
    Public Sub AddPatternParm() 'コントロールをダイナミックに生成する。要INVOKE。
        Dim PtrnNo As Integer
        Dim DifferenceHeight As Integer
        If PtrnParmList Is Nothing Then
            PtrnParmList = New List(Of PATTERN_PARAMETERS)
        Else
            DifferenceHeight = PropertyPanel3.Height / PropertyPanel3.RowCount '事前高さ算出
            PropertyPanel3.Height += DifferenceHeight '新段追加による大きさ拡大
            PropertyPanel3.RowCount += 1
            Me.Height += DifferenceHeight
        End If
        'コントロール生成
        PtrnNo = PropertyPanel3.RowCount - 1
        Dim NewParm As New PatternParm(MyMainForm, Me, PtrnNo)
        Dim NewData As PATTERN_PARAMETERS
        PropertyPanel3.Controls.Add(NewParm, 0, PtrnNo)
        '登録
        NewData.PatternNo = PtrnNo
        NewData.ThisParm = NewParm '画像更新時に再表示用
        NewData.PatternImage = Nothing
        NewData.ImgThumbnail = NewParm.ImgThumbnail
        NewData.lblNoSet = NewParm.lblNoSet
        NewData.btnSetImage = NewParm.btnSetImage
        NewData.numPtrnDensity = NewParm.numPtrnDensity
        NewData.numZoomRatio = NewParm.numZoomRatio
        NewData.chkRndReverseLR = NewParm.chkRndReverseLR
        NewData.chkRndReverseUD = NewParm.chkRndReverseUD
        NewData.chkRndRotate = NewParm.chkRndRotate
        NewData.btnClose = NewParm.btnClose
        NewData.btnAddNextImage = NewParm.btnAddNextImage
        PtrnParmList.Add(NewData)
        '画像設定時イベントを設定
        AddHandler NewParm.ChangePatternImage, AddressOf ChangePatternImage
        'デフォルト状態の高さを保持
        PropertyPanel3.Location = PropertyPanel1.Location
        Me.Height = PropertyPanel3.Top + PropertyPanel3.Height
        PropertyPanelHeight3 = Me.Height
        '有効無効を設定
        For Each ptrnparm In PtrnParmList
            ptrnparm.btnClose.Visible = True
            ptrnparm.btnAddNextImage.Visible = False
        Next
        PtrnParmList(PtrnParmList.Count - 1).btnAddNextImage.Visible = True
        If PtrnParmList.Count = 1 Then
            PtrnParmList(0).btnClose.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen image, and only the file-name part of its path, in the row given by
    ''' PatternNo. Reading and writing back the item is needed because PATTERN_PARAMETERS is a
    ''' structure.
    ''' </summary>
    Public Sub ChangePatternImage(ByVal sender As Object, ByVal PatternNo As Integer, PatternImage As Bitmap, ImageFileName As String)
        '元データ取り込み
        Dim PtrnParm As PATTERN_PARAMETERS
        PtrnParm = PtrnParmList(PatternNo)
        '更新
        PtrnParm.PatternImage = PatternImage
        PtrnParm.ImageName = System.IO.Path.GetFileName(ImageFileName)
        '登録
        PtrnParmList(PatternNo) = PtrnParm
    End Sub

    ''' <summary>
    ''' Removes the row whose close button is sender. All controls are cleared and the remaining
    ''' rows are added back in order with new numbers 0, 1, 2…, so PatternNo, the PatternParm's
    ''' MyPatternNo and the list index stay equal. Example: deleting row 1 of rows 0, 1 and 2
    ''' renumbers the old row 2 to 1.
    ''' </summary>
    Public Sub DeletePatternParm(ByVal sender As Button) ' INVOKE
        Dim TmpPtrnParmList As New List(Of PATTERN_PARAMETERS)
        Dim i, N As Integer
        'コントロール削除
        PropertyPanel3.Controls.Clear()
        MyMainForm.PropertyFormPanel.AutoScrollPosition = New Point(0, 0) 'スクロールバーを上部に
        ' The panel and the form shrink by the average row height, the reverse of the growth in
        ' AddPatternParm.
        i = PropertyPanel3.Height / PropertyPanel3.RowCount '事前高さ算出
        PropertyPanel3.Height -= i
        PropertyPanel3.RowCount -= 1
        Me.Height -= i

        'コントロール再生成
        N = -1
        For Each delParm As PATTERN_PARAMETERS In PtrnParmList
            ' Rows are matched by object identity, so the row removed is the one whose btnClose is
            ' the button that was clicked.
            If Not sender.Equals(delParm.btnClose) Then '対象のパターンをスキップ
                N += 1
                delParm.PatternNo = N
                delParm.ThisParm.MyPatternNo = N
                TmpPtrnParmList.Add(delParm)
                PropertyPanel3.Controls.Add(delParm.ThisParm, 0, N)
            End If
        Next
        PtrnParmList = TmpPtrnParmList

        '有効無効を設定
        For Each ptrnparm In PtrnParmList
            ptrnparm.btnClose.Visible = True
            ptrnparm.btnAddNextImage.Visible = False
        Next
        PtrnParmList(PtrnParmList.Count - 1).btnAddNextImage.Visible = True
        If PtrnParmList.Count = 1 Then
            PtrnParmList(0).btnClose.Visible = False
        End If
    End Sub

    Public ReadOnly Property GetLayerName() As String
        Get
            Return MyLayerName
        End Get
    End Property

    Public ReadOnly Property GetBitmap() As Bitmap
        Get
            Return LayerBitmap
        End Get
    End Property

    Public ReadOnly Property Drawn() As Boolean
        Get
            Return Me.BitmapDrawn
        End Get
    End Property

    Public ReadOnly Property DrawColor() As Color
        Get
            Return ColorBox.BackColor
        End Get
    End Property

    Public ReadOnly Property LayerType() As Integer
        Get
            Return MyLayerType
        End Get
    End Property

    '
    ' 概要　 : トラックバー（バー）の変更イベントハンドラ
    ' 説明　 : トラックバーを変更時、バースキャンをテキストボックスに反映する
    '
    Private Sub barCamoSize_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles barCamoSize.Scroll
        Dim Bar As TrackBar = DirectCast(sender, TrackBar)
        ' Setting the up-down box runs its ValueChanged handler, which writes the same value back
        ' to the bar; that raises no further Scroll event, so the two controls do not loop.
        numCamoSize.Value = Bar.Value

        MyMainForm.DataSaved = False
    End Sub

    '
    ' 概要　 : トラックバー（バー）の変更イベントハンドラ
    ' 説明　 : トラックバーを変更時、バースキャンをテキストボックスに反映する
    '
    Private Sub barFillRatio_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles barFillRatio.Scroll
        Dim Bar As TrackBar = DirectCast(sender, TrackBar)
        numFillRatio.Value = Bar.Value

        MyMainForm.DataSaved = False
    End Sub

    '
    ' 概要　 : コンボボックス（値）の変更イベントハンドラ
    ' 説明　 : コンボボックスの値変更時に、指定された迷彩タイプのインスタンスを生成する
    '
    Private Sub cmbLayerType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLayerType.SelectedValueChanged
        '変更前にスクロール位置を移動
        MyMainForm.PropertyFormPanel.AutoScrollPosition = New Point(0, 0)
        ' The handler acts only when the bound value is an Integer TypeID. Each case swaps the
        ' visible panel and restores the height saved for that layout.
        If cmbLayerType.SelectedValue.GetType = GetType(Integer) Then
            '選択されたコンボボックスアイテムの種別によって処理を変える
            MyLayerType = cmbLayerType.SelectedValue
            Select Case MyLayerType
                Case 1
                    PropertyPanel1.Visible = True
                    PropertyPanel3.Visible = False
                    lblCellSize.Visible = False
                    barCellSize.Visible = False
                    numCellSize.Visible = False
                    chkCellSize.Visible = False
                    Me.Height = PropertyPanelHeight1 '最低限の大きさに合わせる
                Case 2
                    PropertyPanel1.Visible = True
                    PropertyPanel3.Visible = False
                    ' Blocks chkCellSize_CheckedChanged while the checkbox and the cell size are
                    ' aligned with MainForm's shared setting, so these changes made by code are
                    ' not reported back to MainForm.
                    ProgramToValueChange = True
                    lblCellSize.Visible = True
                    barCellSize.Visible = True
                    numCellSize.Visible = True
                    chkCellSize.Visible = True

                    If MyMainForm.ComnCellSizeUse = True Then
                        chkCellSize.Checked = True
                        barCellSize.Value = MyMainForm.ComnCellSize
                        numCellSize.Value = MyMainForm.ComnCellSize
                    Else
                        chkCellSize.Checked = False
                    End If
                    ProgramToValueChange = False
                    Me.Height = PropertyPanelHeight1
                Case 3
                    ' The pattern layout needs at least one row, and AddPatternParm also records
                    ' PropertyPanelHeight3, which the height assignment below depends on.
                    If PtrnParmList Is Nothing Then
                        AddPatternParm()
                    End If
                    PropertyPanel1.Visible = False
                    PropertyPanel3.Visible = True
                    Me.Height = PropertyPanelHeight3 '最低限の大きさに合わせる
            End Select
            MyMainForm.DataSaved = False
        End If
    End Sub

    '
    ' 概要　 : コンボボックス（値）の変更イベントハンドラ
    '
    Private Sub cmbLayerType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLayerType.SelectedIndexChanged
    End Sub

    '
    ' 概要　 : トラックバー（バー）の変更イベントハンドラ
    ' 説明　 : トラックバーを変更時、バースキャンをテキストボックスに反映する
    '
    Private Sub barCellSize_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles barCellSize.Scroll
        Dim Bar As TrackBar = DirectCast(sender, TrackBar)
        numCellSize.Value = Bar.Value
        ' When all layers share one cell size, the new value is passed to MainForm so it can apply
        ' it to the other layers.
        If MyMainForm.ComnCellSizeUse = True Then
            MyMainForm.CommonCellSize_Change(barCellSize.Value)
        End If
        MyMainForm.DataSaved = False
    End Sub

    '
    ' 概要　 : ヌメリックアップダウン（値）の変更イベントハンドラ
    ' 説明　 : 値を変更時、トラックバー（スライドバー）を変更する
    '
    Private Sub numCamoSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numCamoSize.ValueChanged
        ' While InitializeComponent runs, MyMainForm is not set yet and the bar keeps its designer value.
        If MyMainForm Is Nothing Then Exit Sub
        ' Convert.ToInt32 rounds the Decimal value. For non-background layers the constructor gave
        ' the box the same limits as the bar, so the assignment stays inside the bar's Minimum and
        ' Maximum.
        barCamoSize.Value = Convert.ToInt32(numCamoSize.Value)
    End Sub

    '
    ' 概要　 : ヌメリックアップダウン（値）の変更イベントハンドラ
    ' 説明　 : 値を変更時、トラックバー（スライドバー）を変更する
    '
    Private Sub numFillRatio_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numFillRatio.ValueChanged
        ' While InitializeComponent runs, MyMainForm is not set yet and the bar keeps its designer value.
        If MyMainForm Is Nothing Then Exit Sub
        barFillRatio.Value = Convert.ToInt32(numFillRatio.Value)
    End Sub

    '
    ' 概要　 : ヌメリックアップダウン（値）の変更イベントハンドラ
    ' 説明　 : 値を変更時、トラックバー（スライドバー）を変更する
    '
    Private Sub numCellSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numCellSize.ValueChanged
        ' While InitializeComponent runs, MyMainForm is not set yet and the bar keeps its designer value.
        If MyMainForm Is Nothing Then Exit Sub
        barCellSize.Value = Convert.ToInt32(numCellSize.Value)
    End Sub

    '
    ' 概要　 : チェックボックス（値）の変更イベントハンドラ
    '
    Private Sub chkCellSize_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCellSize.CheckedChanged
        ' Returns early while the type-change handler has ProgramToValueChange set. Otherwise it
        ' tells MainForm whether the shared cell size is on and what the current value is.
        If ProgramToValueChange Then
            Exit Sub
        End If
        MyMainForm.CommonCellUse_Change(chkCellSize.Checked, barCellSize.Value)
        MyMainForm.DataSaved = False
    End Sub

    '
    ' 概要　 : ボタンのクリックイベントハンドラ
    ' 説明　 : 色設定ダイアログを表示する
    '
    Private Sub btnColorSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnColorSetting.Click, ColorBox.Click
        ' With MainForm's _CtrlON flag set, the standard colour dialog changes this layer only.
        ' Otherwise ColorPickForm sets colours for several layers at once.
        If MyMainForm._CtrlON Then
            Dim CD As New System.Windows.Forms.ColorDialog()
            CD.Color = ColorBox.BackColor '現在の色を表示
            CD.AllowFullOpen = True
            CD.SolidColorOnly = False
            CD.FullOpen = True
            ' Custom colours are read from MainForm and saved back to it, so they carry over
            ' between dialogs and between layers.
            CD.CustomColors = MyMainForm._CoDialogCustomColor
            If CD.ShowDialog() = DialogResult.OK Then
                If Not ColorBox.BackColor = CD.Color Then
                    ColorBox.BackColor = CD.Color
                    MyMainForm.DataSaved = False
                End If
                MyMainForm._CoDialogCustomColor = CD.CustomColors
            End If
            ' The flag is cleared after use, so the next click opens the picker unless the flag is
            ' set again.
            MyMainForm._CtrlON = False
        Else
            Dim ColorPick As New ColorPickForm(MyMainForm, ColorBox.BackColor)
            ColorPick.ShowDialog()
            If ColorPick.Canceled = False Then
                Dim NewCol As Color
                Dim LayerNo As Integer = -1
                ' The picked list is applied in reverse order: its last colour goes to layer 0,
                ' the one before it to layer 1, and so on. Example: colours c0, c1 and c2 set
                ' layers 0, 1 and 2 to c2, c1 and c0.
                For i = ColorPick.ColorList.Count - 1 To 0 Step -1
                    NewCol = ColorPick.ColorList(i).GetColor
                    LayerNo += 1
                    MyMainForm.LayerList(LayerNo).LayerForm.LayerColor = NewCol
                    MyMainForm.DataSaved = False
                Next
            End If
            ColorPick.Dispose()
            ColorPick = Nothing
        End If
    End Sub

    '
    ' 概要　 : テキストボックスのフォーカス解放イベントハンドラ
    '
    Private Sub txtLayerNmae_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLayerName.LostFocus
        ' Compares MyLayerName, already updated by TextChanged, with every other layer's name. On
        ' the first match it warns and puts focus back in the box, leaving the name as it was
        ' typed.
        For Each LayerObject As MainForm.LAYER_OBJECT In MyMainForm.LayerList
            With LayerObject.LayerForm.GetPropertyForm
                If Not .Equals(Me) Then
                    If .GetLayerName = MyLayerName Then
                        MessageBox.Show("レイヤーの名前が重複しています。", "レイヤー名エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtLayerName.Focus()
                        Exit For
                    End If
                End If
            End With
        Next
    End Sub

    '
    ' 概要　 : ボタンのクリックイベントハンドラ
    ' 説明　 : 選択したレイヤーを描画する
    '
    Public Sub DrawButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' DrawLayerBitmap records the image size and stretch ratio of the last draw. A
        ' single-layer redraw is refused when MainForm's current values differ, because the new
        ' layer would then not match the others.
        If (MyMainForm.ImageHaba <> MyMainForm.LastDrawHaba) OrElse (MyMainForm.ImageTakasa <> MyMainForm.LastDrawTakasa) Then
            MessageBox.Show("画像サイズの変更が行われたため最初に全体描画を実行してください。", "画像サイズ変更", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If MyMainForm.ExpRatio <> MyMainForm.LastDrawExpRatio Then
            MessageBox.Show("引き伸ばし率の変更が行われたため最初に全体描画を実行してください。", "画像サイズ変更", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        MyMainForm.Cursor = Cursors.WaitCursor

        Dim DrawButton As Button = Nothing
        DrawButton = DirectCast(sender, Button)
        DrawButton.Text = "描画中"
        DrawButton.Enabled = False
        ' Shows the form of the layer whose button was clicked before drawing starts.
        For Each OneLayer As MainForm.LAYER_OBJECT In MyMainForm.LayerList
            If OneLayer.LayerButton.Equals(DrawButton) Then
                OneLayer.LayerForm.Visible = True
            End If
        Next
        Me.Refresh()
        ' Cleared before MainForm.DrawProc runs; DrawLayerBitmap sets it again when a
        ' non-background layer finishes.
        BitmapDrawn = False
        MyMainForm.DrawProc(False)
        ' The second Collect reclaims the objects whose finalizers ran during
        ' WaitForPendingFinalizers.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
        DrawButton.Text = "レイヤー描画"
        DrawButton.Enabled = True
        MyMainForm.Cursor = Cursors.Default
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Renders this layer into LayerBitmap at MainForm's image size. The background layer is a
    ''' solid fill. The pattern type takes its mask from DrawPattern. The normal and digital types
    ''' build a random-region map, blur it and threshold it, and the digital type then quantises the
    ''' result into square cells.
    ''' </summary>
    Public Sub DrawLayerBitmap()
        '描画パラメータを取得
        Dim ImageHaba As Integer = MyMainForm.ImageHaba
        Dim ImageTakasa As Integer = MyMainForm.ImageTakasa
        Dim DrawMap As Bitmap = Nothing
        Dim g As Graphics
        If MyLayerNo = 0 Then
            LayerBitmap = New Bitmap(ImageHaba, ImageTakasa)
            g = Graphics.FromImage(LayerBitmap)
            Dim rectDst As New Rectangle(0, 0, LayerBitmap.Width, LayerBitmap.Height)
            Dim brushDst As New SolidBrush(Me.ColorBox.BackColor)
            g.FillRectangle(brushDst, rectDst)
            g.Dispose()
            brushDst.Dispose()
            ' Records the draw size and ratio in the same way as the end of the method, but leaves
            ' BitmapDrawn as it was.
            MyMainForm.LastDrawHaba = ImageHaba
            MyMainForm.LastDrawTakasa = ImageTakasa
            MyMainForm.LastDrawExpRatio = MyMainForm.ExpRatio
            Exit Sub
        ElseIf MyLayerType = 3 Then
            DrawMap = DrawPattern(ImageHaba, ImageTakasa)
        Else
            Dim PtrnParm As MainForm.SIZE_PARM
            Select Case MyLayerType
                Case 1
                    ' barCamoSize runs from 1 to Count, so Value - 1 picks the matching zero-based
                    ' entry.
                    PtrnParm = MyMainForm.MyConfig.NormalParameters(barCamoSize.Value - 1)
                    DrawParameter.InitialSize = PtrnParm.InitialSize
                    DrawParameter.FinalSize = PtrnParm.FinalSize
                    DrawParameter.BokashiLevel = PtrnParm.BokashiLevel
                Case 2
                    PtrnParm = MainForm.MyConfig.DigitalParameters(barCamoSize.Value - 1)
                    DrawParameter.InitialSize = PtrnParm.InitialSize
                    DrawParameter.FinalSize = PtrnParm.FinalSize
                    DrawParameter.BokashiLevel = PtrnParm.BokashiLevel
            End Select
            ' Above 100% the map is built narrower and stretched back to full width later.
            ' Example: width 1000 at ratio 200 builds a map 500 pixels wide. Only the width is
            ' scaled; the height is kept.
            If MyMainForm.ExpRatio > 100 Then
                ImageHaba = ImageHaba * (100 / MyMainForm.ExpRatio)
            End If
            ' The extra 60 pixels leave a 30-pixel margin on each side, and there is one domain
            ' per InitialSize pixels, rounded. Example: width 800 with InitialSize 20 gives (800 +
            ' 60) / 20 = 43 columns.
            FieldsX = (ImageHaba + 60) / DrawParameter.InitialSize
            FieldsY = (ImageTakasa + 60) / DrawParameter.InitialSize
            ReDim Domains(FieldsX - 1, FieldsY - 1)
            Continent = New List(Of Country)
            ' The order matters: ColonizeLand needs Domains sized, MeetNeighbours needs every
            ' country placed, and the merging needs the neighbour lists.
            ColonizeLand(ImageHaba, ImageTakasa)
            MeetNeighbours()
            UnleashContinentalWar()
            blockMap = GenerateMap()
            ' BokashiBitmap returns its input unchanged when the level is 0, so map and blockMap
            ' can then be the same object.
            map = BokashiBitmap(blockMap, DrawParameter.BokashiLevel)
            ' The clone below removes the 30-pixel margin on every side, so the edges of the
            ' blurred canvas are not used.
            If map Is Nothing Then Exit Sub
            'マスクバッファサイズに基づいてイメージの調整する必要がある場合は調整する。
            Dim MaskedBMP As Bitmap = map.Clone(New Rectangle(30, 30, ImageHaba, ImageTakasa), map.PixelFormat) '標準サイズで切り出し
            '表示サイズが100%を超える場合、拡大。
            If MyMainForm.ExpRatio > 100 Then
                ' The narrowed mask is stretched 10 pixels past full size and then cut at offset
                ' 5, which trims the soft edges left by the bicubic enlargement. Example: a
                ' 500-wide mask is drawn 1010 wide and cut from x 5 to 1005.
                Dim ExpMaskedBMP As Bitmap = MaskedBMP.Clone(New Rectangle(0, 0, ImageHaba, ImageTakasa), MaskedBMP.PixelFormat)
                ImageHaba = MyMainForm.ImageHaba
                Dim PicStretchs As New Bitmap(ImageHaba + 10, ImageTakasa + 10) '若干大きめに
                Dim g2 As Graphics = Graphics.FromImage(PicStretchs)  'Graphicオブジェクト作成
                g2.SmoothingMode = SmoothingMode.HighQuality
                g2.PixelOffsetMode = PixelOffsetMode.HighQuality
                g2.InterpolationMode = InterpolationMode.HighQualityBicubic
                g2.DrawImage(ExpMaskedBMP, 0, 0, ImageHaba + 10, ImageTakasa + 10) '余白を確保するため少し転写
                g2.Dispose()
                MaskedBMP.Dispose()
                MaskedBMP = New Bitmap(ImageHaba, ImageTakasa)
                g2 = Graphics.FromImage(MaskedBMP)
                Dim RectSrc As New Rectangle(5, 5, ImageHaba, ImageTakasa) '中央を切り取り
                Dim RectDst As New Rectangle(0, 0, ImageHaba, ImageTakasa)
                g2.DrawImage(PicStretchs, RectDst, RectSrc, GraphicsUnit.Pixel)
                g2.Dispose()
                ExpMaskedBMP.Dispose()
                PicStretchs.Dispose()
            End If
            Dim AT As New ImageAttributes
            ' SetThreshold sets each channel above the threshold to full and the rest to zero,
            ' which turns the gray map into black and white. A higher fill ratio turns more gray
            ' levels black, giving more of the layer colour. Example: a fill ratio of 60 gives
            ' 0.6, so grays up to about 153 become black.
            Dim Threshold As Single = CSng(numFillRatio.Value) / 100
            DrawMap = New Bitmap(ImageHaba, ImageTakasa)
            g = Graphics.FromImage(DrawMap)
            g.SmoothingMode = SmoothingMode.HighQuality
            g.PixelOffsetMode = PixelOffsetMode.HighQuality
            AT.SetThreshold(Threshold)
            g.DrawImage(MaskedBMP, New Rectangle(0, 0, ImageHaba, ImageTakasa), 0, 0, ImageHaba, ImageTakasa, GraphicsUnit.Pixel, AT)
            MaskedBMP.Dispose()
            If MyLayerType = 2 Then
                Dim CellSize As Integer
                ' barCellSize runs from 1 to Count, so Value - 1 selects the cell size in pixels.
                ' The thresholded map is then replaced by its cell version and disposed.
                CellSize = MyMainForm.MyConfig.CellSize(barCellSize.Value - 1)
                Dim MaskMap As Bitmap = DrawMap
                DrawMap = DrawDigital(DrawMap, CellSize)
                MaskMap.Dispose()
            End If
        End If
        LayerBitmap = New Bitmap(ImageHaba, ImageTakasa)
        g = Graphics.FromImage(LayerBitmap)
        g.SmoothingMode = SmoothingMode.HighQuality
        g.PixelOffsetMode = PixelOffsetMode.HighQuality
        'カラーマップの作成
        '黒いピクセルがレイヤーの色へ
        '白いピクセルを透過色へ(ImageAttributesが用意されていないため)
        'ColorMap
        Dim ColMap(1) As ColorMap
        ColMap(0) = New ColorMap
        ColMap(1) = New ColorMap
        ColMap(0).OldColor = Color.Black
        ColMap(0).NewColor = Me.ColorBox.BackColor
        ColMap(1).OldColor = Color.White
        ' The transparent key is TransCol1 unless the layer colour has the same RGB, in which case
        ' it is TransCol2, so MakeTransparent does not remove the layer colour when it equals
        ' TransCol1.
        If Me.ColorBox.BackColor.R = MyMainForm.TransCol1.R AndAlso Me.ColorBox.BackColor.G = MyMainForm.TransCol1.G AndAlso Me.ColorBox.BackColor.B = MyMainForm.TransCol1.B Then
            ColMap(1).NewColor = MyMainForm.TransCol2
        Else
            ColMap(1).NewColor = MyMainForm.TransCol1
        End If
        'ImageAttributes
        Dim IA As New ImageAttributes
        IA.SetRemapTable(ColMap)
        g.DrawImage(DrawMap, New Rectangle(0, 0, ImageHaba, ImageTakasa), 0, 0, ImageHaba, ImageTakasa, GraphicsUnit.Pixel, IA)
        ' MakeTransparent clears every pixel equal to the key, and the remap placed the key
        ' wherever the mask was white.
        LayerBitmap.MakeTransparent(ColMap(1).NewColor)
        DrawMap.Dispose()
        g.Dispose()
        BitmapDrawn = True
        MyMainForm.LastDrawHaba = ImageHaba
        MyMainForm.LastDrawTakasa = ImageTakasa
        MyMainForm.LastDrawExpRatio = MyMainForm.ExpRatio
    End Sub

    '
    ' 概要　 : デジタル迷彩を作成する
    '
    Public Function DrawDigital(map As Bitmap, CellSize As Integer) As Bitmap
        ' Quantises a black-and-white mask into square cells, each taking the colour of its
        ' top-left pixel. The mask is read as 24-bit RGB, three bytes per pixel, and only the
        ' first byte of that pixel is checked; 0 makes the whole cell black. The canvas is rounded
        ' up to whole cells and cropped back to the source size. Example: width 10 with CellSize 4
        ' samples x 0, 4 and 8 on a 12-pixel canvas and returns 10 pixels.
        Dim bmd As BitmapData = map.LockBits(New Rectangle(0, 0, map.Width, map.Height), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
        Dim ary(bmd.Stride * bmd.Height - 1) As Byte
        Marshal.Copy(bmd.Scan0, ary, 0, ary.Length)
        Dim pt As Integer
        Dim ptY As Integer
        ' Byte step from one cell to the next along a row: CellSize pixels of 3 bytes each.
        Dim divX As Integer = CellSize * 3
        Dim cellcountX As Integer = Math.Ceiling(map.Width / CellSize) - 1
        Dim cellcountY As Integer = Math.Ceiling(map.Height / CellSize) - 1
        Dim bmp As New Bitmap((cellcountX + 1) * CellSize, (cellcountY + 1) * CellSize)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim DstR As New Rectangle(0, 0, bmp.Width, bmp.Height)
        Dim br As SolidBrush = New SolidBrush(Color.White)
        g.FillRectangle(br, DstR)
        br = New SolidBrush(Color.Black)
        For y = 0 To cellcountY
            ' Each row of cells starts at the first byte of pixel row y * CellSize; Stride already
            ' includes any row padding.
            pt = bmd.Stride * y * CellSize
            ptY = y * CellSize
            For x = 0 To cellcountX 'セルブロック
                If ary(pt) = 0 Then
                    DstR = New Rectangle((x * CellSize), (ptY), CellSize, CellSize)
                    g.FillRectangle(br, DstR)
                End If
                pt += divX
            Next
        Next
        g.Dispose()
        br.Dispose()
        map.UnlockBits(bmd)
        ' Cropping to the source size removes the part of the last cells that extends past the
        ' mask.
        DrawDigital = bmp.Clone(New Rectangle(0, 0, map.Width, map.Height), bmp.PixelFormat)
        bmp.Dispose()
    End Function

    '
    ' 概要　 : 指定された色の各要素を色相・彩度・明度にして返す
    '
    Private Function RGBtoHSV(R As Integer, G As Integer, B As Integer) As Integer()
        ' Returns H in degrees and S and V on a 0 to 255 scale. Hue depends on which channel is
        ' largest, and a negative result in the red sector wraps by adding 360. Example: (200,
        ' 100, 50) gives H = 60 * 50 / 150 = 20, S = 150 / 200 * 255 = 191 and V = 200.
        Dim HSV(2) As Integer
        HSV(0) = 0
        HSV(1) = 0
        HSV(2) = 0
        Dim maxHSV As Single = Math.Max(R, Math.Max(G, B))
        Dim minHSV As Single = Math.Min(R, Math.Min(G, B))
        '色相計算
        If (maxHSV = minHSV) Then
            HSV(0) = 0
        Else
            If (maxHSV = R) Then
                HSV(0) = CInt(60 * (G - B) / (maxHSV - minHSV))
            ElseIf (maxHSV = G) Then
                HSV(0) = CInt(60 * (B - R) / (maxHSV - minHSV) + 120)
            ElseIf (maxHSV = B) Then
                HSV(0) = CInt(60 * (R - G) / (maxHSV - minHSV) + 240)
            End If
        End If
        If (HSV(0) < 0) Then HSV(0) += 360
        '彩度、明度計算
        If (maxHSV = 0) Then
            HSV(1) = 0
        Else
            HSV(1) = CInt(((maxHSV - minHSV) / maxHSV) * 255)
        End If

        ' V is just the largest channel, because the division and the multiplication by 255 cancel
        ' out.
        HSV(2) = CInt((maxHSV / 255) * 255)
        Return HSV
    End Function

    '
    ' 概要　 : 指定された色の各要素を赤、緑、青にして返す
    '
    Private Function HSVtoRGB(H As Integer, S As Integer, V As Integer) As Integer()
        ' Inverse of RGBtoHSV on the same scales. V becomes the largest channel, V * (1 - S / 255)
        ' the smallest, and the hue's 60-degree sector decides which channel holds the value in
        ' between. Example: (20, 191, 164) gives a maximum of 164, a minimum of about 41, and
        ' green a third of the way between them, about 82.
        Dim RGB(2) As Integer
        RGB(0) = 0
        RGB(1) = 0
        RGB(2) = 0
        Dim maxHSV As Single = V
        Dim minHSV As Single = maxHSV - ((S / 255) * maxHSV)

        Select Case H
            Case 0 To 60
                RGB(0) = CInt(maxHSV)
                RGB(1) = CInt((H / 60) * (maxHSV - minHSV) + minHSV)
                RGB(2) = CInt(minHSV)
            Case 61 To 120
                RGB(0) = CInt(((120 - H) / 60) * (maxHSV - minHSV) + minHSV)
                RGB(1) = CInt(maxHSV)
                RGB(2) = CInt(minHSV)
            Case 121 To 180
                RGB(0) = CInt(minHSV)
                RGB(1) = CInt(maxHSV)
                RGB(2) = CInt(((H - 120) / 60) * (maxHSV - minHSV) + minHSV)
            Case 181 To 240
                RGB(0) = CInt(minHSV)
                RGB(1) = CInt(((240 - H) / 60) * (maxHSV - minHSV) + minHSV)
                RGB(2) = CInt(maxHSV)
            Case 241 To 300
                RGB(0) = CInt(((H - 240) / 60) * (maxHSV - minHSV) + minHSV)
                RGB(1) = CInt(minHSV)
                RGB(2) = CInt(maxHSV)
            Case 301 To 360
                RGB(0) = CInt(maxHSV)
                RGB(1) = CInt(minHSV)
                RGB(2) = CInt(((360 - H) / 60) * (maxHSV - minHSV) + minHSV)
        End Select
        Return RGB
    End Function

    '
    ' 概要　 : テキストボックスの値変更イベントハンドラ
    ' 説明　 : 値を変更時、レイヤー名称プロパティを変更する
    '
    Private Sub txtLayerNmae_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLayerName.TextChanged
        ' Runs on every edit, so the stored name, MainForm's title and the unsaved flag follow the
        ' text as it is typed, and LayerNameChanged is raised each time.
        MyLayerName = txtLayerName.Text
        MyMainForm.txtPropertyTitle.Text = MyLayerName & " のプロパティ"
        MyMainForm.DataSaved = False
        RaiseEvent LayerNameChanged()
    End Sub

    '
    ' 概要　 : 隣国の関係構築処理
    ' 説明　 : 各領土を訪問し、隣接している領土の判定および隣国として登録する
    '
    Private Sub MeetNeighbours()
        ' Runs right after ColonizeLand, while each country owns only its home domain. It links
        ' each country to the owners of up to four adjacent cells and records those cells as the
        ' home domain's direction links. At the grid edge the link is still the domain itself, so
        ' the Else branches only set the home domain's owner again. Example: a corner country gets
        ' two neighbours and an inner one gets four.
        For Each Nation As Country In Continent
            Dim NewNeighbour As Domain
            With Nation.HomeLand
                If (.Y > 0) Then
                    NewNeighbour = Domains(.X, .Y - 1)
                    Nation.Neighbours.Add(NewNeighbour.Owner)
                    Nation.HomeLand.DomainUp = NewNeighbour
                Else
                    Nation.HomeLand.DomainUp.Owner = Nation
                End If

                If (.Y < FieldsY - 1) Then
                    NewNeighbour = Domains(.X, .Y + 1)
                    Nation.Neighbours.Add(NewNeighbour.Owner)
                    Nation.HomeLand.DomainDown = NewNeighbour
                Else
                    Nation.HomeLand.DomainDown.Owner = Nation
                End If

                If (.X > 0) Then
                    NewNeighbour = Domains(.X - 1, .Y)
                    Nation.Neighbours.Add(NewNeighbour.Owner)
                    Nation.HomeLand.DomainLeft = NewNeighbour
                Else
                    Nation.HomeLand.DomainLeft.Owner = Nation
                End If

                If (.X < FieldsX - 1) Then
                    NewNeighbour = Domains(.X + 1, .Y)
                    Nation.Neighbours.Add(NewNeighbour.Owner)
                    Nation.HomeLand.DomainRight = NewNeighbour
                Else
                    Nation.HomeLand.DomainRight.Owner = Nation
                End If
            End With
        Next
    End Sub

    '
    ' 概要　 : 隣国宣戦布告メソッド
    ' 説明　 : ランダムに選ばれた領土に隣接する領土を新たにランダムで選び、侵略処理を行う
    '
    Private Sub AttackNeighbour()
        ' Picks a random surviving country and one of its neighbours; the winner absorbs the
        ' loser, so each call removes one country from Continent.
        Dim Aggressor As Country = Continent(RNG.Next(0, Continent.Count))
        Dim Victim As Country = Aggressor.Neighbours(RNG.Next(0, Aggressor.Neighbours.Count))
        Dim Winner As Country = DecideBattle(Aggressor, Victim)
        If (Winner Is Aggressor) Then
            AssimilateLoser(Aggressor, Victim)
        Else
            AssimilateLoser(Victim, Aggressor)
        End If
    End Sub

    '
    ' 概要　 : 戦闘判定メソッド
    ' 説明　 : 領土を奪取する国を返す
    '
    Private Function DecideBattle(ByVal Aggressor As Country, ByVal Victim As Country) As Country
        ' Returns the aggressor every time, so AttackNeighbour always merges the victim into the
        ' attacker and Power has no effect on the outcome.
        Return Aggressor
    End Function

    '
    ' 概要　 : 侵略結果処理メソッド
    ' 説明　 : 敗北した国の領土を戦勝国が吸収する
    '
    Private Sub AssimilateLoser(ByVal Winner As Country, ByVal Loser As Country)
        ' Merges Loser into Winner. The two drop each other; every other neighbour of Loser is
        ' linked both ways with Winner without duplicates and forgets Loser; Loser leaves
        ' Continent; and every domain it held gets Winner as owner. Example: if A absorbs B and B
        ' bordered C, C now lists A and no longer lists B.
        Winner.Neighbours.Remove(Loser)
        Loser.Neighbours.Remove(Winner)
        Dim CountryIndex As Integer
        ' The loop only changes the Neighbour's own list, never Loser.Neighbours, so walking
        ' Loser.Neighbours by index stays valid.
        For CountryIndex = 0 To Loser.Neighbours.Count - 1
            Dim Neighbour As Country = Loser.Neighbours(CountryIndex)
            If Not Winner.Neighbours.Contains(Neighbour) Then
                Winner.Neighbours.Add(Neighbour)
            End If
            If Not Neighbour.Neighbours.Contains(Winner) Then
                Neighbour.Neighbours.Add(Winner)
            End If
            Neighbour.Neighbours.Remove(Loser)
        Next
        Continent.Remove(Loser)
        Winner.Territory.AddRange(Loser.Territory)
        ' Every domain of Winner is set again, including those just taken over, so GenerateMap
        ' paints the merged region in Winner's colour.
        For Each Domain As Domain In Winner.Territory
            Domain.Owner = Winner
        Next
        Winner.Power += 1
    End Sub

    '
    ' 概要　 : 隣国宣戦布告メソッドループ処理
    ' 説明　 : 戦争開始
    '
    Private Sub UnleashContinentalWar()
        ' The target region size is FinalSize over InitialSize, at least 1, and the country count
        ' is divided by it. Example: 43 x 33 = 1419 cells with FinalSize 80 and InitialSize 20
        ' give 1419 / 4 = 354.75, rounded to 355 countries, reached after 1064 merges.
        Dim ExpectedSize As Single = Math.Max(CSng(DrawParameter.FinalSize) / CSng(DrawParameter.InitialSize), 1.0F)
        Dim FinalCount As Integer = CInt(Continent.Count / ExpectedSize)
        While Continent.Count <> FinalCount
            AttackNeighbour()
        End While
    End Sub

    '
    ' 概要　 : 植民処理
    ' 説明　 : 各セルを領土とし、それぞれに独立した国を建てる
    '
    Private Sub ColonizeLand(ByVal ImageHaba As Integer, ByVal ImageTakasa As Integer)
        ' The FieldsX by FieldsY grid covers GenerateMap's canvas, margin included.
        Dim DomainHaba As Single = CSng(ImageHaba + 60) / FieldsX
        ' Cell sizes are floating point so the cells tile the area exactly even when it does not
        ' divide evenly; 860 over 43 columns gives 20 pixels per column.
        Dim DomainTakasa As Single = CSng(ImageTakasa + 60) / FieldsY
        ' Each cell starts as its own country with a random colour, so the later merges decide
        ' which cells end up sharing a colour.
        For X As Integer = 0 To FieldsX - 1
            For Y As Integer = 0 To FieldsY - 1
                Dim NewDomain As New Domain(X, Y)
                NewDomain.Bounds = New RectangleF(X * DomainHaba, Y * DomainTakasa, DomainHaba, DomainTakasa)
                Dim NewCountry As New Country
                NewCountry.HomeLand = NewDomain
                NewCountry.Territory.Add(NewDomain)
                NewCountry.MapColour = RandomColour()
                NewDomain.Owner = NewCountry
                Domains(X, Y) = NewDomain
                Continent.Add(NewCountry)
            Next
        Next
    End Sub

    '
    ' 概要　 : 迷彩生成
    ' 説明　 : 迷彩を生成
    '
    Private Function GenerateMap() As Bitmap
        ' The canvas is MainForm's full image size plus the 60-pixel margin. Each domain is
        ' painted in its owner's colour, so each merged country appears as one flat region made of
        ' rectangles.
        Dim map As New Bitmap(MyMainForm.ImageHaba + 60, MyMainForm.ImageTakasa + 60)

        Using g As Graphics = Graphics.FromImage(map)
            For Each Domain As Domain In Domains
                Using br As New SolidBrush(Domain.Owner.MapColour)
                    g.FillRectangle(br, Domain.Bounds)
                End Using
            Next
        End Using
        Return map
    End Function

    '
    ' 概要　 : ランダムカラー作成
    ' 説明　 : ランダムカラーを作成
    '
    Private Function RandomColour() As Color
        ' While Grayscale is set, all three channels are equal, giving one of 256 gray levels for
        ' the threshold to split.
        Dim primary As Integer = RNG.Next(256)

        If (Grayscale) Then
            Return Color.FromArgb(primary, primary, primary)
        Else
            Dim secondary As Integer = RNG.Next(256)
            Dim tertiary As Integer = RNG.Next(256)
            Return Color.FromArgb(primary, secondary, tertiary)
        End If
    End Function

    '
    ' 概要　 : ビットマップボカシ処理
    ' 説明　 : ビットマップをボカす
    '
    Private Function BokashiBitmap(ByVal bmp As Bitmap, ByVal factor As Integer) As Bitmap
        ' Blurs by shrinking the image by factor and enlarging it again with bilinear filtering. A
        ' factor of 0 returns the input object itself, and Math.Min keeps the reduced size at 1
        ' pixel or more. Example: an 860 x 660 map with factor 10 shrinks to 86 x 66 and is
        ' stretched back to 860 x 660.
        If (factor = 0) Then Return bmp
        Dim map As New Bitmap(bmp.Width, bmp.Height)
        Dim bmpTemp As New Bitmap(bmp, bmp.Width \ Math.Min(factor, bmp.Width), bmp.Height \ Math.Min(factor, bmp.Height))
        Using g As Graphics = Graphics.FromImage(bmpTemp)
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.DrawImage(bmp, 0, 0, bmpTemp.Width, bmpTemp.Height)
        End Using

        Using g As Graphics = Graphics.FromImage(map)
            ' Bilinear, not HighQualityBilinear: Mono's libgdiplus enlarges with the high-quality
            ' modes as nearest neighbour, which leaves the blocks unblurred.
            g.InterpolationMode = InterpolationMode.Bilinear
            ' The canvas is cleared to black before the enlarged image is drawn, and
            ' PixelOffsetMode.Half aligns pixel centres so the stretched image is not shifted by
            ' half a pixel.
            g.Clear(Color.Black)
            g.PixelOffsetMode = PixelOffsetMode.Half
            g.DrawImage(bmpTemp, 0, 0, bmp.Width, bmp.Height)
        End Using
        bmpTemp.Dispose()

        Return map
    End Function

    '
    ' 概要　 : パターンバイナリの作成
    ' 説明　 : パターンバイナリの作成
    '
    Private Function DrawPattern(ImageHaba As Integer, ImageTakasa As Integer) As Bitmap
        ' Scatters the pattern images over a transparent bitmap the size of the layer. It first
        ' builds the four mirror variants of each row, then walks a grid whose spacing comes from
        ' the average pattern size and the total density. At each grid point it stamps one pattern
        ' picked at random by weight, with a random flip, an optional random rotation and a random
        ' offset within the grid cell. Rows without an image still get a placeholder, so one index
        ' serves both PtrnParmList and ImageDataList.
        Dim BmpImageHaba As Integer '描画イメージの幅
        Dim BmpImageTakasa As Integer '描画イメージの高さ
        Dim g As Graphics
        Dim PasteG As Graphics '貼り付け画像加工用
        ' This local LayerBitmap hides the field of the same name; DrawLayerBitmap builds the
        ' field later from the returned bitmap.
        Dim LayerBitmap As New Bitmap(ImageHaba, ImageTakasa)
        Dim BufBitmap As Bitmap '一時描画用バッファ
        g = Graphics.FromImage(LayerBitmap)
        g.SmoothingMode = SmoothingMode.HighQuality
        g.PixelOffsetMode = PixelOffsetMode.HighQuality
        Dim FlipRnd As Integer
        Dim RotateAngle As Integer
        ' A local generator, separate from the form's RNG that the region map uses.
        Dim RNG As New XorShift128plus
        Dim ImgIdx As Integer
        Dim SrcRect As Rectangle
        Dim DstRect As Rectangle

        'カラーマップの作成
        '白いピクセルを透過色へ(ImageAttributesが用意されていないため)
        'ColorMap
        Dim ColMap(1) As ColorMap
        ColMap(0) = New ColorMap
        ColMap(1) = New ColorMap
        ' White is remapped to the TransCol1 key, which MakeTransparent then clears. The 0.5
        ' threshold first forces each colour channel to 0 or full, so gray edge pixels become pure
        ' black or white before the remap.
        ColMap(0).OldColor = Color.White
        ColMap(0).NewColor = MyMainForm.TransCol1
        'ImageAttributes
        Dim IA As New ImageAttributes
        IA.SetRemapTable(ColMap)
        'ImageAttributes(Threshold)
        Dim IAForThreshold As New ImageAttributes
        IAForThreshold.SetThreshold(0.5)

        '処理中パターン最大サイズを出す
        BmpImageHaba = 0
        BmpImageTakasa = 0
        Dim PtrnValidCount As Integer = 0 '処理中の有効パターン数
        Dim PtrnDensityTotal As Integer = 0 '処理中の有効パターン密度合計
        Dim InvalidImageCount As Integer = 0
        Dim ImageData As PATTERN_IMAGE_DATA
        Dim ImageDataList As New List(Of PATTERN_IMAGE_DATA) '0スタート
        For Each ptrnparm In Me.PtrnParmList
            '拡張イメージの初期化
            ImageData = New PATTERN_IMAGE_DATA
            '基本イメージの取得
            If ptrnparm.PatternImage Is Nothing Then
                ImageDataList.Add(ImageData)
                InvalidImageCount += 1
                Continue For
            End If
            Dim PtrnImageHaba As Integer = ptrnparm.PatternImage.Width
            Dim PtrnImageTakasa As Integer = ptrnparm.PatternImage.Height
            ' Zoom is a percentage: a 120 x 80 image at 50 becomes 60 x 40.
            Dim PtrnZoomHaba As Integer = ptrnparm.PatternImage.Width * (ptrnparm.numZoomRatio.Value / 100)
            Dim PtrnZoomTakasa As Integer = ptrnparm.PatternImage.Height * (ptrnparm.numZoomRatio.Value / 100)
            ' Widths and heights of the rows that have an image are added up here and averaged
            ' once the number of such rows is known.
            BmpImageHaba += PtrnZoomHaba 'サイズを足しておく
            BmpImageTakasa += PtrnZoomTakasa 'サイズを足しておく
            '拡張イメージの生成
            ImageData.RotateAreaSize = Math.Ceiling(Math.Sqrt(PtrnZoomHaba ^ 2 + PtrnZoomTakasa ^ 2)) '回転用アクセス座標の取得
            ImageData.PasteImgTL = New Bitmap(PtrnZoomHaba, PtrnZoomTakasa)
            ImageData.PasteImgTR = New Bitmap(PtrnZoomHaba, PtrnZoomTakasa)
            ImageData.PasteImgBL = New Bitmap(PtrnZoomHaba, PtrnZoomTakasa)
            ImageData.PasteImgBR = New Bitmap(PtrnZoomHaba, PtrnZoomTakasa)
            'First: 左上
            SrcRect = New Rectangle(0, 0, PtrnZoomHaba, PtrnZoomTakasa)
            PasteG = Graphics.FromImage(ImageData.PasteImgTL)
            PasteG.InterpolationMode = InterpolationMode.NearestNeighbor
            PasteG.DrawImage(ptrnparm.PatternImage, SrcRect, 0, 0, PtrnImageHaba, PtrnImageTakasa, GraphicsUnit.Pixel)
            ' Without rotation, binarising and keying are done once here, and the mirrored copies
            ' made below inherit the result. With rotation they wait until after RotateImage,
            ' whose white background must also become transparent.
            If ptrnparm.chkRndRotate.Checked = False Then
                PasteG.DrawImage(ImageData.PasteImgTL, SrcRect, 0, 0, PtrnZoomHaba, PtrnZoomTakasa, GraphicsUnit.Pixel, IAForThreshold) '２値化（半透過の無色化）
                PasteG.DrawImage(ImageData.PasteImgTL, SrcRect, 0, 0, PtrnZoomHaba, PtrnZoomTakasa, GraphicsUnit.Pixel, IA)             'White->透過色
                ImageData.PasteImgTL.MakeTransparent(ColMap(0).NewColor)
            End If

            'Second: 右上(反転)
            PasteG.Dispose()
            PasteG = Graphics.FromImage(ImageData.PasteImgTR)
            ' A negative width draws the image mirrored left to right into the same area. The next
            ' step uses a negative height to mirror it top to bottom, and BR mirrors BL left to
            ' right.
            PasteG.DrawImage(ImageData.PasteImgTL, PtrnZoomHaba, 0, -PtrnZoomHaba, PtrnZoomTakasa) '半透過処理後色済み
            'Third: 左下(反転)
            PasteG.Dispose()
            PasteG = Graphics.FromImage(ImageData.PasteImgBL)
            PasteG.DrawImage(ImageData.PasteImgTL, 0, PtrnZoomTakasa, PtrnZoomHaba, -PtrnZoomTakasa) '半透過処理後色済み
            'Fourth: 右下(反転)
            PasteG.Dispose()
            PasteG = Graphics.FromImage(ImageData.PasteImgBR)
            PasteG.DrawImage(ImageData.PasteImgBL, PtrnZoomHaba, 0, -PtrnZoomHaba, PtrnZoomTakasa) '半透過処理後色済み
            PasteG.Dispose()
            '密度合計
            PtrnDensityTotal += CInt(ptrnparm.numPtrnDensity.Value)
            'データを足す
            ImageDataList.Add(ImageData)
        Next

        PtrnValidCount = Me.PtrnParmList.Count - InvalidImageCount '有効パターンカウント

        ' With no usable image the blank transparent bitmap is returned, which also avoids the
        ' division by zero further down.
        If PtrnValidCount = 0 Then
            g.Dispose()
            Return LayerBitmap
        End If

        '平均サイズを出す
        BmpImageHaba = Math.Round(BmpImageHaba / PtrnValidCount) '平均幅
        BmpImageTakasa = Math.Round(BmpImageTakasa / PtrnValidCount) '平均高さ
        Dim IntervalPointX As Integer
        Dim IntervalPointY As Integer

        ' Grid spacing is the average size times 100 over the summed densities, so higher
        ' densities place stamps closer together. Example: an average width of 80 with densities
        ' 50 + 50 gives 80 pixels; densities 100 + 100 give 40.
        IntervalPointX = Math.Round(BmpImageHaba * 100 / PtrnDensityTotal) '密度をスキャン
        IntervalPointY = Math.Round(BmpImageTakasa * 100 / PtrnDensityTotal) '密度をスキャン
        BufBitmap = Nothing
        '開始地点
        For Y = 0 - IntervalPointY To ImageTakasa Step IntervalPointY
            For X = 0 - IntervalPointX To ImageHaba Step IntervalPointX
                If PtrnValidCount = 1 Then
                    ImgIdx = PtrnParmList.FindIndex(Function(p) p.PatternImage IsNot Nothing) '有効なパターン1つのみの場合はその行(確率処理をスキップ)
                Else '複数ある場合は密度に応じて確率処理
                    ' Weighted pick: a random number below the density total is compared with
                    ' running sums over the rows that have an image. Example: with densities 30
                    ' and 70, draws 0 to 29 choose the first row and 30 to 99 the second.
                    Dim PtrnRnd As Integer = RNG.Next(0, PtrnDensityTotal)
                    Dim PtrnDensityPoint = 0
                    For ImgIdx = 0 To Me.PtrnParmList.Count - 1
                        If PtrnParmList(ImgIdx).PatternImage IsNot Nothing Then
                            PtrnDensityPoint += CInt(PtrnParmList(ImgIdx).numPtrnDensity.Value) '密度加算
                            If PtrnRnd < PtrnDensityPoint Then Exit For
                        End If
                    Next
                End If

                '反転確率スキャン
                If Me.PtrnParmList(ImgIdx).chkRndReverseLR.Checked AndAlso Me.PtrnParmList(ImgIdx).chkRndReverseUD.Checked Then '上下左右
                    FlipRnd = RNG.Next(0, 100)
                    If FlipRnd < 25 Then
                        BufBitmap = ImageDataList.Item(ImgIdx).PasteImgTL
                    ElseIf FlipRnd < 50 Then
                        BufBitmap = ImageDataList(ImgIdx).PasteImgTR
                    ElseIf FlipRnd < 75 Then
                        BufBitmap = ImageDataList(ImgIdx).PasteImgBL
                    Else
                        BufBitmap = ImageDataList(ImgIdx).PasteImgBR
                    End If
                ElseIf Me.PtrnParmList(ImgIdx).chkRndReverseLR.Checked Then
                    FlipRnd = RNG.Next(0, 100)
                    If FlipRnd < 50 Then
                        BufBitmap = ImageDataList(ImgIdx).PasteImgTL
                    Else
                        BufBitmap = ImageDataList(ImgIdx).PasteImgTR
                    End If
                ElseIf Me.PtrnParmList(ImgIdx).chkRndReverseUD.Checked Then
                    FlipRnd = RNG.Next(0, 100)
                    If FlipRnd < 50 Then
                        BufBitmap = ImageDataList(ImgIdx).PasteImgTL
                    Else
                        BufBitmap = ImageDataList(ImgIdx).PasteImgBL
                    End If
                Else '反転無し
                    BufBitmap = ImageDataList(ImgIdx).PasteImgTL
                End If
                '回転確率スキャン
                If Me.PtrnParmList(ImgIdx).chkRndRotate.Checked Then '回転
                    ' RotateImage returns a new bitmap, so that bitmap is binarised, keyed,
                    ' stamped and disposed here, while the shared variant it was made from is kept
                    ' for later points.
                    Dim RotateSize As Integer = ImageDataList(ImgIdx).RotateAreaSize
                    SrcRect = New Rectangle(0, 0, RotateSize, RotateSize)
                    RotateAngle = RNG.Next(0, 360) '角度決定
                    BufBitmap = RotateImage(BufBitmap, RotateAngle, RotateSize)
                    '回転後に加工する。
                    PasteG = Graphics.FromImage(BufBitmap)
                    PasteG.InterpolationMode = InterpolationMode.NearestNeighbor
                    PasteG.DrawImage(BufBitmap, SrcRect, 0, 0, RotateSize, RotateSize, GraphicsUnit.Pixel, IAForThreshold) '２値化
                    PasteG.DrawImage(BufBitmap, SrcRect, 0, 0, RotateSize, RotateSize, GraphicsUnit.Pixel, IA)             'White->透過色
                    BufBitmap.MakeTransparent(ColMap(0).NewColor)
                    SrcRect = New Rectangle(0, 0, RotateSize, RotateSize)
                    DstRect = New Rectangle(X + RNG.Next(0, IntervalPointX), Y + RNG.Next(0, IntervalPointY), RotateSize, RotateSize)
                    g.DrawImage(BufBitmap, DstRect, SrcRect, GraphicsUnit.Pixel)
                    PasteG.Dispose()
                    BufBitmap.Dispose()
                Else
                    ' The unrotated variant is one of the shared images in ImageDataList, so it is
                    ' stamped without being disposed.
                    SrcRect = New Rectangle(0, 0, BufBitmap.Width, BufBitmap.Height)
                    DstRect = New Rectangle(X + RNG.Next(0, IntervalPointX), Y + RNG.Next(0, IntervalPointY), BufBitmap.Width, BufBitmap.Height)
                    g.DrawImage(BufBitmap, DstRect, SrcRect, GraphicsUnit.Pixel)
                End If
            Next
        Next
        BufBitmap.Dispose()
        g.Dispose()
        ' Placeholder entries for rows without an image hold no bitmaps and are skipped.
        For Each ImageData In ImageDataList
            If ImageData.PasteImgTL Is Nothing Then Continue For
            ImageData.PasteImgTL.Dispose()
            ImageData.PasteImgTR.Dispose()
            ImageData.PasteImgBL.Dispose()
            ImageData.PasteImgBR.Dispose()
        Next

        Return LayerBitmap
    End Function

    ''' <summary>
    ''' Rotates the image clockwise by angle degrees onto a white square whose side is
    ''' RotateAreaSize, the source's diagonal rounded up. The translation chosen for each quadrant
    ''' moves the rotated corners into non-negative coordinates. Example: a 30 x 40 image at 90
    ''' degrees spans x from -40 to 0 after rotation, and a shift of 40 places it at 0 to 40 by 0 to
    ''' 30.
    ''' </summary>
    Public Function RotateImage(SourceBitmap As Bitmap, angle As Integer, RotateAreaSize As Integer) As Bitmap
        Dim newBmp As New Bitmap(RotateAreaSize, RotateAreaSize)
        Dim g As Graphics = Graphics.FromImage(newBmp)

        ' Factor that converts degrees to radians for the Math.Sin and Math.Cos calls.
        Dim radian As Single = CSng(Math.PI / 180)

        Dim x As Integer = 0
        Dim y As Integer = 0

        g.SmoothingMode = SmoothingMode.HighQuality
        g.PixelOffsetMode = PixelOffsetMode.HighQuality
        ' DrawPattern's keying step later turns this white background transparent.
        g.FillRectangle(Brushes.White, 0, 0, RotateAreaSize, RotateAreaSize)
        g.ResetTransform()

        Select Case True
            Case angle <= 90
                x = SourceBitmap.Height * Math.Sin(angle * radian)
                g.TranslateTransform(x, 0)
            Case angle <= 180
                x = SourceBitmap.Height * Math.Cos((angle - 90) * radian) +
                    SourceBitmap.Width * Math.Sin((angle - 90) * radian)
                y = SourceBitmap.Height * Math.Sin((angle - 90) * radian)
                g.TranslateTransform(x, y)
            ' Example for 180 degrees with a 30 x 40 image: x = -30 and y = -40, so the shift is
            ' (30, 40) and the upside-down image fills 0 to 30 by 0 to 40.
            Case angle <= 270
                x = SourceBitmap.Width * Math.Cos(angle * radian)
                y = SourceBitmap.Height * Math.Cos(angle * radian) +
                    SourceBitmap.Width * Math.Sin(angle * radian)
                g.TranslateTransform(-x, -y)
            Case Else
                y = SourceBitmap.Width * Math.Sin(angle * radian)
                g.TranslateTransform(0, -y)
        End Select

        g.RotateTransform(angle)
        g.DrawImage(SourceBitmap, 0, 0)
        g.Dispose()

        Return newBmp

    End Function

End Class
