''' <summary>
''' Search: Go To Address, Find Element By Name and By ID, and Find Next after them.
''' </summary>
Public Class SearchTests

    ''' <summary>
    ''' Queues one answer for the GoToAddress dialog that types each input in turn and clicks Go
    ''' after each; the find-by-name and find-by-ID menus are answered with it too. A rejected input
    ''' gives a message and leaves the dialog open for the next one, so several inputs can be tried
    ''' in a single dialog.
    ''' </summary>
    Private Shared Sub Answer(ByVal ParamArray inputs As String())
        AnswerDialog(Of GoToAddress)(Sub(g)
                                         For Each input As String In inputs
                                             g.tbAddress.Text = input
                                             g.btnGo.PerformClick()
                                         Next
                                     End Sub)
    End Sub

    <Fact>
    Public Sub GoToAddressSelectsTheElementHoldingIt()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    ' The hex view is turned on so that the selection the address makes in it can
                    ' be checked.
                    main.mnuHexEdit.PerformClick()
                    Dim docType As MKID = CType(FindNode(main.tvItems.Nodes, "DocType").Tag, MKID)

                    ' An address 5 bytes into DocType must select the DocType node, and the hex
                    ' box selection must start at that address.
                    Answer(CStr(docType.offset + 5))
                    main.mnuGoToAddress.PerformClick()
                    Assert.StartsWith("DocType @ ", main.tvItems.SelectedNode.Text)
                    Assert.Equal(docType.offset + 5, main.hexboxDisplay.SelectionStart)
                    Assert.Equal(4L, main.hexboxDisplay.SelectionLength)

                    ' The 0x prefix makes the address hex; one byte into Info falls in Info's own
                    ' ID, so Info itself is selected rather than one of its children.
                    Answer("0x" & Hex(CType(FindNode(main.tvItems.Nodes, "Info").Tag, MKID).offset + 1))
                    main.mnuGoToAddress.PerformClick()
                    Assert.StartsWith("Info @ ", main.tvItems.SelectedNode.Text)
                End Sub)
    End Sub

    <Fact>
    Public Sub GoToAddressRejectsEmptyInvalidAndUnheldAddresses()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    ' The inputs are rejected in turn: empty, letters without a 0x prefix read as
                    ' decimal, bad hex digits, and an address beyond every element.
                    Answer("", "12AB", "0XZZ", "999999")
                    main.mnuGoToAddress.PerformClick()

                    Assert.Equal({"Please enter an address.", "12AB is not a valid decimal address.", "0XZZ is not a valid hex address.",
                                  "Could not find an Element containing address 999999"}, Messages)
                End Sub)
    End Sub

    <Fact>
    Public Sub FindElementByNameThenFindNextToTheEnd()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    ' The sample's SeekHead holds two Seek elements, so the first Find Next
                    ' reaches the second and the next one runs out.
                    Answer("Seek")
                    main.mnuFindElementByName.PerformClick()
                    Dim first As TreeNode = main.tvItems.SelectedNode
                    Assert.StartsWith("Seek @ ", first.Text)

                    main.mnuFindNext.PerformClick()
                    Assert.Same(first.NextNode, main.tvItems.SelectedNode)
                    main.mnuFindNext.PerformClick()
                    ' Only the last Find Next reports anything; running past the last match gives
                    ' "End of file." rather than wrapping around.
                    Assert.Equal({"End of file."}, Messages)
                End Sub)
    End Sub

    <Fact>
    Public Sub FindElementByNameReportsUnknownAndAbsentNames()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    ' An unknown name and a known name absent from the file give different
                    ' messages.
                    Answer("Nope")
                    main.mnuFindElementByName.PerformClick()
                    Answer("Tags")
                    main.mnuFindElementByName.PerformClick()

                    Assert.Equal({"Nope is not a valid element name.", "No element with name Tags found."}, Messages)
                End Sub)
    End Sub

    <Fact>
    Public Sub FindElementByIdThenFindNext()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    ' 53AB is the SeekID's ID in hex; Find Next then moves on to the SeekID in the
                    ' following Seek.
                    Answer("53AB")
                    main.mnuFindElementByID.PerformClick()
                    Dim first As TreeNode = main.tvItems.SelectedNode
                    Assert.StartsWith("SeekID @ ", first.Text)

                    main.mnuFindNext.PerformClick()
                    Assert.Same(first.Parent.NextNode.FirstNode, main.tvItems.SelectedNode)
                End Sub)
    End Sub

    <Fact>
    Public Sub SearchDialogsUsedOftenOutliveACollection()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    ' Every search dialog is used three times, including failed inputs, so that
                    ' many dialog instances are created before the collection.
                    For i As Integer = 1 To 3
                        Answer("", "0XZZ", "5")
                        main.mnuGoToAddress.PerformClick()
                        Answer("Seek")
                        main.mnuFindElementByName.PerformClick()
                        Answer("53AB")
                        main.mnuFindElementByID.PerformClick()
                        AnswerDialog(Of SearchForData)(Sub(d)
                                                           d.tbString.Text = "TESTS"
                                                           d.btnOK.PerformClick()
                                                       End Sub)
                        main.mnuFindData.PerformClick()
                    Next
                    ' Dialogs are released and a full collection and finalization are forced; the
                    ' last search's selection must survive them.
                    ReleaseDialogs()
                    GC.Collect()
                    GC.WaitForPendingFinalizers()
                    ' The data search for "TESTS" is expected to land on MuxingApp, the first
                    ' element whose value holds that text, even though the bytes written there are
                    ' lowercase.
                    Assert.StartsWith("MuxingApp @ ", main.tvItems.SelectedNode.Text)
                End Sub)
    End Sub

End Class
