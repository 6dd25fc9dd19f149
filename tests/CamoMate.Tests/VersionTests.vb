Imports CamoMate

Public Class VersionTests
    Inherits MainFormTest

    <Fact>
    Public Sub VersionDialog_ShowsTheVersion_AndClosesWithItsButton()
        Dim shown As String = Nothing
        Dim seen = Answer(DialogResult.None, Sub() Main.menuHelp_Version.PerformClick(),
                          Sub(f)
                              Dim v = CType(f, VersionForm)
                              shown = v.lblProductName.Text & " " & v.lblVersion.Text
                              v.btnOK.PerformClick()
                          End Sub)
        Assert.Equal({"バージョン情報"}, seen)
        Assert.Equal("CamoMate Version " & GetType(VersionForm).Assembly.GetName().Version.ToString, shown)
    End Sub

End Class
