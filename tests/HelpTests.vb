''' <summary>
''' Checks that Help can be clicked on a freshly started program, and that the help file beside the
''' program's assembly contains the /mkvdisplay.html path.
''' </summary>
Public Class HelpTests

    <Fact>
    Public Sub HelpFileLiesBesideTheProgram()
        RunOnUi(Sub()
                    StartProgram().mnuHelp.PerformClick()

                    Dim chm As String = Path.Combine(Path.GetDirectoryName(GetType(MKVInfo).Assembly.Location), "mkvdisplay.chm")
                    Assert.Contains("/mkvdisplay.html", System.Text.Encoding.ASCII.GetString(File.ReadAllBytes(chm)))
                End Sub)
    End Sub

End Class
