Imports System.IO
Imports System.Net

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Shared steps of the tests: the program's window, its dialogs, the started module and the proxy setting.
Friend Module Helpers
    Friend ReadOnly tempFolder As String = Path.Combine(Path.GetTempPath(), "valuationTutor")

    ' The main window as the program opens it (its Load runs the start-up against the server stand-in).
    Friend Function OpenInstaller() As valTutInstaller
        Dim f As New valTutInstaller
        WhileDialogsClosed(AddressOf f.Show)
        Return f
    End Function

    ' Runs an action; a timer closes each modal dialog that it opens (the OK of the program's message box).
    Friend Sub WhileDialogsClosed(action As Action, Optional onTick As Action = Nothing)
        Using t As New Timer With {.Interval = 20}
            AddHandler t.Tick, Sub()
                                   If onTick IsNot Nothing Then onTick()
                                   For Each d In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                       d.Close()
                                   Next
                               End Sub
            t.Start()
            action()
        End Using
    End Sub

    ' Ends the started FSA module (under Mono its process is named mono-sgen); returns how many ran.
    Friend Function EndModule() As Integer
        Dim n As Integer = 0
        For Each p In Process.GetProcesses()
            Try
                If File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains("garreriaFSA.exe") Then
                    p.Kill()
                    n += 1
                End If
            Catch ex As Exception
            End Try
        Next
        Return n
    End Function

    ' Runs an action with the option "Use IE Proxy" on and the system proxy set to proxyAddress.
    Friend Sub WithSystemProxy(proxyAddress As String, action As Action)
        Dim keep As IWebProxy = WebRequest.DefaultWebProxy
        Environment.SetEnvironmentVariable("http_proxy", proxyAddress)
        Global.FSAInstaller.My.Settings.IEProxy = True
        Try
            action()
        Finally
            Environment.SetEnvironmentVariable("http_proxy", Nothing)
            Global.FSAInstaller.My.Settings.IEProxy = False
            Global.FSAInstaller.My.Settings.Save()
            WebRequest.DefaultWebProxy = keep
        End Try
    End Sub

    ' Runs an action while a server name is missing from /etc/hosts (and its open connections closed), so that its server doesn't answer.
    Friend Sub WithoutHostName(name As String, action As Action)
        ServicePointManager.DnsRefreshTimeout = 0
        ServicePointManager.FindServicePoint(New Uri("http://" & name & "/")).CloseConnectionGroup("")
        Dim hosts As String = File.ReadAllText("/etc/hosts")
        File.WriteAllText("/etc/hosts", hosts.Replace(" " & name, ""))
        Try
            action()
        Finally
            File.WriteAllText("/etc/hosts", hosts)
        End Try
    End Sub

    ' Starts a second server stand-in on a port of its own; its log lines are collected.
    Friend Function StartServer(port As Integer, log As List(Of String)) As Process
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/ServerStub/bin/Debug/net48/ServerStub.exe")
        Dim p As New Process With {.StartInfo = New ProcessStartInfo("mono", """" & exe & """ " & port) With {
            .UseShellExecute = False, .RedirectStandardOutput = True}}
        AddHandler p.OutputDataReceived, Sub(s, e)
                                             SyncLock log
                                                 log.Add(e.Data)
                                             End SyncLock
                                         End Sub
        p.Start()
        p.BeginOutputReadLine()
        For i = 1 To 50
            Threading.Thread.Sleep(100)
            SyncLock log
                If log.Count > 0 Then Exit For
            End SyncLock
        Next
        Return p
    End Function
End Module
