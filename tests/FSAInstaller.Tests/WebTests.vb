Imports System.IO
Imports System.Net

' The web service client and the shared module's network calls, against the server stand-in on port 80.
Public Class WebTests
    <Fact>
    Public Sub ClientIdentityComesFromTheService()
        Dim vt As New vtWebService.vtWebServiceSoapClient
        Assert.Equal("127.0.0.1", vt.getClientIP())
        Assert.Equal(Dns.GetHostEntry("127.0.0.1").HostName, vt.getClientHostName())
    End Sub

    <Fact>
    Public Sub AccountCallsSendTheirFieldsAndReturnTheServiceAnswer()
        Dim vt As New vtWebService.vtWebServiceSoapClient
        For Each answer In {vt.login("ann@example.org", "pw", "FSA"), vt.newPwd("ann@example.org", "pw", "pw2", "FSA"),
                            vt.loginStatus("ann@example.org", "FSA"), vt.forgotPassword("ann@example.org", "FSA")}
            Assert.EndsWith("not granted by the sign-in stand-in: ann@example.org FSA", answer)
        Next
    End Sub

    <Fact>
    Public Sub ExternalAddressIsTheServiceAnswerElseTheLocalAddress()
        Assert.Equal("127.0.0.1", getExternalIPAddress())
        Dim keep As IWebProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:9/")
        Try
            Assert.Equal(getLocalIPAddress(), getExternalIPAddress())
        Finally
            WebRequest.DefaultWebProxy = keep
        End Try
        Assert.Matches("^\d+\.\d+\.\d+\.\d+$", getLocalIPAddress())
        Assert.NotEqual("", getHostName())
        Assert.NotNull(getDomainName())
    End Sub

    <Fact>
    Public Sub DownloadsAndReachabilityAnswerForServedAndMissingFiles()
        Dim list As String = "http://www.primary-server.example/public/modules/valuationTutor/FSAFiles/FSAFiles.txt"
        Dim saved As String = Path.Combine(Path.GetTempPath(), "FSAFiles-test.txt")
        Dim served As String = "exe=garreriaFSA.exe" & vbLf & "fsa.htm"
        ' downLoadFile returns True and saves the exact list text, and returns False for a missing
        ' file.
        Assert.True(downLoadFile(list, saved, False))
        Assert.Equal(served, File.ReadAllText(saved))
        File.Delete(saved)
        Assert.False(downLoadFile(list & ".missing", saved, False))
        Assert.Equal(served, downloadTextFile(list, Nothing, Nothing))
        Dim missing As String = Nothing
        ' downloadTextFile returns empty for a missing file, after a dialog that
        ' WhileDialogsClosed closes.
        WhileDialogsClosed(Sub() missing = downloadTextFile(list & ".missing", Nothing, Nothing))
        Assert.Equal("", missing)
        ' The served root must answer True three times running, while a missing file answers
        ' False.
        Assert.All({1, 2, 3}, Sub(n) Assert.True(websiteAvailable("http://www.primary-server.example/")))
        Assert.False(websiteAvailable(list & ".missing"))
        Assert.False(isInternetConnected())
    End Sub

    <Fact>
    Public Sub SisterModulesTakePrimarySiteElseSecondaryAndGetCodeTables()
        setGARRERIAPath(New frmMessage)
        Assert.Equal("http://www.primary-site.example/", strGARRERIAPath)
        Assert.StartsWith("The code has expired", checkAuthenticationCode("XXhA2DX"))
        WithoutHostName("www.primary-site.example", Sub() setGARRERIAPath(New frmMessage))
        Assert.Equal("http://www.secondary-site.example/", strGARRERIAPath)
    End Sub
End Class
