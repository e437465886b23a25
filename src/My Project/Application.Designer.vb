Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MKVDisplay.MKVInfo
        End Sub
    End Class
End Namespace
