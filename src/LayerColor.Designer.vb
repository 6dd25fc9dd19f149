<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayerColor
    Inherits System.Windows.Forms.UserControl

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtLayerName = New System.Windows.Forms.Label()
        Me.picNewColor = New System.Windows.Forms.PictureBox()
        Me.picOldColor = New System.Windows.Forms.PictureBox()
        CType(Me.picNewColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOldColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtLayerName
        '
        Me.txtLayerName.AutoSize = True
        Me.txtLayerName.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtLayerName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtLayerName.Location = New System.Drawing.Point(11, 14)
        Me.txtLayerName.Name = "txtLayerName"
        Me.txtLayerName.Size = New System.Drawing.Size(67, 12)
        Me.txtLayerName.TabIndex = 1
        Me.txtLayerName.Text = "レイヤー名称"
        '
        'picNewColor
        '
        Me.picNewColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picNewColor.BackColor = System.Drawing.Color.Blue
        Me.picNewColor.Location = New System.Drawing.Point(232, 0)
        Me.picNewColor.Name = "picNewColor"
        Me.picNewColor.Size = New System.Drawing.Size(64, 40)
        Me.picNewColor.TabIndex = 3
        Me.picNewColor.TabStop = False
        '
        'picOldColor
        '
        Me.picOldColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picOldColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.picOldColor.Location = New System.Drawing.Point(168, 0)
        Me.picOldColor.Name = "picOldColor"
        Me.picOldColor.Size = New System.Drawing.Size(64, 40)
        Me.picOldColor.TabIndex = 2
        Me.picOldColor.TabStop = False
        '
        'LayerColor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Controls.Add(Me.picNewColor)
        Me.Controls.Add(Me.picOldColor)
        Me.Controls.Add(Me.txtLayerName)
        Me.Name = "LayerColor"
        Me.Size = New System.Drawing.Size(296, 40)
        CType(Me.picNewColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOldColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLayerName As System.Windows.Forms.Label
    Friend WithEvents picOldColor As System.Windows.Forms.PictureBox
    Friend WithEvents picNewColor As System.Windows.Forms.PictureBox

End Class
