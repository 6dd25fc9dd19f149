<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PatternParm
    Inherits System.Windows.Forms.UserControl

    'UserControl1 はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.components = New System.ComponentModel.Container()
        Me.numPtrnDensity = New System.Windows.Forms.NumericUpDown()
        Me.numZoomRatio = New System.Windows.Forms.NumericUpDown()
        Me.LblPtrnDensity1 = New System.Windows.Forms.Label()
        Me.lblNoSet = New System.Windows.Forms.Label()
        Me.SubMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SubMenu_ImgFileOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAddNextImage = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblZoomRatio2 = New System.Windows.Forms.Label()
        Me.lblZoomRatio1 = New System.Windows.Forms.Label()
        Me.chkRndRotate = New System.Windows.Forms.CheckBox()
        Me.chkRndReverseLR = New System.Windows.Forms.CheckBox()
        Me.btnSetImage = New System.Windows.Forms.Button()
        Me.ImgThumbnail = New System.Windows.Forms.PictureBox()
        Me.chkRndReverseUD = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SubMenu_PatternView = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.numPtrnDensity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numZoomRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SubMenu.SuspendLayout()
        CType(Me.ImgThumbnail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'numPtrnDensity
        '
        Me.numPtrnDensity.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numPtrnDensity.Location = New System.Drawing.Point(219, 14)
        Me.numPtrnDensity.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numPtrnDensity.Name = "numPtrnDensity"
        Me.numPtrnDensity.Size = New System.Drawing.Size(52, 20)
        Me.numPtrnDensity.TabIndex = 1
        Me.numPtrnDensity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numPtrnDensity.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'numZoomRatio
        '
        Me.numZoomRatio.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numZoomRatio.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numZoomRatio.Location = New System.Drawing.Point(219, 40)
        Me.numZoomRatio.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numZoomRatio.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numZoomRatio.Name = "numZoomRatio"
        Me.numZoomRatio.Size = New System.Drawing.Size(52, 20)
        Me.numZoomRatio.TabIndex = 2
        Me.numZoomRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numZoomRatio.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'LblPtrnDensity1
        '
        Me.LblPtrnDensity1.AutoSize = True
        Me.LblPtrnDensity1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblPtrnDensity1.Location = New System.Drawing.Point(147, 18)
        Me.LblPtrnDensity1.Name = "LblPtrnDensity1"
        Me.LblPtrnDensity1.Size = New System.Drawing.Size(46, 13)
        Me.LblPtrnDensity1.TabIndex = 91
        Me.LblPtrnDensity1.Text = "出現率"
        '
        'lblNoSet
        '
        Me.lblNoSet.AutoSize = True
        Me.lblNoSet.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblNoSet.ContextMenuStrip = Me.SubMenu
        Me.lblNoSet.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNoSet.Location = New System.Drawing.Point(33, 62)
        Me.lblNoSet.Name = "lblNoSet"
        Me.lblNoSet.Size = New System.Drawing.Size(80, 13)
        Me.lblNoSet.TabIndex = 90
        Me.lblNoSet.Text = "(画像未設定)"
        '
        'SubMenu
        '
        Me.SubMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SubMenu_ImgFileOutput, Me.SubMenu_PatternView})
        Me.SubMenu.Name = "SubMenu"
        Me.SubMenu.Size = New System.Drawing.Size(168, 70)
        '
        'SubMenu_ImgFileOutput
        '
        Me.SubMenu_ImgFileOutput.Name = "SubMenu_ImgFileOutput"
        Me.SubMenu_ImgFileOutput.Size = New System.Drawing.Size(167, 22)
        Me.SubMenu_ImgFileOutput.Text = "パターン画像を保存"
        '
        'btnAddNextImage
        '
        Me.btnAddNextImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddNextImage.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAddNextImage.Location = New System.Drawing.Point(268, 138)
        Me.btnAddNextImage.Name = "btnAddNextImage"
        Me.btnAddNextImage.Size = New System.Drawing.Size(91, 22)
        Me.btnAddNextImage.TabIndex = 7
        Me.btnAddNextImage.Text = "画像を追加"
        Me.btnAddNextImage.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(332, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(27, 23)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "×"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblZoomRatio2
        '
        Me.lblZoomRatio2.AutoSize = True
        Me.lblZoomRatio2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZoomRatio2.Location = New System.Drawing.Point(275, 44)
        Me.lblZoomRatio2.Name = "lblZoomRatio2"
        Me.lblZoomRatio2.Size = New System.Drawing.Size(14, 13)
        Me.lblZoomRatio2.TabIndex = 87
        Me.lblZoomRatio2.Text = "%"
        '
        'lblZoomRatio1
        '
        Me.lblZoomRatio1.AutoSize = True
        Me.lblZoomRatio1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZoomRatio1.Location = New System.Drawing.Point(147, 44)
        Me.lblZoomRatio1.Name = "lblZoomRatio1"
        Me.lblZoomRatio1.Size = New System.Drawing.Size(66, 13)
        Me.lblZoomRatio1.TabIndex = 86
        Me.lblZoomRatio1.Text = "拡大・縮小"
        '
        'chkRndRotate
        '
        Me.chkRndRotate.AutoSize = True
        Me.chkRndRotate.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkRndRotate.Location = New System.Drawing.Point(150, 116)
        Me.chkRndRotate.Name = "chkRndRotate"
        Me.chkRndRotate.Size = New System.Drawing.Size(91, 17)
        Me.chkRndRotate.TabIndex = 5
        Me.chkRndRotate.Text = "ランダム回転"
        Me.chkRndRotate.UseVisualStyleBackColor = True
        '
        'chkRndReverseLR
        '
        Me.chkRndReverseLR.AutoSize = True
        Me.chkRndReverseLR.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkRndReverseLR.Location = New System.Drawing.Point(150, 69)
        Me.chkRndReverseLR.Name = "chkRndReverseLR"
        Me.chkRndReverseLR.Size = New System.Drawing.Size(138, 17)
        Me.chkRndReverseLR.TabIndex = 3
        Me.chkRndReverseLR.Text = "ランダム反転（左/右）"
        Me.chkRndReverseLR.UseVisualStyleBackColor = True
        '
        'btnSetImage
        '
        Me.btnSetImage.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSetImage.Location = New System.Drawing.Point(7, 138)
        Me.btnSetImage.Name = "btnSetImage"
        Me.btnSetImage.Size = New System.Drawing.Size(128, 22)
        Me.btnSetImage.TabIndex = 0
        Me.btnSetImage.Text = "パターン画像を選択"
        Me.btnSetImage.UseVisualStyleBackColor = True
        '
        'ImgThumbnail
        '
        Me.ImgThumbnail.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ImgThumbnail.ContextMenuStrip = Me.SubMenu
        Me.ImgThumbnail.Location = New System.Drawing.Point(7, 7)
        Me.ImgThumbnail.Name = "ImgThumbnail"
        Me.ImgThumbnail.Size = New System.Drawing.Size(128, 128)
        Me.ImgThumbnail.TabIndex = 82
        Me.ImgThumbnail.TabStop = False
        '
        'chkRndReverseUD
        '
        Me.chkRndReverseUD.AutoSize = True
        Me.chkRndReverseUD.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkRndReverseUD.Location = New System.Drawing.Point(150, 92)
        Me.chkRndReverseUD.Name = "chkRndReverseUD"
        Me.chkRndReverseUD.Size = New System.Drawing.Size(138, 17)
        Me.chkRndReverseUD.TabIndex = 4
        Me.chkRndReverseUD.Text = "ランダム反転（上/下）"
        Me.chkRndReverseUD.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(275, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(14, 13)
        Me.Label1.TabIndex = 96
        Me.Label1.Text = "%"
        '
        'SubMenu_PatternView
        '
        Me.SubMenu_PatternView.Name = "SubMenu_PatternView"
        Me.SubMenu_PatternView.Size = New System.Drawing.Size(167, 22)
        Me.SubMenu_PatternView.Text = "パターン画像を見る"
        '
        'PatternParm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkRndReverseUD)
        Me.Controls.Add(Me.numPtrnDensity)
        Me.Controls.Add(Me.numZoomRatio)
        Me.Controls.Add(Me.LblPtrnDensity1)
        Me.Controls.Add(Me.lblNoSet)
        Me.Controls.Add(Me.btnAddNextImage)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblZoomRatio2)
        Me.Controls.Add(Me.lblZoomRatio1)
        Me.Controls.Add(Me.chkRndRotate)
        Me.Controls.Add(Me.chkRndReverseLR)
        Me.Controls.Add(Me.btnSetImage)
        Me.Controls.Add(Me.ImgThumbnail)
        Me.Name = "PatternParm"
        Me.Size = New System.Drawing.Size(364, 165)
        CType(Me.numPtrnDensity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numZoomRatio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SubMenu.ResumeLayout(False)
        CType(Me.ImgThumbnail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents numPtrnDensity As System.Windows.Forms.NumericUpDown
    Friend WithEvents numZoomRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblPtrnDensity1 As System.Windows.Forms.Label
    Friend WithEvents lblNoSet As System.Windows.Forms.Label
    Friend WithEvents btnAddNextImage As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblZoomRatio2 As System.Windows.Forms.Label
    Friend WithEvents lblZoomRatio1 As System.Windows.Forms.Label
    Friend WithEvents chkRndRotate As System.Windows.Forms.CheckBox
    Friend WithEvents chkRndReverseLR As System.Windows.Forms.CheckBox
    Friend WithEvents btnSetImage As System.Windows.Forms.Button
    Friend WithEvents ImgThumbnail As System.Windows.Forms.PictureBox
    Friend WithEvents chkRndReverseUD As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SubMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SubMenu_ImgFileOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubMenu_PatternView As System.Windows.Forms.ToolStripMenuItem

End Class
