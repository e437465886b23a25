Public Class PreferencesTests

    <Fact>
    Public Sub WhatPreferencesSavesIsInForceAtTheNextStart()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    Dim chosen As New Font(FontFamily.GenericMonospace, 14)
                    AnswerDialog(Of Preferences)(Sub(p)
                                                     p.cbHexEdit.Checked = True
                                                     p.newFont = chosen
                                                     p.btnOK.PerformClick()
                                                 End Sub)
                    main.mnuPreferences.PerformClick()
                    Assert.True(main.hexboxDisplay.Visible)

                    main = StartProgram(keepSettings:=True)
                    Assert.Equal(chosen.FontFamily.Name, main.tvItems.Font.FontFamily.Name)
                    Assert.Equal(14.0F, main.tvItems.Font.Size)
                    Assert.True(hexEdit)
                End Sub)
    End Sub

End Class
