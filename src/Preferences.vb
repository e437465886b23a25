''' <summary>
''' Lets the user pick a font, starting from the tree view's font, and keeps and previews the
''' choice.
''' </summary>
Public Class Preferences
    Friend newFont As Font = MKVInfo.tvItems.Font
    Private Sub btnChooseFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChooseFont.Click
        Dim fontDialog As New FontDialog

        fontDialog.FontMustExist = True
        fontDialog.Font = MKVInfo.tvItems.Font
        ' Cancel leaves newFont and the preview unchanged.
        If fontDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            newFont = fontDialog.Font
            lblCurrentFont.Font = newFont
        End If
    End Sub
End Class
