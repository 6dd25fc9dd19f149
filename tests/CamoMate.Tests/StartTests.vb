Imports CamoMate

Public Class StartTests
    Inherits MainFormTest

    <Fact>
    Public Sub Start_WritesDefaultConfigAndListsBackground()
        ' No Start call is made here, yet the config already exists in Folder with OpenStatus 0.
        Assert.True(File.Exists(Path.Combine(Folder, "CamoMate.Config")))
        Assert.Equal(0, Main.MyConfig.OpenStatus)
        Assert.NotEmpty(Main.MyConfig.NormalParameters)
        ' The normal and digital parameter lists have the same length.
        Assert.Equal(Main.MyConfig.NormalParameters.Count, Main.MyConfig.DigitalParameters.Count)
        Assert.True(Main.MyConfig.CellSize.Count >= 10)
        Assert.Equal("背景", LayerNames())
        ' The background is the only layer, and its form sits in the first cell of LayerTable.
        Assert.Same(Main.LayerList(0).LayerForm, Main.LayerTable.GetControlFromPosition(0, 0))
        Assert.Equal("背景 のプロパティ", Main.txtPropertyTitle.Text)
        Assert.Same(Main.LayerList(0).LayerForm.GetPropertyForm, Main.PropertyFormPanel.Controls(0))
    End Sub

    <Fact>
    Public Sub ConfigSizeLimits_BoundTheSizeBoxes()
        Dim config = File.ReadAllText("CamoMate.Config")
        ' Narrows the picture size range from 300–2000 to 400–800 by editing the attributes in
        ' place; Close is answered No and Start runs again so the edited file is read.
        File.WriteAllText("CamoMate.Config", config.Replace("min=""300"" max=""2000""", "min=""400"" max=""800"""))
        Answer(DialogResult.No, AddressOf Main.Close)
        Start()
        ' The new min and max bound both size boxes, so 300 and 900 throw.
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() Main.numHaba.Value = 300)
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() Main.numTakasa.Value = 900)
        Assert.Equal(800, Main.ImageHaba)
        Main.numHaba.Value = 500
        Answer(DialogResult.No, Sub() Main.menuFile_New.PerformClick())
        ' New sets both sizes back to 800 even after the width was changed to 500.
        Assert.Equal(800, Main.ImageHaba)
        Assert.Equal(800, Main.ImageTakasa)
    End Sub

End Class

''' <summary>A config with a value that is not a number stops the start at its check.</summary>
Public Class BrokenConfigTests
    Inherits MainFormTest

    Public Sub New()
        ' Each test here calls Start itself, after BreakConfig has written the broken file.
        MyBase.New(False)
    End Sub

    Private Sub BreakConfig()
        ' The min attribute is not a number.
        File.WriteAllText("CamoMate.Config", "<camomate version=""1""><picture_size min=""x"" max=""2000""/></camomate>")
    End Sub

    <Fact>
    Public Sub BrokenConfig_YesResetsIt()
        BreakConfig()
        Dim seen = Answer(DialogResult.Yes, AddressOf Start)
        Assert.Equal(1, seen.Count)
        Assert.StartsWith("CONFIGエラー|", seen(0))
        ' Yes gives a single message carrying RC=1005; the config is then rewritten with defaults
        ' and OpenStatus reads 0.
        Assert.Contains("RC=1005", seen(0))
        Assert.Equal(0, Main.MyConfig.OpenStatus)
        Assert.Contains("DIDITAL", File.ReadAllText("CamoMate.Config"))
    End Sub

    <Fact>
    Public Sub BrokenConfig_NoEndsTheProgram()
        BreakConfig()
        Dim seen = Answer(DialogResult.No, AddressOf Start)
        ' No adds a second, application error message; the form ends disposed or hidden, and the
        ' broken file is kept.
        Assert.Equal(2, seen.Count)
        Assert.StartsWith("アプリケーションエラー", seen(1))
        Assert.True(Main.IsDisposed OrElse Not Main.Visible)
        Assert.Contains("min=""x""", File.ReadAllText("CamoMate.Config"))
    End Sub

End Class
