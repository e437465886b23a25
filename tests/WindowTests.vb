''' <summary>
''' The main window's start and close.
''' </summary>
Public Class WindowTests

    <Fact>
    Public Sub StartShowsTheMainWindowWithTheSavedOptions()
        RunOnUi(Sub()
                    Dim main As MKVInfo = StartProgram()
                    Assert.Equal("MKV Display", main.Text)
                    Assert.Equal({"File", "Search", "View", "Preferences", "Help"}, main.MenuStrip1.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
                    ' With no file loaded, the Search and View menus start disabled.
                    Assert.False(main.mnuSearch.Enabled OrElse main.mnuView.Enabled)

                    main.Close()
                    ' Each option is written as the string "True" under Preferences. The restarted
                    ' window must show all three as checked menu items.
                    For Each name As String In {"displayHex", "skipClusters", "expandAll"}
                        main.SaveSetting("Preferences", name, "True")
                    Next
                    main = StartProgram(keepSettings:=True)
                    Assert.True(main.mnuDisplayHex.Checked AndAlso main.mnuSkipClusters.Checked AndAlso main.mnuExpandAll.Checked)
                End Sub)
    End Sub

    <Fact>
    Public Sub CloseSavesPendingHexEditsWhenAskedAndKeepsTheBounds()
        RunOnUi(Sub()
                    Dim path As String = SampleFile()
                    Dim main As MKVInfo = OpenInProgram(path)
                    main.Bounds = New Rectangle(30, 40, 900, 600)
                    main.mnuHexEdit.PerformClick()
                    ' A zero-length selection at byte 1 means the typed digit edits that byte.
                    main.hexboxDisplay.Select(1, 0)
                    TypeKeys(main.hexboxDisplay, "7")

                    AnswerBox(DialogResult.Yes)
                    main.Close()
                    Assert.Equal({path & " has changed.  Save changes?"}, Messages)
                    ' Yes to the prompt raised by Close saves the edit. The restarted window
                    ' reopens at the bounds set before closing.
                    Assert.Equal(&H75, File.ReadAllBytes(path)(1))
                    Assert.Equal(New Rectangle(30, 40, 900, 600), StartProgram(keepSettings:=True).Bounds)
                End Sub)
    End Sub

End Class
