Imports CamoMate

Public Class CamouflageTests
    Inherits MainFormTest

    ''' <summary>
    ''' Adds a layer, sets the picture to 400 by 300, then gives the new layer, the last one in the
    ''' list, the given type and a fixed green so that pixels can be matched against it.
    ''' </summary>
    Private Function NewLayer(type As Integer) As PropertyForm
        Main.btnLayerAdd.PerformClick()
        Main.numHaba.Value = 400
        Main.numTakasa.Value = 300
        Dim p = Main.LayerList(Main.LayerList.Count - 1).LayerForm.GetPropertyForm
        p.cmbLayerType.SelectedValue = type
        p.ColorBox.BackColor = Color.FromArgb(10, 120, 30)
        Return p
    End Function

    <Fact>
    Public Sub NormalLayer_IsDrawnAtTheImageSize_AndFillRatioGivesMoreColour()
        Dim p = NewLayer(1)
        p.numCamoSize.Value = 1
        p.numFillRatio.Value = 30
        Main.btnDrawAll.PerformClick()
        Dim b = p.GetBitmap
        Assert.Equal(New Size(400, 300), b.Size)
        Dim sparse = Opaque(b)
        ' Between one pixel and all but one: the layer is drawn but does not cover the whole
        ' picture.
        Assert.InRange(sparse, 1, 400 * 300 - 1)
        ' The first fully opaque pixel carries exactly the layer colour, so the pattern is painted
        ' without blending.
        Assert.Equal(Color.FromArgb(10, 120, 30).ToArgb, Pixels(b).FirstOrDefault(Function(c) c.A = 255).ToArgb)

        p.numFillRatio.Value = 70
        Main.btnDrawAll.PerformClick()
        Assert.True(Opaque(p.GetBitmap) > sparse)
    End Sub

    <Fact>
    Public Sub DigitalLayer_ColoursWholeCells()
        Dim p = NewLayer(2)
        p.chkCellSize.Checked = False
        p.numCellSize.Value = 7
        ' The cell width in pixels, taken from entry 6 of the configured sizes for the box value
        ' 7.
        Dim cell = Main.MyConfig.CellSize(6)
        Main.btnDrawAll.PerformClick()
        Dim b = p.GetBitmap
        Assert.InRange(Opaque(b), 1, 400 * 300 - 1)
        For y As Integer = 0 To b.Height - 1
            For x As Integer = 0 To b.Width - 1
                ' Every pixel has the alpha of the top-left pixel of its cell, so cells are filled
                ' whole; with a cell of 4, pixel (9, 6) is compared with (8, 4).
                Assert.Equal(b.GetPixel(x - x Mod cell, y - y Mod cell).A, b.GetPixel(x, y).A)
            Next
        Next
    End Sub

    <Fact>
    Public Sub StretchRatio_KeepsTheImageSize()
        Dim p = NewLayer(1)
        Main.numExpansionRatio.Value = 200
        Main.btnDrawAll.PerformClick()
        Assert.Equal(New Size(400, 300), p.GetBitmap.Size)
        Assert.InRange(Opaque(p.GetBitmap), 1, 400 * 300 - 1)
        ' Reset brings the stretch ratio back from 200 to 100.
        Main.btnReset.PerformClick()
        Assert.Equal(100, Main.ExpRatio)
    End Sub

End Class
