' Main window of a layered camouflage-image editor. At startup it reads an XML settings file. It
' keeps an ordered list of layers, each a LayerForm with its own PropertyForm and a draw button,
' and composites their bitmaps into one zoomable picture. It reads and writes the layered data as
' XML, with pattern images packed into base64 text. MainForm_Load runs SetConfig first and closes
' the form if it fails, leaving OpenStatus non-zero so the closing and exit handlers skip their
' work. LayerList index 0 holds the background, while SetLayerPanel shows layers top first and
' decides the current one.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Drawing.Imaging

Public Class MainForm

    ''' <summary>
    ''' One scaling step read from a settings value line "initial,final,level"; SetConfig keeps a
    ''' step only when 1 &lt; InitialSize &lt;= FinalSize and BokashiLevel &gt; 1, so "10,20,3" is
    ''' kept while "1,20,3" or "10,5,3" is dropped.
    ''' </summary>
    Public Structure SIZE_PARM
        Dim InitialSize As Integer
        Dim FinalSize As Integer
        Dim BokashiLevel As Integer
    End Structure

    ''' <summary>
    ''' Everything SetConfig takes from the settings file, plus session state. The ini* fields keep
    ''' the directories and tab colour as read at startup, the unprefixed fields are the working
    ''' copies that opening and saving change, and CamoMate_Exit compares each pair to decide
    ''' whether the file must be rewritten.
    ''' </summary>
    Public Structure CONFIG_INFO
        Dim OpenStatus As Integer           ' オープンステータス 0=OK それ以外はNG
        Dim ConfigFilePath As String        ' コンフィグファイルパス
        Dim DataFilePath As String          ' データファイルパス
        Dim DataName As String              ' データファイル名(拡張子を含まない)
        Dim Version As String               ' バージョン情報
        Dim MaxSize As Integer              ' サイズ上限
        Dim MinSize As Integer              ' サイズ下限
        ''' <summary>
        ''' Both parameter lists are filled in ascending InitialSize order from a SortedList, and
        ''' SetConfig fails the whole read when either ends up empty.
        ''' </summary>
        Dim NormalParameters As List(Of SIZE_PARM)      ' 通常迷彩用の拡大縮小処理用パラメータ
        Dim DigitalParameters As List(Of SIZE_PARM)     ' デジタル迷彩用の拡大縮小処理用パラメータ
        ''' <summary>
        ''' Distinct positive cell sizes in ascending order; a repeated value makes SetConfig fail
        ''' with RC 1011.
        ''' </summary>
        Dim CellSize As List(Of Integer)    ' メッシュの大きさ
        Dim iniDataDirectory As String      ' データファイル ディレクトリ(*=使用していない)
        Dim iniPictureDirectory As String   ' 画像素材 ディレクトリ(*=使用していない)
        Dim iniPatternDirectory As String   ' パターン ディレクトリ(*=使用していない)
        Dim iniWscTabColor As String        ' WSCタブ初期表示色
        Dim DataDirectory As String         ' データファイル ディレクトリ
        Dim PictureDirectory As String      ' 画像素材 ディレクトリ
        Dim PatternDirectory As String      ' パターン ディレクトリ
        Dim WscTabColor As String           ' WSCタブ初期表示色
        ''' <summary>
        ''' Counts the name elements under history in the file, blank ones included, and also fixes
        ''' how many history menu items are created.
        ''' </summary>
        Dim HistoryCount As Integer         ' 最大履歴件数
        ''' <summary>
        ''' Oldest first: SetConfig reverses the file's name order, so the file's first name ends up
        ''' last, and paths opened or saved later are appended at the end.
        ''' </summary>
        Dim HistoryList As List(Of String)  ' 履歴一覧
        ''' <summary>
        ''' Set when a successful open or save appends a path; only then does the exit handler
        ''' rewrite the history names.
        ''' </summary>
        Dim HistoryUpdate As Boolean        ' 履歴リストの更新フラグ
    End Structure

    ''' <summary>
    ''' A layer's panel form and the draw button shown beside it in LayerTable; every place that
    ''' creates a layer creates both together.
    ''' </summary>
    Public Structure LAYER_OBJECT
        Dim LayerForm As LayerForm
        Dim LayerButton As Button
    End Structure

    ''' <summary>
    ''' Kept loaded for the whole session so CamoMate_Exit can edit its nodes in place and save the
    ''' document back to the same path.
    ''' </summary>
    Public ConfigFile As XmlDocument
    Public MyConfig As CONFIG_INFO
    ''' <summary>
    ''' Set false by parameter and layer changes here; New, Open, history open and closing check it
    ''' and then offer to save through CheckDataSaved.
    ''' </summary>
    Public DataSaved As Boolean

    ''' <summary>
    ''' Captured once when the form is created; SetConfig builds the settings file path from it and
    ''' uses it as the fallback for every directory that is "*" or missing.
    ''' </summary>
    Public CurDir As String = Directory.GetCurrentDirectory

    ''' <summary>
    ''' Mirror the width, height and ratio boxes; Parameter_Changed copies them on every value
    ''' change, and the drawing and save code read only these fields.
    ''' </summary>
    Public ImageHaba As Integer
    Public ImageTakasa As Integer
    Public ExpRatio As Integer                  ' 拡大処理比率

    Public TransCol1 As Color                   ' 透過色1
    Public TransCol2 As Color                   ' 透過色2

    ''' <summary>
    ''' Ordered bottom to top: index 0 is the background, and DrawProc and the image export menus
    ''' paint each later index over the ones before it.
    ''' </summary>
    Public LayerList As New List(Of LAYER_OBJECT)

    ''' <summary>
    ''' Full-size composite rebuilt by DrawProc; ZoomCamoBitmap is its scaled copy, shown instead
    ''' whenever ZoomSize is not 1.
    ''' </summary>
    Public CamoBitmap As Bitmap                 ' 迷彩データ

    Public ZoomCamoBitmap As Bitmap             ' ズーム後の迷彩データ

    ''' <summary>
    ''' One slot per grid cell, 14 rows by 18 columns in row order, so a cell's slot is row * 18 +
    ''' column; cells marked "***" hold Nothing to keep that arithmetic right.
    ''' </summary>
    Public WscList As New List(Of PictureBox)   ' Web Safe Colorの選択リスト

    Public BasePanel As Panel
    Public LayerPanel As Panel
    Public PropertyPanel As Panel
    Public ImagePanel As Panel

    ''' <summary>
    ''' While set, SetAllLayerCellInfo pushes ComnCellSize into every layer's cell size controls.
    ''' </summary>
    Public ComnCellSizeUse As Boolean = True    ' 全レイヤー共通サイズ使用中
    Public ComnCellSize As Integer = 10         ' 共通セルサイズ

    ''' <summary>
    ''' Size and ratio at the last recorded draw; ParameterBox_LostFocus compares the current values
    ''' with these to mark the data unsaved.
    ''' </summary>
    Public LastDrawHaba As Integer              ' 前回描画時の幅
    Public LastDrawTakasa As Integer            ' 前回描画時の高さ
    Public LastDrawExpRatio As Integer          ' 前回描画時の拡大率

    ''' <summary>
    ''' Only grows as layers are added or copied and restarts at 0 on New, so new layer names keep
    ''' counting upward even after deletions.
    ''' </summary>
    Public LastLayerNo As Integer = 0           ' 最後に追加したレイヤーの序数

    ''' <summary>
    ''' Mouse position inside the picture while no button is down; picCamouflage_MouseMove uses it
    ''' as the grab point for a left-button drag.
    ''' </summary>
    Public PicPositionX As Integer              ' 迷彩データの表示開始位置(X)
    Public PicPositionY As Integer              ' 迷彩データの表示開始位置(Y)

    ''' <summary>
    ''' One of the ZoomArray steps set by barZoomSize_ValueChanged; exactly 1.0 makes DrawProc show
    ''' the composite without scaling.
    ''' </summary>
    Public ZoomSize As Single = 1.0!            ' ズーム倍率

    Public LayerButtonColorSave As Color        ' レイヤー操作ボタン背景色の保存領域

    ''' <summary>
    ''' Start folder of the image save dialog, replaced by the folder of each successful image save.
    ''' </summary>
    Public SaveImageFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonPictures)

    ''' <summary>
    ''' Starts as an empty Color; menuEdit_DropDownOpening keeps paste disabled until a copy stores
    ''' a layer colour here.
    ''' </summary>
    Public PasteColor As New Color

    ' Web Safe Color用　画像情報クラス
    Public Class WscPictureInfo
        ''' <summary>
        ''' Six hex digits rebuilt from the swatch colour, for example "FF3300" for the grid code
        ''' "F30".
        ''' </summary>
        Public ColorCode As String      ' カラーコード(Blue,Green,Redの16進数)
        Public RowNo As Integer         ' 行
        Public ColNo As Integer         ' 列
    End Class

    ''' <summary>
    ''' Set by MainForm_KeyDown and cleared by MainForm_KeyUp while the Ctrl key itself is held.
    ''' </summary>
    Public _CtrlON As Boolean = False   ' Ctrlキー押下フラグ ※カラーピッカー用
    Public _CoDialogCustomColor() As Integer

    Public ColorPickerImage As Bitmap = Nothing ' カラーピッカー用　画像
    Public ColorPickerToolX As Integer          ' カラーピッカー位置(X)
    Public ColorPickerToolY As Integer          ' カラーピッカー位置(Y)

    Private ToolTipMsg As ToolTip

    ''' <summary>
    ''' Order matters here: the exit handler is hooked first, SetConfig must succeed before its size
    ''' limits can be applied, and the background layer must be in LayerList before SetLayerPanel(0)
    ''' runs. On a settings failure the form closes at once and OpenStatus stays non-zero, so the
    ''' closing and exit handlers do nothing.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        AddHandler Application.ApplicationExit, New EventHandler(AddressOf CamoMate_Exit)

        ' ツールチップ設定
        ToolTipMsg = New ToolTip
        ToolTipMsg.InitialDelay = 100   ' 表示までの時間を0.1秒とする
        ToolTipMsg.AutoPopDelay = 5000  ' 表示後5秒で消す

        ToolTipMsg.SetToolTip(btnDrawAll, "すべてのレイヤーを描画します")
        ToolTipMsg.SetToolTip(btnReset, "引き伸ばし律を100%に戻します")
        ToolTipMsg.SetToolTip(btnLayerAdd, "レイヤーを追加します")
        ToolTipMsg.SetToolTip(btnLayerDelete, "レイヤーを削除します")
        ToolTipMsg.SetToolTip(btnLayerUp, "上のレイヤーと順番を入れ替えます")
        ToolTipMsg.SetToolTip(btnLayerDown, "下のレイヤーと順番を入れ替えます")
        ToolTipMsg.SetToolTip(btnLayerCopy, "レイヤーを複写します")

        ' 透過色1と透過色2の初期化
        TransCol1 = Me.picTransColor1.BackColor
        TransCol2 = Me.picTransColor2.BackColor

        ' パラメータ寸法の初期化
        Me.numHaba.Text = "1000"
        Me.numTakasa.Text = "800"
        Me.numExpansionRatio.Text = "100"

        ' レイヤー操作ボタンの背景色保存領域を初期化
        LayerButtonColorSave = btnLayerAdd.BackColor

        ' 移動用パネルの設定
        BasePanel = Me.SplitContainer2.Panel1
        LayerPanel = Me.SplitContainer3.Panel1
        PropertyPanel = Me.PropertyFormPanel
        ImagePanel = Me.Panel1

        ' コンフィグ情報の設定
        If SetConfig() <> 0 Then
            Close()
            Exit Sub
        End If

        ' 画像サイズの下限・上限を設定
        Me.numHaba.Minimum = MyConfig.MinSize
        Me.numHaba.Maximum = MyConfig.MaxSize
        Me.numTakasa.Minimum = MyConfig.MinSize
        Me.numTakasa.Maximum = MyConfig.MaxSize

        ' 前回描画時パラメータの初期化
        LastDrawHaba = ImageHaba
        LastDrawTakasa = ImageTakasa
        LastDrawExpRatio = ExpRatio

        ' レイヤー一覧に背景レイヤーを追加
        Dim LayerInfo As LAYER_OBJECT
        ' The background is created with level 0 and LastLayerNo stays 0, so the first added layer
        ' is numbered 1.
        LayerInfo.LayerForm = New LayerForm(Me, "背景", 0)
        LayerInfo.LayerButton = New Button
        ToolTipMsg.SetToolTip(LayerInfo.LayerButton, "カレントレイヤーを描画します")

        Me.LayerList.Add(LayerInfo)

        ' レイヤーパネルにレイヤー情報表示
        SetLayerPanel(0)

        ' カーソル設定・隠し中
        Me.picCamouflage.Cursor = New System.Windows.Forms.Cursor(My.Resources.hand32x32.Handle)
        ' Hidden until DrawProc has a composite to show.
        Me.picCamouflage.Visible = False

        ' 拡大・縮小設定
        Me.barZoomSize.Value = 5
        Me.btnZoomOut.Visible = False
        Me.btnZoomIn.Visible = False
        Me.barZoomSize.Visible = False
        Me.lblZoomRatio.Visible = False

        ' データ設定
        MyConfig.DataFilePath = ""
        MyConfig.DataName = "新しいイメージ"

        ' タイトル設定
        SetTitleDataName()

        ' ファイル操作メニュー設定
        Me.menuFile_Save.Enabled = False

        DataSaved = True

        ' ファイル名入力フォーカスを設定
        Me.btnDrawAll.Focus()

        ' Web Safe Colorのデータを設定
        Dim MyPicture As PictureBox
        Dim MyWscPictureInfo As WscPictureInfo

        ' Each code has three characters, one each for red, green and blue, in that order; "***"
        ' marks an empty cell.
        Dim wscArray() As String = _
        {"300", "330", "360", "390", "3C0", "3F0", "6F0", "6C0", "690", "660", "630", "600", "F00", "F30", "F60", _
         "F90", "FC0", "FF0", "303", "333", "363", "393", "3C3", "3F3", "6F3", "6C3", "693", "663", "633", "603", _
         "F03", "F33", "F63", "F93", "FC3", "FF3", "306", "336", "366", "396", "3C6", "3F6", "6F6", "6C6", "696", _
         "666", "636", "606", "F06", "F36", "F66", "F96", "FC6", "FF6", "309", "339", "369", "399", "3C9", "3F9", _
         "6F9", "6C9", "699", "669", "639", "609", "F09", "F39", "F69", "F99", "FC9", "FF9", "30C", "33C", "36C", _
         "39C", "3CC", "3FC", "6FC", "6CC", "69C", "66C", "63C", "60C", "F0C", "F3C", "F6C", "F9C", "FCC", "FFC", _
         "30F", "33F", "36F", "39F", "3CF", "3FF", "6FF", "6CF", "69F", "66F", "63F", "60F", "F0F", "F3F", "F6F", _
         "F9F", "FCF", "FFF", "00F", "03F", "06F", "09F", "0CF", "0FF", "9FF", "9CF", "99F", "96F", "93F", "90F", _
         "C0F", "C3F", "C6F", "C9F", "CCF", "CFF", "00C", "03C", "06C", "09C", "0CC", "0FC", "9FC", "9CC", "99C", _
         "96C", "93C", "90C", "C0C", "C3C", "C6C", "C9C", "CCC", "CFC", "009", "039", "069", "099", "0C9", "0F9", _
         "9F9", "9C9", "999", "969", "939", "909", "C09", "C39", "C69", "C99", "CC9", "CF9", "006", "036", "066", _
         "096", "0C6", "0F6", "9F6", "9C6", "996", "966", "936", "906", "C06", "C36", "C66", "C96", "CC6", "CF6", _
         "003", "033", "063", "093", "0C3", "0F3", "9F3", "9C3", "993", "963", "933", "903", "C03", "C33", "C63", _
         "C93", "CC3", "CF3", "000", "030", "060", "090", "0C0", "0F0", "9F0", "9C0", "990", "960", "930", "900", _
         "C00", "C30", "C60", "C90", "CC0", "CF0", "***", "***", "***", "***", "***", "***", "***", "***", "***", _
         "***", "***", "***", "***", "***", "***", "***", "***", "***", "000", "333", "666", "999", "CCC", "FFF", _
         "***", "***", "***", "***", "***", "***", "***", "***", "***", "***", "***", "***"}
        ' Starts at -1 so the first increment reads element 0; the 14 by 18 loop consumes exactly
        ' the 252 codes in the array.
        Dim wscNo As Integer = -1
        Dim gy, gx As Integer

        For gy = 0 To 13
            For gx = 0 To 17
                wscNo += 1
                ' "***"の場合はリストに追加しない
                If wscArray(wscNo) = "***" Then
                    WscList.Add(Nothing)
                Else
                    MyPicture = New PictureBox
                    MyWscPictureInfo = New WscPictureInfo
                    ' Each channel is looked up separately through GetWscRGB; the code "6C0" gives
                    ' red 102, green 204, blue 0.
                    MyPicture.BackColor = Color.FromArgb(GetWscRGB(wscArray(wscNo), "R"), GetWscRGB(wscArray(wscNo), "G"), GetWscRGB(wscArray(wscNo), "B"))
                    MyWscPictureInfo.ColorCode = String.Format("{0:X2}{1:X2}{2:X2}", MyPicture.BackColor.R, MyPicture.BackColor.G, MyPicture.BackColor.B)
                    MyWscPictureInfo.RowNo = gy
                    MyWscPictureInfo.ColNo = gx

                    ' The Tag keeps the colour code and grid position with the swatch so they can
                    ' be read back from the control alone.
                    MyPicture.Tag = MyWscPictureInfo

                    WscList.Add(MyPicture)

                End If

            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns one channel of a three-character code: RGB picks the character, R the first, G the
    ''' second, B the third, and the digits 0, 3, 6, 9, C, F map to 0, 51, 102, 153, 204, 255 in
    ''' steps of 51. Any other character yields 0, and an RGB letter other than R, G or B reads the
    ''' first character because RgbPos starts at 0.
    ''' </summary>
    Private Function GetWscRGB(ByVal wscCode As String, ByVal RGB As String) As Integer

        Dim RC As Integer = 0
        Dim RgbPos As Integer

        Select Case RGB
            Case "R"
                RgbPos = 0
            Case "G"
                RgbPos = 1
            Case "B"
                RgbPos = 2
        End Select

        Select Case wscCode.Substring(RgbPos, 1)
            Case "0"
                RC = 0
            Case "3"
                RC = 51
            Case "6"
                RC = 102
            Case "9"
                RC = 153
            Case "C"
                RC = 204
            Case "F"
                RC = 255
        End Select

        Return RC

    End Function

    '
    ' コンフィグ情報の設定処理
    '
    Private Function SetConfig() As Integer

        ' RC holds the step reached, and a failure at any step shows it in the error box, for
        ' example 1008 when a draw parameter element has no id attribute or repeats an
        ' InitialSize. The Do loop runs again only after the user agrees to delete the file, so
        ' the next pass rebuilds it from the embedded default. Returns 0 after a full read and 8
        ' when the user refuses the rebuild.
        Dim RC As Integer
        Dim ConfigFileName As String = "CamoMate.Config"    ' 作成対象コンフィグファイル名

        Dim NodeWork As XmlNode
        Dim NodeListOfWork As XmlNodeList   ' 作業用

        Dim NodeList_directory As XmlNodeList           ' ディレクトリ情報用
        Dim NodeList_picture_size As XmlNodeList        ' 画像サイズ情報用
        Dim NodeList_draw_parameters As XmlNodeList     ' 迷彩データ拡大縮小パラメータ一覧用
        Dim NodeList_cell_size As XmlNodeList           ' メッシュセルサイズ情報用
        Dim NodeList_wsc_tab_color As XmlNodeList       ' WSCタブ初期表示色用

        Dim SortedList_CellSize As SortedList(Of Integer, Integer)          ' メッシュのサイズ一覧を保存するためのソート済みリスト

        Dim SortedList_NormalPtn As SortedList(Of Integer, SIZE_PARM)      ' 通常迷彩データ拡大縮小パラメータを一旦保存するためのソート済みリスト
        Dim SortedList_DigitalPtn As SortedList(Of Integer, SIZE_PARM)     ' デジタル迷彩データ拡大縮小パラメータを一旦保存するためのソート済みリスト

        Dim ParameterWork As SIZE_PARM          ' 作業用パラメータ

        Dim MyStream As Stream
        Dim MyBinaryReader As BinaryReader
        Dim MyBinaryData As Byte()

        Dim MyAssembly As System.Reflection.Assembly

        Dim index As Integer

        Dim ConfigRecoveryFlag As Boolean

        Do
            Try
                ' A fresh document on every pass, so a retry never sees nodes from the failed one.
                ' OpenStatus is set to -999 next and only becomes 0 at the very end, so any
                ' failure leaves the closing and exit handlers inert.
                ConfigFile = New XmlDocument
                ' With no resolver, loading the file fetches no external DTD or entity.
                ConfigFile.XmlResolver = Nothing

                ' オープンステータス初期化
                MyConfig.OpenStatus = -999

                ' 完全参照ファイル名作成
                MyConfig.ConfigFilePath = CurDir & "\" & ConfigFileName

                '
                ' コンフィグファイルの存在チェック
                ' コンフィグファイルが存在しない場合は自動生成
                '

                ConfigRecoveryFlag = False

                ' A missing file is recreated byte for byte from the embedded default resource
                ' before it is loaded, reported as RC 1000 if that fails.
                If File.Exists(MyConfig.ConfigFilePath) = False Then
                    RC = 1000
                    MyAssembly = System.Reflection.Assembly.GetExecutingAssembly()
                    MyStream = MyAssembly.GetManifestResourceStream("CamoMate.CamoMate.config")
                    MyBinaryReader = New BinaryReader(MyStream)
                    MyBinaryData = MyBinaryReader.ReadBytes(CInt(MyStream.Length))

                    File.WriteAllBytes(MyConfig.ConfigFilePath, MyBinaryData)
                End If

                '
                ' コンフィグファイル読込み
                '

                RC = 1001

                ' A file that is not well-formed XML throws here and is reported with RC 1001.
                ConfigFile.Load(MyConfig.ConfigFilePath)

                '
                ' コンフィグファイルのチェック
                '

                ' コンフィグファイル
                RC = 1002
                ' Each required section is checked by count; the bare ApplicationException exists
                ' only to reach the Catch with the current RC.
                NodeListOfWork = ConfigFile.SelectNodes("/camomate")
                If NodeListOfWork.Count = 0 Then
                    Throw New ApplicationException
                End If

                ' コンフィグバージョン
                RC = 1003
                ' A missing version attribute makes SelectSingleNode return Nothing, so reading
                ' Value fails and is reported as RC 1003.
                MyConfig.Version = ConfigFile.SelectSingleNode("/camomate/@version").Value

                ' 画像サイズ設定
                RC = 1004
                NodeList_picture_size = ConfigFile.SelectNodes("/camomate/picture_size")
                If NodeList_picture_size.Count = 0 Then
                    Throw New ApplicationException
                End If

                RC = 1005
                ' Non-integer text fails with 1005 or 1006; the values become the limits of the
                ' width and height boxes in MainForm_Load.
                If Integer.TryParse(ConfigFile.SelectSingleNode("/camomate/picture_size/@min").Value, MyConfig.MinSize) = False Then
                    Throw New ApplicationException
                End If

                RC = 1006
                If Integer.TryParse(ConfigFile.SelectSingleNode("/camomate/picture_size/@max").Value, MyConfig.MaxSize) = False Then
                    Throw New ApplicationException
                End If

                ' 拡大縮小パラメーターの抽出と整合チェック
                RC = 1007
                NodeList_draw_parameters = ConfigFile.SelectNodes("/camomate/draw_parameters")
                If NodeList_draw_parameters.Count = 0 Then
                    Throw New ApplicationException
                End If

                SortedList_NormalPtn = New SortedList(Of Integer, SIZE_PARM)
                SortedList_DigitalPtn = New SortedList(Of Integer, SIZE_PARM)

                ' Only elements whose id is NORMAL or DIDITAL are used and any other id is
                ' ignored. Within them only child elements named value count, and text that does
                ' not split into exactly three fields is skipped without an error.
                For index = 0 To NodeList_draw_parameters.Count - 1

                    NodeWork = NodeList_draw_parameters.Item(index)

                    RC = 1008
                    ' An element without an id attribute fails here with RC 1008.
                    Dim id As String = NodeWork.Attributes("id").Value
                    Select Case id
                        ' 通常迷彩パラメーターの登録処理 ※複数件有る前提
                        Case "NORMAL"
                            For Each nn As XmlNode In NodeWork.ChildNodes
                                If nn.Name = "value" Then
                                    Dim args() As String = nn.InnerText.Split(","c)
                                    ParameterWork.InitialSize = 0
                                    ParameterWork.FinalSize = 0
                                    ParameterWork.BokashiLevel = 0
                                    If args.Count = 3 Then
                                        ' A field that does not parse leaves 0, which the range
                                        ' test below always rejects, so a bad line is dropped
                                        ' rather than failing the read.
                                        Integer.TryParse(args(0), ParameterWork.InitialSize)
                                        Integer.TryParse(args(1), ParameterWork.FinalSize)
                                        Integer.TryParse(args(2), ParameterWork.BokashiLevel)
                                        If 1 < ParameterWork.InitialSize AndAlso _
                                           ParameterWork.InitialSize <= ParameterWork.FinalSize AndAlso _
                                           1 < ParameterWork.BokashiLevel Then
                                            ' SortedList.Add throws on a second entry with the
                                            ' same InitialSize, which fails the whole read with RC
                                            ' 1008.
                                            SortedList_NormalPtn.Add(ParameterWork.InitialSize, ParameterWork)
                                        End If
                                    End If
                                End If
                            Next

                        ' デジタル迷彩パラメーターの登録処理 ※複数件有る前提
                        Case "DIDITAL"
                            For Each nn As XmlNode In NodeWork.ChildNodes
                                If nn.Name = "value" Then
                                    Dim args() As String = nn.InnerText.Split(","c)
                                    ParameterWork.InitialSize = 0
                                    ParameterWork.FinalSize = 0
                                    ParameterWork.BokashiLevel = 0
                                    If args.Count = 3 Then
                                        Integer.TryParse(args(0), ParameterWork.InitialSize)
                                        Integer.TryParse(args(1), ParameterWork.FinalSize)
                                        Integer.TryParse(args(2), ParameterWork.BokashiLevel)
                                        If 1 < ParameterWork.InitialSize AndAlso _
                                           ParameterWork.InitialSize <= ParameterWork.FinalSize AndAlso _
                                           1 < ParameterWork.BokashiLevel Then
                                            SortedList_DigitalPtn.Add(ParameterWork.InitialSize, ParameterWork)
                                        End If
                                    End If
                                End If
                            Next

                    End Select

                Next

                ' 通常迷彩パラメータチェック
                RC = 1009
                If SortedList_NormalPtn.Count = 0 Then
                    Throw New ApplicationException
                End If

                ' SortedList.Values enumerates by key, so the list ends up in ascending
                ' InitialSize order; entries written as 30 then 10 come out as 10, 30.
                MyConfig.NormalParameters = New List(Of SIZE_PARM)
                For Each parameter As SIZE_PARM In SortedList_NormalPtn.Values
                    MyConfig.NormalParameters.Add(parameter)
                Next

                ' デジタル迷彩パラメータチェック
                RC = 1010
                If SortedList_DigitalPtn.Count = 0 Then
                    Throw New ApplicationException
                End If

                MyConfig.DigitalParameters = New List(Of SIZE_PARM)
                For Each parameter As SIZE_PARM In SortedList_DigitalPtn.Values
                    MyConfig.DigitalParameters.Add(parameter)
                Next

                ' メッシュセルの寸法設定
                RC = 1011
                NodeList_cell_size = ConfigFile.SelectNodes("/camomate/cell_size")
                If NodeList_cell_size.Count = 0 Then
                    Throw New ApplicationException
                End If

                SortedList_CellSize = New SortedList(Of Integer, Integer)

                ' Only the first cell_size element is read; values that are not numbers or not
                ' positive are skipped, and a repeated value throws from Add and is reported as
                ' 1011.
                For Each nn As XmlNode In NodeList_cell_size.Item(0).ChildNodes
                    If nn.Name = "value" Then
                        Dim w As Integer = 0
                        Integer.TryParse(nn.InnerText, w)
                        If w > 0 Then
                            SortedList_CellSize.Add(w, w)
                        End If
                    End If
                Next

                ' メッシュセルサイズが１件も取得できない場合は実行中止
                RC = 1012
                If SortedList_CellSize.Count = 0 Then
                    Throw New ApplicationException
                End If

                MyConfig.CellSize = New List(Of Integer)
                For Each cellSizeValue As Integer In SortedList_CellSize.Values
                    MyConfig.CellSize.Add(cellSizeValue)
                Next

                ' ディレクトリ設定
                RC = 1013
                NodeList_directory = ConfigFile.SelectNodes("/camomate/directory")
                If NodeList_directory.Count = 0 Then
                    Throw New ApplicationException
                End If

                ' ***データファイル
                MyConfig.iniDataDirectory = ""
                MyConfig.iniPictureDirectory = ""
                MyConfig.iniPatternDirectory = ""

                RC = 1014
                Dim NodeList_directory_data As XmlNodeList
                NodeList_directory_data = ConfigFile.SelectNodes("/camomate/directory/data")
                If NodeList_directory_data.Count = 0 Then
                    Throw New ApplicationException
                End If

                MyConfig.iniDataDirectory = NodeList_directory_data.Item(0).InnerText

                ' データディレクトリ作業領域に複写
                MyConfig.DataDirectory = MyConfig.iniDataDirectory
                ' "*" or a directory that no longer exists falls back to the current directory.
                ' The ini value then takes that directory too, so the exit handler, which writes
                ' only a working directory that changed, keeps the setting as read.
                If MyConfig.DataDirectory = "*" OrElse _
                    IO.Directory.Exists(MyConfig.DataDirectory) = False Then
                    MyConfig.DataDirectory = CurDir
                    MyConfig.iniDataDirectory = CurDir
                End If

                ' ***画像素材ファイル

                RC = 1015
                Dim NodeList_directory_picture As XmlNodeList
                NodeList_directory_picture = ConfigFile.SelectNodes("/camomate/directory/picture")
                If NodeList_directory_picture.Count = 0 Then
                    Throw New ApplicationException
                End If

                ' Same fallback rule as the data directory: "*" or a folder that no longer exists
                ' becomes CurDir in both copies.
                MyConfig.iniPictureDirectory = NodeList_directory_picture.Item(0).InnerText

                ' データディレクトリ作業領域に複写
                MyConfig.PictureDirectory = MyConfig.iniPictureDirectory
                If MyConfig.PictureDirectory = "*" OrElse _
                    IO.Directory.Exists(MyConfig.PictureDirectory) = False Then
                    MyConfig.PictureDirectory = CurDir
                    MyConfig.iniPictureDirectory = CurDir
                End If

                ' ***パターンファイルファイル

                RC = 1016
                Dim NodeList_directory_pattern As XmlNodeList
                NodeList_directory_pattern = ConfigFile.SelectNodes("/camomate/directory/pattern")
                If NodeList_directory_pattern.Count = 0 Then
                    Throw New ApplicationException
                End If

                MyConfig.iniPatternDirectory = NodeList_directory_pattern.Item(0).InnerText

                ' データディレクトリ作業領域に複写
                MyConfig.PatternDirectory = MyConfig.iniPatternDirectory
                If MyConfig.PatternDirectory = "*" OrElse _
                    IO.Directory.Exists(MyConfig.PatternDirectory) = False Then
                    MyConfig.PatternDirectory = CurDir
                    MyConfig.iniPatternDirectory = CurDir
                End If

                ' ***履歴ファイル履歴最大件数
                RC = 1017
                ' HistoryCount comes from how many name elements exist, not from a separate
                ' setting, so adding name elements to the file raises the limit.
                MyConfig.HistoryCount = ConfigFile.SelectNodes("/camomate/history/name").Count
                MyConfig.HistoryList = New List(Of String)
                ' Walking the nodes backwards puts the file's first name at the end of
                ' HistoryList, where the rest of the history code looks for the newest entry.
                For index = MyConfig.HistoryCount - 1 To 0 Step -1
                    MyConfig.HistoryList.Add(ConfigFile.SelectNodes("/camomate/history/name").Item(index).InnerText)
                Next
                MyConfig.HistoryUpdate = False

                RC = 1018
                ' 履歴ファイルのメニュー追加
                For index = 1 To MyConfig.HistoryCount
                    ' クリックイベントハンドラー追加
                    Dim histMenu As New ToolStripMenuItem
                    ' Items are named and numbered 1 to HistoryCount and start disabled;
                    ' menuFile_FileHistory_DropDownOpening fills in their text, Tag and state each
                    ' time the menu opens.
                    histMenu.Name = String.Format("menuFile_History{0}", index.ToString)
                    histMenu.Text = index.ToString
                    histMenu.Enabled = False
                    Me.menuFile_FileHistory.DropDownItems.Add(histMenu)
                    AddHandler histMenu.Click, AddressOf menuFile_History_Click
                Next

                ' WSCタブ初期表示色
                RC = 1019
                NodeList_wsc_tab_color = ConfigFile.SelectNodes("/camomate/options/wsctab_color")
                If NodeList_wsc_tab_color.Count = 0 Then
                    ' Without the options element the tab colour falls back to "6"; the exit
                    ' handler still compares against this value.
                    MyConfig.iniWscTabColor = "6"
                Else
                    MyConfig.iniWscTabColor = NodeList_wsc_tab_color.Item(0).InnerText
                End If
                MyConfig.WscTabColor = MyConfig.iniWscTabColor

                ' オープンステータスの設定
                MyConfig.OpenStatus = 0

            Catch ex As Exception

                ' コンフィグファイル異常時の選択処理

                If MessageBox.Show("コンフィグファイルの読込みに失敗しました。" & _
                                   "(RC=" & RC.ToString("0000") & ")" & vbCr & _
                                   vbCr & _
                                   "コンフィグファイルを初期化してもよろしいですか？", "CONFIGエラー", _
                                   MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Error) = System.Windows.Forms.DialogResult.Yes Then
                    ' Deleting the file and setting the flag makes the Do loop run again, which
                    ' recreates the file from the embedded default and reads it from the start.
                    ConfigFile = Nothing
                    File.Delete(MyConfig.ConfigFilePath)
                    ConfigRecoveryFlag = True
                Else
                    MessageBox.Show("回復不能なエラーが発生したためアプリケーションを終了します。", "アプリケーションエラー", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
                    ' MainForm_Load closes the form on this result.
                    Return 8                    ' 8:失敗
                End If

            End Try

        Loop While ConfigRecoveryFlag       ' ファイル再生成が発生した場合は再度コンフィグ情報を読み込みなおす

        Return 0    ' 0=正常
    End Function

    '
    ' 終了時警告処理
    ' 
    Private Sub MainForm_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' オープンステータス異常の場合は無条件に処理を抜ける
        If MyConfig.OpenStatus <> 0 Then
            Exit Sub
        End If

        ' A cancelled prompt or a failed save returns 2, equal to DialogResult.Cancel, and keeps
        ' the window open; choosing No lets it close without saving.
        If DataSaved = False Then
            If CheckDataSaved() = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on Application.ApplicationExit after the form has closed and writes the settings file
    ''' once, and only when the directories, the history or the tab colour changed during the
    ''' session.
    ''' </summary>
    Private Sub CamoMate_Exit(sender As Object, e As EventArgs)

        ' オープンステータス異常の場合は無条件に処理を抜ける
        If MyConfig.OpenStatus <> 0 Then
            Exit Sub
        End If

        Dim SaveConfig As Boolean = False

        ' The directories are written back only when a working value differs from its value at
        ' startup.
        If MyConfig.iniDataDirectory = MyConfig.DataDirectory AndAlso _
           MyConfig.iniPictureDirectory = MyConfig.PictureDirectory AndAlso _
           MyConfig.iniPatternDirectory = MyConfig.PatternDirectory Then
        Else
            ' All three directory nodes are rewritten together as soon as any one of them differs.
            ConfigFile.SelectNodes("/camomate/directory/data").Item(0).InnerText = MyConfig.DataDirectory
            ConfigFile.SelectNodes("/camomate/directory/picture").Item(0).InnerText = MyConfig.PictureDirectory
            ConfigFile.SelectNodes("/camomate/directory/pattern").Item(0).InnerText = MyConfig.PatternDirectory

            SaveConfig = True
        End If

        If MyConfig.HistoryUpdate Then

            ' Tracks paths already written so each path appears in the file once.
            Dim BeforeHist As New Dictionary(Of String, String)
            Dim DataWork As String = ""

            Dim HstNo As Integer = 0

            ' HistoryList is walked from its end, newest first, so the newest path lands in the
            ' first name node; a list a, b, a writes a and then b.
            For ix As Integer = MyConfig.HistoryList.Count - 1 To 0 Step -1

                DataWork = MyConfig.HistoryList.Item(ix)

                If BeforeHist.ContainsKey(DataWork) = False Then
                    ' 履歴件数の加算
                    HstNo += 1

                    ' ファイル履歴情報の更新
                    ConfigFile.SelectNodes("/camomate/history/name").Item(HstNo - 1).InnerText = DataWork

                    ' 履歴最大件数分の登録が終わった場合はループ終了
                    If HstNo = MyConfig.HistoryCount Then
                        ' Stops once all HistoryCount name nodes are filled, which drops the
                        ' oldest entries.
                        Exit For
                    End If

                    ' 重複チェック用辞書に登録（※ブランクは登録しない）
                    If DataWork.Length > 0 Then
                        ' Blank paths are never added to the dictionary, so each blank entry takes
                        ' its own slot.
                        BeforeHist.Add(DataWork, HstNo.ToString)
                    End If

                End If

            Next

            SaveConfig = True
        End If

        ' WSCカラータブの初期表示色が前回の終了時から変更された場合はコンフィグファイルを更新対象にセットする
        If MyConfig.iniWscTabColor <> MyConfig.WscTabColor Then

            ConfigFile.SelectNodes("/camomate/options/wsctab_color").Item(0).InnerText = MyConfig.WscTabColor
            SaveConfig = True

        End If

        If SaveConfig Then
            ' Save overwrites the whole settings file from the in-memory document, including nodes
            ' that were not changed.
            ConfigFile.Save(MyConfig.ConfigFilePath)
        End If

    End Sub

    ''' <summary>
    ''' Any change to the three boxes, from the user or from code such as New, Open and the reset
    ''' button, copies the values into the fields and marks the data unsaved.
    ''' </summary>
    Private Sub Parameter_Changed(sender As Object, e As EventArgs) Handles numHaba.ValueChanged, numTakasa.ValueChanged, numExpansionRatio.ValueChanged

        ImageHaba = CInt(numHaba.Value)
        ImageTakasa = CInt(numTakasa.Value)
        ExpRatio = CInt(numExpansionRatio.Value)

        ' データ未保存状態をセット
        DataSaved = False

    End Sub

    ''' <summary>
    ''' Marks the data unsaved when size or ratio differs from the values at the last recorded draw;
    ''' New and Open call it first so a pending change counts before the save prompt.
    ''' </summary>
    Private Sub ParameterBox_LostFocus(sender As Object, e As EventArgs)

        If ImageHaba <> LastDrawHaba OrElse _
            ImageTakasa <> LastDrawTakasa OrElse _
            ExpRatio <> LastDrawExpRatio Then
            ' 描画終了後にズームパラメータに変更があった場合はデータ未保存状態をセット
            DataSaved = False
        End If

    End Sub

    ''' <summary>
    ''' Only acts when the ratio is not already 100, so clicking it at 100 leaves DataSaved
    ''' untouched.
    ''' </summary>
    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click

        ' 拡大縮小率の初期化
        If Me.numExpansionRatio.Value <> 100 Then
            Me.numExpansionRatio.Value = 100
            Parameter_Changed(Nothing, Nothing)
            DataSaved = False
        End If

    End Sub

    ''' <summary>
    ''' Full redraw of every visible layer. The button is disabled and relabelled and the form
    ''' refreshed before DrawProc, so the busy state shows during the draw; the double collection
    ''' afterwards frees bitmaps the redraw dropped.
    ''' </summary>
    Private Sub btnAllPaint_Click(sender As Object, e As EventArgs) Handles btnDrawAll.Click

        ' カーソルを砂時計に変更
        Me.Cursor = Cursors.WaitCursor

        Me.btnDrawAll.Text = "描 画 中"
        Me.lblPictureTitle.Text = String.Format("{0} ({1:0} × {2:0})", MyConfig.DataName, ImageHaba, ImageTakasa)
        Me.btnDrawAll.Enabled = False
        Me.Refresh()
        ' True forces every visible layer to regenerate its bitmap, not only those not yet drawn.
        DrawProc(True)
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()

        Me.btnDrawAll.Text = "全 体 描 画"
        Me.btnDrawAll.Enabled = True

        ' ファイル名入力フォーカスを設定
        Me.btnDrawAll.Focus()

        ' カーソルを通常表示へ戻す
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Composites visible layers bottom to top into a new CamoBitmap and shows it, scaled when
    ''' ZoomSize is not 1. ReDrawFlag True regenerates every visible layer; False regenerates only
    ''' layers whose Drawn flag is false, which is how a zoom change reuses the existing layer
    ''' bitmaps.
    ''' </summary>
    Public Sub DrawProc(ReDrawFlag As Boolean)

        ' 描画処理
        Dim index As Integer = -1
        Me.picCamouflage.Width = ImageHaba
        Me.picCamouflage.Height = ImageTakasa
        ' The picture box lets go of its image before the old bitmaps are disposed, so it never
        ' paints a disposed bitmap.
        Me.picCamouflage.Image = Nothing
        If CamoBitmap IsNot Nothing Then CamoBitmap.Dispose()
        If ZoomCamoBitmap IsNot Nothing Then ZoomCamoBitmap.Dispose()

        ' Blank start image; it stays blank when the background layer is hidden, so the upper
        ' layers are drawn over an empty ground.
        CamoBitmap = New Bitmap(ImageHaba, ImageTakasa)
        Dim g As System.Drawing.Graphics, b As Bitmap

        For Each LayerInfo As MainForm.LAYER_OBJECT In LayerList
            index += 1
            If LayerInfo.LayerForm.Visible Then

                If ReDrawFlag OrElse LayerInfo.LayerForm.GetPropertyForm.Drawn = False Then
                    LayerInfo.LayerForm.GetPropertyForm.DrawLayerBitmap()
                End If

                If index = 0 Then
                    '
                    ' 一番下のレイヤー
                    '
                    CamoBitmap.Dispose()
                    ' The background replaces the blank image with a copy, so later DrawImage
                    ' calls never paint into the layer's own bitmap.
                    CamoBitmap = CType(LayerInfo.LayerForm.GetPropertyForm.GetBitmap.Clone, Bitmap)

                Else
                    g = System.Drawing.Graphics.FromImage(CamoBitmap)
                    b = LayerInfo.LayerForm.GetPropertyForm.GetBitmap
                    ' Each upper layer is stretched to the composite size, so a layer bitmap of
                    ' another size still covers the whole picture.
                    g.DrawImage(b, 0, 0, CamoBitmap.Width, CamoBitmap.Height)

                    g.Dispose()
                End If

            End If
        Next

        If Me.ZoomSize = 1.0 Then

            ' 倍率が100%の場合

            Me.picCamouflage.Image = CamoBitmap

        Else

            '
            ' ズーム画像生成
            '

            Try

                ' ピクチャーボックスの大きさをズームサイズに合わせる
                Me.picCamouflage.Width = CInt(ImageHaba * Me.ZoomSize)
                ' Sizes scale with the zoom: at 0.5 a 1000 by 800 image shows as 500 by 400, and
                ' CInt rounds fractional results.
                Me.picCamouflage.Height = CInt(ImageTakasa * Me.ZoomSize)

                ' ズーム画像のビットマップ作成
                Me.ZoomCamoBitmap = New Bitmap(Me.picCamouflage.Width, Me.picCamouflage.Height)
                g = System.Drawing.Graphics.FromImage(Me.ZoomCamoBitmap)

                ' Stretches the whole composite into the zoom bitmap in one call; CamoBitmap
                ' itself stays at full size.
                g.DrawImage(CamoBitmap, 0, 0, ZoomCamoBitmap.Width, ZoomCamoBitmap.Height)
                Me.picCamouflage.Image = Me.ZoomCamoBitmap

                g.Dispose()

            Catch ex As Exception
                MessageBox.Show("画像の拡大・縮小処理に失敗しました。" & vbCr & _
                                vbCr & _
                                ex.Message, "内部エラー", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)

                ' メニュー設定
                Me.btnZoomOut.Visible = True
                Me.btnZoomIn.Visible = True
                Me.barZoomSize.Visible = True
                Me.lblZoomRatio.Visible = True
                Exit Sub
            End Try

        End If

        ' 画像フォームのスクロール処理設定
        Me.ImagePanel.AutoScroll = True
        ' The scroll area follows the displayed size, zoomed or not.
        Me.ImagePanel.AutoScrollMinSize = New Size(Me.picCamouflage.Width, Me.picCamouflage.Height)

        ' カーソル設定・可視化
        Me.picCamouflage.Cursor = New System.Windows.Forms.Cursor(My.Resources.hand32x32.Handle)
        Me.picCamouflage.Visible = True
        ' The drag start point is reset for the new image.
        Me.PicPositionX = 0
        Me.PicPositionY = 0

        ' メニュー設定
        Me.btnZoomOut.Visible = True
        Me.btnZoomIn.Visible = True
        Me.barZoomSize.Visible = True
        Me.lblZoomRatio.Visible = True

    End Sub

    '
    ' 共通セルサイズの使用可否・サイズ変更処理
    '
    Public Sub CommonCellUse_Change(UseCheck As Boolean, CommonSize As Integer)

        ' The flag is stored first because CommonCellSize_Change only takes the new size while it
        ' is set.
        ComnCellSizeUse = UseCheck
        CommonCellSize_Change(CommonSize)

    End Sub

    '
    ' 共通セルサイズのサイズ変更処理
    '
    Public Sub CommonCellSize_Change(CommonSize As Integer)

        ' セルの大きさを各プロパティフォームに適用
        If ComnCellSizeUse Then
            ' 共通セルサイズ使用中の場合は新しいサイズを変数にセット
            Me.ComnCellSize = CommonSize
        End If

        ' 各プロパティフォームに適用
        SetAllLayerCellInfo()

    End Sub

    '
    ' 全レイヤーへの共通セルサイズ・将棋格子を使用するか否かの設定
    '
    Private Sub SetAllLayerCellInfo()
        ' The common size goes into both the bar and the number box of every layer; when common
        ' size is off only the check box is cleared and each layer keeps its own size.
        Dim pf As PropertyForm

        For Each LayerInfo As MainForm.LAYER_OBJECT In LayerList
            pf = LayerInfo.LayerForm.GetPropertyForm
            pf.ProgramToValueChange = True
            pf.chkCellSize.Checked = Me.ComnCellSizeUse

            If Me.ComnCellSizeUse Then
                pf.barCellSize.Value = Me.ComnCellSize
                pf.numCellSize.Value = Me.ComnCellSize
            End If

            pf.ProgramToValueChange = False
        Next
    End Sub

    ''' <summary>
    ''' Inserts a new layer just above the current one and makes it current. Names come from the
    ''' ever-rising LastLayerNo: if it becomes 3 and a layer already has the name built from 3, the
    ''' loop tries the same name with "_1", then "_2", until one is free.
    ''' </summary>
    Private Sub btnLayerAdd_Click(sender As Object, e As EventArgs) Handles btnLayerAdd.Click, menuLayer_AddLayer.Click
        ' レイヤーの追加

        ' 追加対象レイヤーの序数を求める(この行が追加レイヤーの挿入位置となる)
        Dim ix As Integer = GetCurrentLayerNo() + 1

        ' 既存のレイヤー名を格納するための辞書を用意
        Dim layernameList As New Dictionary(Of String, Integer)

        ' 最後に追加したレイヤーの序数を繰り上げる
        LastLayerNo += 1

        ' 辞書にレイヤー情報を登録(キーはレイヤー名)
        For Each ExistLayer As LAYER_OBJECT In LayerList
            layernameList.Add(ExistLayer.LayerForm.GetLayerName, 0)
        Next

        ' レイヤー名を初期化
        Dim LayerNameBase As String
        Dim LayerNameWork As String
        LayerNameBase = String.Format("レイヤー{0:0}", LastLayerNo)
        LayerNameWork = LayerNameBase

        Dim ixx As Integer = 0

        ' レイヤー名が未使用になるまでループ
        While layernameList.ContainsKey(LayerNameWork)
            ixx += 1
            LayerNameWork = String.Format("{0}_{1:0}", LayerNameBase, ixx)
        End While

        ' 新規レイヤーのレイヤー・オブジェクトの生成と登録
        Dim LayerInfo As LAYER_OBJECT
        ' The number passed here is LastLayerNo, not the layer's position in LayerList.
        LayerInfo.LayerForm = New LayerForm(Me, LayerNameWork, LastLayerNo)
        LayerInfo.LayerButton = New Button
        ToolTipMsg.SetToolTip(LayerInfo.LayerButton, "カレントレイヤーを描画します")

        ' レイヤー一覧に追加レイヤーを登録
        Me.LayerList.Insert(ix, LayerInfo)

        ' レイヤーパネルのセットアップ
        SetLayerPanel(ix)

        ' データ変更フラグのセット
        DataSaved = False

    End Sub

    '
    ' レイヤーの複写処理
    '
    Private Sub btnLayerCopy_Click(sender As Object, e As EventArgs) Handles btnLayerCopy.Click, menuLayer_CopyLayer.Click

        ' コピー元レイヤーの序数を取得
        Dim cIX As Integer = GetCurrentLayerNo()

        ' 複写したレイヤーの挿入位置を決定
        Dim ix As Integer = cIX + 1

        ' コピーレイヤー名の決定
        Dim LayerNameCopy As String = LayerList(cIX).LayerForm.GetLayerName & "のコピー"
        ' A second copy of the same layer gets a suffix, as a new layer does: "のコピー_1".
        Dim ixx As Integer = 0
        While LayerList.Exists(Function(l) l.LayerForm.GetLayerName = LayerNameCopy)
            ixx += 1
            LayerNameCopy = String.Format("{0}のコピー_{1:0}", LayerList(cIX).LayerForm.GetLayerName, ixx)
        End While

        ' 最後に追加したレイヤーの序数を繰り上げる
        LastLayerNo += 1

        ' 新規レイヤーのレイヤー・オブジェクトの生成と登録
        Dim LayerInfo As LAYER_OBJECT
        ' The copy is built fresh, then filled from the source's PropertyForm before it enters
        ' LayerList, so SetLayerPanel wires its button like any new layer.
        LayerInfo.LayerForm = New LayerForm(Me, LayerNameCopy, LastLayerNo)
        LayerInfo.LayerButton = New Button
        ToolTipMsg.SetToolTip(LayerInfo.LayerButton, "カレントレイヤーを描画します")

        ' レイヤー複写処理
        LayerList(cIX).LayerForm.GetPropertyForm.Copy(LayerInfo.LayerForm.GetPropertyForm)

        ' レイヤー一覧に追加レイヤーを登録
        Me.LayerList.Insert(ix, LayerInfo)

        ' レイヤーパネルのセットアップ
        SetLayerPanel(ix)

        ' データ変更フラグのセット
        DataSaved = False

    End Sub

    ''' <summary>
    ''' Removes the current layer and makes the one below it current. Index 0 must not reach here:
    ''' SettingLayerButton leaves the delete button disabled for FocusNo 0 and the layer menu copies
    ''' that state, since ix - 1 would otherwise be -1.
    ''' </summary>
    Private Sub btnLayerDelete_Click(sender As Object, e As EventArgs) Handles btnLayerDelete.Click, menuLayer_DeleteLayer.Click
        ' レイヤーの削除

        '１番下のレイヤーは削除できない
        Dim ix As Integer = GetCurrentLayerNo()

        ' レイヤー削除処理
        Me.LayerList.RemoveAt(ix)

        ' 前のレイヤーを表示
        SetLayerPanel(ix - 1)

        ' データ変更フラグのセット
        DataSaved = False

    End Sub

    ''' <summary>
    ''' Moves the current layer one place toward the top, a higher index, and keeps it current.
    ''' SettingLayerButton only enables this for layers above the background and below the top, so
    ''' ix + 1 stays a valid position.
    ''' </summary>
    Private Sub btnLayerUp_Click(sender As Object, e As EventArgs) Handles btnLayerUp.Click, menuLayer_MoveUpLayer.Click
        ' レイヤーの１ランク上げ処理

        Dim ix As Integer = GetCurrentLayerNo()
        Dim layerWork As LAYER_OBJECT = Me.LayerList(ix)

        ' レイヤー一覧から削除
        Me.LayerList.RemoveAt(ix)

        ' レイヤー一覧に再挿入
        Me.LayerList.Insert(ix + 1, layerWork)

        ' 再描画
        SetLayerPanel(ix + 1)

        ' データ変更フラグのセット
        DataSaved = False

    End Sub

    ''' <summary>
    ''' Moves the current layer one place toward the background and keeps it current. It is enabled
    ''' only for FocusNo 2 or more, so the background at index 0 is never displaced.
    ''' </summary>
    Private Sub btnLayerDown_Click(sender As Object, e As EventArgs) Handles btnLayerDown.Click, menuLayer_MoveDownLayer.Click
        ' レイヤーの１ランク下げ処理

        Dim ix As Integer = GetCurrentLayerNo()
        Dim layerWork As LAYER_OBJECT = Me.LayerList(ix)

        ' レイヤー一覧から削除
        Me.LayerList.RemoveAt(ix)

        ' レイヤー一覧に再挿入
        Me.LayerList.Insert(ix - 1, layerWork)

        ' 再描画
        SetLayerPanel(ix - 1)

        ' データ変更フラグのセット
        DataSaved = False

    End Sub

    ''' <summary>
    ''' The current layer is the one whose LayerForm background colour equals the picCurrentColor
    ''' swatch; with no match it returns 0, the background.
    ''' </summary>
    Private Function GetCurrentLayerNo() As Integer
        For ix As Integer = 0 To Me.LayerList.Count - 1
            Dim LayerInfo As MainForm.LAYER_OBJECT
            LayerInfo = Me.LayerList(ix)
            If LayerInfo.LayerForm.BackColor = picCurrentColor.BackColor Then
                Return ix
            End If
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Selects the whole number on focus so typing replaces it; the length comes from the value, so
    ''' 1000 selects four characters.
    ''' </summary>
    Private Sub numHaba_GotFocus(sender As Object, e As EventArgs) Handles numHaba.GotFocus, numTakasa.GotFocus, numExpansionRatio.GotFocus

        Dim num As NumericUpDown = CType(sender, NumericUpDown)
        ' 入力フォーカスを受け取ったら全選択状態とする
        num.Select(0, num.Value.ToString().Length)

    End Sub

    '
    ' レイヤー操作ボタンの状態設定処理
    '
    Public Sub SettingLayerButton(FocusNo As Integer)
        ' すべてのボタンを使用不可に
        btnLayerDelete.Enabled = False
        ' Everything starts disabled and grey; the checks below turn on again only what the
        ' focused layer allows. The add button is never touched here.
        btnLayerCopy.Enabled = False
        btnLayerUp.Enabled = False
        btnLayerDown.Enabled = False

        ' すべてのボタン画像をグレーにする
        btnLayerDelete.Image = My.Resources.LayerDeleteGray
        btnLayerCopy.Image = My.Resources.LayerCopyGray
        btnLayerUp.Image = My.Resources.LayerUpGray
        btnLayerDown.Image = My.Resources.LayerDownGray

        ' With only the background, or with the background focused, everything stays off. With
        ' four layers: FocusNo 1 allows delete, copy and up; FocusNo 2 allows all four; FocusNo 3,
        ' the top, allows delete, copy and down.
        If LayerList.Count = 1 Or FocusNo = 0 Then
            ' デフォルトレイヤーの場合は背景色以外はすべて操作不可
            Exit Sub
        End If

        ' 操作対象レイヤーが通常レイヤーだった場合は

        '
        ' レイヤー削除・レイヤー複製有効
        '

        btnLayerDelete.Enabled = True
        btnLayerCopy.Enabled = True
        btnLayerDelete.Image = My.Resources.LayerDeleteB
        btnLayerCopy.Image = My.Resources.LayerCopyB

        '
        ' レイヤー下移動
        '
        If FocusNo >= 2 Then
            ' ２以上のレイヤーを選択している場合は有効
            btnLayerDown.Enabled = True
            btnLayerDown.Image = My.Resources.LayerDownB
        End If

        '
        ' レイヤー上移動
        '
        If Me.LayerList.Count >= 3 AndAlso 1 <= FocusNo AndAlso FocusNo < LayerList.Count - 1 Then
            ' ３レイヤー以上かつ、
            ' ２レイヤー目以上かつ
            ' トップレイヤー以外のレイヤーを選択している場合は有効 ※１レイヤー目（背景レイヤー）は選択されていないことが前提
            btnLayerUp.Enabled = True
            btnLayerUp.Image = My.Resources.LayerUpB
        End If

    End Sub

    '
    ' レイヤーパネルの表示処理
    '
    Private Sub SetLayerPanel(ByVal CurrentNo As Integer)
        ' The top layer is shown first and the background (index 0) last.
        LayerTable.SuspendLayout()
        ' The table is rebuilt from scratch on every call, which also drops controls of layers no
        ' longer in LayerList.
        LayerTable.Controls.Clear()
        LayerTable.RowStyles.Clear()
        LayerTable.RowCount = LayerList.Count
        LayerTable.Height = 0
        ' Rows run top layer first: with three layers index 2 goes to row 0 and the background to
        ' row 2, the row being Count - 1 - ix.
        For ix As Integer = LayerList.Count - 1 To 0 Step -1
            Dim LayerInfo As LAYER_OBJECT = LayerList(ix)
            ' A new button has no Tag yet; it is wired to its layer's draw only once.
            If LayerInfo.LayerButton.Tag Is Nothing Then
                LayerInfo.LayerButton.Tag = LayerInfo.LayerForm
                LayerInfo.LayerButton.Text = "レイヤー描画"
                LayerInfo.LayerButton.Dock = DockStyle.Fill
                LayerInfo.LayerForm.Dock = DockStyle.Fill
                ' Without the Tag check each rebuild would add another Click handler, and one
                ' click would draw the layer several times.
                AddHandler LayerInfo.LayerButton.Click, AddressOf LayerInfo.LayerForm.GetPropertyForm.DrawButton_Click
            End If
            ' A row is the form's height plus its top and bottom margins, and the table height
            ' grows by the sum of all rows.
            Dim RowHeight As Integer = LayerInfo.LayerForm.Height + LayerInfo.LayerForm.Margin.Vertical
            LayerTable.RowStyles.Add(New RowStyle(SizeType.Absolute, RowHeight))
            LayerTable.Height += RowHeight
            LayerTable.Controls.Add(LayerInfo.LayerForm, 0, LayerList.Count - 1 - ix)
            LayerTable.Controls.Add(LayerInfo.LayerButton, 1, LayerList.Count - 1 - ix)
        Next
        LayerTable.ResumeLayout()

        ' The layer becomes current as a click on it makes it.
        InvokeOnClick(LayerList(CurrentNo).LayerForm, EventArgs.Empty)
    End Sub

    '
    ' 画像のドラック処理
    '
    Private Sub picCamouflage_MouseMove(sender As Object, e As MouseEventArgs) Handles picCamouflage.MouseMove

        ' AutoScrollPosition reads back negative, so 0 - X turns it into the positive offset the
        ' setter expects. The new offset is the old one plus the distance from the grab point:
        ' scrolled 100, grabbed at x 300, mouse now at 280 gives 120.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' 左ボタン押下時の処理
            ImagePanel.AutoScrollPosition = New Point(0 - ImagePanel.AutoScrollPosition.X + PicPositionX - e.X, 0 - ImagePanel.AutoScrollPosition.Y + PicPositionY - e.Y)
        Else
            ' 左ボタン非押下時の処理
            PicPositionX = e.X
            PicPositionY = e.Y
        End If

    End Sub

    '
    ' ファイル操作
    '
    Private Sub menuFile_New_Click(sender As Object, e As EventArgs) Handles menuFile_New.Click
        ' 新規作成設定

        ' ズームパラメータのフォーカスロスト時イベントを呼び出してズームパラメータの変更を記録する
        ParameterBox_LostFocus(Nothing, Nothing)

        ' 未保存データがある場合は保存するか否か選択する
        If DataSaved = False Then
            ' Cancel, or a save that fails, abandons the reset and keeps the current drawing.
            If CheckDataSaved() = Windows.Forms.DialogResult.Cancel Then
                ' キャンセルが選択された場合は処理中断
                Exit Sub
            End If
        End If

        ' 全レイヤーのメモリを解放
        Dim LayerInfoNothing As LAYER_OBJECT
        ' Entries are overwritten with an empty structure before the list is replaced, so the old
        ' list no longer holds the layer forms when the collection runs.
        For ix As Integer = 0 To LayerList.Count - 1
            LayerList.Item(ix) = LayerInfoNothing
        Next

        ' 未使用メモリの強制解放
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()

        ' レイヤーオブジェクト一覧の初期化
        Me.LayerList = New List(Of LAYER_OBJECT)

        ' 最後に追加したレイヤーの序数をリセットする
        LastLayerNo = 0

        ' レイヤー一覧に背景レイヤーを追加
        Dim LayerInfo As LAYER_OBJECT
        ' The background is rebuilt as in MainForm_Load, with LastLayerNo back at 0.
        LayerInfo.LayerForm = New LayerForm(Me, "背景", 0)
        LayerInfo.LayerButton = New Button
        ToolTipMsg.SetToolTip(LayerInfo.LayerButton, "カレントレイヤーを描画します")

        Me.LayerList.Add(LayerInfo)

        ' レイヤーパネルにレイヤー情報表示
        SetLayerPanel(0)

        ' 拡大・縮小を初期化
        Me.barZoomSize.Value = 5
        ' Called directly because the bar may already be at 5, and setting the same Value raises
        ' no ValueChanged to reset ZoomSize.
        barZoomSize_ValueChanged(Nothing, Nothing)

        ' 画像を非表示に変更
        Me.picCamouflage.Visible = False

        ' 画像フォームのスクロールバーを削除
        Me.ImagePanel.AutoScroll = False

        ' ズーム関連ボタンを非表示にする
        Me.btnZoomOut.Visible = False
        Me.btnZoomIn.Visible = False
        Me.barZoomSize.Visible = False
        Me.lblZoomRatio.Visible = False

        ' 寸法パラメータを初期化
        Me.numHaba.Value = Math.Max(Me.numHaba.Minimum, Math.Min(1000, Me.numHaba.Maximum))
        Me.numTakasa.Value = Math.Max(Me.numTakasa.Minimum, Math.Min(800, Me.numTakasa.Maximum))
        Me.numExpansionRatio.Value = 100

        ' パラメータ変更イベントを呼び出してパラメータの変更を記録する
        Parameter_Changed(Me, Nothing)

        ' 前回描画時のズームパラメータをセット
        LastDrawHaba = ImageHaba
        LastDrawTakasa = ImageTakasa
        LastDrawExpRatio = ExpRatio

        ' ファイル情報の初期化
        MyConfig.DataFilePath = ""
        MyConfig.DataName = "新しいイメージ"

        ' タイトル設定
        SetTitleDataName()

        ' ファイル操作メニュー設定
        Me.menuFile_Save.Enabled = False

        ' データの保存済み状態にする
        DataSaved = True

        ' ファイル名入力フォーカスを設定
        Me.btnDrawAll.Focus()

    End Sub

    '
    ' ファイルオープン処理
    '
    Private Sub menuFile_Open_Click(sender As Object, e As EventArgs) Handles menuFile_Open.Click

        ' ズームパラメータのフォーカスロスト時イベントを呼び出してズームパラメータの変更を記録する
        ParameterBox_LostFocus(Nothing, Nothing)

        ' 未保存データがある場合は保存するか否か選択する
        If DataSaved = False Then
            If CheckDataSaved() = Windows.Forms.DialogResult.Cancel Then
                ' キャンセルが選択された場合は処理中断
                Exit Sub
            End If
        End If

        Dim FilePath As String

        ' ファイル選択処理

        Dim ofd As New OpenFileDialog
        ' The dialog opens in the current data directory; only a successful open moves that
        ' directory to the file's folder.
        ofd.FileName = ""
        ofd.InitialDirectory = MyConfig.DataDirectory
        ofd.Filter = _
            "CamoMateファイル(*.camo)|*.camo|すべてのファイル|*.*"
        ofd.FilterIndex = 0

        ofd.Title = "開くファイルを選択してください"
        ofd.RestoreDirectory = False
        ofd.CheckFileExists = True
        ofd.CheckPathExists = True

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' ファイルが選択された時の処理

            FilePath = ofd.FileName

            ' 0 means the file was read and its layers are in LayerList; any other value is the
            ' step code already shown to the user.
            Dim RC As Integer = OpenFile_Proc(FilePath)
            If RC = 0 Then
                ' A full redraw builds every layer bitmap from the loaded settings before the data
                ' is marked saved.
                btnAllPaint_Click(Nothing, Nothing)

                MyConfig.DataDirectory = Path.GetDirectoryName(FilePath)
                MyConfig.DataFilePath = FilePath
                MyConfig.DataName = Path.GetFileNameWithoutExtension(FilePath)

                ' タイトル設定
                SetTitleDataName()

                ' ファイル操作メニュー設定
                Me.menuFile_Save.Enabled = True

                ' Set after the load, whose changes to the size boxes marked the data unsaved.
                DataSaved = True

                ' ファイル名入力フォーカスを設定
                Me.btnDrawAll.Focus()

            End If
        End If

    End Sub

    '
    ' ファイルオープンサブ処理
    '
    Private Function OpenFile_Proc(OpenFileName As String) As Integer

        ' Reads a saved data file into the form. workErrorCode holds the step reached; any
        ' exception lands in the Catch, which shows that code, restores the size boxes and, once
        ' the old layers were set aside, restores those too. Returns 0 on success and the step
        ' code otherwise.
        Dim XmlDoc As New Xml.XmlDocument
        Dim LayerList As Xml.XmlNodeList
        Dim ImageList As Xml.XmlNode
        Dim ImageData As String
        Dim LayerNode As Xml.XmlNode

        Dim CamoDataExpRatioList As Xml.XmlNodeList   ' CamoMate用データファイル 引き伸ばし率項目一覧
        Dim CamoDataSizeList As Xml.XmlNodeList       ' CamoMate用データファイル 画像寸法項目一覧

        Dim ExpMag As Single

        Dim PicInfoWork() As String

        Dim SortedList_Layer As SortedList(Of Integer, Xml.XmlNode)
        Dim ptn As PropertyForm.PATTERN_PARAMETERS
        Dim BitmapWork As Bitmap
        Dim ByteArrayWork() As Byte
        Dim ImgConv As ImageConverter
        Dim PtrnWork As Xml.XmlNode
        Dim ix As Integer

        Dim workErrorCode As Integer
        ' The drawing as it was, given back when the file is refused
        Dim OldLayerList As List(Of LAYER_OBJECT) = Nothing
        ' Saved before any box is touched, so a refused file leaves size and ratio as they were.
        Dim OldSize() As Decimal = {Me.numHaba.Value, Me.numTakasa.Value, Me.numExpansionRatio.Value}
        Dim ImgInfo As ZipPicture = Nothing

        ' ファイルの有無の確認

        If File.Exists(OpenFileName) = False Then

            ' A file that has vanished, such as a stale history entry, is reported without
            ' touching anything and returns 3001.
            MessageBox.Show("指定されたファイルが見つかりません。" & vbCr & vbCr & OpenFileName, "オープンエラー", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            OpenFile_Proc = 3001
            Exit Function
        End If

        Try
            workErrorCode = 3001
            ' With no resolver the load fetches no external DTD or entity.
            XmlDoc.XmlResolver = Nothing
            XmlDoc.Load(OpenFileName)

            ' 寸法重心
            workErrorCode = 3002
            CamoDataSizeList = XmlDoc.SelectNodes("/camomate_data/picture/size")
            If CamoDataSizeList.Count = 0 Then
                Throw New ApplicationException
            End If

            workErrorCode = 3003
            PicInfoWork = CamoDataSizeList.Item(0).InnerText.Split(","c)
            ' The size text is "width, height". A missing height throws with code 3004, and a
            ' number that doesn't parse becomes 0, which the box refuses like any size outside its
            ' range (3003 or 3004).
            Integer.TryParse(PicInfoWork(0).Trim, ImageHaba)
            Me.numHaba.Value = ImageHaba
            workErrorCode = 3004
            Integer.TryParse(PicInfoWork(1).Trim, ImageTakasa)
            Me.numTakasa.Value = ImageTakasa

            workErrorCode = 3005
            CamoDataExpRatioList = XmlDoc.SelectNodes("/camomate_data/picture/expansion_ratio")
            If CamoDataExpRatioList.Count = 0 Then
                Throw New ApplicationException
            End If

            workErrorCode = 3006
            ' A value that doesn't parse leaves ExpMag at 0, which the box refuses. "2.50" gives
            ' ExpRatio 250.
            Single.TryParse(CamoDataExpRatioList.Item(0).InnerText, ExpMag)
            ExpRatio = CInt(ExpMag * 100)
            Me.numExpansionRatio.Value = ExpRatio

            ' レイヤー関連の処理
            workErrorCode = 3007
            ' Layers are ordered by their level attribute, not by document order; a repeated or
            ' missing level fails with 3007.
            LayerList = XmlDoc.SelectNodes("/camomate_data/layers/layer")
            SortedList_Layer = New SortedList(Of Integer, Xml.XmlNode)
            For ix = 0 To LayerList.Count - 1
                LayerNode = LayerList.Item(ix)
                SortedList_Layer.Add(CInt(LayerNode.Attributes("level").Value), LayerNode)
            Next

            ' 先頭レイヤーは背景レイヤーであることが必須
            workErrorCode = 3008
            ' Item(0) looks up the key 0, so the file must have a layer with level 0 and its type
            ' must be background; otherwise the read fails with 3008.
            If SortedList_Layer.Item(0).Attributes("type").Value <> "background" Then
                Throw New ApplicationException
            End If

            ' 画像情報取得
            workErrorCode = 3009
            ' The image element is optional, since saving removes it when no pattern has an image.
            ' Its base64 text was wrapped into lines on save, so the line breaks are stripped
            ' before decoding.
            ImageList = XmlDoc.SelectSingleNode("/camomate_data/image")
            If ImageList IsNot Nothing Then
                ImageData = ImageList.InnerText.Replace(vbCrLf, "")
                ImgInfo = New ZipPicture
                ImgInfo.Base64ToZip(ImageData)
            End If

            ' The old layers are dropped only once the file has passed its checks. They are kept
            ' aside, so a file refused while its layers are read also leaves the drawing as it was.
            ' レイヤー一覧の初期化
            OldLayerList = New List(Of LAYER_OBJECT)(Me.LayerList)
            For ix = 0 To Me.LayerList.Count - 1
                Me.LayerList.Item(ix) = Nothing
            Next

            ' 未使用メモリの強制解放
            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()
            System.GC.Collect()

            ' ダイアログフォームの作成
            Me.LayerList = New List(Of LAYER_OBJECT)

            ' Layers are rebuilt in ascending level; with levels 0, 1, 2 each level equals the
            ' layer's position in the new list, which SetLayerPanel(prpty_level) below relies on.
            For Each lNodeX As XmlNode In SortedList_Layer.Values

                ' レイヤー種別の如何を問わず、分割子データを読み込む

                workErrorCode = 3010
                ' レイヤー分割子の要素辞書を作成
                Dim layerPrpty As New Dictionary(Of String, XmlNode)
                ' Child elements are indexed by name; a second child with the same name fails with
                ' 3010.
                For Each lnodeY As XmlNode In lNodeX.ChildNodes
                    layerPrpty.Add(lnodeY.Name, lnodeY)
                Next

                ' レイヤー分割子組み立て用エリア
                Dim layerX As LAYER_OBJECT
                Dim pf As PropertyForm
                Dim ProWork As XmlNode

                ' レイヤーの色設定

                ' レイヤー種別
                workErrorCode = 3011
                Dim prpty_type As String = lNodeX.Attributes("type").Value
                Dim prpty_level As Integer = CInt(lNodeX.Attributes("level").Value)
                ' name and color are required for every layer; a missing one, or a colour with
                ' fewer than three numbers, fails with 3011.
                Dim prpty_name As String = layerPrpty("name").InnerText
                ' The colour text is "r, g, b" as CamoData_Save writes it, for example "128, 64,
                ' 0".
                Dim prpty_color() As String = layerPrpty("color").InnerText.Split(","c)
                Dim red As Integer = CInt(prpty_color(0).Trim)
                Dim green As Integer = CInt(prpty_color(1).Trim)
                Dim blue As Integer = CInt(prpty_color(2).Trim)


                workErrorCode = 3012
                layerX.LayerForm = New LayerForm(Me, prpty_name, prpty_level)
                pf = layerX.LayerForm.GetPropertyForm

                workErrorCode = 3013
                ' RGB packs the three values into an OLE colour value, which FromOle turns back
                ' into a Color.
                pf.ColorBox.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(red, green, blue))
                layerX.LayerButton = New Button
                ToolTipMsg.SetToolTip(layerX.LayerButton, "カレントレイヤーを描画します")

                ' 迷彩種別
                workErrorCode = 3014
                ' The background type matches no case, so its combo box is left as the new
                ' PropertyForm set it.
                Select Case prpty_type
                    Case "normal"
                        pf.cmbLayerType.SelectedValue = 1
                    Case "digital"
                        pf.cmbLayerType.SelectedValue = 2
                    Case "pattern"
                        pf.cmbLayerType.SelectedValue = 3
                End Select

                If prpty_type = "normal" OrElse prpty_type = "digital" Then
                    ' 通常画像の場合
                    ' ※背景は要素の存在自体がありえない
                    workErrorCode = 3015
                    ' The bar is set first and the number box copies the bar, so both show the
                    ' same value; a value outside the bar's range throws and fails the read.
                    Dim PtrnSize As String = layerPrpty("pattern_size").InnerText
                    pf.barCamoSize.Value = CInt(PtrnSize)
                    pf.numCamoSize.Value = pf.barCamoSize.Value

                    ' 濃度
                    workErrorCode = 3016
                    Dim fillRatio As String = layerPrpty("fill_ratio").InnerText
                    pf.barFillRatio.Value = CInt(fillRatio)
                    pf.numFillRatio.Value = pf.barFillRatio.Value

                End If

                If prpty_type = "digital" Then
                    ' デジタル迷彩の場合

                    ' セルの大きさ
                    workErrorCode = 3017
                    Dim cellSize As String = layerPrpty("cell_size").InnerText
                    pf.barCellSize.Value = CInt(cellSize)
                    pf.numCellSize.Value = pf.barCellSize.Value

                    ' セルサイズ統一属性
                    workErrorCode = 3018
                    ' unify must be exactly "yes" to tick the box; any other value clears it.
                    Dim UnifyFlag As String = layerPrpty("cell_size").Attributes("unify").Value
                    If UnifyFlag = "yes" Then
                        pf.chkCellSize.Checked = True
                    Else
                        pf.chkCellSize.Checked = False
                    End If

                End If

                If prpty_type = "pattern" Then
                    ' ランダムパターンの場合

                    workErrorCode = 3019
                    ProWork = layerPrpty("patterns")

                    ' パターンノード要素順位保存用リスト
                    Dim PtnSortedList As New SortedList(Of Integer, XmlNode)

                    ' Patterns are ordered by their no attribute; a repeated or missing no fails
                    ' with 3019.
                    For Each sNode As XmlNode In ProWork.ChildNodes
                        PtnSortedList.Add(CInt(sNode.Attributes("no").Value), sNode)
                    Next

                    ImgConv = New ImageConverter

                    For Each pNo As Integer In PtnSortedList.Keys

                        ' Entry 0 is taken from PtrnParmList as the new PropertyForm provides it,
                        ' and AddPatternParm adds one entry for each later number, so
                        ' PtrnParmList.Item(pNo) expects numbers 0, 1, 2 without gaps.
                        If pNo > 0 Then
                            ' ２個目以降のオブジェクト生成
                            workErrorCode = 3020
                            pf.AddPatternParm()
                        End If

                        PtrnWork = PtnSortedList.Item(pNo)

                        ptn = pf.PtrnParmList.Item(pNo)

                        Dim PtrnChildName As String
                        For ix = 0 To PtrnWork.ChildNodes.Count - 1
                            PtrnChildName = PtrnWork.ChildNodes.Item(ix).Name
                            Select Case PtrnChildName
                                Case "image"

                                    workErrorCode = 3021
                                    ' 画像設定

                                    If PtrnWork.ChildNodes.Item(ix).InnerText <> "*noimage" Then

                                        ' The element text is the entry name inside the packed
                                        ' images, such as IMG00001. If the file has no image
                                        ' element, ImgInfo is Nothing and this fails with 3021.
                                        ptn.ImageName = PtrnWork.ChildNodes.Item(ix).Attributes("name").Value
                                        ImageData = PtrnWork.ChildNodes.Item(ix).InnerText
                                        ByteArrayWork = ImgInfo.GetEntry(ImageData)

                                        ' ImageConverter turns the stored PNG bytes back into a
                                        ' Bitmap.
                                        BitmapWork = CType(ImgConv.ConvertFrom(ByteArrayWork), Bitmap)

                                        ptn.ThisParm.SetPattern(BitmapWork, ptn.ImageName)

                                    End If

                                Case "incidence"
                                    ' Stored as a fraction with two decimals: "0.35" becomes 35,
                                    ' the inverse of the division by 100 in CamoData_Save.
                                    workErrorCode = 3022
                                    ' 密度
                                    ptn.numPtrnDensity.Value = CInt(CSng(PtrnWork.ChildNodes.Item(ix).InnerText) * 100)

                                Case "scaling"
                                    workErrorCode = 3023
                                    ' 拡大率
                                    ptn.numZoomRatio.Value = CInt(CSng(PtrnWork.ChildNodes.Item(ix).InnerText) * 100)

                                Case "option"
                                    ' 反転オプション

                                    workErrorCode = 3024
                                    ' Each flip or rotate flag can only tick its box; "no" leaves
                                    ' it as the new form set it.
                                    If PtrnWork.ChildNodes.Item(ix).Attributes("flip_lr").Value = "yes" Then
                                        ptn.chkRndReverseLR.Checked = True
                                    End If

                                    workErrorCode = 3025
                                    If PtrnWork.ChildNodes.Item(ix).Attributes("flip_ud").Value = "yes" Then
                                        ptn.chkRndReverseUD.Checked = True
                                    End If

                                    workErrorCode = 3026
                                    If PtrnWork.ChildNodes.Item(ix).Attributes("rotate").Value = "yes" Then
                                        ptn.chkRndRotate.Checked = True
                                    End If

                            End Select
                        Next

                    Next

                End If

                workErrorCode = 3051
                ' Each layer joins the list and the panel is rebuilt with it current, so its level
                ' must equal its index at this point.
                Me.LayerList.Add(layerX)
                SetLayerPanel(prpty_level)

            Next

            ' リソースの開放
            If ImgInfo IsNot Nothing Then
                ImgInfo.Dispose()
            End If

            ' オープンに成功した場合は履歴の更新
            If MyConfig.HistoryList(MyConfig.HistoryList.Count - 1) <> OpenFileName Then
                MyConfig.HistoryList.Add(OpenFileName)
                MyConfig.HistoryUpdate = True
            End If
            ' Reaching this line is the only way to return 0.
            workErrorCode = 0

        Catch
            ' The code shown is the last step reached, for example 3015 for a normal layer without
            ' pattern_size.
            MessageBox.Show(String.Format("データファイルのオープンが失敗しました。(RC={0:0000})", workErrorCode), "オープンエラー", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            If ImgInfo IsNot Nothing Then
                ImgInfo.Dispose()
            End If
            ' Restoring the boxes raises ValueChanged when a value differs, so the fields follow
            ' and DataSaved turns false.
            Me.numHaba.Value = OldSize(0)
            Me.numTakasa.Value = OldSize(1)
            Me.numExpansionRatio.Value = OldSize(2)
            If OldLayerList IsNot Nothing Then
                ' The old layers come back as they were, and the current layer is found again by
                ' its colour.
                Me.LayerList = OldLayerList
                SetLayerPanel(GetCurrentLayerNo())
            End If
            Me.Cursor = Cursors.Default
        End Try

        OpenFile_Proc = workErrorCode

    End Function

    ''' <summary>
    ''' Asks whether to save and returns 2 when the user cancels or the save fails, and 6 otherwise;
    ''' these equal DialogResult.Cancel and DialogResult.Yes, which is what the callers compare
    ''' against.
    ''' </summary>
    Private Function CheckDataSaved() As Integer
        ' ダイアログの表示
        Dim DlgMessage As String = MyConfig.DataName & " は変更されています。" & vbCr & vbCr & "変更内容を保存しますか？"

        '
        ' メッセージを表示する
        '
        Dim DSresult As Integer = MessageBox.Show(DlgMessage, "保存確認", _
                                                   MessageBoxButtons.YesNoCancel, _
                                                   MessageBoxIcon.Question)

        '
        ' 結果による分岐
        '
        Select Case DSresult
            ' Data never saved has no path and goes through the Save As dialog, where closing the
            ' dialog counts as a failed save.
            Case Windows.Forms.DialogResult.Yes
                ' 「はい」を選択
                If MyConfig.DataFilePath.Length = 0 Then
                    ' 一旦データが保存されている場合はデータの内容を新しく保存する。
                    ' まだ一度も保存されていない場合は保存ファイル選択ダイアログを表示し、データを保存する。

                    If CamoData_SaveAs() = 0 Then
                        ' データファイルの保存が成功した場合は処理を継続する
                    Else
                        ' 戻り値=8 でデータ保存失敗
                        Return 2    ' 2:キャンセル
                    End If
                Else
                    If CamoData_Save(MyConfig.DataFilePath) = 0 Then
                        ' データファイルの保存が成功した場合は処理を継続する
                    Else
                        ' 戻り値=8 でデータ保存失敗
                        Return 2    ' 2:キャンセル
                    End If
                End If

            ' No continues without saving and still returns 6.
            Case Windows.Forms.DialogResult.No
                ' 「いいえ」を選択

            Case Windows.Forms.DialogResult.Cancel
                ' 「キャンセル」を選択
                Return 2    ' 2:キャンセル

        End Select

        Return 6
    End Function

    ''' <summary>
    ''' Only a successful write clears the unsaved flag; on failure CamoData_Save has already shown
    ''' the error.
    ''' </summary>
    Private Sub menuFile_Save_Click(sender As Object, e As EventArgs) Handles menuFile_Save.Click

        ' ファイル保存処理
        If CamoData_Save(MyConfig.DataFilePath) = 0 Then
            ' データファイルの保存が成功した場合は処理を継続する
            DataSaved = True
        End If

    End Sub

    ''' <summary>
    ''' CamoData_SaveAs updates path, title and flag itself, so its result is not needed here.
    ''' </summary>
    Private Sub menuFile_SaveAs_Click(sender As Object, e As EventArgs) Handles menuFile_SaveAs.Click

        ' データの保存処理

        CamoData_SaveAs()

    End Sub

    ''' <summary>
    ''' Composites every layer, visible or not, at image size: the background copy first, then each
    ''' upper layer stretched over it. One handler serves saving to a file and copying to the
    ''' clipboard, told apart by which menu item raised the event.
    ''' </summary>
    Private Sub menuFile_SaveImage_Click(sender As Object, e As EventArgs) Handles menuFile_SaveImage.Click, menuEdit_CopyImage.Click

        ' 画像処理

        Dim sb As New Bitmap(ImageHaba, ImageTakasa)

        For index As Integer = 0 To LayerList.Count - 1
            If index = 0 Then
                '
                ' 一番下のレイヤー
                '
                sb.Dispose()
                ' Replaces the blank bitmap with a copy of the background, so the export never
                ' draws into the layer's own bitmap.
                sb = CType(Me.LayerList(0).LayerForm.GetPropertyForm.GetBitmap.Clone, Bitmap)
            Else
                Dim g As System.Drawing.Graphics, b As Bitmap
                g = System.Drawing.Graphics.FromImage(sb)
                b = Me.LayerList(index).LayerForm.GetPropertyForm.GetBitmap
                ' Layers never drawn have no bitmap and are skipped.
                If b IsNot Nothing Then g.DrawImage(b, 0, 0, ImageHaba, ImageTakasa)
                g.Dispose()
            End If
        Next

        If CType(sender, ToolStripMenuItem).Equals(Me.menuFile_SaveImage) Then
            ' ファイル処理の場合

            ' 画像の保存処理
            SaveImageProc(sb, MyConfig.DataName)
            sb.Dispose()

        Else
            ' 画像コピーの場合
            System.Windows.Forms.Clipboard.SetImage(sb)
        End If

    End Sub

    ''' <summary>
    ''' Exports one layer on its own: the last layer whose draw button is enabled. An upper layer is
    ''' drawn over white rather than over the layers beneath it, and the file name joins the data
    ''' name and layer name with an underscore.
    ''' </summary>
    Private Sub menuFile_SaveCurrentLayer_Click(sender As Object, e As EventArgs) Handles menuFile_SaveCurrentLayer.Click, menuEdit_CopyCurrentLayer.Click

        ' カレントレイヤーの保存画像ファイル名用レイヤー名
        Dim CurrentLayerName As String

        ' カレントレイヤーの画像処理

        Dim sb As New Bitmap(ImageHaba, ImageTakasa)

        CurrentLayerName = ""

        For ix As Integer = 0 To LayerList.Count - 1
            If Me.LayerList(ix).LayerButton.Enabled Then
                ' レイヤー操作ボタンが有効なレイヤーの場合は対象とする

                If ix = 0 Then
                    '
                    ' 一番下のレイヤー
                    '
                    sb.Dispose()
                    sb = CType(Me.LayerList(0).LayerForm.GetPropertyForm.GetBitmap.Clone, Bitmap)
                Else
                    Dim g As System.Drawing.Graphics, b As Bitmap
                    g = System.Drawing.Graphics.FromImage(sb)
                    b = Me.LayerList(ix).LayerForm.GetPropertyForm.GetBitmap
                    ' The white fill covers everything, so the result shows only this layer on a
                    ' white ground.
                    g.FillRectangle(System.Drawing.Brushes.White, 0, 0, ImageHaba, ImageTakasa)
                    g.DrawImage(b, 0, 0, ImageHaba, ImageTakasa)
                    g.Dispose()
                End If
                CurrentLayerName = MyConfig.DataName & "_" & Me.LayerList(ix).LayerForm.GetLayerName

            End If
        Next

        If CType(sender, ToolStripMenuItem).Equals(Me.menuFile_SaveCurrentLayer) Then
            ' ファイル処理の場合

            ' 画像の保存処理
            SaveImageProc(sb, CurrentLayerName)
            sb.Dispose()

        Else
            ' 画像コピーの場合
            System.Windows.Forms.Clipboard.SetImage(sb)
        End If

    End Sub

    ''' <summary>
    ''' Composites only the visible layers over white. A visible background replaces the white with
    ''' its copy, while a hidden one leaves the white ground under the upper layers.
    ''' </summary>
    Private Sub menuFile_SaveShowLayer_Click(sender As Object, e As EventArgs) Handles menuFile_SaveShowLayer.Click, menuEdit_CopyShowLayer.Click

        '
        ' 表示レイヤーの結合画像を作成する
        '
        Dim sb As New Bitmap(ImageHaba, ImageTakasa)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(sb)
        Dim LayerCount As Integer = 0
        Dim CurrentLayerName As String = MyConfig.DataName & "_表示レイヤー"

        g.FillRectangle(System.Drawing.Brushes.White, 0, 0, ImageHaba, ImageTakasa)
        g.Dispose()

        For ix As Integer = 0 To LayerList.Count - 1
            If Me.LayerList(ix).LayerForm.Visible Then
                ' 不可視レイヤー以外を合成の対象とする

                ' レイヤーカウントのインクリメント
                LayerCount += 1

                If ix = 0 Then
                    '
                    ' 一番下のレイヤー
                    '
                    sb.Dispose()
                    sb = CType(Me.LayerList(0).LayerForm.GetPropertyForm.GetBitmap.Clone, Bitmap)
                Else
                    Dim g2 As System.Drawing.Graphics, b As Bitmap
                    g2 = System.Drawing.Graphics.FromImage(sb)
                    b = Me.LayerList(ix).LayerForm.GetPropertyForm.GetBitmap
                    If b IsNot Nothing Then g2.DrawImage(b, 0, 0, ImageHaba, ImageTakasa)
                    g2.Dispose()
                End If

            End If
        Next

        If CType(sender, ToolStripMenuItem).Equals(Me.menuFile_SaveShowLayer) Then
            ' ファイル処理の場合

            ' 画像の保存処理
            SaveImageProc(sb, CurrentLayerName)
            sb.Dispose()

        Else
            ' 画像コピーの場合
            System.Windows.Forms.Clipboard.SetImage(sb)
        End If


    End Sub

    ''' <summary>
    ''' FilterIndex is 1-based and follows the filter list, PNG being 1, so the format comes from
    ''' the chosen filter rather than from the typed extension. On success the folder is remembered
    ''' for the next dialog; errors are shown, not thrown.
    ''' </summary>
    Private Sub SaveImageProc(ByVal SaveImage As Bitmap, ByVal SaveFileName As String)

        ' 画像の保存処理

        ' オブジェクトの生成
        Dim fd As New SaveFileDialog
        ' The suggested name always ends in .png, matching the default filter.
        fd.FileName = SaveFileName & ".png"
        fd.InitialDirectory = Me.SaveImageFolder
        fd.Filter = _
            "PNG(*.png)|*.png|" & _
            "ビットマップ(*.bmp)|*.bmp|" & _
            "JPEG(*.jpg)|*.jpg|" & _
            "GIF(*.gif)|*.gif|" & _
            "TIFF(*.tif)|*.tif"
        fd.FilterIndex = 1

        fd.Title = "名前をつけて画像を保存"
        fd.RestoreDirectory = True
        fd.OverwritePrompt = True
        fd.CheckPathExists = True

        Dim msg As String

        If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Try
                Select Case fd.FilterIndex

                    Case 1  ' PNG
                        SaveImage.Save(fd.FileName, Imaging.ImageFormat.Png)

                    Case 2  ' BMP
                        SaveImage.Save(fd.FileName, Imaging.ImageFormat.Bmp)

                    Case 3  ' JPEG
                        SaveImage.Save(fd.FileName, Imaging.ImageFormat.Jpeg)

                    Case 4  ' GIF
                        SaveImage.Save(fd.FileName, Imaging.ImageFormat.Gif)

                    Case 5  ' TIFF
                        SaveImage.Save(fd.FileName, Imaging.ImageFormat.Tiff)

                    Case Else
                        SaveImage.Save(fd.FileName, Imaging.ImageFormat.Bmp)

                End Select

                Me.SaveImageFolder = Path.GetDirectoryName(fd.FileName)

            Catch ex As Exception

                msg = "画像ファイルの保存が失敗しました" & vbCr & _
                      vbCr & _
                      ex.Message

                MessageBox.Show(msg, "保存エラー", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Close runs MainForm_Closing, which may cancel the close for unsaved data.
    ''' </summary>
    Private Sub menuFile_End_Click(sender As Object, e As EventArgs) Handles menuFile_End.Click
        ' 終了処理
        Me.Close()

    End Sub

    '
    ' データファイルの保存
    '
    Private Function CamoData_SaveAs() As Integer

        ' Returns 0 when a file was chosen and written, 8 when the dialog is cancelled or the
        ' write fails. Only a successful write changes the data path, directory, name and title
        ' and enables plain Save.
        Dim FilePath As String

        ' データファイルの保存

        Dim fd As New SaveFileDialog
        ' Suggests the current data name, so a file opened as x.camo is offered as x.camo again.
        fd.FileName = MyConfig.DataName & ".camo"
        fd.InitialDirectory = MyConfig.DataDirectory
        fd.Filter = _
            "CamoMateファイル(*.camo)|*.camo|" & _
            "すべてのファイル|*.*"
        fd.FilterIndex = 0

        fd.Title = "保存先のファイルを選択してください"
        fd.RestoreDirectory = False
        fd.OverwritePrompt = True
        fd.CheckPathExists = True

        If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' ファイルが選択された時の処理

            FilePath = fd.FileName

            If CamoData_Save(FilePath) = 0 Then
                ' データファイルの保存が成功した場合は処理を継続する
                MyConfig.DataFilePath = FilePath
                MyConfig.DataDirectory = Path.GetDirectoryName(FilePath)
                MyConfig.DataName = Path.GetFileNameWithoutExtension(FilePath)

                ' タイトル設定
                SetTitleDataName()

                ' ファイル操作メニュー設定
                Me.menuFile_Save.Enabled = True

                ' データ保存完了
                DataSaved = True

            Else
                ' 戻り値=8 でデータ保存失敗
                Return 8
            End If

        Else
            Return 8
        End If

        Return 0

    End Function

    '
    ' データファイルの保存サブ処理
    '
    Private Function CamoData_Save(ByVal SaveAsName As String) As Integer

        ' Builds the data file from an embedded template: version, size, ratio, one layer element
        ' per LayerList entry, then the packed pattern images. workStep tracks the step for the
        ' error box; returns 0 on success and 8 after showing the error. The layout must stay in
        ' step with OpenFile_Proc, which reads back every element written here.
        Dim XmlDoc As New Xml.XmlDocument

        Dim LayerCount As Integer = -1
        Dim LayerNode As XmlNode
        Dim AttributeLevel As XmlAttribute
        Dim AttributeType As XmlAttribute
        Dim LayerList As XmlNodeList
        Dim NodeWork As XmlNode
        Dim NodeWork2 As XmlNode
        Dim ImageNode As XmlNode

        Dim PtrnNode As XmlNode
        Dim ChildNode As XmlNode

        Dim PatternCount As Integer

        Dim workStep As Integer = 0
        ' Pattern images are collected into this archive while layers are written; PicDict maps an
        ' image hash to its entry name so identical images are stored once.
        Dim ZipPicture As New ZipPicture
        Dim PicDict As New Dictionary(Of String, String)
        ZipPicture.CreateNewZip()

        Dim ASM As System.Reflection.Assembly
        Dim wk As Color
        Dim aX As XmlAttribute
        Dim DataString As String
        Dim BufferSize As Integer
        Dim maxLoop As Integer
        Dim DataPtr As Integer
        Dim DataSpan As Integer

        Dim LayerInfo As LAYER_OBJECT

        Try
            workStep = 2001
            ASM = System.Reflection.Assembly.GetExecutingAssembly()
            XmlDoc.Load(ASM.GetManifestResourceStream("CamoMate.DataFile.camo"))

            workStep = 2002
            ' Writes the version read from the settings file at startup.
            XmlDoc.SelectSingleNode("/camomate_data/@version").Value = MyConfig.Version

            workStep = 2003
            ' Written as "width, height", for example "1000, 800", the form OpenFile_Proc splits
            ' on the comma.
            XmlDoc.SelectSingleNode("/camomate_data/picture/size").InnerText = _
                    String.Format("{0:0}, {1:0}", ImageHaba, ImageTakasa)

            workStep = 2004
            ' Ratio 250 is written as "2.50"; OpenFile_Proc multiplies it back by 100.
            XmlDoc.SelectSingleNode("/camomate_data/picture/expansion_ratio").InnerText = _
                    String.Format("{0:0.00}", ExpRatio / 100)

            ' レイヤー要素の編集処理
            workStep = 2005
            LayerList = XmlDoc.SelectNodes("/camomate_data/layers")
            For Each LayerInfo In Me.LayerList

                With LayerInfo.LayerForm.GetPropertyForm

                    LayerCount += 1

                    LayerNode = XmlDoc.CreateElement("layer")
                    AttributeLevel = XmlDoc.CreateAttribute("level")
                    AttributeType = XmlDoc.CreateAttribute("type")

                    ' Levels are list positions, so the file keeps the bottom-to-top order and
                    ' starts at 0, which the reader requires.
                    AttributeLevel.Value = LayerCount.ToString

                    ' レイヤー種別の設定
                    workStep = 2005
                    If LayerCount = 0 Then
                        ' Index 0 is written as background whatever its LayerType; LayerType
                        ' values other than 1, 2 and 3 match no case.
                        AttributeType.Value = "background"
                    Else
                        Select Case .LayerType
                            Case 1
                                AttributeType.Value = "normal"
                            Case 2
                                AttributeType.Value = "digital"
                            Case 3
                                AttributeType.Value = "pattern"
                            Case Else
                        End Select
                    End If

                    LayerNode.Attributes.Append(AttributeLevel)
                    LayerNode.Attributes.Append(AttributeType)
                    NodeWork2 = LayerList.Item(0).AppendChild(LayerNode)

                    ' レイヤー名の設定
                    workStep = 2006
                    NodeWork = XmlDoc.CreateNode(Xml.XmlNodeType.Element, "name", "")
                    NodeWork.InnerText = .GetLayerName
                    NodeWork2.AppendChild(NodeWork)

                    ' 描画色の設定
                    workStep = 2007
                    NodeWork = XmlDoc.CreateNode(Xml.XmlNodeType.Element, "color", "")
                    wk = .DrawColor
                    ' For example "128, 64, 0"; OpenFile_Proc reads the three numbers back in this
                    ' order.
                    NodeWork.InnerText = String.Format("{0:0}, {1:0}, {2:0}", wk.R, wk.G, wk.B)
                    NodeWork2.AppendChild(NodeWork)

                    ' The background only carries name and color.
                    If LayerCount <> 0 Then
                        ' 以下は背景レイヤー以外対象

                        If .LayerType = 1 OrElse .LayerType = 2 Then
                            ' 通常迷彩、デジタル迷彩共通

                            ' 迷彩寸法
                            workStep = 2008
                            NodeWork = XmlDoc.CreateNode(Xml.XmlNodeType.Element, "pattern_size", "")
                            NodeWork.InnerText = .barCamoSize.Value.ToString
                            NodeWork2.AppendChild(NodeWork)

                            ' 濃度
                            workStep = 2009
                            NodeWork = XmlDoc.CreateNode(Xml.XmlNodeType.Element, "fill_ratio", "")
                            NodeWork.InnerText = .barFillRatio.Value.ToString
                            NodeWork2.AppendChild(NodeWork)

                        End If

                        If .LayerType = 2 Then
                            ' デジタル迷彩の場合

                            ' セルの大きさ
                            workStep = 2010
                            NodeWork = XmlDoc.CreateNode(Xml.XmlNodeType.Element, "cell_size", "")
                            ' The bar's value is written, and the check box becomes the unify
                            ' attribute, yes or no.
                            NodeWork.InnerText = .barCellSize.Value.ToString

                            ' セルサイズ統一属性
                            aX = XmlDoc.CreateAttribute("unify")
                            If .chkCellSize.Checked Then
                                aX.Value = "yes"
                            Else
                                aX.Value = "no"
                            End If
                            NodeWork.Attributes.Append(aX)

                            NodeWork2.AppendChild(NodeWork)

                        End If

                        If .LayerType = 3 Then
                            ' ランダムパターン迷彩の場合

                            ' パターン設定
                            workStep = 2011
                            PtrnNode = NodeWork2.AppendChild(XmlDoc.CreateNode(Xml.XmlNodeType.Element, "patterns", ""))

                            ' Pattern numbers restart at 0 for each layer and follow PtrnParmList
                            ' order, the order OpenFile_Proc rebuilds.
                            PatternCount = -1
                            For Each ptnWork As PropertyForm.PATTERN_PARAMETERS In .PtrnParmList
                                Dim attr As XmlAttribute
                                workStep = 2012
                                PatternCount += 1

                                ChildNode = XmlDoc.CreateNode(Xml.XmlNodeType.Element, "pattern_parameter", "")
                                attr = XmlDoc.CreateAttribute("no")
                                attr.Value = PatternCount.ToString
                                ChildNode.Attributes.Append(attr)
                                PtrnNode.AppendChild(ChildNode)

                                ' 画像名とそのハッシュ値の設定

                                NodeWork = XmlDoc.CreateNode(Xml.XmlNodeType.Element, "image", "")
                                ' An entry with no image is written as "*noimage", which the
                                ' reader skips.
                                If ptnWork.PatternImage Is Nothing Then
                                    NodeWork.InnerText = "*noimage"
                                Else
                                    aX = XmlDoc.CreateAttribute("name")
                                    aX.Value = ptnWork.ImageName
                                    NodeWork.Attributes.Append(aX)
                                    ' The element text is the archive entry name returned by
                                    ' AddImage, shared by every pattern with the same image.
                                    NodeWork.InnerText = AddImage(ZipPicture, PicDict, ptnWork.PatternImage)
                                End If
                                ChildNode.AppendChild(NodeWork)

                                ' パターンの密度
                                workStep = 2013
                                NodeWork = XmlDoc.CreateNode(Xml.XmlNodeType.Element, "incidence", "")
                                ' Density 35 is written as "0.35".
                                NodeWork.InnerText = String.Format("{0:0.00}", ptnWork.numPtrnDensity.Value / 100)
                                ChildNode.AppendChild(NodeWork)

                                ' パターンの拡大率
                                workStep = 2014
                                NodeWork = XmlDoc.CreateNode(Xml.XmlNodeType.Element, "scaling", "")
                                NodeWork.InnerText = String.Format("{0:0.00}", ptnWork.numZoomRatio.Value / 100)
                                ChildNode.AppendChild(NodeWork)

                                workStep = 2015
                                NodeWork = XmlDoc.CreateNode(Xml.XmlNodeType.Element, "option", "")

                                ' 左右反転
                                workStep = 2016
                                aX = XmlDoc.CreateAttribute("flip_lr")
                                If ptnWork.chkRndReverseLR.Checked Then
                                    aX.Value = "yes"
                                Else
                                    aX.Value = "no"
                                End If
                                NodeWork.Attributes.Append(aX)

                                ' 上下反転
                                workStep = 2017
                                aX = XmlDoc.CreateAttribute("flip_ud")
                                If ptnWork.chkRndReverseUD.Checked Then
                                    aX.Value = "yes"
                                Else
                                    aX.Value = "no"
                                End If
                                NodeWork.Attributes.Append(aX)

                                ' 回転
                                workStep = 2018
                                aX = XmlDoc.CreateAttribute("rotate")
                                If ptnWork.chkRndRotate.Checked Then
                                    aX.Value = "yes"
                                Else
                                    aX.Value = "no"
                                End If
                                NodeWork.Attributes.Append(aX)

                                ChildNode.AppendChild(NodeWork)

                            Next

                        End If

                    End If

                End With

            Next

            ' 画像情報の作成
            ImageNode = XmlDoc.SelectSingleNode("/camomate_data/image")
            ' The archive becomes base64 text in lines of 80 characters after a leading line
            ' break. For 200 characters maxLoop is 2, giving two full lines, then the remaining 40
            ' on a third.
            If ZipPicture.Count > 0 Then
                ' イメージファイルデータがある場合の処理

                DataString = ZipPicture.ZipToBase64(System.Text.Encoding.GetEncoding("utf-8"))
                BufferSize = DataString.Length

                ' データの整形処理
                Dim DataStr As New StringBuilder

                maxLoop = CInt(Math.Floor(BufferSize / 80))
                DataPtr = 0

                DataStr.AppendLine("")
                For DataSpan = 0 To maxLoop - 1
                    DataStr.AppendLine(DataString.Substring(DataPtr, 80))
                    DataPtr += 80
                Next

                If DataPtr < BufferSize Then
                    DataStr.AppendLine(DataString.Substring(DataPtr))
                End If

                ' 整形したデータをセット
                ImageNode.InnerText = DataStr.ToString

            Else
                ' イメージファイルデータがない場合はノード自体を削除する
                ImageNode.ParentNode.RemoveChild(ImageNode)
            End If

            ' ファイル書き込み処理
            workStep = 2051
            ' An existing file is deleted before the write.
            If File.Exists(SaveAsName) = True Then
                File.Delete(SaveAsName)
            End If

            workStep = 2052
            XmlDoc.Save(SaveAsName)

            ' 保存に成功した場合は履歴の更新
            If MyConfig.HistoryList(MyConfig.HistoryList.Count - 1) <> SaveAsName Then
                MyConfig.HistoryList.Add(SaveAsName)
                MyConfig.HistoryUpdate = True
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("データファイルの保存が失敗しました。(RC={0:0000})", workStep) & vbCr & _
                            vbCr & _
                            ex.Message, _
                            "保存エラー", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            ZipPicture.Dispose()
            Return 8
        End Try

        ZipPicture.Dispose()

        CamoData_Save = 0
    End Function

    '
    ' レイヤーカラーのコピー
    '
    Private Sub menuEdit_CopyLayerColor_Click(sender As Object, e As EventArgs) Handles menuEdit_CopyLayerColor.Click

        ' カレントレイヤーのレイヤーカラーを複写

        For ix As Integer = 0 To Me.LayerList.Count - 1
            Dim LayerInfo As MainForm.LAYER_OBJECT
            LayerInfo = Me.LayerList(ix)
            ' The copied colour is that of the last layer whose draw button is enabled.
            If LayerInfo.LayerButton.Enabled Then
                Me.PasteColor = Me.LayerList(ix).LayerForm.LayerColor
            End If
        Next

    End Sub

    '
    ' レイヤーカラーの貼り付け
    '
    Private Sub menuEdit_PasteLayerColor_Click(sender As Object, e As EventArgs) Handles menuEdit_PasteLayerColor.Click

        ' 既存のレイヤーカラーをコピーした色に置き換える
        If MessageBox.Show("レイヤーの色を置換えます。よろしいですか？", "確認", _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            For ix As Integer = 0 To Me.LayerList.Count - 1
                Dim LayerInfo As MainForm.LAYER_OBJECT
                LayerInfo = Me.LayerList(ix)
                ' Only layers with an enabled draw button receive the pasted colour.
                If LayerInfo.LayerButton.Enabled Then
                    Me.LayerList(ix).LayerForm.LayerColor = Me.PasteColor
                End If
            Next

        End If

    End Sub

    '
    ' ファイルへのハッシュの適用
    '
    Private Function AddImage(ByVal ZipPicture As ZipPicture, ByVal PicDict As Dictionary(Of String, String), ByVal BitMap As Bitmap) As String

        ' Encodes the bitmap as PNG and hashes the bytes with MD5. An image already stored returns
        ' the entry name recorded for its hash; a new one is stored under a name built from the
        ' archive count plus one, IMG00001 when the archive is empty.
        With ZipPicture

            ' ビットマップの圧縮データ作成
            Dim ImageStream As New MemoryStream
            ' ハッシュ値の計算処理
            Dim Md5Gen As New Security.Cryptography.MD5CryptoServiceProvider
            BitMap.Save(ImageStream, Imaging.ImageFormat.Png)
            Dim ImageData() As Byte = ImageStream.GetBuffer()
            Dim HashCode() As Byte = Md5Gen.ComputeHash(ImageData)
            Md5Gen.Clear()
            Md5Gen.Dispose()

            ' The hash becomes 32 lowercase hex digits without dashes, the key into PicDict.
            Dim hashStr As String = BitConverter.ToString(HashCode).ToLower.Replace("-", "")

            Dim picKey As String
            If PicDict.ContainsKey(hashStr) Then
                ' 既存のファイルの場合
                picKey = PicDict.Item(hashStr)
                Return picKey

            Else

                ' 新規ファイルの場合
                ' ファイル名
                Dim FileName As String = String.Format("IMG{0:00000}", .Count + 1)

                ' Stored under the new name and remembered, so a later identical image reuses this
                ' entry.
                .AddEntry(ImageData, FileName)

                PicDict.Add(hashStr, FileName)
                Return FileName

            End If
        End With

    End Function

    '
    ' タイトル情報への現在の編集対象データの表示
    '
    Private Sub SetTitleDataName()
        ' The title and the picture caption show the data name; the caption also shows the current
        ' size, as in "name (1000 × 800)".
        Me.Text = String.Format("CamoMate - {0}", MyConfig.DataName)
        Me.lblPictureTitle.Text = String.Format("{0} ({1:0} × {2:0})", MyConfig.DataName, ImageHaba, ImageTakasa)
    End Sub

    ''' <summary>
    ''' Steps the zoom bar one notch within 0 to 10. Changing Value raises barZoomSize_ValueChanged,
    ''' which redraws; the zoom controls stay disabled while that runs.
    ''' </summary>
    Private Sub ZoomInOut_Click(sender As Object, e As EventArgs) Handles btnZoomOut.Click, btnZoomIn.Click

        ' ズーム設定中はズームイン・ズームアウト不可
        Me.btnZoomIn.Enabled = False
        Me.btnZoomOut.Enabled = False
        Me.barZoomSize.Enabled = False

        ' レベル値の変更
        If sender.Equals(Me.btnZoomIn) Then
            ' ZoomIn

            If Me.barZoomSize.Value < 10 Then
                Me.barZoomSize.Value += 1
            End If

        Else
            ' ZoomOut
            If Me.barZoomSize.Value > 0 Then
                Me.barZoomSize.Value -= 1
            End If

        End If

        Me.btnZoomIn.Enabled = True
        Me.btnZoomOut.Enabled = True
        Me.barZoomSize.Enabled = True

    End Sub

    ''' <summary>
    ''' Bar positions 0 to 10 index ZoomArray, position 5 being 1.0. The guard skips drawing while
    ''' no layer exists; otherwise DrawProc(False) rescales using the existing layer bitmaps.
    ''' </summary>
    Private Sub barZoomSize_ValueChanged(sender As Object, e As EventArgs) Handles barZoomSize.ValueChanged

        '
        ' トラックバーの変更に応じてズームサイズを変更
        '
        Dim ZoomArray() As Single = {0.125!, 0.25!, 0.333!, 0.5!, 0.667!, 1.0!, 1.5!, 2.0!, 3.0!, 4.0!, 5.0!}

        ZoomSize = ZoomArray(barZoomSize.Value)
        ' The label shows ZoomSize times 100, for example 150 % at position 6.
        Me.lblZoomRatio.Text = String.Format("{0} %", (ZoomSize * 100).ToString)

        If LayerList.Count > 0 Then
            DrawProc(False)
        End If

    End Sub

    ''' <summary>
    ''' Hover highlights the button and swaps in the white icon; the matching leave handler restores
    ''' the colour saved at load and the dark icon.
    ''' </summary>
    Private Sub btnLayerAdd_MouseHover(sender As Object, e As EventArgs) Handles btnLayerAdd.MouseHover

        btnLayerAdd.BackColor = Color.MediumSlateBlue
        btnLayerAdd.Image = My.Resources.LayerAddW

    End Sub

    Private Sub btnLayerAdd_MouseLeave(sender As Object, e As EventArgs) Handles btnLayerAdd.MouseLeave

        btnLayerAdd.BackColor = LayerButtonColorSave
        btnLayerAdd.Image = My.Resources.LayerAddB

    End Sub

    Private Sub btnLayerDelete_MouseHover(sender As Object, e As EventArgs) Handles btnLayerDelete.MouseHover

        btnLayerDelete.BackColor = Color.MediumSlateBlue
        btnLayerDelete.Image = My.Resources.LayerDeleteW

    End Sub

    Private Sub btnLayerDelete_MouseLeave(sender As Object, e As EventArgs) Handles btnLayerDelete.MouseLeave

        btnLayerDelete.BackColor = LayerButtonColorSave
        btnLayerDelete.Image = My.Resources.LayerDeleteB

    End Sub

    Private Sub btnLayerUp_MouseHover(sender As Object, e As EventArgs) Handles btnLayerUp.MouseHover

        btnLayerUp.BackColor = Color.MediumSlateBlue
        btnLayerUp.Image = My.Resources.LayerUpW

    End Sub

    Private Sub btnLayerUp_MouseLeave(sender As Object, e As EventArgs) Handles btnLayerUp.MouseLeave

        btnLayerUp.BackColor = LayerButtonColorSave
        btnLayerUp.Image = My.Resources.LayerUpB

    End Sub

    Private Sub btnLayerDown_MouseHover(sender As Object, e As EventArgs) Handles btnLayerDown.MouseHover

        btnLayerDown.BackColor = Color.MediumSlateBlue
        btnLayerDown.Image = My.Resources.LayerDownW

    End Sub

    Private Sub btnLayerDown_MouseLeave(sender As Object, e As EventArgs) Handles btnLayerDown.MouseLeave

        btnLayerDown.BackColor = LayerButtonColorSave
        btnLayerDown.Image = My.Resources.LayerDownB

    End Sub

    Private Sub btnLayerCopy_MouseHover(sender As Object, e As EventArgs) Handles btnLayerCopy.MouseHover

        btnLayerCopy.BackColor = Color.MediumSlateBlue
        btnLayerCopy.Image = My.Resources.LayerCopyW

    End Sub

    Private Sub btnLayerCopy_MouseLeave(sender As Object, e As EventArgs) Handles btnLayerCopy.MouseLeave

        btnLayerCopy.BackColor = LayerButtonColorSave
        btnLayerCopy.Image = My.Resources.LayerCopyB

    End Sub

    '
    ' 保存可能画像ビットマップ有無ステータスのセット
    '
    Private Sub menuFile_DropDownOpening(sender As Object, e As EventArgs) Handles menuFile.DropDownOpening

        ' Each export item is enabled only when there is a bitmap to export: 1 for any layer, 2
        ' for the current layer, 3 for a visible layer.
        Me.menuFile_SaveImage.Enabled = CheckStateOfBitmap(1)
        Me.menuFile_SaveCurrentLayer.Enabled = CheckStateOfBitmap(2)
        Me.menuFile_SaveShowLayer.Enabled = CheckStateOfBitmap(3)

    End Sub

    '
    ' 編集メニュー項目の有効無効設定
    '
    Private Sub menuEdit_DropDownOpening(sender As Object, e As EventArgs) Handles menuEdit.DropDownOpening
        Me.menuEdit_CopyImage.Enabled = CheckStateOfBitmap(1)
        Me.menuEdit_CopyCurrentLayer.Enabled = CheckStateOfBitmap(2)
        Me.menuEdit_CopyShowLayer.Enabled = CheckStateOfBitmap(3)

        ' Nothing compares as the empty Color, which PasteColor holds until a colour is copied.
        If Me.PasteColor = Nothing Then
            Me.menuEdit_PasteLayerColor.Enabled = False
        Else
            Me.menuEdit_PasteLayerColor.Enabled = True
        End If

    End Sub

    '
    ' レイヤーメニュー項目の有効無効設定
    '
    Private Sub menuLayer_DropDownOpening(sender As Object, e As EventArgs) Handles menuLayer.DropDownOpening

        ' Mirrors the layer buttons, whose state SettingLayerButton sets.
        Me.menuLayer_AddLayer.Enabled = Me.btnLayerAdd.Enabled
        Me.menuLayer_DeleteLayer.Enabled = Me.btnLayerDelete.Enabled
        Me.menuLayer_MoveDownLayer.Enabled = Me.btnLayerDown.Enabled
        Me.menuLayer_MoveUpLayer.Enabled = Me.btnLayerUp.Enabled
        Me.menuLayer_CopyLayer.Enabled = Me.btnLayerCopy.Enabled

    End Sub

    ''' <summary>
    ''' Returns False unless a bitmap exists in the requested scope. Case 2 answers from the first
    ''' layer whose draw button is enabled and returns False when none is; cases 1 and 3 return True
    ''' on the first matching layer.
    ''' </summary>
    Private Function CheckStateOfBitmap(ByVal CheckType As Integer) As Boolean

        CheckStateOfBitmap = False

        Select Case CheckType
            Case 1
                ' すべてのレイヤー

                For Each layerInfo As LAYER_OBJECT In LayerList
                    ' レイヤーフォームの存在チェックと描画データの有無チェック
                    If layerInfo.LayerForm IsNot Nothing AndAlso layerInfo.LayerForm.GetPropertyForm.GetBitmap IsNot Nothing Then
                        Return True
                    End If
                Next

            Case 2
                ' カレントレイヤー

                For Each layerInfo As LAYER_OBJECT In LayerList
                    ' カレントレイヤーの場合は描画データの有無を返す
                    If layerInfo.LayerButton.Enabled Then
                        If layerInfo.LayerForm IsNot Nothing AndAlso layerInfo.LayerForm.GetPropertyForm.GetBitmap IsNot Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                Next

            Case 3
                ' 表示中レイヤー
                For Each layerInfo As LAYER_OBJECT In LayerList
                    If layerInfo.LayerForm.Visible Then
                        ' 表示中のレイヤーであり、かつ描画データがあった場合、Trueを返す
                        If layerInfo.LayerForm IsNot Nothing AndAlso layerInfo.LayerForm.GetPropertyForm.GetBitmap IsNot Nothing Then
                            Return True
                        End If
                    End If
                Next

        End Select
    End Function

    ''' <summary>
    ''' Refills the history items each time the menu opens, newest path first and each path once.
    ''' Items for missing files are disabled, and a blank entry produces a disabled item showing
    ''' only its number. For a list a, b, a the items read "1 a" and "2 b".
    ''' </summary>
    Private Sub menuFile_FileHistory_DropDownOpening(sender As Object, e As EventArgs) Handles menuFile_FileHistory.DropDownOpening

        '
        ' 履歴一覧サブメニューの設定
        '
        Dim Histno As Integer = 0
        Dim BeforeHist As New Dictionary(Of String, String)
        Dim HistData As String

        For ix As Integer = MyConfig.HistoryList.Count - 1 To 0 Step -1

            HistData = MyConfig.HistoryList.Item(ix)

            If HistData.Length > 0 Then
                If BeforeHist.ContainsKey(HistData) = False Then
                    ' 履歴件数の加算
                    Histno += 1

                    ' ファイル履歴情報を設定
                    menuFile_FileHistory.DropDownItems.Item(Histno - 1).Text = String.Format("{0} {1}", Histno.ToString, HistData)
                    menuFile_FileHistory.DropDownItems.Item(Histno - 1).Tag = HistData
                    ' Files that no longer exist stay listed but cannot be clicked.
                    If IO.File.Exists(HistData) Then
                        menuFile_FileHistory.DropDownItems.Item(Histno - 1).Enabled = True
                    Else
                        menuFile_FileHistory.DropDownItems.Item(Histno - 1).Enabled = False
                    End If

                    ' 重複チェック用辞書に登録
                    BeforeHist.Add(HistData, Histno.ToString)

                    ' 履歴最大件数分の登録が終わった場合はループ終了
                    If Histno = MyConfig.HistoryCount Then
                        Exit For
                    End If

                End If
            Else

                ' 履歴件数の加算
                Histno += 1

                ' ファイル履歴情報を設定
                menuFile_FileHistory.DropDownItems.Item(Histno - 1).Text = String.Format("{0}", Histno.ToString)
                menuFile_FileHistory.DropDownItems.Item(Histno - 1).Tag = ""
                menuFile_FileHistory.DropDownItems.Item(Histno - 1).Enabled = False

                ' 履歴最大件数分の登録が終わった場合はループ終了
                If Histno = MyConfig.HistoryCount Then
                    Exit For
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Opens the path kept in the item's Tag by the history dropdown, with the same save prompt,
    ''' redraw and follow-up as the Open menu.
    ''' </summary>
    Private Sub menuFile_History_Click(sender As Object, e As EventArgs)

        Dim HistoryPath As String
        Dim tsi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        HistoryPath = tsi.Tag.ToString

        ' 未保存データがある場合は保存するか否か選択する
        If DataSaved = False Then
            If CheckDataSaved() = Windows.Forms.DialogResult.Cancel Then
                ' キャンセルが選択された場合は処理中断
                Exit Sub
            End If
        End If

        Dim RC As Integer = OpenFile_Proc(HistoryPath)
        If RC = 0 Then
            btnAllPaint_Click(Nothing, Nothing)

            MyConfig.DataDirectory = Path.GetDirectoryName(HistoryPath)
            MyConfig.DataFilePath = HistoryPath
            MyConfig.DataName = Path.GetFileNameWithoutExtension(HistoryPath)

            ' タイトル設定
            SetTitleDataName()

            ' ファイル操作メニュー設定
            Me.menuFile_Save.Enabled = True

            DataSaved = True

            ' ファイル名入力フォーカスを設定
            Me.btnDrawAll.Focus()
        End If

    End Sub

    '
    ' Ctrlキーのオン・オフ検証
    '
    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' ControlKey is the Ctrl key itself, so the flag follows that key alone.
        If e.KeyCode = Keys.ControlKey Then
            Me._CtrlON = True
        End If

    End Sub

    Private Sub MainForm_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ControlKey Then
            Me._CtrlON = False
        End If

    End Sub

    ''' <summary>
    ''' Restores the hand cursor whenever the window becomes active again, once an image is shown.
    ''' </summary>
    Private Sub MainForm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' 迷彩データ
        If Me.picCamouflage.Image IsNot Nothing Then
            ' カーソル設定・可視化
            Me.picCamouflage.Cursor = New System.Windows.Forms.Cursor(My.Resources.hand32x32.Handle)
        End If

    End Sub

    '
    ' Webサイトへの移動
    '
    Private Sub menuHelp_HelpWebSite_Click(sender As Object, e As EventArgs) Handles menuHelp_HelpWebSite.Click
        ' The Mono runtime is detected by the presence of its Mono.Runtime type.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            ' Mono hands no address to an opener; xdg-open gives it to the desktop's browser.
            Process.Start("xdg-open", "http://software.example/camomate/")
        Else
            Process.Start("http://software.example/camomate/")
        End If
    End Sub

    '
    ' バージョン情報
    '
    Private Sub menuHelp_Version_Click(sender As Object, e As EventArgs) Handles menuHelp_Version.Click
        ' Shown modally and disposed as soon as it closes.
        Dim msgForm As New VersionForm
        msgForm.ShowDialog()
        msgForm.Dispose()

    End Sub

End Class
