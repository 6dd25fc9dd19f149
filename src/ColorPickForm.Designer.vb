<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorPickForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ColorPickForm))
        Me.picPickerBox = New System.Windows.Forms.PictureBox()
        Me.picHueSlider = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.numHSV_V = New System.Windows.Forms.NumericUpDown()
        Me.numHSV_S = New System.Windows.Forms.NumericUpDown()
        Me.numHSV_H = New System.Windows.Forms.NumericUpDown()
        Me.numRGB_B = New System.Windows.Forms.NumericUpDown()
        Me.numRGB_G = New System.Windows.Forms.NumericUpDown()
        Me.numRGB_R = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.picSliderSotowaku = New System.Windows.Forms.PictureBox()
        Me.picPickerSotowaku = New System.Windows.Forms.PictureBox()
        Me.picHueArrow = New System.Windows.Forms.PictureBox()
        Me.picHueSliderArrowArea = New System.Windows.Forms.PictureBox()
        Me.lblTest = New System.Windows.Forms.Label()
        Me.tabColorPicker = New System.Windows.Forms.TabControl()
        Me.tabWebSafeColor = New System.Windows.Forms.TabPage()
        Me.lblColorCode = New System.Windows.Forms.Label()
        Me.picSelectedColor = New System.Windows.Forms.PictureBox()
        Me.barBackColorChange = New System.Windows.Forms.TrackBar()
        Me.pnlSafeColorMatrix = New System.Windows.Forms.TableLayoutPanel()
        Me.tabScreenShot = New System.Windows.Forms.TabPage()
        Me.pnlScrShotPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblScrShotHeader = New System.Windows.Forms.Label()
        Me.btnFullScreenCapture = New System.Windows.Forms.Button()
        Me.btnActiveWindowCapture = New System.Windows.Forms.Button()
        Me.btnClipboardPaste = New System.Windows.Forms.Button()
        Me.btnModeChange = New System.Windows.Forms.Button()
        Me.pnlScrShotScroll = New System.Windows.Forms.Panel()
        Me.picScreenShot = New System.Windows.Forms.PictureBox()
        Me.picPickerPointB = New System.Windows.Forms.PictureBox()
        Me.picPickerPointW = New System.Windows.Forms.PictureBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtHexRGB = New System.Windows.Forms.TextBox()
        Me.LayerScrollPanel = New System.Windows.Forms.Panel()
        Me.lblNewColor = New System.Windows.Forms.Label()
        Me.lblOldColor = New System.Windows.Forms.Label()
        Me.LayerColorPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.btnResetColor = New System.Windows.Forms.Button()
        Me.btnColorCopy = New System.Windows.Forms.Button()
        Me.btnColorPaste = New System.Windows.Forms.Button()
        CType(Me.picPickerBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHueSlider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numHSV_V, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numHSV_S, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numHSV_H, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRGB_B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRGB_G, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRGB_R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSliderSotowaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPickerSotowaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHueArrow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHueSliderArrowArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabColorPicker.SuspendLayout()
        Me.tabWebSafeColor.SuspendLayout()
        CType(Me.picSelectedColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barBackColorChange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabScreenShot.SuspendLayout()
        Me.pnlScrShotPanel.SuspendLayout()
        Me.pnlScrShotScroll.SuspendLayout()
        CType(Me.picScreenShot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPickerPointB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPickerPointW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayerScrollPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'picPickerBox
        '
        Me.picPickerBox.BackColor = System.Drawing.Color.Silver
        Me.picPickerBox.Location = New System.Drawing.Point(15, 22)
        Me.picPickerBox.Name = "picPickerBox"
        Me.picPickerBox.Size = New System.Drawing.Size(256, 256)
        Me.picPickerBox.TabIndex = 26
        Me.picPickerBox.TabStop = False
        '
        'picHueSlider
        '
        Me.picHueSlider.Location = New System.Drawing.Point(298, 17)
        Me.picHueSlider.Name = "picHueSlider"
        Me.picHueSlider.Size = New System.Drawing.Size(20, 256)
        Me.picHueSlider.TabIndex = 45
        Me.picHueSlider.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(239, 314)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(11, 12)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = "%"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(159, 314)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(11, 12)
        Me.Label8.TabIndex = 40
        Me.Label8.Text = "%"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(80, 315)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "°"
        '
        'numHSV_V
        '
        Me.numHSV_V.Location = New System.Drawing.Point(194, 311)
        Me.numHSV_V.Name = "numHSV_V"
        Me.numHSV_V.Size = New System.Drawing.Size(44, 19)
        Me.numHSV_V.TabIndex = 38
        Me.numHSV_V.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'numHSV_S
        '
        Me.numHSV_S.Location = New System.Drawing.Point(114, 311)
        Me.numHSV_S.Name = "numHSV_S"
        Me.numHSV_S.Size = New System.Drawing.Size(44, 19)
        Me.numHSV_S.TabIndex = 37
        Me.numHSV_S.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'numHSV_H
        '
        Me.numHSV_H.Location = New System.Drawing.Point(34, 311)
        Me.numHSV_H.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.numHSV_H.Name = "numHSV_H"
        Me.numHSV_H.Size = New System.Drawing.Size(44, 19)
        Me.numHSV_H.TabIndex = 36
        Me.numHSV_H.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'numRGB_B
        '
        Me.numRGB_B.Location = New System.Drawing.Point(194, 284)
        Me.numRGB_B.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numRGB_B.Name = "numRGB_B"
        Me.numRGB_B.Size = New System.Drawing.Size(44, 19)
        Me.numRGB_B.TabIndex = 35
        Me.numRGB_B.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'numRGB_G
        '
        Me.numRGB_G.Location = New System.Drawing.Point(114, 284)
        Me.numRGB_G.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numRGB_G.Name = "numRGB_G"
        Me.numRGB_G.Size = New System.Drawing.Size(44, 19)
        Me.numRGB_G.TabIndex = 34
        Me.numRGB_G.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'numRGB_R
        '
        Me.numRGB_R.Location = New System.Drawing.Point(34, 284)
        Me.numRGB_R.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numRGB_R.Name = "numRGB_R"
        Me.numRGB_R.Size = New System.Drawing.Size(44, 19)
        Me.numRGB_R.TabIndex = 33
        Me.numRGB_R.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(180, 314)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 12)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "V"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(101, 314)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(12, 12)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "S"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 314)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 12)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "H"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(180, 287)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 12)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "B"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(100, 287)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 12)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "G"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 287)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 12)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "R"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(109, 578)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 28)
        Me.btnCancel.TabIndex = 25
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(22, 578)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 28)
        Me.btnOK.TabIndex = 24
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'picSliderSotowaku
        '
        Me.picSliderSotowaku.BackColor = System.Drawing.Color.White
        Me.picSliderSotowaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picSliderSotowaku.Location = New System.Drawing.Point(290, 6)
        Me.picSliderSotowaku.Name = "picSliderSotowaku"
        Me.picSliderSotowaku.Size = New System.Drawing.Size(37, 19)
        Me.picSliderSotowaku.TabIndex = 42
        Me.picSliderSotowaku.TabStop = False
        '
        'picPickerSotowaku
        '
        Me.picPickerSotowaku.BackColor = System.Drawing.Color.White
        Me.picPickerSotowaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPickerSotowaku.Location = New System.Drawing.Point(12, 6)
        Me.picPickerSotowaku.Name = "picPickerSotowaku"
        Me.picPickerSotowaku.Size = New System.Drawing.Size(272, 19)
        Me.picPickerSotowaku.TabIndex = 43
        Me.picPickerSotowaku.TabStop = False
        '
        'picHueArrow
        '
        Me.picHueArrow.Image = CType(resources.GetObject("picHueArrow.Image"), System.Drawing.Image)
        Me.picHueArrow.Location = New System.Drawing.Point(286, 54)
        Me.picHueArrow.Name = "picHueArrow"
        Me.picHueArrow.Size = New System.Drawing.Size(45, 32)
        Me.picHueArrow.TabIndex = 46
        Me.picHueArrow.TabStop = False
        '
        'picHueSliderArrowArea
        '
        Me.picHueSliderArrowArea.BackColor = System.Drawing.Color.Gainsboro
        Me.picHueSliderArrowArea.Location = New System.Drawing.Point(279, 42)
        Me.picHueSliderArrowArea.Name = "picHueSliderArrowArea"
        Me.picHueSliderArrowArea.Size = New System.Drawing.Size(65, 61)
        Me.picHueSliderArrowArea.TabIndex = 44
        Me.picHueSliderArrowArea.TabStop = False
        '
        'lblTest
        '
        Me.lblTest.AutoSize = True
        Me.lblTest.Location = New System.Drawing.Point(20, 502)
        Me.lblTest.Name = "lblTest"
        Me.lblTest.Size = New System.Drawing.Size(30, 13)
        Me.lblTest.TabIndex = 47
        Me.lblTest.Text = "test"
        Me.lblTest.Visible = False
        '
        'tabColorPicker
        '
        Me.tabColorPicker.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabColorPicker.Controls.Add(Me.tabWebSafeColor)
        Me.tabColorPicker.Controls.Add(Me.tabScreenShot)
        Me.tabColorPicker.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tabColorPicker.ItemSize = New System.Drawing.Size(125, 24)
        Me.tabColorPicker.Location = New System.Drawing.Point(350, 15)
        Me.tabColorPicker.Name = "tabColorPicker"
        Me.tabColorPicker.SelectedIndex = 0
        Me.tabColorPicker.Size = New System.Drawing.Size(747, 595)
        Me.tabColorPicker.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabColorPicker.TabIndex = 49
        '
        'tabWebSafeColor
        '
        Me.tabWebSafeColor.BackColor = System.Drawing.SystemColors.ControlDark
        Me.tabWebSafeColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tabWebSafeColor.Controls.Add(Me.lblColorCode)
        Me.tabWebSafeColor.Controls.Add(Me.picSelectedColor)
        Me.tabWebSafeColor.Controls.Add(Me.lblTest)
        Me.tabWebSafeColor.Controls.Add(Me.barBackColorChange)
        Me.tabWebSafeColor.Controls.Add(Me.pnlSafeColorMatrix)
        Me.tabWebSafeColor.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tabWebSafeColor.Location = New System.Drawing.Point(4, 28)
        Me.tabWebSafeColor.Name = "tabWebSafeColor"
        Me.tabWebSafeColor.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWebSafeColor.Size = New System.Drawing.Size(739, 563)
        Me.tabWebSafeColor.TabIndex = 0
        Me.tabWebSafeColor.Text = "Webセーフカラー"
        '
        'lblColorCode
        '
        Me.lblColorCode.BackColor = System.Drawing.Color.SpringGreen
        Me.lblColorCode.Font = New System.Drawing.Font("MS UI Gothic", 7.25!)
        Me.lblColorCode.Location = New System.Drawing.Point(24, 464)
        Me.lblColorCode.Name = "lblColorCode"
        Me.lblColorCode.Size = New System.Drawing.Size(48, 11)
        Me.lblColorCode.TabIndex = 55
        Me.lblColorCode.Text = "CCCCCC"
        Me.lblColorCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblColorCode.Visible = False
        '
        'picSelectedColor
        '
        Me.picSelectedColor.BackColor = System.Drawing.Color.SpringGreen
        Me.picSelectedColor.Location = New System.Drawing.Point(22, 453)
        Me.picSelectedColor.Name = "picSelectedColor"
        Me.picSelectedColor.Size = New System.Drawing.Size(52, 34)
        Me.picSelectedColor.TabIndex = 52
        Me.picSelectedColor.TabStop = False
        Me.picSelectedColor.Visible = False
        '
        'barBackColorChange
        '
        Me.barBackColorChange.AutoSize = False
        Me.barBackColorChange.BackColor = System.Drawing.SystemColors.ControlDark
        Me.barBackColorChange.Location = New System.Drawing.Point(623, 9)
        Me.barBackColorChange.Margin = New System.Windows.Forms.Padding(2)
        Me.barBackColorChange.Maximum = 16
        Me.barBackColorChange.Name = "barBackColorChange"
        Me.barBackColorChange.Size = New System.Drawing.Size(83, 18)
        Me.barBackColorChange.TabIndex = 54
        Me.barBackColorChange.TabStop = False
        Me.barBackColorChange.TickFrequency = 4
        Me.barBackColorChange.Value = 6
        '
        'pnlSafeColorMatrix
        '
        Me.pnlSafeColorMatrix.ColumnCount = 18
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.pnlSafeColorMatrix.Location = New System.Drawing.Point(22, 35)
        Me.pnlSafeColorMatrix.Margin = New System.Windows.Forms.Padding(1)
        Me.pnlSafeColorMatrix.Name = "pnlSafeColorMatrix"
        Me.pnlSafeColorMatrix.RowCount = 14
        Me.pnlSafeColorMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnlSafeColorMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnlSafeColorMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnlSafeColorMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnlSafeColorMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnlSafeColorMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnlSafeColorMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnlSafeColorMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnlSafeColorMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnlSafeColorMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnlSafeColorMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnlSafeColorMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnlSafeColorMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.pnlSafeColorMatrix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnlSafeColorMatrix.Size = New System.Drawing.Size(684, 400)
        Me.pnlSafeColorMatrix.TabIndex = 0
        '
        'tabScreenShot
        '
        Me.tabScreenShot.BackColor = System.Drawing.SystemColors.ControlDark
        Me.tabScreenShot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabScreenShot.Controls.Add(Me.pnlScrShotPanel)
        Me.tabScreenShot.Controls.Add(Me.pnlScrShotScroll)
        Me.tabScreenShot.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tabScreenShot.Location = New System.Drawing.Point(4, 28)
        Me.tabScreenShot.Name = "tabScreenShot"
        Me.tabScreenShot.Padding = New System.Windows.Forms.Padding(3)
        Me.tabScreenShot.Size = New System.Drawing.Size(739, 563)
        Me.tabScreenShot.TabIndex = 1
        Me.tabScreenShot.Text = "スクリーンキャプチャ"
        '
        'pnlScrShotPanel
        '
        Me.pnlScrShotPanel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.pnlScrShotPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlScrShotPanel.Controls.Add(Me.lblScrShotHeader)
        Me.pnlScrShotPanel.Controls.Add(Me.btnFullScreenCapture)
        Me.pnlScrShotPanel.Controls.Add(Me.btnActiveWindowCapture)
        Me.pnlScrShotPanel.Controls.Add(Me.btnClipboardPaste)
        Me.pnlScrShotPanel.Controls.Add(Me.btnModeChange)
        Me.pnlScrShotPanel.Location = New System.Drawing.Point(10, 10)
        Me.pnlScrShotPanel.Name = "pnlScrShotPanel"
        Me.pnlScrShotPanel.Size = New System.Drawing.Size(187, 62)
        Me.pnlScrShotPanel.TabIndex = 0
        '
        'lblScrShotHeader
        '
        Me.lblScrShotHeader.BackColor = System.Drawing.SystemColors.Control
        Me.lblScrShotHeader.Location = New System.Drawing.Point(3, 0)
        Me.lblScrShotHeader.Name = "lblScrShotHeader"
        Me.lblScrShotHeader.Size = New System.Drawing.Size(177, 23)
        Me.lblScrShotHeader.TabIndex = 8
        Me.lblScrShotHeader.Text = "キャプチャツール"
        Me.lblScrShotHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnFullScreenCapture
        '
        Me.btnFullScreenCapture.Image = My.Resources.Resources.ScreenCapture
        Me.btnFullScreenCapture.Location = New System.Drawing.Point(3, 26)
        Me.btnFullScreenCapture.Name = "btnFullScreenCapture"
        Me.btnFullScreenCapture.Size = New System.Drawing.Size(40, 31)
        Me.btnFullScreenCapture.TabIndex = 4
        Me.btnFullScreenCapture.UseVisualStyleBackColor = True
        '
        'btnActiveWindowCapture
        '
        Me.btnActiveWindowCapture.Image = My.Resources.Resources.WindowCapture
        Me.btnActiveWindowCapture.Location = New System.Drawing.Point(49, 26)
        Me.btnActiveWindowCapture.Name = "btnActiveWindowCapture"
        Me.btnActiveWindowCapture.Size = New System.Drawing.Size(40, 31)
        Me.btnActiveWindowCapture.TabIndex = 5
        Me.btnActiveWindowCapture.UseVisualStyleBackColor = True
        '
        'btnClipboardPaste
        '
        Me.btnClipboardPaste.Image = My.Resources.Resources.ClipBoardPasteGray
        Me.btnClipboardPaste.Location = New System.Drawing.Point(95, 26)
        Me.btnClipboardPaste.Name = "btnClipboardPaste"
        Me.btnClipboardPaste.Size = New System.Drawing.Size(40, 31)
        Me.btnClipboardPaste.TabIndex = 6
        Me.btnClipboardPaste.UseVisualStyleBackColor = True
        '
        'btnModeChange
        '
        Me.btnModeChange.Enabled = False
        Me.btnModeChange.Image = My.Resources.Resources.spuitGray
        Me.btnModeChange.Location = New System.Drawing.Point(141, 26)
        Me.btnModeChange.Name = "btnModeChange"
        Me.btnModeChange.Size = New System.Drawing.Size(40, 31)
        Me.btnModeChange.TabIndex = 7
        Me.btnModeChange.UseVisualStyleBackColor = True
        '
        'pnlScrShotScroll
        '
        Me.pnlScrShotScroll.AutoScroll = True
        Me.pnlScrShotScroll.Controls.Add(Me.picScreenShot)
        Me.pnlScrShotScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlScrShotScroll.Location = New System.Drawing.Point(3, 3)
        Me.pnlScrShotScroll.Name = "pnlScrShotScroll"
        Me.pnlScrShotScroll.Size = New System.Drawing.Size(731, 555)
        Me.pnlScrShotScroll.TabIndex = 1
        '
        'picScreenShot
        '
        Me.picScreenShot.BackColor = System.Drawing.SystemColors.ControlLight
        Me.picScreenShot.Cursor = System.Windows.Forms.Cursors.Default
        Me.picScreenShot.Location = New System.Drawing.Point(0, 0)
        Me.picScreenShot.Name = "picScreenShot"
        Me.picScreenShot.Size = New System.Drawing.Size(419, 331)
        Me.picScreenShot.TabIndex = 0
        Me.picScreenShot.TabStop = False
        Me.picScreenShot.Visible = False
        '
        'picPickerPointB
        '
        Me.picPickerPointB.Image = My.Resources.Resources.PickerPointB
        Me.picPickerPointB.Location = New System.Drawing.Point(47, 42)
        Me.picPickerPointB.Name = "picPickerPointB"
        Me.picPickerPointB.Size = New System.Drawing.Size(15, 15)
        Me.picPickerPointB.TabIndex = 58
        Me.picPickerPointB.TabStop = False
        Me.picPickerPointB.Visible = False
        '
        'picPickerPointW
        '
        Me.picPickerPointW.Image = My.Resources.Resources.PickerPointW
        Me.picPickerPointW.Location = New System.Drawing.Point(47, 63)
        Me.picPickerPointW.Name = "picPickerPointW"
        Me.picPickerPointW.Size = New System.Drawing.Size(15, 15)
        Me.picPickerPointW.TabIndex = 59
        Me.picPickerPointW.TabStop = False
        Me.picPickerPointW.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(260, 287)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(11, 12)
        Me.Label10.TabIndex = 60
        Me.Label10.Text = "#"
        '
        'txtHexRGB
        '
        Me.txtHexRGB.Location = New System.Drawing.Point(272, 284)
        Me.txtHexRGB.MaxLength = 7
        Me.txtHexRGB.Name = "txtHexRGB"
        Me.txtHexRGB.Size = New System.Drawing.Size(58, 19)
        Me.txtHexRGB.TabIndex = 61
        Me.txtHexRGB.Text = "CCCCCC"
        Me.txtHexRGB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LayerScrollPanel
        '
        Me.LayerScrollPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LayerScrollPanel.AutoScroll = True
        Me.LayerScrollPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LayerScrollPanel.Controls.Add(Me.lblNewColor)
        Me.LayerScrollPanel.Controls.Add(Me.lblOldColor)
        Me.LayerScrollPanel.Controls.Add(Me.LayerColorPanel)
        Me.LayerScrollPanel.Location = New System.Drawing.Point(22, 341)
        Me.LayerScrollPanel.Name = "LayerScrollPanel"
        Me.LayerScrollPanel.Size = New System.Drawing.Size(309, 225)
        Me.LayerScrollPanel.TabIndex = 63
        '
        'lblNewColor
        '
        Me.lblNewColor.AutoSize = True
        Me.lblNewColor.Font = New System.Drawing.Font("MS UI Gothic", 8.75!)
        Me.lblNewColor.Location = New System.Drawing.Point(235, 5)
        Me.lblNewColor.Name = "lblNewColor"
        Me.lblNewColor.Size = New System.Drawing.Size(48, 12)
        Me.lblNewColor.TabIndex = 65
        Me.lblNewColor.Text = "新しい色"
        '
        'lblOldColor
        '
        Me.lblOldColor.AutoSize = True
        Me.lblOldColor.Font = New System.Drawing.Font("MS UI Gothic", 8.75!)
        Me.lblOldColor.Location = New System.Drawing.Point(178, 5)
        Me.lblOldColor.Name = "lblOldColor"
        Me.lblOldColor.Size = New System.Drawing.Size(39, 12)
        Me.lblOldColor.TabIndex = 64
        Me.lblOldColor.Text = "元の色"
        '
        'LayerColorPanel
        '
        Me.LayerColorPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LayerColorPanel.ColumnCount = 1
        Me.LayerColorPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayerColorPanel.Location = New System.Drawing.Point(3, 18)
        Me.LayerColorPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.LayerColorPanel.Name = "LayerColorPanel"
        Me.LayerColorPanel.RowCount = 2
        Me.LayerColorPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.LayerColorPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.LayerColorPanel.Size = New System.Drawing.Size(300, 92)
        Me.LayerColorPanel.TabIndex = 63
        '
        'btnResetColor
        '
        Me.btnResetColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResetColor.Location = New System.Drawing.Point(259, 578)
        Me.btnResetColor.Name = "btnResetColor"
        Me.btnResetColor.Size = New System.Drawing.Size(72, 28)
        Me.btnResetColor.TabIndex = 64
        Me.btnResetColor.Text = "元に戻す"
        Me.btnResetColor.UseVisualStyleBackColor = True
        '
        'btnColorCopy
        '
        Me.btnColorCopy.BackColor = System.Drawing.Color.White
        Me.btnColorCopy.Image = My.Resources.Resources.ColorCopy
        Me.btnColorCopy.Location = New System.Drawing.Point(260, 306)
        Me.btnColorCopy.Name = "btnColorCopy"
        Me.btnColorCopy.Size = New System.Drawing.Size(35, 29)
        Me.btnColorCopy.TabIndex = 65
        Me.btnColorCopy.UseVisualStyleBackColor = False
        '
        'btnColorPaste
        '
        Me.btnColorPaste.BackColor = System.Drawing.Color.White
        Me.btnColorPaste.Enabled = False
        Me.btnColorPaste.Image = My.Resources.Resources.ColorPasteGray
        Me.btnColorPaste.Location = New System.Drawing.Point(297, 306)
        Me.btnColorPaste.Name = "btnColorPaste"
        Me.btnColorPaste.Size = New System.Drawing.Size(35, 29)
        Me.btnColorPaste.TabIndex = 66
        Me.btnColorPaste.UseVisualStyleBackColor = False
        '
        'ColorPickForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1110, 622)
        Me.Controls.Add(Me.btnColorPaste)
        Me.Controls.Add(Me.btnColorCopy)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnResetColor)
        Me.Controls.Add(Me.LayerScrollPanel)
        Me.Controls.Add(Me.txtHexRGB)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.picPickerPointW)
        Me.Controls.Add(Me.picPickerPointB)
        Me.Controls.Add(Me.tabColorPicker)
        Me.Controls.Add(Me.picPickerBox)
        Me.Controls.Add(Me.picHueSlider)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.numHSV_V)
        Me.Controls.Add(Me.numHSV_S)
        Me.Controls.Add(Me.numHSV_H)
        Me.Controls.Add(Me.numRGB_B)
        Me.Controls.Add(Me.numRGB_G)
        Me.Controls.Add(Me.numRGB_R)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.picSliderSotowaku)
        Me.Controls.Add(Me.picPickerSotowaku)
        Me.Controls.Add(Me.picHueArrow)
        Me.Controls.Add(Me.picHueSliderArrowArea)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ColorPickForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "レイヤー色の設定"
        CType(Me.picPickerBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHueSlider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numHSV_V, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numHSV_S, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numHSV_H, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRGB_B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRGB_G, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRGB_R, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSliderSotowaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPickerSotowaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHueArrow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHueSliderArrowArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabColorPicker.ResumeLayout(False)
        Me.tabWebSafeColor.ResumeLayout(False)
        Me.tabWebSafeColor.PerformLayout()
        CType(Me.picSelectedColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barBackColorChange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabScreenShot.ResumeLayout(False)
        Me.pnlScrShotPanel.ResumeLayout(False)
        Me.pnlScrShotScroll.ResumeLayout(False)
        CType(Me.picScreenShot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPickerPointB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPickerPointW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayerScrollPanel.ResumeLayout(False)
        Me.LayerScrollPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picPickerBox As System.Windows.Forms.PictureBox
    Friend WithEvents picHueSlider As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents numHSV_V As System.Windows.Forms.NumericUpDown
    Friend WithEvents numHSV_S As System.Windows.Forms.NumericUpDown
    Friend WithEvents numHSV_H As System.Windows.Forms.NumericUpDown
    Friend WithEvents numRGB_B As System.Windows.Forms.NumericUpDown
    Friend WithEvents numRGB_G As System.Windows.Forms.NumericUpDown
    Friend WithEvents numRGB_R As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents picSliderSotowaku As System.Windows.Forms.PictureBox
    Friend WithEvents picPickerSotowaku As System.Windows.Forms.PictureBox
    Friend WithEvents picHueArrow As System.Windows.Forms.PictureBox
    Friend WithEvents picHueSliderArrowArea As System.Windows.Forms.PictureBox
    Friend WithEvents lblTest As System.Windows.Forms.Label
    Friend WithEvents tabColorPicker As System.Windows.Forms.TabControl
    Friend WithEvents tabWebSafeColor As System.Windows.Forms.TabPage
    Friend WithEvents tabScreenShot As System.Windows.Forms.TabPage
    Friend WithEvents pnlSafeColorMatrix As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlScrShotPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnActiveWindowCapture As System.Windows.Forms.Button
    Friend WithEvents btnClipboardPaste As System.Windows.Forms.Button
    Friend WithEvents btnFullScreenCapture As System.Windows.Forms.Button
    Friend WithEvents picSelectedColor As System.Windows.Forms.PictureBox
    Protected Friend WithEvents barBackColorChange As System.Windows.Forms.TrackBar
    Friend WithEvents lblColorCode As System.Windows.Forms.Label
    Friend WithEvents picPickerPointB As System.Windows.Forms.PictureBox
    Friend WithEvents picPickerPointW As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtHexRGB As System.Windows.Forms.TextBox
    Friend WithEvents LayerScrollPanel As System.Windows.Forms.Panel
    Friend WithEvents LayerColorPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNewColor As System.Windows.Forms.Label
    Friend WithEvents lblOldColor As System.Windows.Forms.Label
    Friend WithEvents btnResetColor As System.Windows.Forms.Button
    Friend WithEvents pnlScrShotScroll As System.Windows.Forms.Panel
    Friend WithEvents picScreenShot As System.Windows.Forms.PictureBox
    Friend WithEvents btnColorCopy As System.Windows.Forms.Button
    Friend WithEvents btnColorPaste As System.Windows.Forms.Button
    Friend WithEvents btnModeChange As System.Windows.Forms.Button
    Friend WithEvents lblScrShotHeader As System.Windows.Forms.Label

End Class
