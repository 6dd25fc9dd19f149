''' <summary>
''' Shows the application's product name, and its version after the word Version, in two labels when
''' the form loads.
''' </summary>
Public Class VersionForm

    Private Sub VersionForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' 製品名とバージョンを表示
        lblProductName.Text = My.Application.Info.ProductName
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

End Class
