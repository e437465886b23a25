''' <summary>
''' Search > Find Data and Find Next after it, through the hex panel.
''' </summary>
Public Class FindDataTests

    ''' <summary>
    ''' The handler has to be queued before the menu click. The harness timer gives each modal
    ''' dialog the next queued handler, and a dialog with none fails the test.
    ''' </summary>
    Private Shared Sub FindData(ByVal main As MKVInfo, ByVal fill As Action(Of SearchForData))
        AnswerDialog(Of SearchForData)(Sub(d)
                                           fill(d)
                                           d.btnOK.PerformClick()
                                       End Sub)
        main.mnuFindData.PerformClick()
    End Sub

    <Fact>
    Public Sub FindTextSelectsItInTheHexPanelAndTheTree()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    FindData(main, Sub(d) d.tbString.Text = "TESTS")
                    Assert.True(main.hexboxDisplay.Visible)
                    Assert.StartsWith("MuxingApp @ ", main.tvItems.SelectedNode.Text)
                    ' A search without Match case may match any mix of case. The Match case search
                    ' at the end finds nothing, so these five bytes are not upper case in the
                    ' sample file.
                    Assert.Equal(CType(main.tvItems.SelectedNode.Tag, MKID).offset + 3, main.hexboxDisplay.SelectionStart)
                    Assert.Equal(5L, main.hexboxDisplay.SelectionLength)

                    main.mnuFindNext.PerformClick()
                    Assert.StartsWith("WritingApp @ ", main.tvItems.SelectedNode.Text)
                    ' The search goes on from the end of the WritingApp match, finds no third
                    ' copy, and shows "End of file." as the only message so far.
                    main.mnuFindNext.PerformClick()
                    Assert.Equal({"End of file."}, Messages)

                    FindData(main, Sub(d)
                                       d.tbString.Text = "TESTS"
                                       d.cbMatchCase.Checked = True
                                   End Sub)
                    Assert.Equal("String TESTS was not found.", Messages.Last())
                End Sub)
    End Sub

    <Fact>
    Public Sub FindNextAfterTheHexPanelClosedOpensItAgain()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    FindData(main, Sub(d) d.tbString.Text = "TESTS")
                    ' Find Next must show the hex panel again and still hold the text searched
                    ' for. It selects five bytes, and the selected node is again the MuxingApp
                    ' one.
                    main.mnuHexEdit.PerformClick()
                    main.mnuFindNext.PerformClick()
                    Assert.True(main.hexboxDisplay.Visible)
                    Assert.Equal(5L, main.hexboxDisplay.SelectionLength)
                    Assert.StartsWith("MuxingApp @ ", main.tvItems.SelectedNode.Text)
                End Sub)
    End Sub

    <Fact>
    Public Sub FindUnicodeTextAndHexBytes()
        RunOnUi(Sub()
                    ' Encoding.Unicode is UTF-16 little-endian, so the Void holds the four bytes
                    ' 48 00 69 00.
                    Dim main As MKVInfo = OpenInProgram(WriteMkv(Header(), Segment(El("Void", System.Text.Encoding.Unicode.GetBytes("Hi")))))
                    FindData(main, Sub(d)
                                       d.tbString.Text = "Hi"
                                       d.cbUnicode.Checked = True
                                       Assert.True(d.cbMatchCase.Checked)
                                       d.cbMatchCase.Checked = False
                                       Assert.True(d.cbMatchCase.Checked)
                                   End Sub)
                    Assert.Equal(Enumerable.Repeat("Case insensitive matching for Unicode not supported.", 2), Messages)
                    ' The match lies in the second top-level node, the Segment written after the
                    ' Header, whose last child is the Void.
                    Assert.Same(main.tvItems.Nodes(1).LastNode, main.tvItems.SelectedNode)

                    FindData(main, Sub(d)
                                       d.rbHex.Checked = True
                                       ' 1A 45 DF A3 is the ID that starts the Header, so the
                                       ' match is at offset 0, and Find Next finds no second copy.
                                       TypeKeys(d.hexBoxEntry, "1a45dfa3")
                                   End Sub)
                    Assert.Equal(0L, main.hexboxDisplay.SelectionStart)
                    Assert.Same(main.tvItems.Nodes(0), main.tvItems.SelectedNode)
                    main.mnuFindNext.PerformClick()
                    Assert.Equal("End of file.", Messages.Last())
                End Sub)
    End Sub

    <Fact>
    Public Sub FindDataRejectsEmptyFieldsAndAClickOnTheBarCancels()
        RunOnUi(Sub()
                    ' New Byte(8000000) holds 8,000,001 zero bytes, which keeps the search for
                    ' "absent" running across the harness timer's ticks.
                    Dim main As MKVInfo = OpenInProgram(WriteMkv(Header(), Segment(El("Void", New Byte(8000000) {}))))
                    AnswerDialog(Of SearchForData)(Sub(d)
                                                       ' The first OK has an empty string and the second
                                                       ' has Hex chosen with no bytes. Each gives a message
                                                       ' and leaves the dialog open, so Cancel closes it.
                                                       d.btnOK.PerformClick()
                                                       d.rbHex.Checked = True
                                                       d.btnOK.PerformClick()
                                                       d.btnCancel.PerformClick()
                                                   End Sub)
                    main.mnuFindData.PerformClick()
                    Assert.Equal({"Please specify a string to search for", "One of the two fields must be specified."}, Messages)

                    OnEveryTick(Sub()
                                    ' OnClick is protected, so it is reached by reflection, as a
                                    ' real click on the bar would raise it.
                                    If main.pbSearch.Visible Then CallPrivate(main.pbSearch, "OnClick", EventArgs.Empty)
                                End Sub)
                    FindData(main, Sub(d) d.tbString.Text = "absent")
                    Assert.Equal("Search was cancelled.", Messages.Last())
                End Sub)
    End Sub

End Class
