<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFile_New = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFile_Open = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFile_Save = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFile_SaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuFile_SaveImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFile_SaveCurrentLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFile_SaveShowLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuFile_FileHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuFile_End = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuEdit_CopyImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuEdit_CopyCurrentLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuEdit_CopyShowLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuEdit_CopyLayerColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuEdit_PasteLayerColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLayer_AddLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLayer_DeleteLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLayer_MoveUpLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLayer_MoveDownLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLayer_CopyLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHelp_HelpWebSite = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHelp_Version = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.numExpansionRatio = New System.Windows.Forms.NumericUpDown()
        Me.numTakasa = New System.Windows.Forms.NumericUpDown()
        Me.numHaba = New System.Windows.Forms.NumericUpDown()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.picCurrentColor = New System.Windows.Forms.PictureBox()
        Me.picTransColor2 = New System.Windows.Forms.PictureBox()
        Me.picTransColor1 = New System.Windows.Forms.PictureBox()
        Me.btnDrawAll = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.btnLayerCopy = New System.Windows.Forms.Button()
        Me.btnLayerDown = New System.Windows.Forms.Button()
        Me.btnLayerUp = New System.Windows.Forms.Button()
        Me.btnLayerDelete = New System.Windows.Forms.Button()
        Me.btnLayerAdd = New System.Windows.Forms.Button()
        Me.LayerScrollPanel = New System.Windows.Forms.Panel()
        Me.LayerTable = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PropertyFormPanel = New System.Windows.Forms.Panel()
        Me.txtPropertyTitle = New System.Windows.Forms.Label()
        Me.lblZoomRatio = New System.Windows.Forms.Label()
        Me.btnZoomIn = New System.Windows.Forms.Button()
        Me.btnZoomOut = New System.Windows.Forms.Button()
        Me.barZoomSize = New System.Windows.Forms.TrackBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.picCamouflage = New System.Windows.Forms.PictureBox()
        Me.lblPictureTitle = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.numExpansionRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTakasa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numHaba, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCurrentColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTransColor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTransColor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.LayerScrollPanel.SuspendLayout()
        CType(Me.barZoomSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.picCamouflage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.menuEdit, Me.menuLayer, Me.menuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1264, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'menuFile
        '
        Me.menuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile_New, Me.menuFile_Open, Me.menuFile_Save, Me.menuFile_SaveAs, Me.ToolStripSeparator1, Me.menuFile_SaveImage, Me.menuFile_SaveCurrentLayer, Me.menuFile_SaveShowLayer, Me.ToolStripSeparator2, Me.menuFile_FileHistory, Me.ToolStripSeparator3, Me.menuFile_End})
        Me.menuFile.Name = "menuFile"
        Me.menuFile.Size = New System.Drawing.Size(53, 20)
        Me.menuFile.Text = "ファイル"
        '
        'menuFile_New
        '
        Me.menuFile_New.Name = "menuFile_New"
        Me.menuFile_New.Size = New System.Drawing.Size(212, 22)
        Me.menuFile_New.Text = "新規作成"
        '
        'menuFile_Open
        '
        Me.menuFile_Open.Name = "menuFile_Open"
        Me.menuFile_Open.Size = New System.Drawing.Size(212, 22)
        Me.menuFile_Open.Text = "開く"
        '
        'menuFile_Save
        '
        Me.menuFile_Save.Name = "menuFile_Save"
        Me.menuFile_Save.Size = New System.Drawing.Size(212, 22)
        Me.menuFile_Save.Text = "上書き保存"
        '
        'menuFile_SaveAs
        '
        Me.menuFile_SaveAs.Name = "menuFile_SaveAs"
        Me.menuFile_SaveAs.Size = New System.Drawing.Size(212, 22)
        Me.menuFile_SaveAs.Text = "名前を付けて保存"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(209, 6)
        '
        'menuFile_SaveImage
        '
        Me.menuFile_SaveImage.Name = "menuFile_SaveImage"
        Me.menuFile_SaveImage.Size = New System.Drawing.Size(212, 22)
        Me.menuFile_SaveImage.Text = "画像を保存"
        '
        'menuFile_SaveCurrentLayer
        '
        Me.menuFile_SaveCurrentLayer.Name = "menuFile_SaveCurrentLayer"
        Me.menuFile_SaveCurrentLayer.Size = New System.Drawing.Size(212, 22)
        Me.menuFile_SaveCurrentLayer.Text = "カレントレイヤーの画像を保存"
        '
        'menuFile_SaveShowLayer
        '
        Me.menuFile_SaveShowLayer.Name = "menuFile_SaveShowLayer"
        Me.menuFile_SaveShowLayer.Size = New System.Drawing.Size(212, 22)
        Me.menuFile_SaveShowLayer.Text = "表示レイヤーの画像を保存"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(209, 6)
        '
        'menuFile_FileHistory
        '
        Me.menuFile_FileHistory.Name = "menuFile_FileHistory"
        Me.menuFile_FileHistory.Size = New System.Drawing.Size(212, 22)
        Me.menuFile_FileHistory.Text = "最近使ったファイル"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(209, 6)
        '
        'menuFile_End
        '
        Me.menuFile_End.Name = "menuFile_End"
        Me.menuFile_End.Size = New System.Drawing.Size(212, 22)
        Me.menuFile_End.Text = "終了"
        '
        'menuEdit
        '
        Me.menuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuEdit_CopyImage, Me.menuEdit_CopyCurrentLayer, Me.menuEdit_CopyShowLayer, Me.ToolStripSeparator4, Me.menuEdit_CopyLayerColor, Me.menuEdit_PasteLayerColor})
        Me.menuEdit.Name = "menuEdit"
        Me.menuEdit.Size = New System.Drawing.Size(43, 20)
        Me.menuEdit.Text = "編集"
        '
        'menuEdit_CopyImage
        '
        Me.menuEdit_CopyImage.Name = "menuEdit_CopyImage"
        Me.menuEdit_CopyImage.Size = New System.Drawing.Size(213, 22)
        Me.menuEdit_CopyImage.Text = "画像をコピー"
        '
        'menuEdit_CopyCurrentLayer
        '
        Me.menuEdit_CopyCurrentLayer.Name = "menuEdit_CopyCurrentLayer"
        Me.menuEdit_CopyCurrentLayer.Size = New System.Drawing.Size(213, 22)
        Me.menuEdit_CopyCurrentLayer.Text = "カレントレイヤーの画像をコピー"
        '
        'menuEdit_CopyShowLayer
        '
        Me.menuEdit_CopyShowLayer.Name = "menuEdit_CopyShowLayer"
        Me.menuEdit_CopyShowLayer.Size = New System.Drawing.Size(213, 22)
        Me.menuEdit_CopyShowLayer.Text = "表示レイヤーの画像をコピー"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(210, 6)
        '
        'menuEdit_CopyLayerColor
        '
        Me.menuEdit_CopyLayerColor.Name = "menuEdit_CopyLayerColor"
        Me.menuEdit_CopyLayerColor.Size = New System.Drawing.Size(213, 22)
        Me.menuEdit_CopyLayerColor.Text = "レイヤー色のコピー"
        '
        'menuEdit_PasteLayerColor
        '
        Me.menuEdit_PasteLayerColor.Name = "menuEdit_PasteLayerColor"
        Me.menuEdit_PasteLayerColor.Size = New System.Drawing.Size(213, 22)
        Me.menuEdit_PasteLayerColor.Text = "レイヤー色の貼り付け"
        '
        'menuLayer
        '
        Me.menuLayer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuLayer_AddLayer, Me.menuLayer_DeleteLayer, Me.menuLayer_MoveUpLayer, Me.menuLayer_MoveDownLayer, Me.menuLayer_CopyLayer})
        Me.menuLayer.Name = "menuLayer"
        Me.menuLayer.Size = New System.Drawing.Size(55, 20)
        Me.menuLayer.Text = "レイヤー"
        '
        'menuLayer_AddLayer
        '
        Me.menuLayer_AddLayer.Name = "menuLayer_AddLayer"
        Me.menuLayer_AddLayer.Size = New System.Drawing.Size(164, 22)
        Me.menuLayer_AddLayer.Text = "レイヤーの追加"
        '
        'menuLayer_DeleteLayer
        '
        Me.menuLayer_DeleteLayer.Name = "menuLayer_DeleteLayer"
        Me.menuLayer_DeleteLayer.Size = New System.Drawing.Size(164, 22)
        Me.menuLayer_DeleteLayer.Text = "レイヤーの削除"
        '
        'menuLayer_MoveUpLayer
        '
        Me.menuLayer_MoveUpLayer.Name = "menuLayer_MoveUpLayer"
        Me.menuLayer_MoveUpLayer.Size = New System.Drawing.Size(164, 22)
        Me.menuLayer_MoveUpLayer.Text = "レイヤーを上に移動"
        '
        'menuLayer_MoveDownLayer
        '
        Me.menuLayer_MoveDownLayer.Name = "menuLayer_MoveDownLayer"
        Me.menuLayer_MoveDownLayer.Size = New System.Drawing.Size(164, 22)
        Me.menuLayer_MoveDownLayer.Text = "レイヤーを下に移動"
        '
        'menuLayer_CopyLayer
        '
        Me.menuLayer_CopyLayer.Name = "menuLayer_CopyLayer"
        Me.menuLayer_CopyLayer.Size = New System.Drawing.Size(164, 22)
        Me.menuLayer_CopyLayer.Text = "レイヤーの複製"
        '
        'menuHelp
        '
        Me.menuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuHelp_HelpWebSite, Me.menuHelp_Version})
        Me.menuHelp.Name = "menuHelp"
        Me.menuHelp.Size = New System.Drawing.Size(48, 20)
        Me.menuHelp.Text = "ヘルプ"
        '
        'menuHelp_HelpWebSite
        '
        Me.menuHelp_HelpWebSite.Name = "menuHelp_HelpWebSite"
        Me.menuHelp_HelpWebSite.Size = New System.Drawing.Size(165, 22)
        Me.menuHelp_HelpWebSite.Text = "ヘルプ (Webサイト)"
        '
        'menuHelp_Version
        '
        Me.menuHelp_Version.Name = "menuHelp_Version"
        Me.menuHelp_Version.Size = New System.Drawing.Size(165, 22)
        Me.menuHelp_Version.Text = "バージョン情報"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblZoomRatio)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnZoomIn)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnZoomOut)
        Me.SplitContainer1.Panel2.Controls.Add(Me.barZoomSize)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblPictureTitle)
        Me.SplitContainer1.Size = New System.Drawing.Size(1264, 694)
        Me.SplitContainer1.SplitterDistance = 400
        Me.SplitContainer1.TabIndex = 0
        Me.SplitContainer1.TabStop = False
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.AutoScroll = True
        Me.SplitContainer2.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer2.Panel1.Controls.Add(Me.numExpansionRatio)
        Me.SplitContainer2.Panel1.Controls.Add(Me.numTakasa)
        Me.SplitContainer2.Panel1.Controls.Add(Me.numHaba)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnReset)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label9)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer2.Panel1.Controls.Add(Me.picCurrentColor)
        Me.SplitContainer2.Panel1.Controls.Add(Me.picTransColor2)
        Me.SplitContainer2.Panel1.Controls.Add(Me.picTransColor1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnDrawAll)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label8)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label2)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(400, 694)
        Me.SplitContainer2.SplitterDistance = 131
        Me.SplitContainer2.TabIndex = 0
        Me.SplitContainer2.TabStop = False
        '
        'numExpansionRatio
        '
        Me.numExpansionRatio.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numExpansionRatio.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numExpansionRatio.Location = New System.Drawing.Point(99, 73)
        Me.numExpansionRatio.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numExpansionRatio.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numExpansionRatio.Name = "numExpansionRatio"
        Me.numExpansionRatio.Size = New System.Drawing.Size(53, 20)
        Me.numExpansionRatio.TabIndex = 3
        Me.numExpansionRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numExpansionRatio.Value = New Decimal(New Integer() {800, 0, 0, 0})
        '
        'numTakasa
        '
        Me.numTakasa.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numTakasa.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numTakasa.Location = New System.Drawing.Point(150, 43)
        Me.numTakasa.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.numTakasa.Minimum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.numTakasa.Name = "numTakasa"
        Me.numTakasa.Size = New System.Drawing.Size(53, 20)
        Me.numTakasa.TabIndex = 2
        Me.numTakasa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numTakasa.Value = New Decimal(New Integer() {800, 0, 0, 0})
        '
        'numHaba
        '
        Me.numHaba.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numHaba.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numHaba.Location = New System.Drawing.Point(40, 43)
        Me.numHaba.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.numHaba.Minimum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.numHaba.Name = "numHaba"
        Me.numHaba.Size = New System.Drawing.Size(53, 20)
        Me.numHaba.TabIndex = 1
        Me.numHaba.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numHaba.Value = New Decimal(New Integer() {800, 0, 0, 0})
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(175, 73)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(45, 21)
        Me.btnReset.TabIndex = 4
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(155, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(14, 13)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "%"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(17, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "引き伸ばし率"
        '
        'picCurrentColor
        '
        Me.picCurrentColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.picCurrentColor.Location = New System.Drawing.Point(245, 77)
        Me.picCurrentColor.Name = "picCurrentColor"
        Me.picCurrentColor.Size = New System.Drawing.Size(32, 16)
        Me.picCurrentColor.TabIndex = 32
        Me.picCurrentColor.TabStop = False
        Me.picCurrentColor.Visible = False
        '
        'picTransColor2
        '
        Me.picTransColor2.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.picTransColor2.Location = New System.Drawing.Point(245, 55)
        Me.picTransColor2.Name = "picTransColor2"
        Me.picTransColor2.Size = New System.Drawing.Size(32, 16)
        Me.picTransColor2.TabIndex = 31
        Me.picTransColor2.TabStop = False
        Me.picTransColor2.Visible = False
        '
        'picTransColor1
        '
        Me.picTransColor1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.picTransColor1.Location = New System.Drawing.Point(245, 33)
        Me.picTransColor1.Name = "picTransColor1"
        Me.picTransColor1.Size = New System.Drawing.Size(32, 16)
        Me.picTransColor1.TabIndex = 30
        Me.picTransColor1.TabStop = False
        Me.picTransColor1.Visible = False
        '
        'btnDrawAll
        '
        Me.btnDrawAll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDrawAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDrawAll.Location = New System.Drawing.Point(283, 33)
        Me.btnDrawAll.Name = "btnDrawAll"
        Me.btnDrawAll.Size = New System.Drawing.Size(110, 91)
        Me.btnDrawAll.TabIndex = 0
        Me.btnDrawAll.Text = "全 体 描 画"
        Me.btnDrawAll.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(98, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "×"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(207, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "(pixel)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(118, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 13)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "高さ"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(17, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "幅"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(415, 28)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "基本設定"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnLayerCopy)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnLayerDown)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnLayerUp)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnLayerDelete)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnLayerAdd)
        Me.SplitContainer3.Panel1.Controls.Add(Me.LayerScrollPanel)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label3)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer3.Panel2.Controls.Add(Me.PropertyFormPanel)
        Me.SplitContainer3.Panel2.Controls.Add(Me.txtPropertyTitle)
        Me.SplitContainer3.Size = New System.Drawing.Size(400, 559)
        Me.SplitContainer3.SplitterDistance = 226
        Me.SplitContainer3.TabIndex = 0
        Me.SplitContainer3.TabStop = False
        '
        'btnLayerCopy
        '
        Me.btnLayerCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLayerCopy.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnLayerCopy.ForeColor = System.Drawing.Color.Black
        Me.btnLayerCopy.Image = My.Resources.Resources.LayerCopyB1
        Me.btnLayerCopy.Location = New System.Drawing.Point(365, 2)
        Me.btnLayerCopy.Name = "btnLayerCopy"
        Me.btnLayerCopy.Size = New System.Drawing.Size(28, 24)
        Me.btnLayerCopy.TabIndex = 9
        Me.btnLayerCopy.UseVisualStyleBackColor = True
        '
        'btnLayerDown
        '
        Me.btnLayerDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLayerDown.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnLayerDown.ForeColor = System.Drawing.Color.Black
        Me.btnLayerDown.Image = My.Resources.Resources.LayerDownB
        Me.btnLayerDown.Location = New System.Drawing.Point(335, 2)
        Me.btnLayerDown.Name = "btnLayerDown"
        Me.btnLayerDown.Size = New System.Drawing.Size(28, 24)
        Me.btnLayerDown.TabIndex = 8
        Me.btnLayerDown.UseVisualStyleBackColor = True
        '
        'btnLayerUp
        '
        Me.btnLayerUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLayerUp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnLayerUp.ForeColor = System.Drawing.Color.Black
        Me.btnLayerUp.Image = My.Resources.Resources.LayerUpB
        Me.btnLayerUp.Location = New System.Drawing.Point(305, 2)
        Me.btnLayerUp.Name = "btnLayerUp"
        Me.btnLayerUp.Size = New System.Drawing.Size(28, 24)
        Me.btnLayerUp.TabIndex = 7
        Me.btnLayerUp.UseVisualStyleBackColor = True
        '
        'btnLayerDelete
        '
        Me.btnLayerDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLayerDelete.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnLayerDelete.ForeColor = System.Drawing.Color.Black
        Me.btnLayerDelete.Image = CType(resources.GetObject("btnLayerDelete.Image"), System.Drawing.Image)
        Me.btnLayerDelete.Location = New System.Drawing.Point(275, 2)
        Me.btnLayerDelete.Name = "btnLayerDelete"
        Me.btnLayerDelete.Size = New System.Drawing.Size(28, 24)
        Me.btnLayerDelete.TabIndex = 6
        Me.btnLayerDelete.UseVisualStyleBackColor = True
        '
        'btnLayerAdd
        '
        Me.btnLayerAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLayerAdd.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnLayerAdd.ForeColor = System.Drawing.Color.Black
        Me.btnLayerAdd.Image = CType(resources.GetObject("btnLayerAdd.Image"), System.Drawing.Image)
        Me.btnLayerAdd.Location = New System.Drawing.Point(245, 2)
        Me.btnLayerAdd.Name = "btnLayerAdd"
        Me.btnLayerAdd.Size = New System.Drawing.Size(28, 24)
        Me.btnLayerAdd.TabIndex = 5
        Me.btnLayerAdd.UseVisualStyleBackColor = True
        '
        'LayerScrollPanel
        '
        Me.LayerScrollPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LayerScrollPanel.AutoScroll = True
        Me.LayerScrollPanel.Controls.Add(Me.LayerTable)
        Me.LayerScrollPanel.Location = New System.Drawing.Point(0, 31)
        Me.LayerScrollPanel.Name = "LayerScrollPanel"
        Me.LayerScrollPanel.Size = New System.Drawing.Size(398, 188)
        Me.LayerScrollPanel.TabIndex = 1
        '
        'LayerTable
        '
        Me.LayerTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LayerTable.ColumnCount = 2
        Me.LayerTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayerTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 94.0!))
        Me.LayerTable.Location = New System.Drawing.Point(3, 3)
        Me.LayerTable.Name = "LayerTable"
        Me.LayerTable.RowCount = 1
        Me.LayerTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayerTable.Size = New System.Drawing.Size(390, 91)
        Me.LayerTable.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(-2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(401, 28)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "レイヤー                      "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PropertyFormPanel
        '
        Me.PropertyFormPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyFormPanel.AutoScroll = True
        Me.PropertyFormPanel.Location = New System.Drawing.Point(3, 31)
        Me.PropertyFormPanel.Name = "PropertyFormPanel"
        Me.PropertyFormPanel.Size = New System.Drawing.Size(390, 291)
        Me.PropertyFormPanel.TabIndex = 1
        '
        'txtPropertyTitle
        '
        Me.txtPropertyTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPropertyTitle.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtPropertyTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPropertyTitle.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPropertyTitle.Location = New System.Drawing.Point(-2, 0)
        Me.txtPropertyTitle.Name = "txtPropertyTitle"
        Me.txtPropertyTitle.Size = New System.Drawing.Size(399, 28)
        Me.txtPropertyTitle.TabIndex = 0
        Me.txtPropertyTitle.Text = "レイヤー  プロパティ"
        Me.txtPropertyTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZoomRatio
        '
        Me.lblZoomRatio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblZoomRatio.AutoSize = True
        Me.lblZoomRatio.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblZoomRatio.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZoomRatio.Location = New System.Drawing.Point(801, 8)
        Me.lblZoomRatio.Name = "lblZoomRatio"
        Me.lblZoomRatio.Size = New System.Drawing.Size(39, 13)
        Me.lblZoomRatio.TabIndex = 3
        Me.lblZoomRatio.Text = "100 %"
        '
        'btnZoomIn
        '
        Me.btnZoomIn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZoomIn.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnZoomIn.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnZoomIn.ForeColor = System.Drawing.Color.BlueViolet
        Me.btnZoomIn.Location = New System.Drawing.Point(774, 5)
        Me.btnZoomIn.Name = "btnZoomIn"
        Me.btnZoomIn.Size = New System.Drawing.Size(21, 19)
        Me.btnZoomIn.TabIndex = 32
        Me.btnZoomIn.Text = "＋"
        Me.btnZoomIn.UseVisualStyleBackColor = False
        '
        'btnZoomOut
        '
        Me.btnZoomOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZoomOut.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnZoomOut.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnZoomOut.ForeColor = System.Drawing.Color.BlueViolet
        Me.btnZoomOut.Location = New System.Drawing.Point(631, 5)
        Me.btnZoomOut.Name = "btnZoomOut"
        Me.btnZoomOut.Size = New System.Drawing.Size(21, 19)
        Me.btnZoomOut.TabIndex = 3
        Me.btnZoomOut.Text = "－"
        Me.btnZoomOut.UseVisualStyleBackColor = False
        '
        'barZoomSize
        '
        Me.barZoomSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.barZoomSize.AutoSize = False
        Me.barZoomSize.BackColor = System.Drawing.SystemColors.ControlDark
        Me.barZoomSize.Location = New System.Drawing.Point(657, 5)
        Me.barZoomSize.Margin = New System.Windows.Forms.Padding(2)
        Me.barZoomSize.Name = "barZoomSize"
        Me.barZoomSize.Size = New System.Drawing.Size(112, 19)
        Me.barZoomSize.TabIndex = 31
        Me.barZoomSize.TabStop = False
        Me.barZoomSize.TickFrequency = 5
        Me.barZoomSize.Value = 5
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.picCamouflage)
        Me.Panel1.Location = New System.Drawing.Point(3, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(850, 654)
        Me.Panel1.TabIndex = 2
        '
        'picCamouflage
        '
        Me.picCamouflage.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.picCamouflage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCamouflage.Location = New System.Drawing.Point(3, 3)
        Me.picCamouflage.Name = "picCamouflage"
        Me.picCamouflage.Size = New System.Drawing.Size(512, 512)
        Me.picCamouflage.TabIndex = 2
        Me.picCamouflage.TabStop = False
        Me.picCamouflage.Visible = False
        Me.picCamouflage.WaitOnLoad = True
        '
        'lblPictureTitle
        '
        Me.lblPictureTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPictureTitle.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblPictureTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPictureTitle.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPictureTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblPictureTitle.Name = "lblPictureTitle"
        Me.lblPictureTitle.Size = New System.Drawing.Size(858, 28)
        Me.lblPictureTitle.TabIndex = 0
        Me.lblPictureTitle.Text = "新しいイメージ (1024 × 1024)"
        Me.lblPictureTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1264, 718)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CamoMate - 新しいイメージ"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.numExpansionRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTakasa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numHaba, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCurrentColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTransColor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTransColor1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.LayerScrollPanel.ResumeLayout(False)
        CType(Me.barZoomSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.picCamouflage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblPictureTitle As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPropertyTitle As System.Windows.Forms.Label
    Friend WithEvents menuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnDrawAll As System.Windows.Forms.Button
    Friend WithEvents LayerScrollPanel As System.Windows.Forms.Panel
    Friend WithEvents LayerTable As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picTransColor2 As System.Windows.Forms.PictureBox
    Friend WithEvents picTransColor1 As System.Windows.Forms.PictureBox
    Friend WithEvents picCurrentColor As System.Windows.Forms.PictureBox
    Friend WithEvents PropertyFormPanel As System.Windows.Forms.Panel
    Friend WithEvents btnLayerAdd As System.Windows.Forms.Button
    Friend WithEvents btnLayerDown As System.Windows.Forms.Button
    Friend WithEvents btnLayerUp As System.Windows.Forms.Button
    Friend WithEvents btnLayerDelete As System.Windows.Forms.Button
    Friend WithEvents picCamouflage As System.Windows.Forms.PictureBox
    Friend WithEvents menuFile_New As System.Windows.Forms.ToolStripMenuItem
    Protected Friend WithEvents barZoomSize As System.Windows.Forms.TrackBar
    Friend WithEvents btnZoomIn As System.Windows.Forms.Button
    Friend WithEvents btnZoomOut As System.Windows.Forms.Button
    Friend WithEvents lblZoomRatio As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents menuFile_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFile_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFile_SaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuFile_SaveImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFile_SaveCurrentLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuFile_FileHistory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuFile_End As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFile_SaveShowLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents numHaba As System.Windows.Forms.NumericUpDown
    Friend WithEvents numTakasa As System.Windows.Forms.NumericUpDown
    Friend WithEvents numExpansionRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents menuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuEdit_CopyImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuEdit_CopyCurrentLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuEdit_CopyShowLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuEdit_CopyLayerColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuEdit_PasteLayerColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuLayer_AddLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuLayer_DeleteLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuLayer_MoveUpLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuLayer_MoveDownLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuLayer_CopyLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnLayerCopy As System.Windows.Forms.Button
    Friend WithEvents menuHelp_HelpWebSite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuHelp_Version As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
