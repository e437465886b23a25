' Stand-in written for MKVDisplay: a small working replacement for the Be.Windows.Forms hex box
' library, which no package registry here serves. It holds only the members MKVDisplay uses.
Namespace Be.Windows.Forms

    ''' <summary>
    ''' Bytes held in memory, in a list that grows and shrinks as bytes are inserted and deleted.
    ''' </summary>
    Public Class DynamicByteProvider
        Implements IByteProvider

        Public ReadOnly Property Bytes As List(Of Byte)

        Public Sub New(ByVal data As Byte())
            Bytes = New List(Of Byte)(data)
        End Sub

        Public ReadOnly Property Length As Long Implements IByteProvider.Length
            Get
                Return Bytes.Count
            End Get
        End Property

        Public Function ReadByte(ByVal index As Long) As Byte Implements IByteProvider.ReadByte
            Return Bytes(CInt(index))
        End Function

        Public Sub WriteByte(ByVal index As Long, ByVal value As Byte) Implements IByteProvider.WriteByte
            Bytes(CInt(index)) = value
        End Sub

        Public Sub InsertBytes(ByVal index As Long, ByVal bs As Byte()) Implements IByteProvider.InsertBytes
            Bytes.InsertRange(CInt(index), bs)
        End Sub

        Public Sub DeleteBytes(ByVal index As Long, ByVal length As Long) Implements IByteProvider.DeleteBytes
            Bytes.RemoveRange(CInt(index), CInt(length))
        End Sub

    End Class

End Namespace
