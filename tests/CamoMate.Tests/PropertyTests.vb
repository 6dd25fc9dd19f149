Imports CamoMate

Public Class PropertyTests
    Inherits MainFormTest

    <Fact>
    Public Sub Rename_ShowsInPanelAndTitle_AndADuplicateIsRefused()
        Main.btnLayerAdd.PerformClick()
        Dim p = Layer("レイヤー1").LayerForm.GetPropertyForm
        p.txtLayerName.Text = "森"
        ' LayerList(1) is the added layer, index 0 being the background, and its own name box
        ' follows the property form at once.
        Assert.Equal("森", Main.LayerList(1).LayerForm.txtLayerName.Text)
        Assert.Equal("森 のプロパティ", Main.txtPropertyTitle.Text)
        ' Run calls the private handler by name with the given sender and arguments; a unique name
        ' shows no message, so the list is empty.
        Assert.Empty(Answer(DialogResult.OK, Sub() Run(p, "txtLayerNmae_LostFocus", p.txtLayerName, EventArgs.Empty)))

        ' The background layer already has this name, so the rename is a duplicate.
        p.txtLayerName.Text = "背景"
        Dim seen = Answer(DialogResult.OK, Sub() Run(p, "txtLayerNmae_LostFocus", p.txtLayerName, EventArgs.Empty))
        Assert.Equal({"レイヤー名エラー|レイヤーの名前が重複しています。"}, seen)
        ' Restoring the unique name leaves no duplicate behind.
        p.txtLayerName.Text = "森"
    End Sub

    <Fact>
    Public Sub LayerType_SwitchesThePanels_AndBarsFollowTheirBoxes()
        Main.btnLayerAdd.PerformClick()
        Dim p = Layer("レイヤー1").LayerForm.GetPropertyForm
        ' A new layer starts as type 1, with PropertyPanel1 shown and no cell-size bar.
        Assert.Equal(1, p.LayerType)
        Assert.True(p.PropertyPanel1.Visible)
        Assert.False(p.barCellSize.Visible)

        p.cmbLayerType.SelectedValue = 2
        Assert.Equal(2, p.LayerType)
        Assert.True(p.barCellSize.Visible)
        Assert.True(p.chkCellSize.Checked)
        ' Type 2 ticks the shared cell-size box and starts its bar at Main.ComnCellSize.
        Assert.Equal(Main.ComnCellSize, p.barCellSize.Value)

        p.cmbLayerType.SelectedValue = 3
        Assert.Equal(3, p.LayerType)
        Assert.False(p.PropertyPanel1.Visible)
        Assert.True(p.PropertyPanel3.Visible)
        Assert.Single(p.PtrnParmList)

        p.cmbLayerType.SelectedValue = 1
        ' Setting the number box moves its bar straight away.
        p.numCamoSize.Value = 3
        Assert.Equal(3, p.barCamoSize.Value)
        p.barFillRatio.Value = 80
        ' Setting a TrackBar's Value does not raise Scroll, so the handler is run by hand to bring
        ' the number box along.
        Run(p, "barFillRatio_Scroll", p.barFillRatio, EventArgs.Empty)
        Assert.Equal(80, p.numFillRatio.Value)
        ' The camo-size bar has one step per entry in NormalParameters.
        Assert.Equal(Main.MyConfig.NormalParameters.Count, p.barCamoSize.Maximum)
    End Sub

    <Fact>
    Public Sub OneCellSize_ForAllLayers_AndUntickingFreesThem()
        Main.btnLayerAdd.PerformClick()
        Main.btnLayerAdd.PerformClick()
        Dim a = Layer("レイヤー1").LayerForm.GetPropertyForm
        Dim b = Layer("レイヤー2").LayerForm.GetPropertyForm
        a.cmbLayerType.SelectedValue = 2
        b.cmbLayerType.SelectedValue = 2

        a.barCellSize.Value = 4
        ' With the box ticked, the scrolled value reaches the other ticked layer and ComnCellSize
        ' as well.
        Run(a, "barCellSize_Scroll", a.barCellSize, EventArgs.Empty)
        Assert.Equal(4, a.numCellSize.Value)
        Assert.Equal(4, b.barCellSize.Value)
        Assert.Equal(4, Main.ComnCellSize)

        ' Unticking on one layer unticks the other, after which their bars move apart: a goes to 6
        ' while b stays at 4.
        a.chkCellSize.Checked = False
        Assert.False(b.chkCellSize.Checked)
        a.barCellSize.Value = 6
        Run(a, "barCellSize_Scroll", a.barCellSize, EventArgs.Empty)
        Assert.Equal(4, b.barCellSize.Value)
        Main.btnLayerAdd.PerformClick()
        Dim c = Layer("レイヤー3").LayerForm.GetPropertyForm
        c.cmbLayerType.SelectedValue = 2
        ' A new type 2 layer starts with its box and bar agreeing.
        Assert.Equal(CDec(c.barCellSize.Value), c.numCellSize.Value)
        ' NumericUpDown throws for a value outside its range, so the number box's maximum is no
        ' higher than the bar's.
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() c.numCellSize.Value = c.barCellSize.Maximum + 1)

        ' Ticking again on b ticks a too and pulls a back from 6 to the shared 4.
        b.chkCellSize.Checked = True
        Assert.True(a.chkCellSize.Checked)
        Assert.Equal(4, a.barCellSize.Value)
    End Sub

End Class
