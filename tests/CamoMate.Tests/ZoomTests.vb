Imports CamoMate

Public Class ZoomTests
    Inherits MainFormTest

    <Fact>
    Public Sub Zoom_StepsFrom12_5To500Percent_AndNewReturnsTo100()
        Main.numHaba.Value = 400
        Main.numTakasa.Value = 300
        Main.btnDrawAll.PerformClick()
        Assert.Equal("100 %", Main.lblZoomRatio.Text)

        Main.btnZoomIn.PerformClick()
        Assert.Equal("150 %", Main.lblZoomRatio.Text)
        ' One step in gives 150 %: 400 × 300 scaled by 1.5 is 600 × 450.
        Assert.Equal(New Size(600, 450), Main.picCamouflage.Image.Size)
        For i As Integer = 1 To 6
            Main.btnZoomIn.PerformClick()
        Next
        ' Seven steps in all reach 500 %, which makes the picture box 2000 × 1500.
        Assert.Equal("500 %", Main.lblZoomRatio.Text)
        Assert.Equal(New Size(2000, 1500), Main.picCamouflage.Size)
        ' The exports keep the full size.
        Assert.Equal(New Size(400, 300), Main.CamoBitmap.Size)

        Main.barZoomSize.Value = 0
        Assert.Equal("12.5 %", Main.lblZoomRatio.Text)
        ' Bar position 0 is 12.5 %: 400 gives 50 and 300 gives 37.5, shown as 38.
        Assert.Equal(New Size(50, 38), Main.picCamouflage.Image.Size)
        Main.btnZoomOut.PerformClick()
        ' Zooming out at the lowest step keeps the bar at 0.
        Assert.Equal(0, Main.barZoomSize.Value)

        Main.barZoomSize.Value = 9
        ' With DataSaved set, New is called here without an Answer around it.
        Main.DataSaved = True
        Main.menuFile_New.PerformClick()
        Assert.Equal("100 %", Main.lblZoomRatio.Text)
        ' New resets the zoom to 100 % and hides the picture until the next draw.
        Assert.False(Main.picCamouflage.Visible)
    End Sub

    <Fact>
    Public Sub DraggingThePicture_ScrollsIt()
        Main.btnDrawAll.PerformClick()
        Main.barZoomSize.Value = 8
        ' DoEvents handles pending messages so the zoomed layout is in place before the drag.
        Application.DoEvents()
        ' A buttonless move at (300, 200) comes first, then a left-button move to (200, 150), a
        ' drag of 100 left and 50 up; AutoScrollPosition reports the scroll as negative offsets,
        ' so (-100, -50) means 100 across and 50 down.
        Run(Main, "picCamouflage_MouseMove", Main.picCamouflage, New MouseEventArgs(MouseButtons.None, 0, 300, 200, 0))
        Run(Main, "picCamouflage_MouseMove", Main.picCamouflage, New MouseEventArgs(MouseButtons.Left, 0, 200, 150, 0))
        Assert.Equal(New Point(-100, -50), Main.Panel1.AutoScrollPosition)
    End Sub

End Class
