Imports CamoMate

Public Class LayerTests
    Inherits MainFormTest

    ''' <summary>
    ''' The enabled states of delete, copy, up and down as 1 or 0, e.g. 1,1,0,1 when only up is off.
    ''' </summary>
    Private Function Buttons() As String
        Return String.Join(",", {Main.btnLayerDelete, Main.btnLayerCopy, Main.btnLayerUp, Main.btnLayerDown}.Select(Function(b) If(b.Enabled, "1", "0")))
    End Function

    ''' <summary>
    ''' The layer names as the panel shows them, from the top row down, which is the reverse of the
    ''' list running from the background up.
    ''' </summary>
    Private Function Panel() As String
        Dim names As New List(Of String)
        For row As Integer = 0 To Main.LayerTable.RowCount - 1
            names.Add(CType(Main.LayerTable.GetControlFromPosition(0, row), LayerForm).GetLayerName)
        Next
        Return String.Join(",", names)
    End Function

    <Fact>
    Public Sub LayerButtons_AddCopyMoveDelete()
        ' With only the background, none of the four buttons applies.
        Assert.Equal("0,0,0,0", Buttons())
        Main.btnLayerAdd.PerformClick()
        Main.btnLayerAdd.PerformClick()
        Main.btnLayerAdd.PerformClick()
        Assert.Equal("背景,レイヤー1,レイヤー2,レイヤー3", LayerNames())
        ' Each add goes on top and becomes current.
        Assert.Equal("レイヤー3,レイヤー2,レイヤー1,背景", Panel())
        ' The top layer is current: it can go down but not up.
        Assert.Equal("1,1,0,1", Buttons())
        Assert.Equal("レイヤー3 のプロパティ", Main.txtPropertyTitle.Text)

        ' Two moves down take レイヤー3 from the top to just above the background.
        Main.btnLayerDown.PerformClick()
        Main.btnLayerDown.PerformClick()
        Assert.Equal("背景,レイヤー3,レイヤー1,レイヤー2", LayerNames())
        ' Directly above the background it can go neither lower nor be swapped with it.
        Assert.Equal("1,1,1,0", Buttons())

        ' A copy goes directly above its original, takes its name plus のコピー and becomes current,
        ' as the move up that follows shows.
        Main.btnLayerCopy.PerformClick()
        Assert.Equal("背景,レイヤー3,レイヤー3のコピー,レイヤー1,レイヤー2", LayerNames())
        Main.btnLayerUp.PerformClick()
        Assert.Equal("背景,レイヤー3,レイヤー1,レイヤー3のコピー,レイヤー2", LayerNames())
        Assert.True(Layer("レイヤー3のコピー").LayerButton.Enabled)
        Assert.False(Layer("レイヤー1").LayerButton.Enabled)

        ' Deletes the current layer, which is the copy.
        Main.btnLayerDelete.PerformClick()
        Assert.Equal("背景,レイヤー3,レイヤー1,レイヤー2", LayerNames())
        Assert.Equal("レイヤー2,レイヤー1,レイヤー3,背景", Panel())
        ' The layer below the deleted one becomes current.
        Assert.Equal("レイヤー1 のプロパティ", Main.txtPropertyTitle.Text)
        ' The current-colour box shows the current layer's back colour.
        Assert.Equal(Main.picCurrentColor.BackColor, Layer("レイヤー1").LayerForm.BackColor)

        ' A click on the background selects it and greys the buttons; the menu follows.
        Run(Layer("背景").LayerForm, "LayerForm_Click", Layer("背景").LayerForm, EventArgs.Empty)
        Assert.Equal("0,0,0,0", Buttons())
        Main.menuLayer.ShowDropDown()
        Assert.False(Main.menuLayer_DeleteLayer.Enabled)
        Assert.True(Main.menuLayer_AddLayer.Enabled)
        Main.menuLayer.HideDropDown()

        ' The same layer copied twice gives two names, and a layer can still be added after.
        Dim first = Layer("レイヤー1").LayerForm
        Run(first, "LayerForm_Click", first, EventArgs.Empty)
        Main.btnLayerCopy.PerformClick()
        Run(first, "LayerForm_Click", first, EventArgs.Empty)
        Main.btnLayerCopy.PerformClick()
        Main.btnLayerAdd.PerformClick()
        ' A second copy of レイヤー1 gets the suffix _1 and goes directly above the original, below
        ' the first copy; the added layer goes above the current one.
        Assert.Equal("背景,レイヤー3,レイヤー1,レイヤー1のコピー_1,レイヤー7,レイヤー1のコピー,レイヤー2", LayerNames())
    End Sub

    <Fact>
    Public Sub LayerDraw_RedrawsOnlyItsLayer_AndRefusesAfterASizeChange()
        Main.btnLayerAdd.PerformClick()
        Main.btnLayerAdd.PerformClick()
        Main.numHaba.Value = 300
        Main.numTakasa.Value = 300
        Main.btnDrawAll.PerformClick()
        Dim first = Layer("レイヤー1").LayerForm.GetPropertyForm.GetBitmap
        Dim second = Layer("レイヤー2").LayerForm.GetPropertyForm.GetBitmap

        ' The layer's draw button is enabled by hand so that the click reaches it.
        Layer("レイヤー1").LayerButton.Enabled = True
        Layer("レイヤー1").LayerButton.PerformClick()
        ' Only レイヤー1 gets a new bitmap; レイヤー2 keeps the same object.
        Assert.NotSame(first, Layer("レイヤー1").LayerForm.GetPropertyForm.GetBitmap)
        Assert.Same(second, Layer("レイヤー2").LayerForm.GetPropertyForm.GetBitmap)
        Assert.Equal("レイヤー描画", Layer("レイヤー1").LayerButton.Text)

        Main.numHaba.Value = 400
        second = Layer("レイヤー2").LayerForm.GetPropertyForm.GetBitmap
        ' After the width change, a single-layer draw is refused with a message and the bitmap
        ' stays.
        Dim seen = Answer(DialogResult.OK, Sub() Layer("レイヤー2").LayerButton.PerformClick())
        Assert.Equal({"画像サイズ変更|画像サイズの変更が行われたため最初に全体描画を実行してください。"}, seen)
        Assert.Same(second, Layer("レイヤー2").LayerForm.GetPropertyForm.GetBitmap)

        ' A full draw clears the refusal and uses the new width of 400.
        Main.btnDrawAll.PerformClick()
        Assert.Empty(Answer(DialogResult.OK, Sub() Layer("レイヤー2").LayerButton.PerformClick()))
        Assert.Equal(400, Layer("レイヤー2").LayerForm.GetPropertyForm.GetBitmap.Width)
    End Sub

    <Fact>
    Public Sub HiddenLayer_IsLeftOutOfTheComposite()
        Main.btnLayerAdd.PerformClick()
        Main.numHaba.Value = 300
        Main.numTakasa.Value = 300
        Layer("レイヤー1").LayerForm.LayerColor = Color.Black
        ' The composite holds black from レイヤー1 while that layer is shown.
        Main.btnDrawAll.PerformClick()
        Assert.True(HasBlack(Main.CamoBitmap))

        ' Hiding the layer redraws the composite without it.
        Run(Layer("レイヤー1").LayerForm, "picLayerVisible_Click", Nothing, EventArgs.Empty)
        Assert.False(Layer("レイヤー1").LayerForm.Visible)
        Assert.False(HasBlack(Main.CamoBitmap))
    End Sub

    ''' <summary>
    ''' Samples every third pixel of every third row for pure black.
    ''' </summary>
    Private Shared Function HasBlack(b As Bitmap) As Boolean
        Return Pixels(b, 3).Any(Function(c) c.ToArgb = Color.Black.ToArgb)
    End Function

End Class
