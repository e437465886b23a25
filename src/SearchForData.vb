' Collects a search target, either as text or as raw bytes typed into a hex entry box. The radio
' buttons choose which input is enabled. OK rejects an empty active input, and in hex mode it
' copies the typed bytes into byteArray. The Unicode and Match case boxes are kept in step.
Imports Be.Windows.Forms

Public Class SearchForData
    Friend byteArray() As Byte = New Byte(0) {}
    Private Sub SearchForData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Opening the dialog clears the main hex view's selection, so no earlier highlighted range
        ' remains.
        MKVInfo.hexboxDisplay.SelectionStart = 0
        MKVInfo.hexboxDisplay.SelectionLength = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If rbText.Checked AndAlso tbString.Text = "" Then
            ' Resetting DialogResult to None keeps the dialog open so the user can fix the empty
            ' input.
            Me.DialogResult = Windows.Forms.DialogResult.None
            LogError("Please specify a string to search for")
        ElseIf rbHex.Checked AndAlso hexBoxEntry.ByteProvider.Length = 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.None
            LogError("One of the two fields must be specified.")
        End If
        If rbHex.Checked Then
            Dim bProviderHex As DynamicByteProvider = CType(hexBoxEntry.ByteProvider, DynamicByteProvider)
            ' The entered bytes go into byteArray, which also seeds the hex box the next time hex
            ' mode is chosen.
            byteArray = bProviderHex.Bytes.ToArray()
        End If
    End Sub

    Private Sub rbHex_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbHex.CheckedChanged
        tbString.Enabled = False
        hexBoxEntry.Enabled = True
        hexBoxEntry.ByteProvider = New DynamicByteProvider(byteArray)
        ' byteArray starts with a single byte, so deleting byte 0 leaves the hex entry empty on
        ' first use.
        hexBoxEntry.ByteProvider.DeleteBytes(0, 1)
        hexBoxEntry.Focus()
    End Sub

    Private Sub rbText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbText.CheckedChanged
        tbString.Enabled = True
        hexBoxEntry.Enabled = False
    End Sub

    Private Sub cbMatchCase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMatchCase.CheckedChanged
        ' Unticking Match case while Unicode is ticked is refused and reverted at once.
        If cbUnicode.Checked AndAlso Not cbMatchCase.Checked Then
            LogError("Case insensitive matching for Unicode not supported.")
            cbMatchCase.Checked = True
        End If
    End Sub

    Private Sub cbUnicode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUnicode.CheckedChanged
        ' Both boxes apply the same rule: a Unicode search matches the exact bytes, so Match case is
        ' ticked with it and stays ticked. Ticking it re-runs cbMatchCase_CheckedChanged, but the
        ' condition is then false and it stops.
        If cbUnicode.Checked AndAlso Not cbMatchCase.Checked Then
            LogError("Case insensitive matching for Unicode not supported.")
            cbMatchCase.Checked = True
        End If
    End Sub
End Class
