<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayerForm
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
        Me.picLayerVisible = New System.Windows.Forms.PictureBox()
        CType(Me.picLayerVisible, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtLayerName
        '
        Me.txtLayerName.AutoSize = True
        Me.txtLayerName.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtLayerName.Location = New System.Drawing.Point(56, 15)
        Me.txtLayerName.Name = "txtLayerName"
        Me.txtLayerName.Size = New System.Drawing.Size(33, 13)
        Me.txtLayerName.TabIndex = 0
        Me.txtLayerName.Text = "背景"
        '
        'picLayerVisible
        '
        Me.picLayerVisible.Image = My.Resources.Resources.EyeOpen
        Me.picLayerVisible.Location = New System.Drawing.Point(17, 12)
        Me.picLayerVisible.Name = "picLayerVisible"
        Me.picLayerVisible.Size = New System.Drawing.Size(31, 21)
        Me.picLayerVisible.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picLayerVisible.TabIndex = 1
        Me.picLayerVisible.TabStop = False
        '
        'LayerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Controls.Add(Me.picLayerVisible)
        Me.Controls.Add(Me.txtLayerName)
        Me.Name = "LayerForm"
        Me.Size = New System.Drawing.Size(1283, 40)
        CType(Me.picLayerVisible, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLayerName As System.Windows.Forms.Label
    Friend WithEvents picLayerVisible As System.Windows.Forms.PictureBox

End Class
