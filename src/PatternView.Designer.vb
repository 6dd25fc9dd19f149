<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PatternView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlImgScrollArea = New System.Windows.Forms.Panel()
        Me.picPatternImage = New System.Windows.Forms.PictureBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MenuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFile_ImageSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFile_FormClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlImgScrollArea.SuspendLayout()
        CType(Me.picPatternImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlImgScrollArea
        '
        Me.pnlImgScrollArea.AutoScroll = True
        Me.pnlImgScrollArea.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlImgScrollArea.Controls.Add(Me.picPatternImage)
        Me.pnlImgScrollArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlImgScrollArea.Location = New System.Drawing.Point(0, 24)
        Me.pnlImgScrollArea.Name = "pnlImgScrollArea"
        Me.pnlImgScrollArea.Size = New System.Drawing.Size(624, 577)
        Me.pnlImgScrollArea.TabIndex = 0
        '
        'picPatternImage
        '
        Me.picPatternImage.BackColor = System.Drawing.SystemColors.ControlDark
        Me.picPatternImage.Location = New System.Drawing.Point(3, 3)
        Me.picPatternImage.Name = "picPatternImage"
        Me.picPatternImage.Size = New System.Drawing.Size(225, 211)
        Me.picPatternImage.TabIndex = 0
        Me.picPatternImage.TabStop = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFile})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(624, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MenuFile
        '
        Me.MenuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFile_ImageSave, Me.MenuFile_FormClose})
        Me.MenuFile.Name = "MenuFile"
        Me.MenuFile.Size = New System.Drawing.Size(53, 20)
        Me.MenuFile.Text = "ファイル"
        '
        'MenuFile_ImageSave
        '
        Me.MenuFile_ImageSave.Name = "MenuFile_ImageSave"
        Me.MenuFile_ImageSave.Size = New System.Drawing.Size(131, 22)
        Me.MenuFile_ImageSave.Text = "画像を保存"
        '
        'MenuFile_FormClose
        '
        Me.MenuFile_FormClose.Name = "MenuFile_FormClose"
        Me.MenuFile_FormClose.Size = New System.Drawing.Size(131, 22)
        Me.MenuFile_FormClose.Text = "閉じる"
        '
        'PatternView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 601)
        Me.Controls.Add(Me.pnlImgScrollArea)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MinimizeBox = False
        Me.Name = "PatternView"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "パターン画像 - "
        Me.pnlImgScrollArea.ResumeLayout(False)
        CType(Me.picPatternImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlImgScrollArea As System.Windows.Forms.Panel
    Friend WithEvents picPatternImage As System.Windows.Forms.PictureBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFile_ImageSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFile_FormClose As System.Windows.Forms.ToolStripMenuItem
End Class
