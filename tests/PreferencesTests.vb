''' <summary>
''' Tests the Preferences dialog through a helper that queues an answer (hex editing ticked, a font
''' chosen, OK), then opens the dialog from the menu. One test starts the program again with its
''' settings kept, to check that the font and the hex flag were stored. The other shows that the
''' font applies at once, while the hex box, chosen with no file open, only appears once a file is
''' opened.
''' </summary>
Public Class PreferencesTests

    ''' <summary>
    ''' Preferences with Open Hex Editor ticked and font chosen, answered OK.
    ''' </summary>
    Private Shared Sub ChooseHexEditAndFont(ByVal main As MKVInfo, ByVal font As Font)
        ' The answer is queued before the menu click, so it is ready when the click shows the
        ' dialog.
        AnswerDialog(Of Preferences)(Sub(p)
                                         p.cbHexEdit.Checked = True
                                         p.newFont = font
                                         p.btnOK.PerformClick()
                                     End Sub)
        main.mnuPreferences.PerformClick()
    End Sub

    <Fact>
    Public Sub WhatPreferencesSavesIsInForceAtTheNextStart()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    Dim chosen As New Font(FontFamily.GenericMonospace, 14)
                    ChooseHexEditAndFont(main, chosen)
                    Assert.True(main.hexboxDisplay.Visible)

                    ' The second start keeps the saved settings, so the size-14 font and the hex
                    ' flag must come back from them.
                    main = StartProgram(keepSettings:=True)
                    Assert.Equal(chosen.FontFamily.Name, main.tvItems.Font.FontFamily.Name)
                    Assert.Equal(14.0F, main.tvItems.Font.Size)
                    Assert.True(hexEdit)
                End Sub)
    End Sub

    <Fact>
    Public Sub HexEditChosenWithNoFileOpensWithTheNextFile()
        RunOnUi(Sub()
                    Dim main As MKVInfo = StartProgram()
                    ChooseHexEditAndFont(main, New Font(FontFamily.GenericMonospace, 13))
                    Assert.Equal(13.0F, main.tvItems.Font.Size)
                    ' With no file loaded, hex editing is only remembered; the hex box stays
                    ' hidden.
                    Assert.False(main.hexboxDisplay.Visible)

                    AnswerFileDialog(SampleFile())
                    main.mnuFileOpen.PerformClick()
                    Assert.True(main.hexboxDisplay.Visible)
                End Sub)
    End Sub

End Class
