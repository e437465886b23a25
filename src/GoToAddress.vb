''' <summary>
''' Checks the text in tbAddress when Go is clicked and stores the parsed number in addr for the
''' caller to read. The caller sets type, and only the value "address" triggers parsing. Rejected
''' input shows an error and sets DialogResult to None, which keeps the dialog open.
''' </summary>
Public Class GoToAddress

    Friend addr As Long
    Friend type As String

    Private Sub btnGo_Click(sender As System.Object, e As System.EventArgs) Handles btnGo.Click
        If tbAddress.Text = "" Then
            LogError("Please enter an " + type + ".")
            Me.DialogResult = DialogResult.None
        Else
            If type = "address" Then
                Dim addrString As String = tbAddress.Text.Trim.ToLower
                If addrString.StartsWith("0x") Then
                    addrString = addrString.Substring(2)
                    ' On failure TryParse leaves addr at 0. Sixteen hex digits with the top bit
                    ' set give a negative number, so 0xFFFFFFFFFFFFFFFF gives -1.
                    If Not Long.TryParse(addrString, Globalization.NumberStyles.HexNumber, Nothing, Me.addr) Then
                        LogError(tbAddress.Text + " is not a valid hex address.")
                        Me.DialogResult = DialogResult.None
                    End If
                Else
                    ' A whole number in the Long range is read; a fraction or a larger number is refused.
                    If Not Long.TryParse(tbAddress.Text.Trim, Me.addr) Then
                        LogError(tbAddress.Text + " is not a valid decimal address.")
                        Me.DialogResult = DialogResult.None
                    End If
                End If
            End If
        End If
    End Sub
End Class
