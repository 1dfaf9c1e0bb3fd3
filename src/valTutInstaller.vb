Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Net.NetworkInformation
Imports System.Security.Permissions
Public Class valTutInstaller
    ''' <summary>
    ''' boolStop is set by the Stop button and polled inside the download wait loop.
    ''' boolExeDownloaded records whether the list's executable entry was reached, which decides
    ''' whether downloadAndRun launches anything.
    ''' </summary>
    Private boolStop, boolExeDownloaded As Boolean
    ''' <summary>
    ''' The Load handler makes both paths end with a backslash. strTempPath is the valuationTutor
    ''' subfolder of the user's temp directory and receives every downloaded file.
    ''' </summary>
    Private strTempPath, strAppPath As String
    ''' <summary>
    ''' This is the executable that gets launched. getIniFile takes it from the first list line
    ''' ending in ".exe" and falls back to garreriaFSA.exe otherwise.
    ''' </summary>
    Private exeName As String
    Const cNotRunning = 1
    Const cRunCopy = 2
    Const cDontRunCopy = 3
    ''' <summary>
    ''' This path is relative to strGARRERIAPath, which ends with "/", so the full list URL is the
    ''' chosen server root followed by this path.
    ''' </summary>
    Const valTutIniFile = "public/modules/valuationTutor/FSAFiles/FSAFiles.txt"
    Const valTutExePath = "public/modules/valuationTutor/FSAFiles/"
    ''' <summary>
    ''' Holds one entry per non-empty line of the downloaded file list. It is Nothing when the
    ''' download or the split failed.
    ''' </summary>
    Private iniFile() As String
    ''' <summary>
    ''' Both flags are set by the test writes in the Load handler. Only boolTempWriteAccess gates
    ''' the download in downloadAndRun.
    ''' </summary>
    Private boolFolderWriteAccess, boolTempWriteAccess As Boolean
    Private boolInternet As Boolean
    Const SW_SHOWNORMAL = 1
    Const SW_SHOW = 5
    Private Declare Auto Function ShowWindow Lib "user32.dll" Alias "ShowWindow" (ByVal hwnd As IntPtr, ByVal nCmdShow As Integer) As Long
    Private Declare Function SetForegroundWindow Lib "user32" Alias _
                                                                 "SetForegroundWindow" (ByVal hWnd As Long) As Long
    ''' <summary>
    ''' Collects diagnostic lines during startup and downloading. The Connection Log menu item shows
    ''' them in the support form's grid.
    ''' </summary>
    Private iniLog As New List(Of String)
    ''' <summary>
    ''' The same support form is reused across menu clicks until the user closes it and it is
    ''' disposed.
    ''' </summary>
    Private fLog As frmSupport

    ''' <summary>
    ''' The order of steps matters here: paths and write checks, then proxy setup, then server
    ''' selection, then the file list. getIniFile builds its URL from strGARRERIAPath and passes
    ''' along the proxy objects chosen just before.
    ''' </summary>
    Private Sub valTutInstaller_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        lblFileName.Visible = False

        ProgressBar1.Visible = False
        btnStop.Visible = False

        'Check that you have write permission

        boolFolderWriteAccess = True
        strAppPath = Application.StartupPath
        If Not strAppPath.EndsWith("\") Then
            strAppPath = strAppPath & "\"
        End If

        ' This write probe writes tmp.txt into the startup folder, and any exception, such as a
        ' missing permission, marks the folder as not writable. The append flag is False, so the
        ' probe file is overwritten rather than grown on every start.
        Try
            My.Computer.FileSystem.WriteAllText(strAppPath & "tmp.txt", "text", False)
            boolFolderWriteAccess = True
        Catch ex As Exception
            boolFolderWriteAccess = False
        End Try
        iniLog.Add("Write Access" & boolFolderWriteAccess.ToString)
        strTempPath = Path.GetTempPath()
        ' GetTempPath normally ends with a separator, and both branches give a path ending in
        ' "valuationTutor\". For example, "C:\Temp\" becomes "C:\Temp\valuationTutor\".
        If Not strTempPath.EndsWith("\") Then
            strTempPath = strTempPath & "\valuationTutor\"
        Else
            strTempPath = strTempPath & "valuationTutor\"
        End If
        iniLog.Add("Temp file: " & strTempPath)
        boolTempWriteAccess = False
        ' The folder is created first if needed. A failure either when creating it or when writing
        ' leaves boolTempWriteAccess False, which later blocks downloadAndRun.
        Try
            If Not Directory.Exists(strTempPath) Then
                Directory.CreateDirectory(strTempPath)
            End If
            My.Computer.FileSystem.WriteAllText(strTempPath & "tmp.txt", "text", False)
            boolTempWriteAccess = True
        Catch ex As Exception
            boolTempWriteAccess = False
        End Try
        iniLog.Add("Temp Write Access" & boolTempWriteAccess.ToString)
        ' The form is shown before the network calls so that the status label changes made while
        ' connecting are visible.
        Me.Show()
        'Get proxy
        myProxy = Nothing
        myWebProxy = Nothing
        myProxy = New WebProxy
        myProxy.UseDefaultCredentials = True
        UseIEProxyToolStripMenuItem.Checked = False
        ' After this branch exactly one of myProxy and myWebProxy is non-null, chosen by the saved
        ' IEProxy setting. The download code uses whichever one is set.
        If My.Settings.IEProxy = True Then
            myWebProxy = WebRequest.GetSystemWebProxy()
            myProxy = Nothing
            UseIEProxyToolStripMenuItem.Checked = True
        Else
            myProxy = New WebProxy
            myProxy.UseDefaultCredentials = True
            UseIEProxyToolStripMenuItem.Checked = False
        End If
        ' This must run before getIniFile and the browser navigation, because both build URLs from
        ' strGARRERIAPath.
        setGARRERIAPathNew(lblStatus)
        iniLog.Add("GARRERIA Path: " & strGARRERIAPath)
        setlabeltext(lblStatus, "Ready", Color.LightGreen, Color.Black)

        'Download initialization file
        getIniFile()
        iniLog.Add("Initialization download " & If(iniFile Is Nothing, 0, iniFile.Length))
        'Check if the tutor is already running (so that user does not log in multiple time.  Langauge in intro uses this to check if 
        'correct modules are loaded

        Try
            ' If a process matching the tutor's name already exists and the user answers No, End
            ' terminates the installer. Any exception from the process scan is ignored, so startup
            ' continues.
            If isRunning(exeName) AndAlso MsgBox("The application is already running.  Do you want to run another copy?", vbYesNo) = vbNo Then
                End
            End If
        Catch ex As Exception

        End Try

        ' The page shown comes from the same server folder as the downloaded files.
        WebBrowser1.Navigate(strGARRERIAPath & valTutExePath & "fsa.htm")
        iniLog.Add("Initialization complete")
    End Sub

    ''' <summary>
    ''' The method resets iniFile and exeName on every call, so the calls from Load and from
    ''' downloadAndRun each refresh the list and the executable name.
    ''' </summary>
    Private Sub getIniFile()
        Dim iniText As String = ""
        iniFile = Nothing
        exeName = "garreriaFSA.exe"
        Try
            iniText = downloadTextFile(strGARRERIAPath & valTutIniFile, myProxy, myWebProxy)
            ' The text is split on Environment.NewLine, which is CRLF on Windows, and blank lines
            ' are dropped. A list separated only by LF would therefore come back as a single
            ' entry.
            iniFile = iniText.Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
        Catch ex As Exception
            iniFile = Nothing
        End Try
        If iniFile Is Nothing Then
            exeName = "garreriaFSA.exe"
        Else
            For Each ln As String In iniFile
                ' The check is case-insensitive and the first matching line wins. For example,
                ' "run=tool.exe" gives exeName "tool.exe" through grabIniElement.
                If ln.ToLower.EndsWith(".exe") Then
                    exeName = grabIniElement(ln)
                    Exit For
                End If
            Next
        End If
        ' This guards the case where grabIniElement returns an empty string. For example, the line
        ' "a==b.exe" yields the empty segment between the two "=" signs.
        If exeName = "" Then
            exeName = "garreriaFSA.exe"
        End If
    End Sub
    
    'set Label maker
    Private Sub setlabeltext(lbl As Label, strText As String, backColor As Color, foreColor As Color)
        lbl.Text = strText
        lbl.BackColor = backColor
        lbl.ForeColor = foreColor
        lbl.Refresh()
    End Sub

    ''' <summary>
    ''' The primary host is tried first, then the backup. A host counts as reachable when
    ''' downloadTextFile returns non-empty text, and an exception just moves on to the next attempt.
    ''' When no network is available, strGARRERIAPath is left unassigned here.
    ''' </summary>
    Private Sub setGARRERIAPathNew(lbl As Label)
        If My.Computer.Network.IsAvailable = False Then
           'No access
        Else
            Try
                setlabeltext(lblStatus, "Connecting to GARRERIA Server...", Color.Navy, Color.White)
                If downloadTextFile("http://www.primary-server.example", myProxy, myWebProxy) <> "" Then
                    strGARRERIAPath = "http://www.primary-server.example/"
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
            Try
                setlabeltext(lblStatus, "Unable to connect to primary-server.example, connecting to backup-server.example ...", Color.DarkMagenta, Color.White)
                If downloadTextFile("http://www.backup-server.example", myProxy, myWebProxy) <> "" Then
                    strGARRERIAPath = "http://www.backup-server.example/"
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
            ' If neither host answered, the primary is used anyway so that later URLs are still
            ' well formed.
            strGARRERIAPath = "http://www.primary-server.example/"
        End If
    End Sub
    Private Sub AboutToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim strTemp As String
        strTemp = Application.ProductName & Environment.NewLine & "(C) " & Now.Year.ToString & " " & Application.CompanyName
        ' The About text also reports which server setGARRERIAPathNew selected, which helps when
        ' reading connection problems.
        strTemp = strTemp & Environment.NewLine & "Build Date: " & RetrieveLinkerTimestamp(Application.ExecutablePath).ToString("yyyy/MM/dd HH:mm:ss")
        strTemp = strTemp & Environment.NewLine & "Version: " & Application.ProductVersion
        strTemp = strTemp & Environment.NewLine & "Configuration received from " & strGARRERIAPath & Environment.NewLine


        strTemp = strTemp & Environment.NewLine & "This computer program is protected by copyright law and international treaties. Any reproduction or unauthorized distribution of this program or any portion of it is strictly prohibited"
        frmMessage.Label1.Text = strTemp
        frmMessage.ShowDialog()
    End Sub
 
    ''' <summary>
    ''' This only sets the flag. downloadAndRun's wait loop pumps messages with DoEvents, and that
    ''' is what lets this click run during a download.
    ''' </summary>
    Private Sub btnStop_Click(sender As System.Object, e As System.EventArgs) Handles btnStop.Click
        boolStop = True
    End Sub

    Private Sub UseIEProxyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles UseIEProxyToolStripMenuItem.Click
        If UseIEProxyToolStripMenuItem.Checked = False Then

            ' The choice is saved so the next Load applies the same proxy mode. Each branch leaves
            ' exactly one proxy object set, mirroring the Load handler.
            My.Settings.IEProxy = True
            My.Settings.Save()
            myWebProxy = WebRequest.GetSystemWebProxy()
            myProxy = Nothing
            UseIEProxyToolStripMenuItem.Checked = True
        Else
            My.Settings.IEProxy = False
            My.Settings.Save()
            myProxy = New WebProxy
            myProxy.UseDefaultCredentials = True
            myWebProxy = Nothing
            UseIEProxyToolStripMenuItem.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The function returns the text between the first and second "=", so "a=b=c" gives "b". Lines
    ''' without "=" are returned unchanged.
    ''' </summary>
    Private Function grabIniElement(strLine As String) As String
        If strLine.Contains("=") Then
            Dim strLn() As String
            strLn = Split(strLine, "=")
            If strLn.GetUpperBound(0) >= 1 Then
                Return strLn(1)
            Else
                Return strLine
            End If
        Else
            Return strLine
        End If
    End Function


    ''' <summary>
    ''' The method builds a folder path either under the system temp path or under the first line of
    ''' download.ini beside the executable, and creates the folder. The result comes back through
    ''' the ByRef parameter, which shadows the field of the same name, so the field itself is not
    ''' changed.
    ''' </summary>
    Private Sub createTempPath(strFolderName As String, ByRef strTempPath As String)
        'Get temporary path
        Dim strPath, strLine As String
        strPath = Path.GetDirectoryName(Application.ExecutablePath)
        If Not strPath.EndsWith("\") Then
            strPath = strPath & "\"
        End If

        ' For example, with no download.ini and folder name "x", the result is Path.GetTempPath
        ' followed by "x".
        If Not File.Exists(strPath & "download.ini") Then
            strTempPath = Path.GetTempPath & strFolderName
        Else
            Dim fInit As StreamReader
            fInit = File.OpenText(strPath & "download.ini")
            strLine = fInit.ReadLine
            fInit.Close()
            strTempPath = strLine
            If Not strTempPath.EndsWith("\") Then
                strTempPath = strTempPath & "\"
            End If
            strTempPath = strTempPath & strFolderName 
        End If
        If Not Directory.Exists(strTempPath) Then
            Directory.CreateDirectory(strTempPath)
        End If
    End Sub

    ''' <summary>
    ''' Path and extension are stripped because ProcessName has no ".exe". The match is a lowercase
    ''' substring test, so "garreriaFSA" also matches a process named "garreriaFSA2".
    ''' </summary>
    Private Function isRunning(strProcessName As String) As Boolean
        Dim p As Process
        Dim ps As Process()
        ps = Process.GetProcesses
        strProcessName = Path.GetFileName(strProcessName)
        strProcessName = Path.GetFileNameWithoutExtension(strProcessName)
        For Each p In ps
            If p.ProcessName.ToLower.Contains(strProcessName.ToLower) = True Then
                Return True
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' This uses the same matching as isRunning and returns the first match's main window handle,
    ''' or -1 when nothing matches.
    ''' </summary>
    Private Function appMainWindowHandle(strProcessName As String) As Long
        Dim p As Process
        Dim ps As Process()
        ps = Process.GetProcesses
        strProcessName = Path.GetFileName(strProcessName)
        strProcessName = Path.GetFileNameWithoutExtension(strProcessName)
        For Each p In ps
            If p.ProcessName.ToLower.Contains(strProcessName.ToLower) = True Then

                Return CType(p.MainWindowHandle, Long)
            End If
        Next
        Return -1
    End Function


    Private Sub btnRunTut_Click(sender As System.Object, e As System.EventArgs) Handles btnRunTut.Click
        Try
            ' The temp-folder copy is tried first, then a copy in the startup folder, and if
            ' neither exists the full download runs.
            If File.Exists(strTempPath & "\" & Path.GetFileName(exeName)) Then

                System.Diagnostics.Process.Start(strTempPath & "\" & Path.GetFileName(exeName))
                ' The code waits three seconds for the new process to appear. If a matching
                ' process is then found, End closes the installer; otherwise the installer stays
                ' open.
                System.Threading.Thread.Sleep(3000)
                If isRunning(exeName) = True Then
                    End
                End If
                Me.WindowState = FormWindowState.Minimized
            ElseIf File.Exists(strAppPath & "\" & Path.GetFileName(exeName)) Then
                System.Diagnostics.Process.Start(strAppPath & "\" & Path.GetFileName(exeName))
                System.Threading.Thread.Sleep(3000)
                If isRunning(exeName) = True Then
                    End
                End If
            Else
                ' PerformClick runs btnUpgrade_Click synchronously, and that handler reports any
                ' error in the status label.
                btnUpgrade.PerformClick()
            End If
        Catch ex As Exception
            setlabeltext(lblStatus, "Error: " & ex.Message, Color.Red, Color.White)
        End Try
    End Sub

    'Show download progress.
    Private Sub DownloadProgress(ByVal sender As System.Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)

        ' Tag holds the "File n of m" text set in downloadAndRun. For example, 512000 of 1024000
        ' bytes shows "500 of 1000 KB, 50%".
        lblFileName.Text = lblFileName.Tag & ": " & CInt(e.BytesReceived / 1024) & " of " & CInt(e.TotalBytesToReceive / 1024) & " KB, " & e.ProgressPercentage & "%"
        lblFileName.Refresh()
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub btnUpgrade_Click(sender As System.Object, e As System.EventArgs) Handles btnUpgrade.Click
        Try

            downloadAndRun()
        Catch ex As Exception
            setlabeltext(lblStatus, "Error: " & ex.Message, Color.Red, Color.White)
        End Try
    End Sub
    ''' <summary>
    ''' The method downloads "&lt;exeName&gt;.txt" from the server folder into the temp folder and
    ''' copies it beside the download with a ".config" ending. For example, garreriaFSA.exe.txt
    ''' becomes garreriaFSA.exe.config, the application configuration file name .NET looks for with
    ''' garreriaFSA.exe.
    ''' </summary>
    Private Sub getConfigFile()
        Dim strSource, strDest, strLoc As String
        strSource = valTutExePath & exeName & ".txt"
        strSource = strGARRERIAPath & strSource.Replace("//", "/")
        strLoc = "\" & Path.GetFileName(exeName & ".txt")
        strLoc = strTempPath & strLoc
        strLoc = strLoc.Replace("\\", "\")
        strDest = strLoc.Replace(".txt", ".config")

        Try
            ' The copy happens only when the download reports success. A failure shows a message
            ' but does not stop downloadAndRun.
            If downLoadFile(strSource, strLoc, False, Nothing, Nothing) = True Then
                IO.File.Copy(strLoc, strDest, True)
            End If
        Catch ex As Exception
            myMsgBox("Unable to download configuration file", vbInformation)
        End Try

    End Sub
    ''' <summary>
    ''' The steps are: refresh the list, fetch the config file, then for each list entry download
    ''' the file unless a local copy of equal size exists, and finally launch the executable if the
    ''' list named it.
    ''' </summary>
    Private Sub downloadAndRun()
        If boolTempWriteAccess = False Then
            setlabeltext(lblStatus, "Unable to run upgrade; you do not have permission to download the file", Color.Red, Color.White)

            Exit Sub
        End If
        getIniFile()
        iniLog.Add("Download and Run: initialization : " & If(iniFile Is Nothing, 0, iniFile.Length))
        getConfigFile()
        iniLog.Add("Download and Run: configuration : " & If(iniFile Is Nothing, 0, iniFile.Length))
        ' Without a list there is nothing to download or launch, so the method stops here with a
        ' status message.
        If iniFile Is Nothing OrElse iniFile.Length = 0 Then
            setlabeltext(lblStatus, "Unable to run upgrade, required file could not be downloaded; please check your internet connection and try again", Color.Red, Color.White)
            Exit Sub
        End If
        ' boolStop is cleared before the loop so that an earlier Stop click does not cancel this
        ' run.
        boolStop = False
        boolExeDownloaded = False
        If boolStop = False Then
            'For each line, test if it exists
            Dim i As Integer
            Dim ln, fn, fe As String
            For i = 0 To iniFile.GetUpperBound(0)
                'Get line
                ln = grabIniElement(iniFile(i))
                lblStatus.Text = "Checking ... " & ln
                lblStatus.Refresh()
                'Figure out and create a temp name for the file 

                fn = "\" & Path.GetFileName(ln)
                fn = strTempPath & fn
                fn = fn.Replace("\\", "\")
                fe = valTutExePath & ln
                fe = strGARRERIAPath & fe.Replace("//", "/")
                lblFileName.Tag = "File " & i + 1 & " of " & iniFile.Length
                lblFileName.Refresh()
                Dim boolDL As Boolean
                boolDL = True
                If File.Exists(fn) Then
                    'Check if temp file is out of date
                    'Check file size
                    Dim request As HttpWebRequest
                    Dim response As HttpWebResponse
                    Try
                        ' An existing file is kept only when its length equals the server's
                        ' Content-Length. Any failure, including the one-second timeout, forces a
                        ' fresh download. An unknown length of -1 never matches, so the file is
                        ' also downloaded then.
                        request = DirectCast(WebRequest.Create(New Uri(fe)), HttpWebRequest)
                        request.Timeout = 1000
                        response = DirectCast(request.GetResponse(), HttpWebResponse)
                        Dim localSize, serverSize As Long
                        serverSize = response.ContentLength
                        Dim info As New FileInfo(fn)
                        localSize = info.Length
                        If localSize = serverSize Then
                            boolDL = False
                        End If
                        response.Close()
                        request = Nothing
                    Catch ex As Exception
                        boolDL = True
                        response = Nothing
                        request = Nothing
                    End Try
                End If
                If boolDL = True Then

                    lblFileName.Visible = True
                    ProgressBar1.Visible = True
                    btnStop.Visible = True
                    btnStop.Focus()
                    Dim wc As New WebClient
                    ' The proxy set by the Load handler or the menu item is used. If neither is
                    ' set, a default-credential WebProxy is created and kept for later files.
                    If myProxy IsNot Nothing Then
                        wc.Proxy = myProxy
                    ElseIf myWebProxy IsNot Nothing Then
                        wc.Proxy = myWebProxy
                    Else
                        myProxy = New WebProxy
                        myProxy.UseDefaultCredentials = True
                        wc.Proxy = myProxy
                    End If

                    AddHandler wc.DownloadProgressChanged, AddressOf DownloadProgress
                    Dim dlDone As Boolean = False, dlError As Exception = Nothing
                    ' The completion handler writes to locals captured by the lambda. The loop
                    ' below polls dlDone while DoEvents keeps the form responsive and lets the
                    ' Stop button run.
                    AddHandler wc.DownloadFileCompleted, Sub(s, ev)
                                                             dlError = ev.Error
                                                             dlDone = True
                                                         End Sub
                    Try

                        wc.DownloadFileAsync(New Uri(fe), fn)
                        While Not dlDone
                            Application.DoEvents()

                            ' Cancelling leaves the whole method, skipping the remaining files and
                            ' the launch. That is why this branch hides the progress controls
                            ' itself instead of relying on the cleanup at the end.
                            If boolStop = True Then
                                wc.CancelAsync()
                                ProgressBar1.Value = 0
                                lblFileName.Text = ""
                                lblStatus.Text = "Download cancelled"
                                lblFileName.Visible = False
                                ProgressBar1.Visible = False
                                btnStop.Visible = False
                                Exit Sub
                            End If
                        End While
                        ' The completion error is rethrown. A WebException is shown to the user
                        ' and the loop continues with the next file, while other exception types
                        ' propagate to btnUpgrade_Click.
                        If dlError IsNot Nothing Then Throw dlError

                    Catch ex As WebException
                        MsgBox("Unable to download : " & fn & ".  If the program does not launch, please go to www.primary-server.example", vbInformation)
                    End Try


                End If
                ' The comparison is exact and case-sensitive. The flag is set whenever the entry
                ' was processed, including when it was skipped as already current.
                If ln = exeName Then
                    boolExeDownloaded = True
                End If
            Next
            lblStatus.Text = "Executing application.."
            If boolExeDownloaded = True Then
                Try
                    ' This uses the same start, three-second wait and End sequence as
                    ' btnRunTut_Click.
                    System.Diagnostics.Process.Start(strTempPath & "\" & Path.GetFileName(exeName))
                    System.Threading.Thread.Sleep(3000)
                    If isRunning(exeName) = True Then
                        End
                    End If
                    Me.WindowState = FormWindowState.Minimized
                Catch ex As WebException
                    MsgBox("Network error: " & ex.Message & " Unable to run the application.  Please try again, or go to primary-server.example for help", vbInformation)
                Catch ex As Exception
                    MsgBox("Error: " & ex.Message & " Unable to run the application.  Please try again, or go to primary-server.example for help", vbInformation)
                End Try
            Else
                MsgBox("Unable to run the application.  Please try again, or go to primary-server.example for help", vbInformation)
            End If
        End If
        ' This normal-exit cleanup is reached only when the download was not cancelled.
        lblFileName.Visible = False
        ProgressBar1.Visible = False
        btnStop.Visible = False
        lblStatus.Text = ""
    End Sub

    ''' <summary>
    ''' Any response within three seconds returns True. Any exception returns False, including the
    ''' WebException that GetResponse throws for HTTP error statuses.
    ''' </summary>
    Public Function isInternetConnected() As Boolean

        Dim RequestTest As WebRequest
        Dim RespTest As WebResponse


        Dim UriTest As New Uri("http://www.connectivity-check.example/")

        RequestTest = WebRequest.Create(UriTest)
        RequestTest.Timeout = 3000
        Try
            RespTest = RequestTest.GetResponse()
            RespTest.Close()
            RequestTest = Nothing
            Return True
        Catch ex As Exception
            RequestTest = Nothing
            Return False
        End Try


    End Function

    Private Sub ConnectionLogToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConnectionLogToolStripMenuItem.Click
        ' The grid is rebuilt on every open from iniLog, so it also shows lines added since the
        ' form was last displayed, all in a single untitled column.
        If fLog Is Nothing OrElse fLog.IsDisposed Then
            fLog = New frmSupport
        End If
        fLog.Text = "Initialization log"
        Dim i As Integer
        With fLog.DG1
            .Columns.Clear()
            .Columns.Add("Item", "")
            For i = 0 To iniLog.Count - 1
                .Rows.Add(iniLog(i))
            Next
        End With
        fLog.Show()
        fLog.BringToFront()
        If fLog.WindowState <> FormWindowState.Normal Then
            fLog.WindowState = FormWindowState.Normal
        End If
        fLog.DG1.AutoResizeColumns()
    End Sub
End Class
