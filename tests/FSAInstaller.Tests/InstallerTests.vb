Imports System.IO

' The main window's jobs, run as the program runs them, against the server stand-in on port 80.
Public Class InstallerTests
    ''' <summary>
    ''' Opens the log through its menu item, reads the first cell of each DG1 row, then closes the
    ''' window so that the next call finds a single frmSupport.
    ''' </summary>
    Private Shared Function LogLines(f As valTutInstaller) As List(Of String)
        f.ConnectionLogToolStripMenuItem.PerformClick()
        Dim log As frmSupport = Application.OpenForms.OfType(Of frmSupport).Single()
        Dim lines = log.DG1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToList()
        log.Close()
        Return lines
    End Function

    ''' <summary>
    ''' exeName is a private instance field, so it is read by reflection.
    ''' </summary>
    Private Shared Function ExeName(f As valTutInstaller) As String
        Return CStr(GetType(valTutInstaller).GetField("exeName", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
    End Function

    <Fact>
    Public Sub StartUpChoosesPrimaryServerReadsListAndLogsEachStepInConnectionLog()
        Using f = OpenInstaller()
            Assert.Equal("Ready", f.lblStatus.Text)
            Assert.Equal("http://www.primary-server.example/", strGARRERIAPath)
            Assert.Equal("garreriaFSA.exe", ExeName(f))
            Dim log = LogLines(f)
            ' Log text is joined without separators, so the exact joined line is checked; the log
            ' must end with Initialization complete.
            Assert.Contains("Temp Write AccessTrue", log)
            Assert.Contains("GARRERIA Path: http://www.primary-server.example/", log)
            Assert.Contains("Initialization download 2", log)
            Assert.Equal("Initialization complete", log.Last())
        End Using
    End Sub

    <Fact>
    Public Sub StartUpTakesBackupServerWhenPrimaryDoesNotAnswer()
        WithoutHostName("www.primary-server.example",
            Sub()
                Using f = OpenInstaller()
                    Assert.Equal("http://www.backup-server.example/", strGARRERIAPath)
                    Assert.Equal("Ready", f.lblStatus.Text)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub DownloadAndRunFetchesChangedFilesAndStartsModule()
        ' With no temp folder, every listed file must be fetched; EndModule checks that one module
        ' process started and stops it.
        If Directory.Exists(tempFolder) Then Directory.Delete(tempFolder, True)
        Using f = OpenInstaller()
            f.btnUpgrade.PerformClick()
            Assert.Equal(1, EndModule())
            Assert.True(File.Exists(Path.Combine(tempFolder, "fsa.htm")))
            ' The written .config carries the server key that the FSA module reads.
            Assert.Contains("<add key=""server""", File.ReadAllText(Path.Combine(tempFolder, "garreriaFSA.exe.config")))
            ' A local copy of the server's size is kept; one of another size is fetched again.
            Dim page As String = Path.Combine(tempFolder, "fsa.htm")
            ' fsa.htm keeps its length but not its content, and the exe shrinks to 3 bytes; after
            ' the second run only the exe has been replaced.
            File.WriteAllText(page, New String("x"c, CInt(New FileInfo(page).Length)))
            File.WriteAllText(Path.Combine(tempFolder, "garreriaFSA.exe"), "old")
            f.btnUpgrade.PerformClick()
            Assert.Equal(1, EndModule())
            Assert.StartsWith("xxx", File.ReadAllText(page))
            Assert.True(New FileInfo(Path.Combine(tempFolder, "garreriaFSA.exe")).Length > 3)
        End Using
    End Sub

    <Fact>
    Public Sub DownloadAndRunSaysSoWithoutWriteAccessToTempFolder()
        If Directory.Exists(tempFolder) Then Directory.Delete(tempFolder, True)
        ' A file at the folder's path blocks creating the folder, which produces the missing write
        ' access.
        File.WriteAllText(tempFolder, "a file where the folder should be")
        Try
            Using f = OpenInstaller()
                f.btnUpgrade.PerformClick()
                Assert.StartsWith("Unable to run upgrade; you do not have permission", f.lblStatus.Text)
            End Using
        Finally
            File.Delete(tempFolder)
        End Try
        ' Checked once the blocking file is gone: no module process ran.
        Assert.Equal(0, EndModule())
    End Sub

    <Fact>
    Public Sub DownloadAndRunSaysSoWhenListOrAListedFileCannotBeDownloaded()
        Using f = OpenInstaller()
            ' A base path with no list below it makes the list download fail.
            strGARRERIAPath = "http://www.primary-server.example/no-such-folder/"
            WhileDialogsClosed(AddressOf f.btnUpgrade.PerformClick)
            Assert.StartsWith("Unable to run upgrade, required file could not be downloaded", f.lblStatus.Text)
            ' A listed file that the server doesn't have: a message says so, then the module starts.
            strGARRERIAPath = "http://www.primary-server.example/"
            ' The page is moved aside in the served folder and moved back in Finally, so other
            ' tests still find it.
            Dim page As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/www/public/modules/valuationTutor/FSAFiles/fsa.htm")
            Dim dialogs As Integer = 0
            File.Move(page, page & ".hidden")
            Try
                ' onTick runs before the same tick closes the dialogs it saw, so each dialog is
                ' counted once; exactly one message must appear, and the module still starts.
                WhileDialogsClosed(AddressOf f.btnUpgrade.PerformClick, Sub() dialogs += Application.OpenForms.Cast(Of Form).Count(Function(d) d.Modal))
            Finally
                File.Move(page & ".hidden", page)
            End Try
            Assert.Equal(1, EndModule())
            Assert.Equal(1, dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub StopCancelsDownloadInProgress()
        Dim status As String
        If Directory.Exists(tempFolder) Then Directory.Delete(tempFolder, True)
        Using f = OpenInstaller()
            ' A person's click on Stop, as soon as the download shows it.
            Dim stopper As New Threading.Thread(Sub()
                                                    Do Until f.btnStop.Visible
                                                    Loop
                                                    f.btnStop.PerformClick()
                                                End Sub)
            ' The stopper thread spins on btnStop.Visible and clicks as soon as the download shows
            ' the button; Join waits for that click before the status is read.
            stopper.Start()
            f.btnUpgrade.PerformClick()
            stopper.Join()
            ' Read before the window is disposed; the cancelled run must start no module.
            status = f.lblStatus.Text
        End Using
        Assert.Equal(0, EndModule())
        Assert.Equal("Download cancelled", status)
    End Sub

    <Fact>
    Public Sub RunInstalledStartsModuleFromTempElseDownloadsIt()
        ' The first click finds nothing in temp and downloads. The second click starts the module
        ' already in temp without fetching, so the deleted page stays absent.
        If Directory.Exists(tempFolder) Then Directory.Delete(tempFolder, True)
        Using f = OpenInstaller()
            f.btnRunTut.PerformClick()
            Assert.Equal(1, EndModule())
            Assert.True(File.Exists(Path.Combine(tempFolder, "fsa.htm")))
            File.Delete(Path.Combine(tempFolder, "fsa.htm"))
            f.btnRunTut.PerformClick()
            Assert.Equal(1, EndModule())
            Assert.False(File.Exists(Path.Combine(tempFolder, "fsa.htm")))
        End Using
    End Sub

    <Fact>
    Public Sub UseIEProxyIsSavedAndSendsDownloadsThroughSystemProxy()
        Dim log As New List(Of String)
        ' A second ServerStub on port 8123 serves as the proxy, and its console log shows the full
        ' URL of each proxied request, which proves start-up went through it.
        Dim proxy As Process = StartServer(8123, log)
        Try
            WithSystemProxy("http://127.0.0.1:8123/",
                Sub()
                    Using f = OpenInstaller()
                        ' The menu item opens checked when IEProxy is saved as True.
                        Assert.True(f.UseIEProxyToolStripMenuItem.Checked)
                        Assert.Contains("GET http://www.primary-server.example/public/modules/valuationTutor/FSAFiles/FSAFiles.txt", log)
                        ' Each click toggles the setting and stores it, and Reload reads it back
                        ' from storage.
                        f.UseIEProxyToolStripMenuItem.PerformClick()
                        Global.FSAInstaller.My.Settings.Reload()
                        Assert.False(Global.FSAInstaller.My.Settings.IEProxy)
                        f.UseIEProxyToolStripMenuItem.PerformClick()
                        Global.FSAInstaller.My.Settings.Reload()
                        Assert.True(Global.FSAInstaller.My.Settings.IEProxy)
                    End Using
                End Sub)
        Finally
            ' Kill ends the proxy server even when an assertion fails.
            proxy.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsProductBuildDateVersionAndServer()
        Using f = OpenInstaller()
            Dim text As String = ""
            WhileDialogsClosed(AddressOf f.AboutToolStripMenuItem.PerformClick,
                               Sub() text = Application.OpenForms.OfType(Of frmMessage).Single().Label1.Text)
            Assert.Contains("Build Date: ", text)
            Assert.Contains("Version: ", text)
            Assert.Contains("Configuration received from http://www.primary-server.example/", text)
        End Using
    End Sub
End Class
