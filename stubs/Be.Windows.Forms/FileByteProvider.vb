' Stand-in written for MKVDisplay: a small working replacement for the Be.Windows.Forms hex box
' library, which no package registry here serves. It holds only the members MKVDisplay uses.
Imports System.IO

Namespace Be.Windows.Forms

    ''' <summary>
    ''' A file's bytes. Edited bytes are kept in memory until ApplyChanges writes them into the
    ''' file. The file is shared for reading and writing, so other readers may open it meanwhile.
    ''' </summary>
    Public Class FileByteProvider
        Implements IByteProvider, IDisposable

        Private ReadOnly stream As FileStream
        Private ReadOnly changes As New Dictionary(Of Long, Byte)
        Private ReadOnly buffer(65535) As Byte
        Private bufferStart As Long = -1
        Private bufferLength As Integer

        Public Sub New(ByVal fileName As String)
            stream = New FileStream(fileName, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
        End Sub

        Public ReadOnly Property Length As Long Implements IByteProvider.Length
            Get
                Return stream.Length
            End Get
        End Property

        Public ReadOnly Property FileName As String
            Get
                Return stream.Name
            End Get
        End Property

        Public ReadOnly Property HasChanges As Boolean
            Get
                Return changes.Count > 0
            End Get
        End Property

        Public Function ReadByte(ByVal index As Long) As Byte Implements IByteProvider.ReadByte
            Dim b As Byte

            If changes.TryGetValue(index, b) Then Return b
            If index < bufferStart OrElse index >= bufferStart + bufferLength Then
                bufferStart = index
                stream.Position = index
                bufferLength = stream.Read(buffer, 0, buffer.Length)
            End If
            Return buffer(CInt(index - bufferStart))
        End Function

        Public Sub WriteByte(ByVal index As Long, ByVal value As Byte) Implements IByteProvider.WriteByte
            changes(index) = value
        End Sub

        ''' <summary>
        ''' A file keeps its length here: bytes are only typed over.
        ''' </summary>
        Public Sub InsertBytes(ByVal index As Long, ByVal bs As Byte()) Implements IByteProvider.InsertBytes
            Throw New NotSupportedException("Bytes can't be inserted into a file.")
        End Sub

        Public Sub DeleteBytes(ByVal index As Long, ByVal length As Long) Implements IByteProvider.DeleteBytes
            Throw New NotSupportedException("Bytes can't be deleted from a file.")
        End Sub

        Public Sub ApplyChanges()
            For Each change As KeyValuePair(Of Long, Byte) In changes
                stream.Position = change.Key
                stream.WriteByte(change.Value)
            Next
            stream.Flush()
            changes.Clear()
            bufferStart = -1
        End Sub

        ''' <summary>
        ''' Closes the file and drops unapplied changes. It may be called more than once.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            changes.Clear()
            stream.Dispose()
        End Sub

    End Class

End Namespace
