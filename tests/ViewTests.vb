''' <summary>
''' The View menu: HexEdit, Display in Hex, Skip Clusters, Expand All and Choose Font.
''' </summary>
Public Class ViewTests

    ''' <summary>
    ''' Opening the panel with no file shows only a prompt. With a file open, the test then covers
    ''' the panel's length, the selection a node click makes, and answering No and then Yes to the
    ''' save prompt.
    ''' </summary>
    <Fact>
    Public Sub HexEditShowsTheBytesAndDropsAnEditAnsweredNo()
        RunOnUi(Sub()
                    StartProgram().mnuHexEdit.PerformClick()
                    ' Exactly one message is expected at this point, because nothing else has been
                    ' shown yet.
                    Assert.Equal({"Please open a file first."}, Messages)

                    Dim path As String = SampleFile()
                    ' The bytes are read before any edit, so the file on disk can later be
                    ' compared against them after the edit is dropped.
                    Dim before As Byte() = File.ReadAllBytes(path)
                    Dim main As MKVInfo = OpenInProgram(path)
                    main.mnuHexEdit.PerformClick()
                    Assert.True(main.hexboxDisplay.Visible)
                    ' The byte provider must span the whole file, not just the clicked element.
                    Assert.Equal(before.LongLength, main.hexboxDisplay.ByteProvider.Length)

                    Dim info As TreeNode = FindNode(main.tvItems.Nodes, "Info")
                    ' OnNodeMouseClick is protected on TreeView, so it is called by reflection to
                    ' act as a left click on the Info node.
                    CallPrivate(main.tvItems, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(info, MouseButtons.Left, 1, 0, 0))
                    Dim mki As MKID = CType(info.Tag, MKID)
                    Assert.Equal(mki.offset, main.hexboxDisplay.SelectionStart)
                    ' The selection covers the element's ID bytes, its size bytes and its data.
                    ' For example, a 4-byte ID, a 1-byte size and 10 data bytes give a selection
                    ' of 15.
                    Assert.Equal(mki.IDLen + mki.dsLen + mki.len, main.hexboxDisplay.SelectionLength)

                    ' Two hex digits fill one byte, so "00" sets the first selected byte (the
                    ' element's offset) to zero in the provider only.
                    TypeKeys(main.hexboxDisplay, "00")
                    Assert.Equal(0, main.hexboxDisplay.ByteProvider.ReadByte(mki.offset))
                    ' The reply is queued before the click that raises the save prompt, so the
                    ' prompt can consume it.
                    AnswerBox(DialogResult.No)
                    main.mnuHexEdit.PerformClick()
                    Assert.Equal(path & " has changed.  Save changes?", Messages.Last())
                    Assert.False(main.hexboxDisplay.Visible)
                    ' Answering No discards the edit, so the file still matches the bytes read
                    ' before editing.
                    Assert.Equal(before, File.ReadAllBytes(path))

                    ' Another file opened while the panel shows an edit asks for it too.
                    main.mnuHexEdit.PerformClick()
                    ' The final check expects this typed zero at the file's first byte, since no
                    ' node has been clicked since the panel was reopened.
                    TypeKeys(main.hexboxDisplay, "00")
                    AnswerBox(DialogResult.Yes)
                    AnswerFileDialog(SampleFile())
                    main.mnuFileOpen.PerformClick()
                    ' Index 2 is the third message: the no-file prompt, the first save prompt,
                    ' then this one raised by File Open.
                    Assert.Equal(path & " has changed.  Save changes?", Messages(2))
                    Assert.Equal(0, File.ReadAllBytes(path)(0))
                End Sub)
    End Sub

    ''' <summary>
    ''' Opening and closing the panel without editing must leave node clicks harmless. Reopening the
    ''' panel must still load the full file.
    ''' </summary>
    <Fact>
    Public Sub HexPanelClosedLeavesNodeClicksWorking()
        RunOnUi(Sub()
                    Dim path As String = SampleFile()
                    Dim main As MKVInfo = OpenInProgram(path)
                    main.mnuHexEdit.PerformClick()
                    main.mnuHexEdit.PerformClick()
                    Dim info As TreeNode = FindNode(main.tvItems.Nodes, "Info")
                    CallPrivate(main.tvItems, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(info, MouseButtons.Left, 1, 0, 0))

                    main.mnuHexEdit.PerformClick()
                    Assert.Equal(New FileInfo(path).Length, main.hexboxDisplay.ByteProvider.Length)
                End Sub)
    End Sub

    <Fact>
    Public Sub DisplayInHexSwitchesOffsetsSizesAndValues()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    ' The decimal tree text and the validation results are captured so the test
                    ' can confirm that hex mode changes only the text.
                    Dim decimalTree As String = TreeText(main.tvItems.Nodes)
                    Dim problems As List(Of String) = Validate(main)
                    main.mnuDisplayHex.PerformClick()
                    ' Offsets, sizes and numbers get a "0X" prefix. For example, 0X28 is 40 bytes,
                    ' and DocType at 0X15 is offset 21, while string values stay as they are.
                    Assert.Equal("EBML @ 0X0 size(0X28)", main.tvItems.Nodes(0).Text)
                    Assert.Equal("EBMLVersion @ 0X5 size(0X4) = 0X1", main.tvItems.Nodes(0).FirstNode.Text)
                    Assert.NotNull(FindNode(main.tvItems.Nodes, "DocType @ 0X15 size(0XB) = matroska"))
                    Assert.Equal(problems, Validate(main))

                    main.mnuDisplayHex.PerformClick()
                    ' Toggling again must restore the decimal text exactly.
                    Assert.Equal(decimalTree, TreeText(main.tvItems.Nodes))
                End Sub)
    End Sub

    <Fact>
    Public Sub DisplayInHexWithNoFileAppliesToTheNextFileOpened()
        RunOnUi(Sub()
                    Dim main As MKVInfo = StartProgram()
                    ' With no file open, the toggle raises no message and applies to the next file
                    ' that is read.
                    main.mnuDisplayHex.PerformClick()
                    AnswerFileDialog(SampleFile())
                    main.mnuFileOpen.PerformClick()
                    Assert.Equal("EBML @ 0X0 size(0X28)", main.tvItems.Nodes(0).Text)
                    Assert.Empty(Messages)
                End Sub)
    End Sub

    <Fact>
    Public Sub SkipClustersLeavesThemOutUntilTheFileIsReadAgain()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    ' Turning skipping on drops Cluster nodes from the loaded tree at once,
                    ' without reading the file again.
                    main.mnuSkipClusters.PerformClick()
                    Assert.Null(FindNode(main.tvItems.Nodes, "Cluster"))

                    ' read again while skipping: what follows the cluster is still read
                    AnswerFileDialog(fileName)
                    main.mnuFileOpen.PerformClick()
                    Assert.Null(FindNode(main.tvItems.Nodes, "Cluster"))
                    ' Elements after the clusters, such as CueClusterPosition in Cues, are still
                    ' parsed.
                    Assert.NotNull(FindNode(main.tvItems.Nodes, "CueClusterPosition"))

                    ' Turning skipping off asks to re-read the file; answering Yes rebuilds the
                    ' tree with clusters.
                    AnswerBox(DialogResult.Yes)
                    main.mnuSkipClusters.PerformClick()
                    Assert.Equal({"Re-read file to add clusters?"}, Messages)
                    Assert.NotNull(FindNode(main.tvItems.Nodes, "Cluster"))
                End Sub)
    End Sub

    <Fact>
    Public Sub ExpandAllLeavesCuesAndClustersClosed()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    ' Expand All opens the container nodes but leaves Cluster and Cues collapsed.
                    main.mnuExpandAll.PerformClick()
                    Assert.True(FindNode(main.tvItems.Nodes, "Segment").IsExpanded)
                    Assert.True(FindNode(main.tvItems.Nodes, "Seek @").IsExpanded)
                    Assert.False(FindNode(main.tvItems.Nodes, "Cluster").IsExpanded)
                    Assert.False(FindNode(main.tvItems.Nodes, "Cues").IsExpanded)

                    ' A second click toggles the setting off and collapses the tree again.
                    main.mnuExpandAll.PerformClick()
                    Assert.False(FindNode(main.tvItems.Nodes, "Segment").IsExpanded)
                End Sub)
    End Sub

    <Fact>
    Public Sub TheTreeFontGrowsShrinksAndIsSavedWhenChosen()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    Dim size As Single = main.tvItems.Font.Size
                    ' Ctrl with Add or Oemplus each grow the font one point, so two presses give
                    ' size+2.
                    CallPrivate(main.tvItems, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.Add))
                    CallPrivate(main.tvItems, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.Oemplus))
                    Assert.Equal(size + 2, main.tvItems.Font.Size)
                    CallPrivate(main.tvItems, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.OemMinus))
                    ' Ctrl+OemMinus shrinks it back one point.
                    Assert.Equal(size + 1, main.tvItems.Font.Size)

                    ' The dialog handler clicks the form's accept button, keeping the current font
                    ' as the choice.
                    AnswerDialog(Of Form)(Sub(f) CType(f.AcceptButton, Button).PerformClick())
                    main.mnuChooseFont.PerformClick()
                    Dim chosen As Font = main.tvItems.Font
                    ' Restarting with kept settings shows that the chosen font was saved.
                    main = StartProgram(keepSettings:=True)
                    Assert.Equal(chosen.FontFamily.Name, main.tvItems.Font.FontFamily.Name)
                    Assert.Equal(chosen.Size, main.tvItems.Font.Size)
                End Sub)
    End Sub

End Class
