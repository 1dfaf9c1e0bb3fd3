' The shared module's calls on grids, browser boxes, colours, drawing and lists.
Public Class ControlsTests
    ''' <summary>
    ''' Builds a three-row grid in which both Sales and Net sales contain "sales". It shows the grid
    ''' on a form so that selection and clipboard calls act on a live control; callers close that
    ''' form.
    ''' </summary>
    Private Shared Function Grid() As DataGridView
        Dim g As New DataGridView
        g.Columns.Add("Item", "Item")
        g.Columns.Add("Value", "Value")
        g.Rows.Add("Sales", "100")
        g.Rows.Add("Net sales", "90")
        g.Rows.Add("Costs", "40")
        ' The tests expect this to make the grid read-only and to remove the new-row line.
        initializeDataGridView(g, True)
        Dim f As New Form
        f.Controls.Add(g)
        f.Show()
        Return g
    End Function

    <Fact>
    Public Sub GridsAreFoundCopiedAndWritten()
        Dim g As DataGridView = Grid()
        Assert.True(g.ReadOnly)
        Assert.False(g.AllowUserToAddRows)
        ' grdFind selects only row 0, whose cell is Sales, while grdFindMiddle with SALES also
        ' catches Net sales, selecting two rows; case is ignored in both.
        Assert.Equal("Matching entries found", grdFind("sales", g, False, 0, 5))
        Assert.Equal({0}, g.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index).ToArray())
        Assert.Equal("Matching entries found", grdFindMiddle("SALES", g, False, 0, 0))
        Assert.Equal(2, g.SelectedRows.Count)
        ' No match and an empty search each give their own status text.
        Assert.Equal("No matching entries found", grdFind("profit", g, False, 0, 1))
        Assert.Equal("Nothing to find", grdFindMiddle("", g, False, 0, 1))
        ' With only the Costs row selected, the copy holds its two cells separated by a tab,
        ' without headers.
        g.ClearSelection()
        g.Rows(2).Selected = True
        grdCopySelectionNoHeaders(g)
        Assert.Equal("Costs" & vbTab & "40", Clipboard.GetText().Trim())
        ' Copying all rows puts every row on the clipboard, starting with a tab and then the
        ' headers.
        datagridCopyAll(g)
        Assert.Contains("Net sales" & vbTab & "90", Clipboard.GetText())
        Assert.StartsWith(vbTab & "Item" & vbTab & "Value", Clipboard.GetText())
        ' An index past the grid, 3 with rows 0 to 2, is ignored: nothing throws and no row is
        ' added.
        set_gridText(g, 1, 1, "95")
        Assert.Equal("95", g(1, 1).Value)
        set_gridText(g, 3, 0, "beyond the last row")
        Assert.Equal(3, g.RowCount)
        ' Closes the form that Grid opened.
        g.FindForm().Close()
    End Sub

    <Fact>
    Public Sub CopyingIsRefusedInTheDemoVersion()
        Dim g As DataGridView = Grid()
        Clipboard.SetText("before")
        boolDemoVersion = True
        Try
            Dim refusal As String = ""
            ' Ticks run only while a modal dialog pumps messages, so each tick finds exactly one
            ' refusal box open, and the text read last is kept.
            WhileDialogsClosed(Sub()
                                   datagridCtrlC(g)
                                   grdCopyAll(g)
                               End Sub, Sub() refusal = Application.OpenForms.OfType(Of frmMsgBox).Single().TextBox1.Text)
            Assert.Equal("You cannot copy in the demo/evaluation versions", refusal)
            Assert.Equal("before", Clipboard.GetText())
        Finally
            boolDemoVersion = False
            g.FindForm().Close()
        End Try
    End Sub

    <Fact>
    Public Sub BrowserAddressIsAddedToTheBoxOnce()
        Using f As New Form, wb As New WebBrowser, cmb As New ComboBox, strip As New ToolStrip
            Dim tool As New ToolStripComboBox
            strip.Items.Add(tool)
            cmb.Text = "http://www.primary-server.example/"
            navigateBrowser(wb, cmb)
            navigateBrowser(wb, cmb)
            browserNavigated(wb, cmb)
            Assert.Equal(1, cmb.Items.Count)
            cmb.Text = "http://www.backup-server.example/"
            browserNavigated(wb, cmb)
            Assert.Equal(2, cmb.Items.Count)
            tool.Text = "http://www.primary-site.example/"
            navigateBrowser(wb, tool)
            navigateBrowser(wb, tool)
            Assert.Equal(1, tool.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ColoursFollowTheirScales()
        ' The flag changes the colour for the same decile, and decile 11 still maps to a colour.
        Assert.Equal(Color.RoyalBlue, getDecileColor(1, False))
        Assert.Equal(Color.DodgerBlue, getDecileColor(1, True))
        Assert.Equal(Color.Navy, getDecileColor(11, False))
        Assert.Equal(Color.DodgerBlue, getPieColor(0))
        ' The cycle repeats every 49 colours, so index 52 gives the colour of 3; a far index such
        ' as 400 still gives the same colour each time and differs from its neighbour.
        Assert.Equal(getPieColor(3), getPieColorCycle(3 + 49))
        Dim far As Color = getPieColor(400)
        Assert.Equal(far, getPieColor(400))
        Assert.NotEqual(far, getPieColor(399))
        ' Lightening adds 50 to each channel, capped at 255, so 250, 10, 250 becomes 255, 60, 255.
        ' Darkening subtracts 50, floored at 0, so 40, 60, 250 becomes 0, 10, 200.
        Assert.Equal(Color.FromArgb(255, 60, 255), getLightColor(Color.FromArgb(250, 10, 250), 50))
        Assert.Equal(Color.FromArgb(0, 10, 200), getDarkColor(Color.FromArgb(40, 60, 250), 50))
        Assert.Equal(Color.FromArgb(255, 255, 0), getComplementaryColor(Color.Blue))
        ' The complement is 255 minus each channel, turning blue into yellow. Lighten by 0.5 moves
        ' each channel half way to 255, so 0 becomes 128 after rounding.
        Assert.Equal(Color.FromArgb(255, 128, 128, 255), Lighten(Color.FromArgb(255, 0, 0, 255), 0.5))
    End Sub

    <Fact>
    Public Sub TextIsDrawnAndFittedToControls()
        Using f As New Form, pic As New PictureBox With {.Size = New Size(120, 40)}, rtf As New RichTextBox With {.Size = New Size(100, 40)},
              lbl As New Label With {.Size = New Size(100, 40)}, cmb As New ComboBox
            f.Controls.AddRange({pic, rtf, lbl, cmb})
            f.Show()
            drawText(pic, "Ready", Brushes.Black, f.Font, 2, 2)
            Dim bm As Bitmap = CType(pic.Image, Bitmap)
            Assert.Equal(New Size(120, 40), bm.Size)
            Assert.Contains(Enumerable.Range(0, 120).SelectMany(Function(x) Enumerable.Range(0, 40).Select(Function(y) bm.GetPixel(x, y).A)), Function(a) a > 0)
            ' The wanted size is kept when the text fits, and a smaller size is chosen when a long
            ' heading would overflow the 100 by 40 box.
            Assert.Equal(12.0F, maxRtfFontsize(12, rtf, "Hi"))
            Assert.True(maxRtfFontsize(40, rtf, "A heading far too long for this box") < 40)
            Using canvas As New Bitmap(100, 40), g As Graphics = Graphics.FromImage(canvas)
                ' The label is painted into an off-screen bitmap, and a pixel near the top must be
                ' darker than one near the bottom, with Navy above White.
                paintDisplayLabel(30, New PaintEventArgs(g, New Rectangle(0, 0, 100, 40)), lbl, "Ready", Color.Navy, Color.White, True, False)
                Assert.True(canvas.GetPixel(1, 1).GetBrightness() < canvas.GetPixel(1, 38).GetBrightness())
            End Using
            ' Plain strings and comboBoxItems can be mixed, and the long name must widen the box
            ' past 150 pixels.
            cmb.Items.AddRange({"Net sales", New comboBoxItems With {.strItem = "A rather long financial statement name"}})
            autoSizeComboBoxA(cmb)
            Assert.True(cmb.Width > 150)
        End Using
    End Sub

    <Fact>
    Public Sub ListsShowItemsAndKeepOneValueAKey()
        Using cmb As New ComboBox
            ' A comboBoxItems shows its strItem as its text; itemData is not shown.
            cmb.Items.Add(New comboBoxItems With {.strItem = "Net sales", .itemData = 7})
            Assert.Equal("Net sales", cmb.GetItemText(cmb.Items(0)))
        End Using
        Dim list As New clsGARRERIAHashList
        ' add on an existing key replaces the value without a second entry, and sales keeps its
        ' first place in values(). replace also adds a missing key. The default indexer is True
        ' only for a key that is present with a value other than Nothing.
        list.add("sales", 100)
        list.add("sales", 110)
        list.replace("costs", 40)
        list.add("empty", Nothing)
        Assert.Equal(110, list.item("sales"))
        Assert.True(list("costs"))
        Assert.False(list("empty"))
        Assert.False(list("profit"))
        Assert.Equal(3, list.Count)
        Assert.Equal({110, 40, Nothing}, list.values().Cast(Of Object).ToArray())
        list.Clear()
        Assert.Equal(0, list.Count)
    End Sub
End Class
