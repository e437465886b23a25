' Stand-in written for MKVDisplay: a small working replacement for the Be.Windows.Forms hex box
' library, which no package registry here serves. It holds only the members MKVDisplay uses.
Namespace Be.Windows.Forms

    ''' <summary>
    ''' The bytes a HexBox shows and edits, by index from 0.
    ''' </summary>
    Public Interface IByteProvider
        ReadOnly Property Length As Long
        Function ReadByte(ByVal index As Long) As Byte
        Sub WriteByte(ByVal index As Long, ByVal value As Byte)
        Sub InsertBytes(ByVal index As Long, ByVal bs As Byte())
        Sub DeleteBytes(ByVal index As Long, ByVal length As Long)
    End Interface

End Namespace
