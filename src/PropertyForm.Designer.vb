<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PropertyForm
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.ColorBox = New System.Windows.Forms.PictureBox()
        Me.btnColorSetting = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLayerName = New System.Windows.Forms.TextBox()
        Me.lblLayerType = New System.Windows.Forms.Label()
        Me.cmbLayerType = New System.Windows.Forms.ComboBox()
        Me.PropertyPanel1 = New System.Windows.Forms.Panel()
        Me.numCellSize = New System.Windows.Forms.NumericUpDown()
        Me.numFillRatio = New System.Windows.Forms.NumericUpDown()
        Me.numCamoSize = New System.Windows.Forms.NumericUpDown()
        Me.chkCellSize = New System.Windows.Forms.CheckBox()
        Me.barCellSize = New System.Windows.Forms.TrackBar()
        Me.lblCellSize = New System.Windows.Forms.Label()
        Me.barFillRatio = New System.Windows.Forms.TrackBar()
        Me.lblNuriRate = New System.Windows.Forms.Label()
        Me.barCamoSize = New System.Windows.Forms.TrackBar()
        Me.lblCamoSize = New System.Windows.Forms.Label()
        Me.PropertyPanel3 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.ColorBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PropertyPanel1.SuspendLayout()
        CType(Me.numCellSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFillRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCamoSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barCellSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barFillRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barCamoSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ColorBox
        '
        Me.ColorBox.BackColor = System.Drawing.Color.White
        Me.ColorBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ColorBox.Location = New System.Drawing.Point(16, 12)
        Me.ColorBox.Name = "ColorBox"
        Me.ColorBox.Size = New System.Drawing.Size(76, 40)
        Me.ColorBox.TabIndex = 1
        Me.ColorBox.TabStop = False
        '
        'btnColorSetting
        '
        Me.btnColorSetting.Location = New System.Drawing.Point(16, 58)
        Me.btnColorSetting.Name = "btnColorSetting"
        Me.btnColorSetting.Size = New System.Drawing.Size(76, 22)
        Me.btnColorSetting.TabIndex = 2
        Me.btnColorSetting.Text = "色設定"
        Me.btnColorSetting.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(114, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "名前"
        '
        'txtLayerName
        '
        Me.txtLayerName.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtLayerName.Location = New System.Drawing.Point(153, 20)
        Me.txtLayerName.Name = "txtLayerName"
        Me.txtLayerName.Size = New System.Drawing.Size(205, 20)
        Me.txtLayerName.TabIndex = 37
        '
        'lblLayerType
        '
        Me.lblLayerType.AutoSize = True
        Me.lblLayerType.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLayerType.Location = New System.Drawing.Point(112, 55)
        Me.lblLayerType.Name = "lblLayerType"
        Me.lblLayerType.Size = New System.Drawing.Size(35, 13)
        Me.lblLayerType.TabIndex = 51
        Me.lblLayerType.Text = "タイプ"
        '
        'cmbLayerType
        '
        Me.cmbLayerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLayerType.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbLayerType.FormattingEnabled = True
        Me.cmbLayerType.Location = New System.Drawing.Point(153, 52)
        Me.cmbLayerType.Name = "cmbLayerType"
        Me.cmbLayerType.Size = New System.Drawing.Size(97, 21)
        Me.cmbLayerType.TabIndex = 52
        '
        'PropertyPanel1
        '
        Me.PropertyPanel1.Controls.Add(Me.numCellSize)
        Me.PropertyPanel1.Controls.Add(Me.numFillRatio)
        Me.PropertyPanel1.Controls.Add(Me.numCamoSize)
        Me.PropertyPanel1.Controls.Add(Me.chkCellSize)
        Me.PropertyPanel1.Controls.Add(Me.barCellSize)
        Me.PropertyPanel1.Controls.Add(Me.lblCellSize)
        Me.PropertyPanel1.Controls.Add(Me.barFillRatio)
        Me.PropertyPanel1.Controls.Add(Me.lblNuriRate)
        Me.PropertyPanel1.Controls.Add(Me.barCamoSize)
        Me.PropertyPanel1.Controls.Add(Me.lblCamoSize)
        Me.PropertyPanel1.Location = New System.Drawing.Point(0, 87)
        Me.PropertyPanel1.Name = "PropertyPanel1"
        Me.PropertyPanel1.Size = New System.Drawing.Size(370, 134)
        Me.PropertyPanel1.TabIndex = 57
        Me.PropertyPanel1.Visible = False
        '
        'numCellSize
        '
        Me.numCellSize.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numCellSize.Location = New System.Drawing.Point(295, 71)
        Me.numCellSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numCellSize.Name = "numCellSize"
        Me.numCellSize.Size = New System.Drawing.Size(50, 20)
        Me.numCellSize.TabIndex = 97
        Me.numCellSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numCellSize.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'numFillRatio
        '
        Me.numFillRatio.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numFillRatio.Location = New System.Drawing.Point(295, 41)
        Me.numFillRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numFillRatio.Name = "numFillRatio"
        Me.numFillRatio.Size = New System.Drawing.Size(50, 20)
        Me.numFillRatio.TabIndex = 96
        Me.numFillRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numFillRatio.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'numCamoSize
        '
        Me.numCamoSize.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numCamoSize.Location = New System.Drawing.Point(295, 11)
        Me.numCamoSize.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numCamoSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numCamoSize.Name = "numCamoSize"
        Me.numCamoSize.Size = New System.Drawing.Size(50, 20)
        Me.numCamoSize.TabIndex = 95
        Me.numCamoSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numCamoSize.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'chkCellSize
        '
        Me.chkCellSize.AutoSize = True
        Me.chkCellSize.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkCellSize.Location = New System.Drawing.Point(13, 103)
        Me.chkCellSize.Name = "chkCellSize"
        Me.chkCellSize.Size = New System.Drawing.Size(220, 17)
        Me.chkCellSize.TabIndex = 66
        Me.chkCellSize.Text = "すべてのレイヤでセルサイズを統一する"
        Me.chkCellSize.UseVisualStyleBackColor = True
        '
        'barCellSize
        '
        Me.barCellSize.AutoSize = False
        Me.barCellSize.Location = New System.Drawing.Point(95, 70)
        Me.barCellSize.Margin = New System.Windows.Forms.Padding(2)
        Me.barCellSize.Maximum = 20
        Me.barCellSize.Minimum = 1
        Me.barCellSize.Name = "barCellSize"
        Me.barCellSize.Size = New System.Drawing.Size(193, 19)
        Me.barCellSize.TabIndex = 64
        Me.barCellSize.TickFrequency = 5
        Me.barCellSize.Value = 8
        '
        'lblCellSize
        '
        Me.lblCellSize.AutoSize = True
        Me.lblCellSize.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCellSize.Location = New System.Drawing.Point(10, 73)
        Me.lblCellSize.Name = "lblCellSize"
        Me.lblCellSize.Size = New System.Drawing.Size(60, 13)
        Me.lblCellSize.TabIndex = 63
        Me.lblCellSize.Text = "セルサイズ"
        '
        'barFillRatio
        '
        Me.barFillRatio.AutoSize = False
        Me.barFillRatio.Location = New System.Drawing.Point(95, 40)
        Me.barFillRatio.Margin = New System.Windows.Forms.Padding(2)
        Me.barFillRatio.Maximum = 100
        Me.barFillRatio.Minimum = 1
        Me.barFillRatio.Name = "barFillRatio"
        Me.barFillRatio.Size = New System.Drawing.Size(193, 19)
        Me.barFillRatio.TabIndex = 62
        Me.barFillRatio.TickFrequency = 5
        Me.barFillRatio.Value = 50
        '
        'lblNuriRate
        '
        Me.lblNuriRate.AutoSize = True
        Me.lblNuriRate.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNuriRate.Location = New System.Drawing.Point(10, 43)
        Me.lblNuriRate.Name = "lblNuriRate"
        Me.lblNuriRate.Size = New System.Drawing.Size(76, 13)
        Me.lblNuriRate.TabIndex = 60
        Me.lblNuriRate.Text = "塗り潰し密度"
        '
        'barCamoSize
        '
        Me.barCamoSize.AutoSize = False
        Me.barCamoSize.Location = New System.Drawing.Point(95, 10)
        Me.barCamoSize.Margin = New System.Windows.Forms.Padding(2)
        Me.barCamoSize.Maximum = 30
        Me.barCamoSize.Minimum = 1
        Me.barCamoSize.Name = "barCamoSize"
        Me.barCamoSize.Size = New System.Drawing.Size(193, 19)
        Me.barCamoSize.TabIndex = 59
        Me.barCamoSize.TickFrequency = 5
        Me.barCamoSize.Value = 10
        '
        'lblCamoSize
        '
        Me.lblCamoSize.AutoSize = True
        Me.lblCamoSize.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCamoSize.Location = New System.Drawing.Point(10, 13)
        Me.lblCamoSize.Name = "lblCamoSize"
        Me.lblCamoSize.Size = New System.Drawing.Size(79, 13)
        Me.lblCamoSize.TabIndex = 58
        Me.lblCamoSize.Text = "パターンサイズ"
        '
        'PropertyPanel3
        '
        Me.PropertyPanel3.ColumnCount = 1
        Me.PropertyPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PropertyPanel3.Location = New System.Drawing.Point(0, 228)
        Me.PropertyPanel3.Name = "PropertyPanel3"
        Me.PropertyPanel3.RowCount = 1
        Me.PropertyPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PropertyPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PropertyPanel3.Size = New System.Drawing.Size(370, 176)
        Me.PropertyPanel3.TabIndex = 58
        Me.PropertyPanel3.Visible = False
        '
        'PropertyForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.PropertyPanel3)
        Me.Controls.Add(Me.PropertyPanel1)
        Me.Controls.Add(Me.cmbLayerType)
        Me.Controls.Add(Me.lblLayerType)
        Me.Controls.Add(Me.txtLayerName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnColorSetting)
        Me.Controls.Add(Me.ColorBox)
        Me.Name = "PropertyForm"
        Me.Size = New System.Drawing.Size(371, 429)
        CType(Me.ColorBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PropertyPanel1.ResumeLayout(False)
        Me.PropertyPanel1.PerformLayout()
        CType(Me.numCellSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFillRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCamoSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barCellSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barFillRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barCamoSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ColorBox As System.Windows.Forms.PictureBox
    Friend WithEvents btnColorSetting As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLayerName As System.Windows.Forms.TextBox
    Friend WithEvents lblLayerType As System.Windows.Forms.Label
    Friend WithEvents cmbLayerType As System.Windows.Forms.ComboBox
    Friend WithEvents PropertyPanel1 As System.Windows.Forms.Panel
    Friend WithEvents chkCellSize As System.Windows.Forms.CheckBox
    Protected Friend WithEvents barCellSize As System.Windows.Forms.TrackBar
    Friend WithEvents lblCellSize As System.Windows.Forms.Label
    Protected Friend WithEvents barFillRatio As System.Windows.Forms.TrackBar
    Friend WithEvents lblNuriRate As System.Windows.Forms.Label
    Protected Friend WithEvents barCamoSize As System.Windows.Forms.TrackBar
    Friend WithEvents lblCamoSize As System.Windows.Forms.Label
    Friend WithEvents PropertyPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents numCamoSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents numFillRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents numCellSize As System.Windows.Forms.NumericUpDown

End Class
