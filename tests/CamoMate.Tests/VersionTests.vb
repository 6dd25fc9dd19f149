Imports CamoMate

Public Class VersionTests
    Inherits MainFormTest

    <Fact>
    Public Sub VersionDialog_ShowsTheVersion_AndClosesWithItsButton()
        Dim shown As String = Nothing
        ' The handler reads the VersionForm's labels and closes it with its OK button; seen holds
        ' only the dialog caption.
        Dim seen = Answer(DialogResult.None, Sub() Main.menuHelp_Version.PerformClick(),
                          Sub(f)
                              Dim v = CType(f, VersionForm)
                              shown = v.lblProductName.Text & " " & v.lblVersion.Text
                              v.btnOK.PerformClick()
                          End Sub)
        Assert.Equal({"バージョン情報"}, seen)
        ' The product and version labels together must match the assembly's version.
        Assert.Equal("CamoMate Version " & GetType(VersionForm).Assembly.GetName().Version.ToString, shown)
    End Sub

    <Fact>
    Public Sub HelpWebSite_HandsTheAddressToTheBrowser()
        ' Without a desktop, xdg-open runs the command in BROWSER with the address.
        Dim opened = Path.Combine(Folder, "opened.txt")
        ' The script writes its first argument into opened.txt.
        File.WriteAllText(Path.Combine(Folder, "browser.sh"), "echo ""$1"" > " & opened & vbLf)
        Environment.SetEnvironmentVariable("BROWSER", "sh " & Path.Combine(Folder, "browser.sh"))
        Main.menuHelp_HelpWebSite.PerformClick()
        ' Polls every 50 ms for up to 10 seconds, because the browser command runs outside this
        ' process and the file may appear or fill later.
        Dim waited = Stopwatch.StartNew()
        Do Until (File.Exists(opened) AndAlso File.ReadAllText(opened) <> "") OrElse waited.ElapsedMilliseconds > 10000
            Threading.Thread.Sleep(50)
        Loop
        Assert.Equal("http://software.example/camomate/", File.ReadAllText(opened).Trim())
        ' Opening the page leaves the main form shown.
        Assert.True(Main.Visible)
    End Sub

End Class
