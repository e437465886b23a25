' Stand-in written for MKVDisplay: a small working replacement for the Be.Windows.Forms hex box
' library, which no package registry here serves. It holds only the members MKVDisplay uses.
Namespace Be.Windows.Forms

    Public Enum FindType
        Text
        Hex
    End Enum

    ''' <summary>
    ''' What HexBox.Find looks for: ASCII Text (MatchCase honoured) or the Hex bytes.
    ''' </summary>
    Public Class FindOptions
        Public Property Type As FindType
        Public Property MatchCase As Boolean
        Public Property Text As String
        Public Property Hex As Byte()
    End Class

End Namespace
