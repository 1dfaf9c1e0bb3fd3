Imports System.Net
Imports System.Text.RegularExpressions
Imports System.IO.Compression
Imports System.Globalization

''' <summary>
''' Being a Module, every member is shared process-wide and callable unqualified from anywhere in
''' the project.
''' </summary>
Module garreriaCommon
    ''' <summary>
    ''' Format strings with digit groups of three and a fixed number of decimals: 1234.5 with
    ''' strTwoDecimal becomes 1,234.50 under en-US, and the 0 before the point keeps a leading zero,
    ''' so 0.5 gives 0.50.
    ''' </summary>
    Public Const strFourDecimal = "###,###,###,##0.0000"
    Public Const strTwoDecimal = "###,###,###,##0.00"
    Public Const strZeroDecimal = "###,###,###,##0"
    ''' <summary>
    ''' Culture used for number parsing in myIsNumeric and myToDouble; fixing it to en-US makes the
    ''' period the decimal point whatever the machine's regional settings.
    ''' </summary>
    Public serverCultureName As String = "en-US"
    Public serverCultureInfo As New CultureInfo(serverCultureName)

    ''' <summary>
    ''' Control characters used to frame and split message text, since they do not occur in typed
    ''' text; quoteDelimiter is the same character createMatrix splits on.
    ''' </summary>
    Public Const messageDelimiter As String = Chr(&H1C)
    Public Const messageStart As String = Chr(&H1D)
    Public Const messageEnd As String = Chr(&H1E)
    Public Const quoteDelimiter As String = Chr(&H1F)
    Public Const fontDelimiter As String = "|"
    Public Const boolRespectCulture As Boolean = True

    ''' <summary>
    ''' Base address chosen by setGARRERIAPath; empty until that routine runs.
    ''' </summary>
    Public strGARRERIAPath As String

    ''' <summary>
    ''' When True, the grid copy routines show a message and copy nothing.
    ''' </summary>
    Public boolDemoVersion As Boolean = False

    ''' <summary>
    ''' Ten strings indexed by digit: setVT puts into slot d every key of hcX whose value is d, and
    ''' checkAuthenticationCode turns a character back into a digit by finding the slot that
    ''' contains it.
    ''' </summary>
    Private strNum(9) As String
    ''' <summary>
    ''' Built by setVT from the first 39 entries of hcY in key order.
    ''' </summary>
    Public vTp As String

    ''' <summary>
    ''' Filled by setVT: hcX maps single characters to digits 0 to 9, and hcY maps integer positions
    ''' to short strings of which only the first character is used.
    ''' </summary>
    Private hcX As Hashtable
    Private hcY As Hashtable
    Private hcZ As Hashtable

    ''' <summary>
    ''' Module-level proxies that setGARRERIAPath passes to downloadTextFile; when both are Nothing,
    ''' that routine builds its own default-credential proxy.
    ''' </summary>
    Public myProxy As WebProxy
    Public myWebProxy As IWebProxy

    ''' <summary>
    ''' stV is built by setVT from the hcY entries after the first 39; stFSAText is a fixed site
    ''' address, also set there.
    ''' </summary>
    Public stV As String
    Public stFSAText As String

    Public myIdentifierString As String

    ''' <summary>
    ''' Checks only against the characters the platform reports as invalid in paths; an empty name
    ''' passes.
    ''' </summary>
    Public Function IsValidFileName(ByVal sFileName As String) As Boolean
        Dim ch As Char
        For Each ch In IO.Path.GetInvalidPathChars
            If sFileName.IndexOf(ch) >= 0 Then Return False
        Next ch
        Return True
    End Function

    Public Sub writeStringToFile(ByVal strToSave As String, ByVal strFileName As String)
        ' False overwrites any existing file, and StreamWriter's default encoding is UTF-8. Errors
        ' such as a missing folder reach the caller because nothing is caught.
        Dim outfile As New System.IO.StreamWriter(strFileName, False)
        outfile.Write(strToSave)
        outfile.Close()
    End Sub

    Public Function readFile(ByVal strFileName As String) As String
        Dim tr As IO.TextReader
        Dim strData As String

        ' Any failure, including a missing file, returns an empty string, so a caller cannot tell
        ' a failed read from an empty file.
        Try
            tr = IO.File.OpenText(strFileName)
            strData = tr.ReadToEnd()
            tr.Close()
            Return strData
        Catch ex As Exception
            Return ""
        Finally
            tr = Nothing
        End Try
    End Function

    Public Function readTextFileFast(ByVal fileName As String) As String
        ' Reads in blocks of 16384 characters into a StringBuilder; unlike readFile, exceptions
        ' such as a missing file reach the caller.
        Const BLOCKSIZE As Integer = 1024 * 16

        Dim sb As New System.Text.StringBuilder

        Using reader As New IO.StreamReader(New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read))
            Dim buffer(BLOCKSIZE - 1) As Char
            Dim nBytes As Integer = reader.Read(buffer, 0, BLOCKSIZE)

            ' An empty file returns here, and Using still closes the reader on this early exit.
            If nBytes = 0 Then Return ""

            Do While nBytes > 0
                sb.Append(buffer, 0, nBytes)
                nBytes = reader.Read(buffer, 0, BLOCKSIZE)
            Loop
        End Using

        Return sb.ToString()
    End Function

    ' Compresses the string.
    Public Function Compress(ByVal strToCompress As String) As String
        ' Packs text as UTF-8 bytes, gzip-compressed, then Base64-encoded, so the result is plain
        ' text that Decompress turns back into the original string.
        If strToCompress.Length = 0 Then Return String.Empty
        Dim dataToCompress() As Byte

        Dim strReturn As String = String.Empty
        Try
            dataToCompress = System.Text.Encoding.UTF8.GetBytes(strToCompress)
            Dim ms As New System.IO.MemoryStream()
            Dim Zip As New GZipStream(ms, CompressionMode.Compress)
            Zip.Write(dataToCompress, 0, dataToCompress.Length)
            ' Closing the gzip stream writes its final block and trailer; ms.ToArray must come
            ' after this, or the data would be cut short and fail to decompress.
            Zip.Close()
            Dim compressedData() As Byte = ms.ToArray()
            strReturn = Convert.ToBase64String(compressedData)
            ms.Close()
            Zip.Dispose()
            ms.Dispose()
        Catch ex As Exception
            ' any error will just return empty string
        End Try
        Return strReturn
    End Function

    ' Decompresses the string.
    Public Function Decompress(ByVal strToDecompress As String) As String
        ' Empty input gives an empty result, matching what Compress returns for empty text.
        If strToDecompress.Length = 0 Then Return String.Empty

        Try
            ' Invalid Base64 or data that is not gzip throws and falls to the Catch, which returns
            ' an empty string.
            Dim dataCompressed As Byte() = Convert.FromBase64String(strToDecompress)
            Dim memStreamIn As New System.IO.MemoryStream(dataCompressed)
            Dim Zip As New GZipStream(memStreamIn, CompressionMode.Decompress)
            ' StreamReader reads UTF-8 by default, the same encoding Compress used.
            Dim sr As New System.IO.StreamReader(Zip)
            Dim strDecompressed As String = sr.ReadToEnd()
            Zip.Dispose()
            memStreamIn.Dispose()
            Return strDecompressed

        Catch ex As Exception

            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Tries in order the web service's view of the caller's address, two public IP-echo services,
    ''' and then the first local IPv4 address; the first non-empty answer wins.
    ''' </summary>
    Public Function getExternalIPAddress(Optional ByVal proxy As WebProxy = Nothing, Optional ByVal myWebProxy As System.Net.IWebProxy = Nothing) As String
        Dim client As New System.Net.WebClient()
        Dim myProxy As WebProxy
        Dim strIP As String = ""
        Dim vt As vtWebService.vtWebServiceSoapClient
        ' Proxy rule shared with the download helpers: with neither argument, a new WebProxy with
        ' no address and default credentials is used; a WebProxy takes priority over an IWebProxy.
        ' The proxy applies only to the WebClient, not to the SOAP client below.
        If proxy Is Nothing And myWebProxy Is Nothing Then
            myProxy = New WebProxy
            myProxy.UseDefaultCredentials = True
            client.Proxy = myProxy
        ElseIf proxy IsNot Nothing Then
            client.Proxy = proxy
        ElseIf myWebProxy IsNot Nothing Then
            client.Proxy = myWebProxy
        End If

        vt = New vtWebService.vtWebServiceSoapClient
        Try
            ' Any service failure is swallowed, leaving strIP empty so the fallbacks run.
            strIP = vt.getClientIP()
        Catch ex As Exception
        End Try
        If strIP = "" Then
            ' Weekday gives 1 for Sunday through 7 for Saturday, so the two echo services take
            ' turns being asked first from day to day, and each still backs up the other.
            If Weekday(Now) Mod 2 = 0 Then
                ' Even days, use dyndns first
                strIP = IPdynDNS(client)
                If strIP = "" Then strIP = IPWhatsMyIP(client)
            Else
                ' Odd days, use whatismyip first
                strIP = IPWhatsMyIP(client)
                If strIP = "" Then strIP = IPdynDNS(client)
            End If
        End If

        If strIP = "" Then
            ' Last resort: this can be a LAN address rather than the external one, or empty if no
            ' IPv4 address qualifies.
            strIP = getLocalIPAddress()
        End If
        client = Nothing

        Return strIP
    End Function

    ''' <summary>
    ''' Takes the address from an HTML reply: the text after the first colon, trimmed, then cut at
    ''' the first '&lt;'.
    ''' </summary>
    Private Function IPdynDNS(ByVal wc As System.Net.WebClient) As String
        Dim RawHTML As String
        Try
            RawHTML = System.Text.Encoding.ASCII.GetString(wc.DownloadData("http://checkip.dyndns.org/"))
            ' Requires at least seven characters after the colon, the length of the shortest
            ' dotted IPv4 form.
            If RawHTML.Contains(":") AndAlso RawHTML.Length > RawHTML.IndexOf(":") + 7 Then
                'remove the portion before the colon.
                RawHTML = RawHTML.Substring(RawHTML.IndexOf(":") + 1).Trim
                'remove the portion after the IP address
                If RawHTML.Contains("<") Then
                    RawHTML = RawHTML.Substring(0, RawHTML.IndexOf("<"))
                End If
                ' A result without a dot counts as a failed lookup.
                If RawHTML.Contains(".") Then
                    Return RawHTML
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the raw response body decoded as ASCII and untrimmed; any error gives an empty
    ''' string, so the caller can try the other service.
    ''' </summary>
    Private Function IPWhatsMyIP(ByVal wc As System.Net.WebClient) As String
        Try
            Return System.Text.Encoding.ASCII.GetString(wc.DownloadData("http://automation.whatismyip.com/n09230945.asp"))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Null-safe ToString: Nothing becomes an empty string.
    ''' </summary>
    Public Function myToString(ByVal xData As Object) As String
        If xData Is Nothing Then Return ""
        Return xData.ToString
    End Function

    ''' <summary>
    ''' Same as myToString, except that Nothing becomes a single space.
    ''' </summary>
    Public Function myToStringSpace(ByVal xData As Object) As String
        If xData Is Nothing Then Return " "
        Return xData.ToString
    End Function

    ''' <summary>
    ''' Reverse-resolves the address from getLocalIPAddress; an empty address or a DNS failure gives
    ''' an empty string.
    ''' </summary>
    Public Function getHostName() As String
        Try
            Return System.Net.Dns.GetHostEntry(getLocalIPAddress()).HostName
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function getDomainName() As String
        Return System.Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties().DomainName
    End Function

    ''' <summary>
    ''' Sets the combo's width to its widest item text, measured in the combo's font, plus 25 pixels
    ''' for the drop-down button; a missing or empty combo is left alone.
    ''' </summary>
    Public Sub autoSizeComboBoxA(ByVal cmb As System.Windows.Forms.ComboBox)
        If cmb Is Nothing Then Exit Sub
        If cmb.Items.Count = 0 Then Exit Sub
        Dim nCount As Integer = cmb.Items.Count
        Dim nMax As Integer = 0, i As Integer, nTemp As Integer
        Dim g As System.Drawing.Graphics
        g = cmb.CreateGraphics

        For i = 0 To nCount - 1
            nTemp = g.MeasureString(cmb.GetItemText(cmb.Items(i)), cmb.Font).Width
            If nTemp > nMax Then nMax = nTemp
        Next
        g.Dispose()
        cmb.Width = nMax + 25

    End Sub

    ''' <summary>
    ''' Length of the longest common subsequence of the two strings, from the usual
    ''' dynamic-programming table. Example: 'abc' and 'axc' share 'ac', so the result is 2.
    ''' </summary>
    Public Function LCS(ByVal str1 As String, ByVal str2 As String) As Single

        Dim str1_length As Integer
        Dim str2_length As Integer
        Dim min_length As Integer
        Dim max_length As Integer
        Dim count_1 As Integer
        Dim count_2 As Integer

        str1_length = str1.Length
        str2_length = str2.Length
        min_length = Math.Min(str1_length, str2_length)
        max_length = Math.Max(str1_length, str2_length)

        ' Both dimensions are sized by the longer length; only rows up to max_length and columns
        ' up to min_length are filled.
        Dim chars1(0 To max_length) As String
        Dim chars2(0 To max_length) As String
        Dim lcsLength(0 To max_length, 0 To max_length) As Integer
        Dim lcsDirection(0 To max_length, 0 To max_length) As Integer

        ' The longer string goes into chars1 (rows) and the shorter into chars2 (columns); with
        ' equal lengths, str2 goes into chars1. The subsequence length is symmetric, so the swap
        ' does not change the result.
        If str1_length > str2_length Then
            For count_1 = 0 To str1_length - 1
                chars1(count_1) = str1(count_1)
            Next
            For count_1 = 0 To str2_length - 1
                chars2(count_1) = str2(count_1)
            Next
        Else
            For count_1 = 0 To str2_length - 1
                chars1(count_1) = str2(count_1)
            Next
            For count_1 = 0 To str1_length - 1
                chars2(count_1) = str1(count_1)
            Next
        End If

        ' Row 0 and column 0 keep their default 0, the base case for empty prefixes; cell (i, j)
        ' holds the result for the first i characters of chars1 and the first j of chars2.
        For count_1 = 1 To max_length
            For count_2 = 1 To min_length
                ' A match extends the diagonal by one; otherwise the cell takes the larger
                ' neighbour. For chars1 'axc' against chars2 'abc', cell (2,2) is 1 (from 'a'),
                ' and the matching 'c' makes cell (3,3) 1 + 1 = 2.
                If chars1(count_1 - 1) = chars2(count_2 - 1) Then
                    lcsLength(count_1, count_2) = lcsLength(count_1 - 1, count_2 - 1) + 1
                    lcsDirection(count_1, count_2) = 1
                Else
                    If lcsLength(count_1 - 1, count_2) >= lcsLength(count_1, count_2 - 1) Then
                        lcsLength(count_1, count_2) = lcsLength(count_1 - 1, count_2)
                        lcsDirection(count_1, count_2) = 2
                    Else
                        lcsLength(count_1, count_2) = lcsLength(count_1, count_2 - 1)
                        lcsDirection(count_1, count_2) = 3
                    End If
                End If
            Next
        Next
        ' The bottom-right cell covers both whole strings; two empty strings give 0.
        LCS = lcsLength(max_length, min_length)
    End Function

    ''' <summary>
    ''' Copies the selected cells with header text to the clipboard; blocked in demo mode.
    ''' </summary>
    Public Sub grdCopySelection(ByVal DataGridView1 As System.Windows.Forms.DataGridView)
        If boolDemoVersion Then
            myMsgBox("You cannot copy in the demo/evaluation versions", vbInformation)
            Exit Sub
        End If

        ' GetClipboardContent returns Nothing when no cells are selected, so an empty selection
        ' leaves the clipboard untouched.
        If DataGridView1.GetClipboardContent IsNot Nothing Then
            ' The mode is set before the second GetClipboardContent call, because the mode is
            ' applied when the content is built.
            DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Clipboard.Clear()
            ' Add the contents of the DataGridView to the Clipboard.
            Clipboard.SetDataObject(DataGridView1.GetClipboardContent())

        End If
    End Sub

    ''' <summary>
    ''' Same as grdCopySelection, but the header text is left out.
    ''' </summary>
    Public Sub grdCopySelectionNoHeaders(ByVal DataGridView1 As System.Windows.Forms.DataGridView)
        If boolDemoVersion Then
            myMsgBox("You cannot copy in the demo/evaluation versions", vbInformation)
            Exit Sub
        End If

        If DataGridView1.GetClipboardContent IsNot Nothing Then
            DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
            Clipboard.Clear()
            ' Add the contents of the DataGridView to the Clipboard.
            Clipboard.SetDataObject(DataGridView1.GetClipboardContent())

        End If
    End Sub

    ''' <summary>
    ''' Copies the current selection with headers, through grdCopySelection.
    ''' </summary>
    Public Sub datagridCtrlC(ByVal dg As System.Windows.Forms.DataGridView)
        grdCopySelection(dg)
    End Sub

    ''' <summary>
    ''' Copies every cell with headers, through grdCopyAll's default mode.
    ''' </summary>
    Public Sub datagridCopyAll(ByVal dg As System.Windows.Forms.DataGridView)
        grdCopyAll(dg)
    End Sub

    ''' <summary>
    ''' Copies every cell, not only the selection, in the given copy mode, which includes headers by
    ''' default.
    ''' </summary>
    Public Sub grdCopyAll(ByVal dg As System.Windows.Forms.DataGridView, Optional ByVal dgCopyMode As DataGridViewClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText)
        If boolDemoVersion Then
            myMsgBox("You cannot copy in the demo/evaluation versions", vbInformation)
            Exit Sub
        End If

        With dg
            If .GetClipboardContent IsNot Nothing Then
                .ClipboardCopyMode = dgCopyMode

                Clipboard.Clear()
                ' Add the contents of the DataGridView to the Clipboard.
                Dim boolMulti As Boolean = .MultiSelect
                ' SelectAll needs MultiSelect on; the old setting is restored afterwards, but the
                ' grid is left with all cells selected.
                .MultiSelect = True
                .SelectAll()
                Clipboard.SetDataObject(.GetClipboardContent())
                .MultiSelect = boolMulti
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns the first iLength characters, clamped to the string's length, so a short string
    ''' comes back whole: getSubstring("abc", 5) gives "abc".
    ''' </summary>
    Public Function getSubstring(ByVal str As String, ByVal iLength As Integer) As String

        If iLength > str.Length Then iLength = str.Length
        Return str.Substring(0, iLength)
    End Function

    ''' <summary>
    ''' Default status look of black on light green; Refresh repaints at once, so the text shows
    ''' even while the UI thread is busy with a long task.
    ''' </summary>
    Public Sub setLabelText(ByVal lbl As Label, ByVal strText As String)
        lbl.Text = strText
        lbl.BackColor = Color.LightGreen
        lbl.ForeColor = Color.Black
        lbl.Refresh()
    End Sub

    Public Sub setLabelText(ByVal lbl As Label, ByVal strText As String, ByVal backColor As Color, ByVal foreColor As Color)
        lbl.Text = strText
        lbl.BackColor = backColor
        lbl.ForeColor = foreColor
        lbl.Refresh()
    End Sub

    Public Sub set_gridText(ByVal grd As DataGridView, ByVal iRow As Integer, ByVal iCol As Integer, ByVal strText As String)
        ' A row or column out of range writes nothing instead of throwing; the grid indexer takes
        ' the column first, then the row.
        If grd.RowCount > iRow And grd.ColumnCount > iCol Then
            grd(iCol, iRow).Value = strText
        End If

    End Sub

    ''' <summary>
    ''' Saves strAddress to saveName and reports success; returns False with no message when no
    ''' network is available.
    ''' </summary>
    Public Function downLoadFile(ByVal strAddress As String, ByVal saveName As String, ByVal boolVerbose As Boolean, Optional ByVal proxy As WebProxy = Nothing, Optional ByVal myWebProxy As System.Net.IWebProxy = Nothing) As Boolean

        Dim client As New System.Net.WebClient()
        Dim myProxy As WebProxy

        If Not My.Computer.Network.IsAvailable Then
            Return False
        End If

        ' Normalises separators, backslashes in the local path and forward slashes in the URL, so
        ' either style may be passed.
        saveName = saveName.Replace("/", "\")
        strAddress = strAddress.Replace("\", "/")

        Try
            If proxy Is Nothing And myWebProxy Is Nothing Then
                myProxy = New WebProxy
                myProxy.UseDefaultCredentials = True
                client.Proxy = myProxy
            ElseIf proxy IsNot Nothing Then
                client.Proxy = proxy
            ElseIf myWebProxy IsNot Nothing Then
                client.Proxy = myWebProxy
            End If

            client.DownloadFile(strAddress, saveName)

            client.Dispose()
            Return True
        Catch ex As Exception
            client.Dispose()
            ' Only verbose callers see the failure; the message names the target file and gives
            ' the exception text.
            If boolVerbose Then
                myMsgBox("Unable to download file: " & Environment.NewLine & saveName & Environment.NewLine & ex.Message, vbInformation)

            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the body at strAddress as ASCII text, or an empty string when there is no network or
    ''' any failure; unlike downLoadFile, a failure always shows a message. Non-ASCII bytes decode
    ''' as '?'.
    ''' </summary>
    Public Function downloadTextFile(ByVal strAddress As String, ByVal proxy As WebProxy, ByVal myWebProxy As System.Net.IWebProxy) As String

        Dim client As New System.Net.WebClient()
        Dim myProxy As WebProxy
        Dim rawHTML As String

        If Not My.Computer.Network.IsAvailable Then
            Return ""
        End If

        Try
            If proxy Is Nothing And myWebProxy Is Nothing Then
                myProxy = New WebProxy
                myProxy.UseDefaultCredentials = True
                client.Proxy = myProxy
            ElseIf proxy IsNot Nothing Then
                client.Proxy = proxy
            ElseIf myWebProxy IsNot Nothing Then
                client.Proxy = myWebProxy
            End If
            rawHTML = System.Text.Encoding.ASCII.GetString(client.DownloadData(strAddress))
            client.Dispose()
            Return rawHTML
        Catch ex As Exception
            client.Dispose()
            myMsgBox("Unable to download file: " & ex.Message, vbInformation)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Adds the combo's current text to its item list if no item has the same text (exact,
    ''' case-sensitive comparison); empty text does nothing.
    ''' </summary>
    Public Sub browserNavigated(ByVal wBrowser As System.Windows.Forms.WebBrowser, ByVal toolCmbURL As System.Windows.Forms.ComboBox)
        Dim i As Integer
        Dim strText As String

        strText = toolCmbURL.Text
        If strText = "" Then Exit Sub

        Try
            For i = 0 To toolCmbURL.Items.Count - 1
                If toolCmbURL.Items(i).ToString = strText Then
                    Exit For
                End If
            Next i
            ' When the loop runs to the end without Exit For, i equals Items.Count, which marks
            ' the text as new.
            If i = toolCmbURL.Items.Count Then
                toolCmbURL.Items.Add(strText)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Navigates to the combo's text, then records it in the combo's history as browserNavigated
    ''' does; if Navigate throws, the history update is skipped and the error is swallowed.
    ''' </summary>
    Public Sub navigateBrowser(ByVal wBrowser As System.Windows.Forms.WebBrowser, ByVal toolCmbURL As System.Windows.Forms.ComboBox)
        Dim i As Integer
        Dim strText As String

        strText = toolCmbURL.Text
        If strText = "" Then Exit Sub

        Try
            wBrowser.Navigate(strText)
            For i = 0 To toolCmbURL.Items.Count - 1
                If toolCmbURL.Items(i).ToString = strText Then
                    Exit For
                End If
            Next i
            If i = toolCmbURL.Items.Count Then
                toolCmbURL.Items.Add(strText)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Overload for a toolbar combo, with the same logic.
    ''' </summary>
    Public Sub navigateBrowser(ByVal wBrowser As System.Windows.Forms.WebBrowser, ByVal toolCmbURL As System.Windows.Forms.ToolStripComboBox)
        Dim i As Integer
        Dim strText As String

        strText = toolCmbURL.Text
        If strText = "" Then Exit Sub

        Try
            wBrowser.Navigate(strText)
            For i = 0 To toolCmbURL.Items.Count - 1
                If toolCmbURL.Items(i).ToString = strText Then
                    Exit For
                End If
            Next i
            If i = toolCmbURL.Items.Count Then
                toolCmbURL.Items.Add(strText)
            End If

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' True if the value parses as a number after every '$', ',' and '%' is removed and it is
    ''' trimmed; NumberStyles.Any also accepts signs, parentheses, exponents and the culture's
    ''' currency symbol. Nothing gives False.
    ''' </summary>
    Public Function myIsNumeric(ByVal xData As Object) As Boolean
        Dim x As Double
        Dim strData As String

        If xData Is Nothing Then Return False
        strData = xData.ToString
        If strData.Contains("$") = True Then strData = strData.Replace("$", "")
        If strData.Contains(",") = True Then strData = strData.Replace(",", "")
        If strData.Contains("%") = True Then strData = strData.Replace("%", "")
        strData = strData.Trim
        ' serverCultureInfo is set where it is declared, so the IsNumeric branch runs only if some
        ' code sets it to Nothing.
        If Not serverCultureInfo Is Nothing Then
            Return Double.TryParse(strData, NumberStyles.Any, serverCultureInfo, x)
        Else
            Return IsNumeric(strData)
        End If
    End Function

    ''' <summary>
    ''' Same clean-up as myIsNumeric, returning the parsed value, or 0 for Nothing or unparsable
    ''' input: "$1,234.50" gives 1234.5, and "50%" gives 50, not 0.5.
    ''' </summary>
    Public Function myToDouble(ByVal xData As Object) As Double
        Dim x As Double
        Dim strData As String

        If xData Is Nothing Then Return 0
        strData = xData.ToString
        If strData.Contains("$") = True Then strData = strData.Replace("$", "")
        ' Commas are dropped outright, so "1,5" reads as 15.
        If strData.Contains(",") = True Then strData = strData.Replace(",", "")
        If strData.Contains("%") = True Then strData = strData.Replace("%", "")
        strData = strData.Trim
        If Not serverCultureInfo Is Nothing Then
            If Double.TryParse(strData, NumberStyles.Any, serverCultureInfo, x) Then
                Return x
            Else
                Return 0
            End If
        Else
            If IsNumeric(strData) Then
                ' The implicit String-to-Double conversion here uses the current culture, not
                ' serverCultureInfo.
                Return strData
            Else
                Return 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Checks for substr at every start position, so overlaps count: "aaa" contains "aa" twice. An
    ''' empty substr matches at every position and returns str.Length.
    ''' </summary>
    Public Function nOccurrence(ByVal str As String, ByVal substr As String) As Integer
        Dim i As Integer, nCount As Integer = 0
        If str = "" Then Return 0
        For i = 0 To str.Length - 1
            If str.Substring(i).StartsWith(substr) Then
                nCount = nCount + 1
            End If
        Next
        Return nCount
    End Function

    ''' <summary>
    ''' Selects as whole rows every row whose cells in columns cStart to cEnd contain strToFind
    ''' anywhere, ignoring case, then scrolls to the first match; grdFind does the same with a
    ''' starts-with test.
    ''' </summary>
    Public Function grdFindMiddle(ByVal strToFind As String, ByVal grd As System.Windows.Forms.DataGridView, ByVal boolRowHeader As Boolean, ByVal cStart As Integer, ByVal cEnd As Integer) As String
        If strToFind = "" Then Return "Nothing to find"
        strToFind = strToFind.ToLower

        ' Full-row mode makes SelectedRows reflect the matches; any earlier selection is cleared,
        ' and the mode change stays after the call.
        grd.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grd.ClearSelection()

        ' A row header must equal the search text exactly (ignoring case); containing it is not
        ' enough.
        If boolRowHeader Then
            Dim rowTemp As DataGridViewRow
            For Each rowTemp In grd.Rows
                If myToString(rowTemp.HeaderCell.Value).ToLower = strToFind Then
                    rowTemp.Selected = True
                End If
            Next
        End If

        ' A negative bound returns an empty status here, after any header matches are selected but
        ' before scrolling. Bounds past the last column are clamped, and a cStart above cEnd
        ' checks no cells.
        If cStart < 0 Or cEnd < 0 Then Return ""
        If cStart > grd.ColumnCount - 1 Then cStart = grd.ColumnCount - 1
        If cEnd > grd.ColumnCount - 1 Then cEnd = grd.ColumnCount - 1

        Dim i As Integer
        Dim r As DataGridViewRow
        For Each r In grd.Rows
            For i = cStart To cEnd
                If myToString(r.Cells(i).Value).ToLower.Contains(strToFind.ToLower) Then
                    r.Selected = True
                End If
            Next
        Next


        If grd.SelectedRows.Count = 0 Then Return "No matching entries found"
        Dim nMin As Integer
        ' The order of SelectedRows need not follow row index, so the scan finds the smallest
        ' index, and that row is scrolled to the top.
        nMin = grd.SelectedRows.Item(0).Index
        For i = 0 To grd.SelectedRows.Count - 1
            If grd.SelectedRows.Item(i).Index < nMin Then nMin = grd.SelectedRows.Item(i).Index
        Next
        grd.FirstDisplayedScrollingRowIndex = nMin

        Return "Matching entries found"

    End Function

    ''' <summary>
    ''' Starts-with counterpart of grdFindMiddle: with "ab", a cell "Abc" matches but "cab" does
    ''' not.
    ''' </summary>
    Public Function grdFind(ByVal strToFind As String, ByVal grd As System.Windows.Forms.DataGridView, ByVal boolRowHeader As Boolean, ByVal cStart As Integer, ByVal cEnd As Integer) As String
        If strToFind = "" Then Return "Nothing to find"
        strToFind = strToFind.ToLower

        grd.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grd.ClearSelection()

        If boolRowHeader Then
            Dim rowTemp As DataGridViewRow
            For Each rowTemp In grd.Rows
                If myToString(rowTemp.HeaderCell.Value).ToLower = strToFind Then
                    rowTemp.Selected = True
                End If
            Next
        End If

        If cStart < 0 Or cEnd < 0 Then Return ""
        If cStart > grd.ColumnCount - 1 Then cStart = grd.ColumnCount - 1
        If cEnd > grd.ColumnCount - 1 Then cEnd = grd.ColumnCount - 1

        Dim i As Integer
        Dim r As DataGridViewRow
        For Each r In grd.Rows
            For i = cStart To cEnd
                If myToString(r.Cells(i).Value).ToLower.StartsWith(strToFind.ToLower) Then
                    r.Selected = True
                End If
            Next
        Next


        If grd.SelectedRows.Count = 0 Then Return "No matching entries found"
        Dim nMin As Integer
        nMin = grd.SelectedRows.Item(0).Index
        For i = 0 To grd.SelectedRows.Count - 1
            If grd.SelectedRows.Item(i).Index < nMin Then nMin = grd.SelectedRows.Item(i).Index
        Next
        grd.FirstDisplayedScrollingRowIndex = nMin

        Return "Matching entries found"

    End Function


    ''' <summary>
    ''' Narrows myToDouble's result; VB rounds half to even in this conversion (2.5 gives 2, 3.5
    ''' gives 4), and values outside the target range throw OverflowException. myToInteger follows
    ''' the same rule.
    ''' </summary>
    Public Function myToLong(ByVal xData As Object) As Long
        Return myToDouble(xData)
    End Function

    Public Function myToSingle(ByVal xData As Object) As Single
        Return myToDouble(xData)
    End Function

    Public Function myToInteger(ByVal xData As Object) As Integer
        Return myToDouble(xData)
    End Function

    ''' <summary>
    ''' Only "no", in any letter case, gives "no"; everything else, including Nothing, empty text or
    ''' " no" with a space, gives "yes".
    ''' </summary>
    Public Function setNoYes(ByVal xData As Object) As String
        If myToString(xData).ToLower = "no" Then Return "no"
        Return "yes"
    End Function

    ''' <summary>
    ''' Same rule as setNoYes, returning False only for "no".
    ''' </summary>
    Public Function setTrueFalse(ByVal xData As Object) As Boolean
        If myToString(xData).ToLower = "no" Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Reads the build time stamped in a Windows executable's PE header and returns it as local
    ''' time.
    ''' </summary>
    Public Function RetrieveLinkerTimestamp(ByVal filePath As String) As DateTime
        ' Offset 60 holds the position of the PE signature; the COFF header's TimeDateStamp sits 8
        ' bytes after it (4-byte signature, 2-byte machine type, 2-byte section count).
        Const PeHeaderOffset As Integer = 60
        Const LinkerTimestampOffset As Integer = 8
        Dim b(2047) As Byte
        Dim s As IO.Stream = Nothing

        Try
            s = New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
            ' Only the first 2048 bytes are read, so the PE header must lie within that block.
            s.Read(b, 0, 2048)
        Finally
            If s IsNot Nothing Then
                s.Close()
            End If
        End Try

        Dim i As Integer = BitConverter.ToInt32(b, PeHeaderOffset)
        Dim SecondsSince1970 As Integer = BitConverter.ToInt32(b, i + LinkerTimestampOffset)
        ' The stamp counts seconds since the Unix epoch in UTC; adding the current zone's offset
        ' for that moment gives local time.
        Dim dt As New DateTime(1970, 1, 1, 0, 0, 0)
        dt = dt.AddSeconds(SecondsSince1970)
        dt = dt.Add(TimeZone.CurrentTimeZone.GetUtcOffset(dt))
        Return dt
    End Function

    ''' <summary>
    ''' Sets a grid up for display only: no adding, deleting, row resizing or user editing; cells
    ''' centred and not wrapped; row heights and header width fitted to the rows on screen.
    ''' </summary>
    Public Sub initializeDataGridView(ByVal DataGrid1 As System.Windows.Forms.DataGridView, ByVal boolRowHeaders As Boolean)
        With DataGrid1
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .AllowUserToAddRows = False
            .AllowUserToResizeRows = False
            .ReadOnly = True
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .BackgroundColor = Color.LightYellow
            .RowHeadersVisible = boolRowHeaders
            .ScrollBars = ScrollBars.Both
            .RowsDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowsDefaultCellStyle.WrapMode = DataGridViewTriState.False

            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            .AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders)
        End With
    End Sub

    ''' <summary>
    ''' True if a request to a well-known public web page answers within 3 seconds; any failure,
    ''' including a timeout, gives False.
    ''' </summary>
    Public Function isInternetConnected() As Boolean

        'Connect to Google
        Dim objURL As New Uri("http://www.google.com/")
        Dim objWebReq As System.Net.WebRequest
        objWebReq = System.Net.WebRequest.Create(objURL)
        Dim objResp As System.Net.WebResponse
        objWebReq.Timeout = 3000

        Try
            'Attempt to get response from Google
            objResp = objWebReq.GetResponse
            objResp.Close()
            objWebReq = Nothing
            Return True
        Catch ex As Exception
            'Failed to get response
            objWebReq = Nothing
            Return False
        End Try

    End Function

    ''' <summary>
    ''' True only for an HTTP 200 answer within 3 seconds; error statuses make GetResponse throw,
    ''' which also gives False.
    ''' </summary>
    Public Function websiteAvailable(ByVal strPath As String) As Boolean
        Dim hReq As HttpWebRequest
        Dim hResp As HttpWebResponse

        Try
            hReq = System.Net.WebRequest.Create(New Uri(strPath))
            hReq.Timeout = 3000
            hResp = hReq.GetResponse

            If hResp.StatusCode = HttpStatusCode.OK Then
                hResp.Close()
                Return True
            Else
                hResp.Close()
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fills the lookup tables and derived strings used elsewhere: strNum for
    ''' checkAuthenticationCode, plus vTp, stV and stFSAText.
    ''' </summary>
    Private Sub setVT()
        Dim nn As Integer
        ' Number of sorted hcY entries that form vTp; the entries after them form stV.
        Dim c As Integer = 39
        hcX = New Hashtable
        ' Each digit 0 to 9 is the value of three character keys; keys are case-sensitive, so "h"
        ' and "H" map to different digits.
        hcX.Add("h", 0)
        hcX.Add("A", 1)
        hcX.Add("b", 2)
        hcX.Add("9", 3)
        hcX.Add("a", 4)
        hcX.Add("w", 5)
        hcX.Add("d", 6)
        hcX.Add("7", 7)
        hcX.Add("g", 8)
        hcX.Add("3", 9)
        hcX.Add("M", 0)
        hcX.Add("q", 1)
        hcX.Add("T", 2)
        hcX.Add("r", 3)
        hcX.Add("4", 4)
        hcX.Add("m", 5)
        hcX.Add("6", 6)
        hcX.Add("p", 7)
        hcX.Add("Y", 8)
        hcX.Add("c", 9)
        hcX.Add("2", 0)
        hcX.Add("D", 1)
        hcX.Add("N", 2)
        hcX.Add("x", 3)
        hcX.Add("Q", 4)
        hcX.Add("y", 5)
        hcX.Add("Z", 6)
        hcX.Add("H", 7)
        hcX.Add("8", 8)
        hcX.Add("X", 9)

        ' Integer keys act as positions, and only each value's first character is used; the
        ' entries are listed out of order, so the sort below sets the sequence.
        hcY = New Hashtable
        hcY.Add(4, "p1")
        hcY.Add(6, "/1")
        hcY.Add(44, "i6")
        hcY.Add(29, "/1")
        hcY.Add(16, "t1")
        hcY.Add(25, ".1")
        hcY.Add(7, "/1")
        hcY.Add(19, "n1")
        hcY.Add(24, "r1")
        hcY.Add(17, "i1")
        hcY.Add(66, "u6")
        hcY.Add(3, "t1")
        hcY.Add(31, "a1")
        hcY.Add(69, "r6")
        hcY.Add(32, "l1")
        hcY.Add(8, "w1")
        hcY.Add(20, "t1")
        hcY.Add(55, "/6")
        hcY.Add(64, "n6")
        hcY.Add(13, "l1")
        hcY.Add(60, "a6")
        hcY.Add(51, "u6")
        hcY.Add(42, "b6")
        hcY.Add(37, "u1")
        hcY.Add(26, "c1")
        hcY.Add(39, "h1")
        hcY.Add(12, "a1")
        hcY.Add(40, "p6")
        hcY.Add(59, "u6")
        hcY.Add(56, "v6")
        hcY.Add(27, "o1")
        hcY.Add(57, "a6")
        hcY.Add(14, "u1")
        hcY.Add(33, "t1")
        hcY.Add(49, "o6")
        hcY.Add(1, "h1")
        hcY.Add(54, "s6")
        hcY.Add(63, "o6")
        hcY.Add(50, "d6")
        hcY.Add(48, "m6")
        hcY.Add(30, "v1")
        hcY.Add(5, ":1")
        hcY.Add(21, "u1")
        hcY.Add(47, "/6")
        hcY.Add(38, "t1")
        hcY.Add(68, "o6")
        hcY.Add(62, "i6")
        hcY.Add(34, "u1")
        hcY.Add(35, "t1")
        hcY.Add(22, "t1")
        hcY.Add(18, "o1")
        hcY.Add(65, "t6")
        hcY.Add(67, "t6")
        hcY.Add(15, "a1")
        hcY.Add(28, "m1")
        hcY.Add(41, "u6")
        hcY.Add(10, "w1")
        hcY.Add(23, "o1")
        hcY.Add(2, "t1")
        hcY.Add(45, "c6")
        hcY.Add(52, "l6")
        hcY.Add(36, "a1")
        hcY.Add(53, "e6")
        hcY.Add(61, "t6")
        hcY.Add(9, "w1")
        hcY.Add(58, "l6")
        hcY.Add(11, "v1")
        hcY.Add(43, "l6")


        ' Clears strNum so that a repeated call does not append the characters twice.
        For nn = 0 To 9
            strNum(nn) = ""
        Next

        Dim strTemp As String
        ' Hashtable key order is unspecified, so the characters within a strNum slot come in
        ' arbitrary order; only membership matters to the lookup.
        For Each strTemp In hcX.Keys
            strNum(hcX(strTemp)) = strNum(hcX(strTemp)) & strTemp
        Next

        vTp = ""
        Dim ar As New ArrayList
        ' Sorting the integer keys ascending puts the entries in position order.
        ar.AddRange(hcY.Keys)
        ar.Sort()
        ' Takes the first character of each of the first c sorted entries.
        For nn = 0 To c - 1
            vTp = vTp & hcY(ar(nn)).ToString.Substring(0, 1)
        Next
        ' Adds a dot after each "www" and ends the text with a slash.
        vTp = vTp.Replace("www", "www.") & "/"

        stV = ""
        ' The remaining sorted entries, from index c on, form stV, also ending with a slash.
        For nn = c To hcY.Count - 1
            stV = stV & hcY(ar(nn)).ToString.Substring(0, 1)
        Next
        stV = stV & "/"
        stFSAText = "http://www.product-site.example"

    End Sub

    ''' <summary>
    ''' Must run before checkAuthenticationCode, because setVT fills strNum here. Chooses the base
    ''' address: the first site if it answers, else the second, otherwise it shows frmMsg while
    ''' retrying the first site with a full download. Every path ends with the first site's address
    ''' unless the second site alone answered, and that includes having no network.
    ''' </summary>
    Public Sub setGARRERIAPath(ByVal frmMsg As frmMessage)
        setVT()

        If NetworkAvailable() Then
            If websiteAvailable("http://www.primary-site.example/") Then
                strGARRERIAPath = "http://www.primary-site.example/"
            ElseIf websiteAvailable("http://www.secondary-site.example/") Then
                strGARRERIAPath = "http://www.secondary-site.example/"
            Else
                frmMsg.Show()
                ' Any error while updating the form or downloading is ignored; the form is hidden
                ' and the first site is used anyway.
                Try
                    frmMsg.lblApplication.Text = Application.ProductName
                    frmMsg.Label1.Text = "Connecting to primary-site.example ..."
                    frmMsg.Label1.Refresh()
                    If downloadTextFile("http://www.primary-site.example", myProxy, myWebProxy) <> "" Then
                        strGARRERIAPath = "http://www.primary-site.example/"
                        frmMsg.Hide()
                        Exit Sub
                    End If
                Catch ex As Exception
                End Try
                frmMsg.Hide()
                strGARRERIAPath = "http://www.primary-site.example/"
            End If

        Else
            strGARRERIAPath = "http://www.primary-site.example/"

        End If

    End Sub


    ''' <summary>
    ''' Splits off the text before the first zChr and removes it, together with the delimiter, from
    ''' zTxt, which is passed ByRef. Examples: "a,b,c" with "," returns "a" and leaves "b,c"; "ab,"
    ''' returns "ab" and leaves ""; with no delimiter, the whole text is returned and zTxt is
    ''' unchanged.
    ''' </summary>
    Public Function StripToChar(ByRef zTxt As String, ByVal zChr As String) As String
        Dim l As Integer
        Dim p As Integer

        l = Len(zChr)
        p = InStr(zTxt, zChr)
        If p = 0 Then
            StripToChar = zTxt
        ElseIf p = 1 Then
            ' Delimiter at the very start: returns an empty field and drops only the delimiter
            ' from zTxt.
            StripToChar = ""
            zTxt = Mid(zTxt, l + 1)
        Else
            StripToChar = Left(zTxt, p - 1)
            ' p + l - 1 is the position of the delimiter's last character; if it ends the text,
            ' nothing remains.
            If p + l - 1 >= Len(zTxt) Then
                zTxt = ""
            Else
                zTxt = Right(zTxt, Len(zTxt) - (p + l - 1))
            End If
        End If

    End Function

    ''' <summary>
    ''' Parses with the given culture; Nothing, blank text and unparsable text all give
    ''' Date.MinValue, since CDate(Nothing) is the default Date.
    ''' </summary>
    Public Function myCDate(ByVal strDate As String, ByVal cInfo As CultureInfo) As Date
        If strDate Is Nothing Then Return CDate(Nothing)
        If strDate.Trim = "" Then
            Return Date.MinValue
        End If
        Try
            Return DateTime.Parse(strDate, cInfo)
        Catch ex As Exception
            Return Date.MinValue
        End Try
    End Function

    ''' <summary>
    ''' Rejects any text without "/" or "-" before parsing, so a bare number is never a date; a
    ''' parsed date must also have a year of 1901 or later.
    ''' </summary>
    Public Function myIsDate(ByVal strDate As String, ByVal cInfo As CultureInfo) As Boolean

        If strDate.Contains("/") = False And strDate.Contains("-") = False Then
            Return False
        End If

        Try
            Dim d As Date
            If Date.TryParse(strDate, cInfo, Globalization.DateTimeStyles.None, d) Then
                If Year(d) > 1900 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps deciles 1 to 10 onto a blue-to-red scale; with boolQuintile each quintile is doubled
    ''' first, so quintile 3 uses decile 6 (LightPink). Any other value, such as 0 or quintile 6,
    ''' gives Navy.
    ''' </summary>
    Public Function getDecileColor(ByVal iDecile As Integer, ByVal boolQuintile As Boolean) As Color
        If boolQuintile Then iDecile *= 2
        Select Case iDecile
            Case 1
                Return Color.RoyalBlue
            Case 2
                Return Color.DodgerBlue
            Case 3
                Return Color.DarkTurquoise
            Case 4
                Return Color.Cyan
            Case 5
                Return Color.LightCyan
            Case 6
                Return Color.LightPink
            Case 7
                Return Color.LightCoral
            Case 8
                Return Color.Coral
            Case 9
                Return Color.OrangeRed
            Case 10
                Return Color.Firebrick
            Case Else
                Return Color.Navy
        End Select
    End Function

    ''' <summary>
    ''' Built by setPieColors on first use and grown by getPieColor; once built, an index keeps its
    ''' color unless setPieColors runs again.
    ''' </summary>
    Private pieColors As List(Of Color)
    ''' <summary>
    ''' Count of hand-picked colors before Magenta and DarkGreen are added; getPieColorCycle wraps
    ''' indexes at this count.
    ''' </summary>
    Private nBaseColors As Integer

    Public Sub setPieColors()
        pieColors = New List(Of Color)
        pieColors.Add(Color.DodgerBlue)
        pieColors.Add(Color.Red)
        pieColors.Add(Color.Green)
        pieColors.Add(Color.Yellow)
        pieColors.Add(Color.Crimson)
        pieColors.Add(Color.MidnightBlue)
        pieColors.Add(Color.MediumSeaGreen)
        pieColors.Add(Color.Goldenrod)
        pieColors.Add(Color.IndianRed)
        pieColors.Add(Color.MediumSlateBlue)
        pieColors.Add(Color.LawnGreen)
        pieColors.Add(Color.Gold)
        pieColors.Add(Color.Blue)
        pieColors.Add(Color.RosyBrown)
        pieColors.Add(Color.YellowGreen)
        pieColors.Add(Color.MediumVioletRed)
        pieColors.Add(Color.DarkOrchid)
        pieColors.Add(Color.DarkSlateBlue)
        pieColors.Add(Color.DeepPink)
        pieColors.Add(Color.LightBlue)
        pieColors.Add(Color.Coral)
        pieColors.Add(Color.Aqua)
        pieColors.Add(Color.MediumOrchid)
        pieColors.Add(Color.LightGreen)
        pieColors.Add(Color.BlueViolet)
        pieColors.Add(Color.DarkOrange)
        pieColors.Add(Color.SeaGreen)
        pieColors.Add(Color.Olive)
        pieColors.Add(Color.Orange)
        pieColors.Add(Color.Teal)
        pieColors.Add(Color.Tomato)
        pieColors.Add(Color.RoyalBlue)
        pieColors.Add(Color.OrangeRed)
        pieColors.Add(Color.LimeGreen)
        pieColors.Add(Color.Sienna)
        pieColors.Add(Color.RoyalBlue)
        pieColors.Add(Color.MediumVioletRed)
        pieColors.Add(Color.LightSeaGreen)
        pieColors.Add(Color.Salmon)
        pieColors.Add(Color.RosyBrown)
        pieColors.Add(Color.DarkBlue)
        pieColors.Add(Color.DarkRed)
        pieColors.Add(Color.DarkOliveGreen)
        pieColors.Add(Color.Lavender)
        pieColors.Add(Color.Turquoise)
        pieColors.Add(Color.Lime)
        pieColors.Add(Color.Violet)
        pieColors.Add(Color.Tan)
        pieColors.Add(Color.Indigo)
        ' 49 colors are listed above, so nBaseColors is 49 and the two added next take indexes 49
        ' and 50.
        nBaseColors = pieColors.Count
        pieColors.Add(Color.Magenta)
        pieColors.Add(Color.DarkGreen)
        ' Appends the RGB complement of each of the 51 colors, doubling the list to 102; the
        ' complements come after the originals, so indexes below 51 give the hand-picked colors.
        Dim ar As New ArrayList
        For Each c As Color In pieColors
            ar.Add(getComplementaryColor(c))
        Next
        For Each c As Color In ar
            pieColors.Add(c)
        Next
        ar = Nothing
    End Sub

    ''' <summary>
    ''' Finds the largest font size, starting at maxFont and shrinking 1% per step, at which the
    ''' text wraps within the box and fits its client height; it gives up after 501 shrinks, about
    ''' 0.0065 times maxFont. Example: maxFont 20 becomes 19.8 after one step.
    ''' </summary>
    Public Function maxRtfFontsize(ByVal maxFont As Integer, ByVal rtf As System.Windows.Forms.RichTextBox, ByVal strText As String) As Single
        Dim fMax As Single = maxFont

        Dim sMax As New SizeF(rtf.ClientSize.Width, rtf.ClientSize.Height)

        Dim stringFormat As New StringFormat()
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center
        Dim g As Graphics = rtf.CreateGraphics
        Dim font As Font

        Dim iTime As Integer = 0
        Dim sText As SizeF
        Do
            font = New Font(rtf.Font.FontFamily, fMax)
            ' Wrapping uses the control's outer Width, while the limit is the client height.
            sText = g.MeasureString(strText, font, rtf.Width, stringFormat)
            font.Dispose()
            If sText.Height > sMax.Height Then
                fMax = 0.99F * fMax
                iTime += 1
                If iTime > 500 Then
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop While 1 = 1
        g.Dispose()
        stringFormat.Dispose()

        Return fMax

    End Function

    ''' <summary>
    ''' Paint helper for a label: fills a vertical gradient (solid when boolGradient is False),
    ''' draws a rounded panel, then draws strText, not the label's Text, at the largest size from
    ''' maxFont down that fits the label's height, found the same way as in maxRtfFontsize.
    ''' </summary>
    Public Sub paintDisplayLabel(ByVal maxFont As Integer, ByVal e As System.Windows.Forms.PaintEventArgs, ByVal lbl As Label, _
                                    ByVal strText As String, ByVal clr1 As Color, ByVal clr2 As Color, ByVal boolGradient As Boolean, _
                                    ByVal boolLeft As Boolean)
        If boolGradient = False Then clr2 = clr1

        Dim g As Graphics = e.Graphics
        Dim rect As New Rectangle(0, 0, lbl.Width, lbl.Height)
        Dim lgBrush As New System.Drawing.Drawing2D.LinearGradientBrush(rect, clr1, clr2, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        g.FillRectangle(lgBrush, New Rectangle(0, 0, lbl.Width, lbl.Height))
        ' The panel is inset 5 pixels, is 12 pixels narrower and 10 shorter than the label, and
        ' has a corner diameter of 50.
        FillRoundedRectangle(g, New Rectangle(5, 5, lbl.Width - 12, lbl.Height - 10), 50, lgBrush, lgBrush)

        Dim fMax As Single = maxFont

        Dim sMax As New SizeF(lbl.ClientSize.Width, lbl.ClientSize.Height)

        Dim mBrush As New SolidBrush(lbl.ForeColor)
        Dim stringFormat As New StringFormat()
        ' boolLeft places the text at the top-left instead of the centre.
        If boolLeft = False Then
            stringFormat.Alignment = StringAlignment.Center
            stringFormat.LineAlignment = StringAlignment.Center
        Else
            stringFormat.Alignment = StringAlignment.Near
            stringFormat.LineAlignment = StringAlignment.Near
        End If
        Dim rectf As New RectangleF(0, 0, lbl.Width, lbl.Height)
        Dim font As Font = Nothing

        Dim iTime As Integer = 0
        Dim sText As SizeF
        Do
            ' Each trial font is disposed before the next is made; the last one is kept for
            ' DrawString and disposed afterwards.
            If font IsNot Nothing Then font.Dispose()
            font = New Font(lbl.Font.FontFamily, fMax)
            sText = g.MeasureString(strText, font, lbl.Width, stringFormat)
            If sText.Height > sMax.Height Then
                fMax = 0.99F * fMax
                iTime += 1
                If iTime > 500 Then
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop While 1 = 1

        g.DrawString(strText, font, mBrush, rectf, stringFormat)
        font.Dispose()
        mBrush.Dispose()
        stringFormat.Dispose()
        lgBrush.Dispose()

    End Sub

    ''' <summary>
    ''' Fills a rounded rectangle from four quarter-circles of diameter d at the corners plus three
    ''' bands: a top strip between the upper corners, a full-width middle band, and a bottom strip
    ''' between the lower corners. bb fills the corners and b the bands.
    ''' </summary>
    Private Sub FillRoundedRectangle(ByVal g As Graphics, ByVal r As Rectangle, _
        ByVal d As Integer, ByVal b As Brush, ByVal bb As Brush)
        ' The caller's smoothing mode is saved and restored; any drawing exception is swallowed,
        ' which can leave the shape partly drawn.
        Try
            Dim gm As System.Drawing.Drawing2D.SmoothingMode = g.SmoothingMode
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            ' Start angles 180, 270, 90 and 0, each with a 90-degree sweep, give the top-left,
            ' top-right, bottom-left and bottom-right quarters; the one-pixel extensions here and
            ' in the bands make neighbouring pieces overlap.
            g.FillPie(bb, r.X, r.Y, d + 1, d + 1, 180, 90)
            g.FillPie(bb, r.X + r.Width - d, r.Y, d, d, 270, 90)
            g.FillPie(bb, r.X, r.Y + r.Height - d, d, d, 90, 90)
            g.FillPie(bb, r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90)
            g.FillRectangle(b, CInt(r.X + d / 2), r.Y, r.Width - d + 1, CInt(d / 2))
            g.FillRectangle(b, r.X, CInt(r.Y + d / 2) - 1, r.Width, r.Height - d + 2)
            g.FillRectangle(b, CInt(r.X + d / 2) - 1, CInt(r.Y + r.Height - d / 2), r.Width - d + 2, CInt(d / 2))
            g.SmoothingMode = gm
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reports the platform's network-availability flag, which shows whether a network connection
    ''' exists, not whether the Internet can be reached.
    ''' </summary>
    Private Function NetworkAvailable() As Boolean
        If My.Computer.Network.IsAvailable Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Adds d to each channel; a channel that would pass 255 is set to 255. So R 250 with d 10
    ''' gives 255, and R 100 gives 110. Alpha becomes opaque.
    ''' </summary>
    Public Function getLightColor(ByVal c As Color, ByVal d As Byte) As Color
        Dim red As Byte = 255
        Dim green As Byte = 255
        Dim blue As Byte = 255
        ' determine if we can add d to the color, and if so, do so;
        ' otherwise default to 255
        If (CInt(c.R) + d <= 255) Then red = c.R + d
        ' CInt widens the byte before the addition, so the test can see sums above 255 without a
        ' Byte overflow.
        If (CInt(c.G) + d <= 255) Then green = c.G + d
        If (CInt(c.B) + d <= 255) Then blue = c.B + d
        ' return the resulting color
        Return Color.FromArgb(red, green, blue)
    End Function

    ''' <summary>
    ''' Subtracts d from each channel, giving 0 for any channel not strictly above d: G 5 or G 10
    ''' with d 10 both give 0, and G 30 gives 20. Alpha becomes opaque.
    ''' </summary>
    Public Function getDarkColor(ByVal c As Color, ByVal d As Byte) As Color
        Dim red As Byte = 0
        Dim green As Byte = 0
        Dim blue As Byte = 0
        ' determine if we can remove d from the color, and if so, do so;
        ' otherwise default to 0
        If c.R > d Then red = c.R - d
        If c.G > d Then green = c.G - d
        If c.B > d Then blue = c.B - d
        ' return the resulting color
        Return Color.FromArgb(red, green, blue)
    End Function

    ''' <summary>
    ''' Inverts each channel, so (255, 128, 0) becomes (0, 127, 255); alpha becomes opaque.
    ''' </summary>
    Public Function getComplementaryColor(ByVal clr As Color) As Color
        Return Color.FromArgb(255 - clr.R, 255 - clr.G, 255 - clr.B)
    End Function

    ''' <summary>
    ''' Wraps an index onto the 49 base colors, so a long series repeats the hand-picked palette:
    ''' index 50 gives color 1.
    ''' </summary>
    Public Function getPieColorCycle(ByVal iColor As Integer) As Color
        If pieColors Is Nothing Then setPieColors()
        iColor = iColor Mod nBaseColors
        If iColor >= pieColors.Count Then iColor = iColor - 1
        Return getPieColor(iColor)
    End Function


    ''' <summary>
    ''' Returns the color at iColor, first growing the shared list when needed, first with named
    ''' known colors not yet present, then with an RGB grid in steps of 5 per channel, skipping
    ''' duplicates.
    ''' </summary>
    Public Function getPieColor(ByVal iColor As Integer) As Color
        If pieColors Is Nothing Then setPieColors()

        If iColor > pieColors.Count - 1 Then
            Dim eKnownColor As KnownColor
            For Each eKnownColor In [Enum].GetValues(GetType(KnownColor))
                ' Create a color instance from a system-known color:
                Dim c As Color = Color.FromKnownColor(eKnownColor)
                If pieColors.Contains(c) = False Then pieColors.Add(c)
                ' Stops as soon as the list holds an entry at index iColor.
                If pieColors.Count - 1 >= iColor Then Exit For
            Next
        End If

        If iColor > pieColors.Count - 1 Then

            Dim iR As Integer, iG As Integer, iB As Integer
            Dim c As Color
            For iR = 0 To 255 Step 5
                For iG = 0 To 255 Step 5
                    For iB = 0 To 255 Step 5
                        c = Color.FromArgb(255, iR, iG, iB)
                        If pieColors.Contains(c) = False Then
                            pieColors.Add(c)
                            If pieColors.Count - 1 >= iColor Then Exit For
                        End If
                    Next
                Next
            Next

        End If

        ' Callers must pass a non-negative index.
        Return pieColors.Item(iColor)

    End Function

    ''' <summary>
    ''' Checks a code of at least 7 characters whose characters at zero-based positions 2 to 5 each
    ''' stand for a digit through strNum. Returns an empty string when the code is valid, otherwise
    ''' the message to show. Needs strNum filled by setVT, which runs through setGARRERIAPath.
    ''' </summary>
    Public Function checkAuthenticationCode(ByVal strText As String) As String
        If strText.Length < 7 Then Return "Invalid code; the code must have at least 7 characters"
        Dim n As Integer, m As Integer
        ' The four characters at positions 2 to 5 must all differ; any repeat rejects the code.
        For n = 2 To 5
            For m = 2 To 5
                If n <> m Then
                    If strText.Substring(n, 1) = strText.Substring(m, 1) Then
                        Return "Invalid code.  Please contact GARRERIA to obtain a valid code.  You can also request a code from the Help menu of the GARRERIA System Manager"
                    End If
                End If
            Next
        Next

        Dim nMonth As Integer = -1, nYear As Integer = -1, nExp As Integer = -1, nExpyr As Integer = -1

        ' Looks each character up in the ten strNum slots; a character found in no slot leaves -1,
        ' which rejects the code below.
        For m = 0 To 9
            If strNum(m).Contains(strText.Substring(2, 1)) Then nMonth = m
            If strNum(m).Contains(strText.Substring(3, 1)) Then nYear = m
            If strNum(m).Contains(strText.Substring(4, 1)) Then nExp = m
            If strNum(m).Contains(strText.Substring(5, 1)) Then nExpyr = m
        Next

        If nMonth < 0 Or nYear < 0 Then Return "Your evaluation code is invalid. Please contact GARRERIA to obtain a valid code"
        If nExp < 0 Or nExpyr < 0 Then Return "Your evaluation code is invalid. Please contact GARRERIA to obtain a valid code"
        ' Positions 2 and 3 give the expiry month as two digits, and positions 4 and 5 the year
        ' after 2000: digits 1, 2, 3, 5 mean month 12 of 2035. A code stays valid through its
        ' expiry month.
        Dim nExpMonth As Integer = nMonth * 10 + nYear
        Dim nExpYear As Integer = 2000 + nExp * 10 + nExpyr
        If nExpYear < Now.Year Then Return "The code has expired.  Please contact GARRERIA to obtain a valid code."
        If nExpYear = Now.Year And nExpMonth < Now.Month Then Return "The code has expired.  Please contact GARRERIA to obtain a valid code."
        Return ""
    End Function

    ''' <summary>
    ''' Replaces the picture box's image with a new blank bitmap holding only this text, so earlier
    ''' drawings are cleared; the old image is disposed only after it has been swapped out.
    ''' </summary>
    Public Sub drawText(ByVal pBox As System.Windows.Forms.PictureBox, ByVal strDraw As String, ByVal brsh As Brush, _
                        ByVal fnt As Font, ByVal x As Single, ByVal y As Single)

        Dim bm2 As Bitmap = New Bitmap(pBox.Width, pBox.Height)
        Dim g2 As Graphics = Graphics.FromImage(bm2)
        g2.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        g2.DrawString(strDraw, fnt, brsh, x, y)
        Dim bmOld As Image = pBox.Image
        pBox.Image = bm2
        If bmOld IsNot Nothing Then bmOld.Dispose()
        g2.Dispose()
    End Sub

    ''' <summary>
    ''' Reads the month from the second and then the first character: "21..." gives 12. Text shorter
    ''' than 7 characters, or non-numeric, gives 0.
    ''' </summary>
    Private Function getMonth(ByVal xstr As String) As Integer
        If Len(xstr) >= 7 Then
            Dim strTemp As String = Mid(xstr, 2, 1) & Mid(xstr, 1, 1)
            If IsNumeric(strTemp) Then
                Return Val(strTemp)
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reads a two-digit year from the sixth and then the fourth character: '5' at position 6 and
    ''' '3' at position 4 give 53. Falls back to 0 in the same cases as getMonth.
    ''' </summary>
    Private Function getYear(ByVal xstr As String) As Integer
        If Len(xstr) >= 7 Then
            Dim strTemp As String = Mid(xstr, 6, 1) & Mid(xstr, 4, 1)
            If IsNumeric(strTemp) Then
                Return Val(strTemp)
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Valid until the code's month has passed: False once the year is past, or, in the same year,
    ''' once the month is past. A month or year that reads as 0 is checked as month 0 or year 2000.
    ''' </summary>
    Public Function checkSessionCode(ByVal xstr As String) As Boolean
        Dim nMonth As Integer = getMonth(xstr)
        Dim nYear As Integer = 2000 + getYear(xstr)

        If Year(Now) > nYear Then Return False
        If Year(Now) = nYear And Month(Now) > nMonth Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Splits strExcelData on the 0x1F separator into a 1-based n by m matrix filled row by row;
    ''' row 0 and column 0 stay empty, and the first token is skipped. Example: tokens x, a, b, c, d
    ''' with n = 2 and m = 2 give (1,1) = a, (1,2) = b, (2,1) = c, (2,2) = d.
    ''' </summary>
    Public Function createMatrix(ByVal n As Integer, ByVal m As Integer, ByVal strExcelData As String) As String(,)
        Dim strData As String = strExcelData
        Dim i As Integer, j As Integer, k As Integer
        Dim strTemp() As String
        Dim strReturn(,) As String
        Dim delimiter(0) As Char

        delimiter(0) = ChrW(&H1F)
        strTemp = strData.Split(delimiter)

        ' With too few tokens, the array is padded with Nothing entries, so missing cells read as
        ' Nothing instead of throwing; extra tokens are ignored.
        If UBound(strTemp) < (n * m) Then
            ReDim Preserve strTemp(n * m)
        End If

        ReDim strReturn(n, m)
        k = 1

        For i = 1 To n
            For j = 1 To m
                strReturn(i, j) = strTemp(k)
                k = k + 1
            Next
        Next

        Return strReturn

    End Function

    ''' <summary>
    ''' Thin wrapper over Regex.Replace; strPattern is a regular expression, and strReplacement may
    ''' use $1-style group references.
    ''' </summary>
    Public Function RegExpReplace(ByVal Str As String, ByVal strPattern As String, _
                                  ByVal strReplacement As String) As String
        Return Regex.Replace(Str, strPattern, strReplacement)

    End Function

    ''' <summary>
    ''' Returns the first address of this host in dotted form with exactly four numeric parts, the
    ''' first in 1 to 255 and the rest in 0 to 255, so IPv6 addresses are skipped; returns an empty
    ''' string if none qualifies.
    ''' </summary>
    Public Function getLocalIPAddress() As String

        Dim strHostName As String
        Dim strIPAddress As String
        Dim iCount As Integer
        Dim arrDots() As String
        Dim iCount2 As Integer

        strHostName = Dns.GetHostName()

        iCount = 0
        Do
            ' Resolves the host again on each pass and takes entry iCount.
            strIPAddress = Dns.GetHostEntry(strHostName).AddressList(iCount).ToString()

            'Verify that there are periods in the address.
            If InStr(strIPAddress, ".") > 0 Then
                arrDots = Split(strIPAddress, ".")

                If IsArray(arrDots) Then
                    ' A bad part exits early with iCount2 below 4; a full pass over exactly four
                    ' parts leaves iCount2 at 4, which accepts the address, while five parts end
                    ' at 5 and are rejected.
                    For iCount2 = LBound(arrDots) To UBound(arrDots)
                        If iCount2 = 0 Then
                            If IsNumeric(arrDots(iCount2)) Then
                                If CInt(arrDots(iCount2)) <= 0 Or CInt(arrDots(iCount2)) > 255 Then
                                    Exit For
                                End If
                            Else
                                Exit For
                            End If
                        Else
                            If IsNumeric(arrDots(iCount2)) Then
                                If CInt(arrDots(iCount2)) < 0 Or CInt(arrDots(iCount2)) > 255 Then
                                    Exit For
                                End If
                            Else
                                Exit For
                            End If
                        End If
                    Next iCount2

                    'Determine if IP address in correct format.
                    If iCount2 = 4 Then
                        'Function returns first IP Address valid.
                        Return strIPAddress
                    End If
                End If
            End If

            ' Stops after the last entry in the address list.
            If iCount >= UBound(Dns.GetHostEntry(strHostName).AddressList) Then
                Exit Do
            End If

            iCount += 1
        Loop

        Return ""

    End Function

    ''' <summary>
    ''' Shows frmMessage without blocking, with the given text, and keeps it above other windows.
    ''' </summary>
    Public Sub myMessage(ByVal strText As String, ByVal fMsg As frmMessage)
        fMsg.Label1.Text = strText
        fMsg.Show()
        fMsg.TopMost = True
    End Sub


    ''' <summary>
    ''' Modal replacement for MsgBox built on frmMsgBox: vbCritical shows yellow on red, vbYesNo
    ''' shows Yes and No buttons with yellow on black, and any other style shows an OK button on
    ''' light green. Styles are matched by equality, so a combination such as vbYesNo + vbCritical
    ''' gets the default look.
    ''' </summary>
    Public Function myMsgBox(ByVal strText As String, Optional ByVal m As MsgBoxStyle = vbInformation) As MsgBoxResult
        Dim f As New frmMsgBox

        With f
            .Text = Application.ProductName
            .TextBox1.Text = strText
            .btnYes.Visible = False
            .btnNo.Visible = False
            .btnOK.Visible = True
            .TextBox1.BackColor = Color.LightGreen
            .TextBox1.ForeColor = System.Drawing.Color.Black

            ' Reset before the dialog is shown; the function returns whatever mResult holds when
            ' the dialog closes.
            .mResult = 0
        End With

        Select Case m
            Case vbCritical
                With f
                    .TextBox1.BackColor = Color.Red
                    .TextBox1.ForeColor = Color.Yellow
                End With
            Case vbInformation

            Case vbYesNo
                With f
                    .TextBox1.BackColor = Color.Black
                    .TextBox1.ForeColor = Color.Yellow
                    .btnOK.Visible = False
                    .btnYes.Visible = True
                    .btnNo.Visible = True
                End With

        End Select

        f.TopMost = True
        f.StartPosition = FormStartPosition.CenterScreen
        f.ShowDialog()
        myMsgBox = f.mResult
        ' Disposed only after mResult has been read, since the result comes from the form.
        f.Dispose()
        f = Nothing

    End Function
    ''' <summary>
    ''' Adds inAmount of full scale to each channel, capped at 255, and keeps alpha: inAmount 0.2 on
    ''' R 100 gives 100 + 51 = 151.
    ''' </summary>
    Public Function Lighten(ByVal inColor As Color, ByVal inAmount As Double) As Color
        Return Color.FromArgb( _
          inColor.A, _
          CInt(Math.Min(255, inColor.R + 255 * inAmount)), _
          CInt(Math.Min(255, inColor.G + 255 * inAmount)), _
          CInt(Math.Min(255, inColor.B + 255 * inAmount)))
    End Function

End Module
