Public Class Smoke
    <Fact>
    Public Sub Runs()
        Dim f As New valTutInstaller
        f.Show()
        Assert.Equal("Ready", f.lblStatus.Text)
        Assert.Equal("http://www.primary-server.example/", strGARRERIAPath)
        f.Close()
    End Sub
End Class
