Imports CamoMate

Public Class ExportTests
    Inherits MainFormTest

    ''' <summary>
    ''' Checks that the menu item is enabled while the File menu is open, points the save dialog at
    ''' an empty folder, answers it with the path and file type, and returns the path.
    ''' </summary>
    Private Function Export(item As ToolStripMenuItem, name As String, filterIndex As Integer) As String
        Dim file = Path.Combine(Folder, name)
        Main.menuFile.ShowDropDown()
        Assert.True(item.Enabled)
        Main.menuFile.HideDropDown()
        Main.SaveImageFolder = EmptyFolder()
        Answer(DialogResult.None, Sub() item.PerformClick(), Sub(f) ChooseFile(f, file, filterIndex))
        Return file
    End Function

    ''' <summary>
    ''' The distinct ARGB values of every second pixel in every second row; the export must be 300
    ''' by 300.
    ''' </summary>
    Private Shared Function Colours(file As String) As HashSet(Of Integer)
        Using b As New Bitmap(file)
            Assert.Equal(New Size(300, 300), b.Size)
            Return New HashSet(Of Integer)(Pixels(b, 2).Select(Function(c) c.ToArgb))
        End Using
    End Function

    <Fact>
    Public Sub Export_WritesTheChosenFormat_AndTheChosenLayers()
        Main.numHaba.Value = 300
        Main.numTakasa.Value = 300
        Layer("背景").LayerForm.LayerColor = Color.Red
        Main.btnLayerAdd.PerformClick()
        Layer("レイヤー1").LayerForm.LayerColor = Color.Black
        Main.btnDrawAll.PerformClick()

        ' The expected first bytes of the file in names at the same index; a "|" separates
        ' alternatives, and either one passes.
        Dim headers = {"89-50-4E-47", "42-4D", "FF-D8", "47-49-46", "49-49-2A|4D-4D-00"}
        Dim names = {"all.png", "all.bmp", "all.jpg", "all.gif", "all.tif"}
        For i As Integer = 0 To 4
            ' File type i + 1 in the dialog is expected to match names(i).
            Dim file = Export(Main.menuFile_SaveImage, names(i), i + 1)
            ' Reads as many bytes as the entry has groups, e.g. 2 for 42-4D; the TIFF entry split
            ' on "-" gives 5 pieces across both alternatives, so 3 is used instead.
            Dim head = BitConverter.ToString(IO.File.ReadAllBytes(file), 0, If(i = 4, 3, headers(i).Split("-"c).Length))
            Assert.Contains(head, headers(i).Split("|"c))
        Next
        ' The whole picture holds just the red background and the black layer.
        Assert.Equal({Color.Red.ToArgb, Color.Black.ToArgb}.OrderBy(Function(c) c), Colours(Path.Combine(Folder, "all.png")).OrderBy(Function(c) c))

        ' The current layer alone, over white.
        Assert.Equal({Color.White.ToArgb, Color.Black.ToArgb}.OrderBy(Function(c) c), Colours(Export(Main.menuFile_SaveCurrentLayer, "current.png", 1)).OrderBy(Function(c) c))

        ' The visible layers: with the layer hidden, only the background.
        Run(Layer("レイヤー1").LayerForm, "picLayerVisible_Click", Nothing, EventArgs.Empty)
        ' Hiding a layer leaves it out of the export of visible layers.
        Assert.Equal({Color.Red.ToArgb}, Colours(Export(Main.menuFile_SaveShowLayer, "shown.png", 1)))

        ' A layer added after the draw has no picture yet and adds nothing.
        Main.btnLayerAdd.PerformClick()
        Assert.Equal({Color.Red.ToArgb}, Colours(Export(Main.menuFile_SaveShowLayer, "added.png", 1)))
        ' Exporting every layer still gives red and black: the new, undrawn layer changes nothing.
        Assert.Equal(2, Colours(Export(Main.menuFile_SaveImage, "addedAll.png", 1)).Count)
    End Sub

    <Fact>
    Public Sub EditMenu_CopiesTheCurrentLayersColour_AndPastesItAfterAsking()
        Main.btnLayerAdd.PerformClick()
        Main.btnLayerAdd.PerformClick()
        Layer("レイヤー1").LayerForm.LayerColor = Color.FromArgb(30, 60, 90)
        Main.menuEdit.ShowDropDown()
        ' Paste is off while nothing has been copied.
        Assert.False(Main.menuEdit_PasteLayerColor.Enabled)
        Main.menuEdit.HideDropDown()

        ' A click on the layer panel makes that layer current for the Edit menu.
        Run(Layer("レイヤー1").LayerForm, "LayerForm_Click", Layer("レイヤー1").LayerForm, EventArgs.Empty)
        Main.menuEdit_CopyLayerColor.PerformClick()
        Run(Layer("レイヤー2").LayerForm, "LayerForm_Click", Layer("レイヤー2").LayerForm, EventArgs.Empty)
        Main.menuEdit.ShowDropDown()
        Assert.True(Main.menuEdit_PasteLayerColor.Enabled)
        Main.menuEdit.HideDropDown()

        ' Answering No to the confirmation leaves the colour alone.
        Answer(DialogResult.No, Sub() Main.menuEdit_PasteLayerColor.PerformClick())
        Assert.NotEqual(Color.FromArgb(30, 60, 90), Layer("レイヤー2").LayerForm.LayerColor)
        Dim seen = Answer(DialogResult.Yes, Sub() Main.menuEdit_PasteLayerColor.PerformClick())
        Assert.Equal({"確認|レイヤーの色を置換えます。よろしいですか？"}, seen)
        Assert.Equal(Color.FromArgb(30, 60, 90), Layer("レイヤー2").LayerForm.LayerColor)
    End Sub

End Class
