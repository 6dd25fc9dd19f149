''' <summary>
''' A row control in a color-picking form that shows a layer's name, its original color and a
''' pending new color. Clicking any part of the row hands it to the owning form's ChangeCurLayer.
''' SetCurrent and ResetCurrent toggle the highlight, and ResetColor discards the pending color.
''' </summary>
Public Class LayerColor

    Private _MyColorPickForm As ColorPickForm
    Private MyInitialColor As Color

    Public Sub New(ColorPickForm As ColorPickForm, LayerName As String, LayerColor As Color)
        InitializeComponent()
        _MyColorPickForm = ColorPickForm
        ' The designer background is saved before any highlight so that ResetCurrent can restore
        ' it.
        MyInitialColor = Me.BackColor
        txtLayerName.Text = LayerName
        picOldColor.BackColor = LayerColor
        picNewColor.BackColor = LayerColor
    End Sub

    Public Sub SetCurrent(ByVal CurrentColor As Color)
        Me.BackColor = CurrentColor
        txtLayerName.ForeColor = Color.White
    End Sub

    Public Sub ResetCurrent()
        Me.BackColor = MyInitialColor
        txtLayerName.ForeColor = Color.Black
    End Sub

    Private Sub LayerColor_Click(sender As Object, e As EventArgs) Handles Me.Click, txtLayerName.Click, picNewColor.Click, picOldColor.Click
        _MyColorPickForm.ChangeCurLayer(Me)
    End Sub

    Public Sub ChangeColor(ByVal NewColor As Color)
        picNewColor.BackColor = NewColor
    End Sub

    Public Sub ResetColor()
        picNewColor.BackColor = picOldColor.BackColor
    End Sub

    Public Function GetColor() As Color
        Return picNewColor.BackColor
    End Function

End Class
