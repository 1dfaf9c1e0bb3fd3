Imports System.Globalization
Imports System.IO

' The shared module's calls that need no server.
Public Class CommonTests
    ''' <summary>
    ''' Runs ask while the Helpers timer ticks. On each tick, button picks the button to press on
    ''' every open frmMsgBox, so the modal myMsgBox returns that button's result. The click comes
    ''' before the tick's own closing of modal forms.
    ''' </summary>
    Private Shared Function ClickOnDialog(ask As Func(Of MsgBoxResult), button As Func(Of frmMsgBox, Button)) As MsgBoxResult
        Dim result As MsgBoxResult
        WhileDialogsClosed(Sub() result = ask(),
                           Sub()
                               ' ToList takes a copy first, because each click closes its form and
                               ' changes Application.OpenForms during the loop.
                               For Each d In Application.OpenForms.OfType(Of frmMsgBox).ToList()
                                   button(d).PerformClick()
                               Next
                           End Sub)
        Return result
    End Function

    <Fact>
    Public Sub MessagesReturnTheButtonClicked()
        Assert.Equal(MsgBoxResult.Ok, ClickOnDialog(Function() myMsgBox("Done"), Function(d) d.btnOK))
        Assert.Equal(MsgBoxResult.Yes, ClickOnDialog(Function() myMsgBox("Go on?", vbYesNo), Function(d) d.btnYes))
        Assert.Equal(MsgBoxResult.No, ClickOnDialog(Function() myMsgBox("Go on?", vbYesNo), Function(d) d.btnNo))
        ' The button selector also reads the dialog while it is still open: a vbCritical message
        ' must show its text box on red.
        Dim critical As Color
        ClickOnDialog(Function()
                          Return myMsgBox("Failed", vbCritical)
                      End Function, Function(d)
                                        critical = d.TextBox1.BackColor
                                        Return d.btnOK
                                    End Function)
        Assert.Equal(Color.Red, critical)
        ' myMessage must leave the given frmMessage visible and topmost, with the text in Label1.
        Using f As New frmMessage
            myMessage("Connecting ...", f)
            Assert.True(f.Visible AndAlso f.TopMost)
            Assert.Equal("Connecting ...", f.Label1.Text)
        End Using
        ' Without colours, setLabelText gives a light green background; with colours, the fourth
        ' argument, White, ends up as ForeColor.
        Using lbl As New Label
            setLabelText(lbl, "Ready")
            Assert.Equal(Color.LightGreen, lbl.BackColor)
            setLabelText(lbl, "Error", Color.Red, Color.White)
            Assert.Equal(Color.White, lbl.ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub CodesThatAreMalformedOrExpiredAreRefused()
        ' Sets the server path before the code checks, the same order WebTests uses.
        setGARRERIAPath(New frmMessage)
        ' Six characters, one fewer than the seven the message asks for.
        Assert.StartsWith("Invalid code; the code must have at least 7", checkAuthenticationCode("XXhA2D"))
        ' These three codes each have seven characters, and the first two each differ from the
        ' third in one character, yet each gets its own refusal.
        Assert.StartsWith("Invalid code.  Please contact", checkAuthenticationCode("XXhAhDX"))
        Assert.StartsWith("Your evaluation code is invalid", checkAuthenticationCode("XX!A2DX"))
        Assert.StartsWith("The code has expired", checkAuthenticationCode("XXhA2DX"))
        ' Both a seven-digit number and a five-letter word are refused as session codes.
        Assert.False(checkSessionCode("1000000"))
        Assert.False(checkSessionCode("short"))
    End Sub

    <Fact>
    Public Sub CompressedTextDecompressesToTheSame()
        ' The 500 repeated letters make the text compressible, and the é checks that non-ASCII
        ' text survives the round trip.
        Dim text As String = New String("a"c, 500) & " Financial Statement Analysis é"
        Dim packed As String = Compress(text)
        Assert.True(packed.Length < text.Length)
        Assert.Equal(text, Decompress(packed))
        ' Empty input compresses to empty, and text that isn't compressed output decompresses to
        ' empty instead of throwing.
        Assert.Equal("", Compress(""))
        Assert.Equal("", Decompress("not compressed"))
    End Sub

    <Fact>
    Public Sub NumbersAndTextAreReadLeniently()
        ' A dollar sign, thousands separators and a percent sign are tolerated, but a letter among
        ' the digits, or Nothing, is not numeric.
        Assert.True(myIsNumeric("$1,234.50%"))
        Assert.False(myIsNumeric("12a"))
        Assert.False(myIsNumeric(Nothing))
        ' Spaces, $ and commas are stripped, giving 1234.5; unreadable text gives 0.
        Assert.Equal(1234.5, myToDouble(" $1,234.50 "))
        Assert.Equal(0, myToDouble("n/a"))
        ' Values round to the nearest whole number: 2.6 gives 3 and -4.2 gives -4.
        Assert.Equal(3L, myToLong("2.6"))
        Assert.Equal(2.5F, myToSingle("2.5"))
        Assert.Equal(-4, myToInteger("-4.2"))
        ' Nothing becomes empty text, or a single space for myToStringSpace.
        Assert.Equal("", myToString(Nothing))
        Assert.Equal(" ", myToStringSpace(Nothing))
        ' setNoYes lowercases its input and turns Nothing into yes; setTrueFalse is False for No
        ' but True for an unknown word.
        Assert.Equal("no", setNoYes("NO"))
        Assert.Equal("yes", setNoYes(Nothing))
        Assert.False(setTrueFalse("No"))
        Assert.True(setTrueFalse("maybe"))
        ' Takes at most the given count of leading characters, and the whole text when it is
        ' shorter.
        Assert.Equal("abc", getSubstring("abc", 10))
        Assert.Equal("ab", getSubstring("abc", 2))
        ' Overlapping matches count: aa is found at positions 1 and 2 of aaa, giving 2.
        Assert.Equal(2, nOccurrence("aaa", "aa"))
        Assert.Equal(0, nOccurrence("", "a"))
        ' StripToChar returns the part before the separator and leaves the part after it in rest;
        ' with no separator left, it returns the whole of rest.
        Dim rest As String = "name=value"
        Assert.Equal("name", StripToChar(rest, "="))
        Assert.Equal("value", rest)
        Assert.Equal("value", StripToChar(rest, "="))
        ' A leading separator gives an empty head, and the text after it stays in rest.
        rest = "=value"
        Assert.Equal("", StripToChar(rest, "="))
        Assert.Equal("value", rest)
        ' Each run of digits, 1 and then 22, becomes a single dash.
        Assert.Equal("a-b-c", RegExpReplace("a1b22c", "\d+", "-"))
        ' ABCBDAB and BDCABA share a longest common subsequence of four letters, for example BCBA.
        Assert.Equal(4.0F, LCS("ABCBDAB", "BDCABA"))
        ' The fields after x fill the 2 by 2 matrix row by row from index 1, and the cell left
        ' without a field stays Nothing.
        Dim m = createMatrix(2, 2, "x" & ChrW(&H1F) & "1" & ChrW(&H1F) & "2" & ChrW(&H1F) & "3")
        Assert.Equal({"1", "2", "3", Nothing}, {m(1, 1), m(1, 2), m(2, 1), m(2, 2)})
        ' A NUL character makes a file name invalid.
        Assert.True(IsValidFileName("report.txt"))
        Assert.False(IsValidFileName("bad" & ChrW(0) & "name"))
    End Sub

    <Fact>
    Public Sub FilesAreWrittenAndReadBack()
        ' Both readers must return the text as written, keeping the LF line ends.
        Dim name As String = Path.Combine(Path.GetTempPath(), "garreriaCommon-test.txt")
        writeStringToFile("line 1" & vbLf & "line 2", name)
        Assert.Equal("line 1" & vbLf & "line 2", readFile(name))
        Assert.Equal("line 1" & vbLf & "line 2", readTextFileFast(name))
        ' An empty file reads back as empty, and after deletion readFile returns empty instead of
        ' failing.
        writeStringToFile("", name)
        Assert.Equal("", readTextFileFast(name))
        File.Delete(name)
        Assert.Equal("", readFile(name))
        ' Sets a non-UTC zone and clears cached culture data so the time zone change takes effect;
        ' Finally restores both for later tests.
        Environment.SetEnvironmentVariable("TZ", "Asia/Kolkata")
        CultureInfo.CurrentCulture.ClearCachedData()
        Try
            Dim exe As String = GetType(valTutInstaller).Assembly.Location
            ' The file's write time must lie within five minutes after the linker timestamp, so a
            ' timestamp left in UTC would fall 5.5 hours off in this zone.
            Assert.InRange(File.GetLastWriteTime(exe) - RetrieveLinkerTimestamp(exe), TimeSpan.Zero, TimeSpan.FromMinutes(5))
        Finally
            Environment.SetEnvironmentVariable("TZ", Nothing)
            CultureInfo.CurrentCulture.ClearCachedData()
        End Try
    End Sub

    <Fact>
    Public Sub DatesAreReadInTheGivenCulture()
        ' The same 3/5/2024 reads as March 5 in en-US and May 3 in en-GB; blank or unreadable text
        ' gives Date.MinValue.
        Dim us As New CultureInfo("en-US")
        Assert.Equal(New Date(2024, 3, 5), myCDate("3/5/2024", us))
        Assert.Equal(New Date(2024, 5, 3), myCDate("3/5/2024", New CultureInfo("en-GB")))
        Assert.Equal(Date.MinValue, myCDate(" ", us))
        Assert.Equal(Date.MinValue, myCDate("soon", us))
        ' Dashed ISO dates pass, but digits run together, a date in 1800 and month 13 do not.
        Assert.True(myIsDate("2024-03-05", us))
        Assert.False(myIsDate("20240305", us))
        Assert.False(myIsDate("1800-01-01", us))
        Assert.False(myIsDate("13/45/2024", us))
    End Sub
End Class
