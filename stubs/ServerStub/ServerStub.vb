' Stand-in for the program's servers (www.primary-server.example, www.backup-server.example,
' www.primary-site.example, www.secondary-site.example) and their vtWebService, which can't be had here.
' Serves the files of stubs/www for any host name, also to requests sent through a proxy, and answers
' the SOAP 1.1 calls of vtWebServiceSoap. The sign-in calls are a plain stand-in: they grant nothing.
' Usage: ServerStub.exe [port (80)] [folder (stubs/www)]
Imports System.IO
Imports System.Net
Imports System.Xml.Linq

Module ServerStub
    Const soapEndpoint = "/vtWebService.asmx"
    Const tempuri = "http://tempuri.org/"

    Sub Main(args() As String)
        Dim port As String = If(args.Length > 0, args(0), "80")
        Dim folder As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../www"))
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://+:" & port & "/")
        listener.Start()
        Console.WriteLine("Serving " & Path.GetFullPath(folder) & " on port " & port)
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Console.WriteLine(ctx.Request.HttpMethod & " " & ctx.Request.RawUrl)
                Answer(ctx, folder)
            Catch ex As Exception
                Console.WriteLine("Error: " & ex.Message)
            End Try
            ctx.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ctx As HttpListenerContext, folder As String)
        Dim urlPath As String = Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath)
        Dim served As String = Path.Combine(folder, urlPath.TrimStart("/"c))
        Dim data As Byte()
        If ctx.Request.HttpMethod = "POST" AndAlso urlPath.Equals(soapEndpoint, StringComparison.OrdinalIgnoreCase) Then
            data = Text.Encoding.UTF8.GetBytes(SoapAnswer(ctx))
            ctx.Response.ContentType = "text/xml; charset=utf-8"
        ElseIf urlPath = "/" Then
            data = Text.Encoding.ASCII.GetBytes("<html><body>GARRERIA server stand-in</body></html>")
            ctx.Response.ContentType = "text/html"
        ElseIf File.Exists(served) Then
            data = File.ReadAllBytes(served)
        Else
            ctx.Response.StatusCode = 404
            data = Text.Encoding.ASCII.GetBytes("Not found")
        End If
        ctx.Response.ContentLength64 = data.Length
        ctx.Response.OutputStream.Write(data, 0, data.Length)
    End Sub

    ' The operation comes from the SOAPAction header, its arguments from the body's element of that name.
    Private Function SoapAnswer(ctx As HttpListenerContext) As String
        Dim op As String = ctx.Request.Headers("SOAPAction").Trim(""""c).Substring(tempuri.Length)
        Dim envelope As XDocument
        Using reader As New StreamReader(ctx.Request.InputStream)
            envelope = XDocument.Parse(reader.ReadToEnd())
        End Using
        Dim request As XElement = envelope.Descendants(XName.Get(op, tempuri)).First()
        Dim arg = Function(name As String) CStr(request.Element(XName.Get(name, tempuri)))
        Dim result As String
        Select Case op
            Case "getClientIP"
                result = ctx.Request.RemoteEndPoint.Address.ToString()
            Case "getClientHostName"
                result = Dns.GetHostEntry(ctx.Request.RemoteEndPoint.Address).HostName
            Case Else
                result = op & " not granted by the sign-in stand-in: " & arg("emailAdd") & " " & arg("moduleName")
        End Select
        Dim soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
        Return New XElement(soap + "Envelope", New XElement(soap + "Body",
            New XElement(XName.Get(op & "Response", tempuri), New XElement(XName.Get(op & "Result", tempuri), result)))).ToString()
    End Function
End Module
