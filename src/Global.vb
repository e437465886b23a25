' Decodes EBML elements from a BinaryReader for display. GetID reads an element ID and then calls
' GetDataSize for its size field, and returns both in an MKID together with their byte widths. The
' dataTypes table maps a one-character type code to a reader, which pulls an element's payload,
' and a formatter, which turns that payload into text; GetReadFunction and GetDisplayFunction look
' up that pair. DisplayBlock and DisplaySimpleBlock add each block's relative timecode to
' lastClusterTimecode, which must be set first. The displayHex flag changes how numbers are
' rendered, and cancel is raised by LogErrorAbortIgnore.
Imports System.Text

Module [Global]

    Friend Const MajorVersion As Int32 = 0
    Friend Const MinorVersion As Int32 = 1

    Friend fileName As String
    ''' <summary>
    ''' Header size in bytes, ID plus size field, of the last element GetID read whose size decoded;
    ''' a failed size read leaves the previous value.
    ''' </summary>
    Friend IDPlusLen As Long
    ''' <summary>
    ''' Timecode of the current cluster, in the same scaled units as the relative block timecodes
    ''' that DisplayBlock and DisplaySimpleBlock add to it.
    ''' </summary>
    Friend lastClusterTimecode As Decimal
    Friend lastDir As String
    Friend segmentOffset As Long

    Friend skipClusters As Boolean
    ''' <summary>
    ''' Read by DisplayLong, DisplayUint and DisplayBinary to switch numbers to 0X-prefixed
    ''' hexadecimal.
    ''' </summary>
    Friend displayHex As Boolean
    Friend expandAll As Boolean
    Friend hexEdit As Boolean

    ''' <summary>
    ''' Set to True when the user picks Abort in LogErrorAbortIgnore; nothing in this module sets it
    ''' back to False.
    ''' </summary>
    Friend cancel As Boolean


    ''' <summary>
    ''' Location of one element: ID is its hex text, offset is the stream position of the ID's first
    ''' byte, and len is the payload size. IDLen and dsLen are the byte widths of the ID and size
    ''' fields, so the payload starts at offset + IDLen + dsLen.
    ''' </summary>
    Public Structure MKID
        Public ID As String
        Public offset As Long
        Public len As Long
        Public IDLen As Integer
        Public dsLen As Integer
        Public Sub New(ByVal i As String, ByVal o As Long, ByVal l As Long, ByVal idl As Integer, ByVal d As Integer)
            ID = i
            offset = o
            len = l
            IDLen = idl
            dsLen = d
        End Sub
    End Structure

    Friend Delegate Function ReadObject(ByVal br As System.IO.BinaryReader, ByVal len As Long) As Object
    Friend Delegate Function DisplayObject(ByVal o As Object) As String

    ''' <summary>
    ''' Pairs a type code with the function that reads a payload of that type and the one that
    ''' formats the object it returns; each formatter expects the object its own reader produces.
    ''' </summary>
    Public Structure DataType
        Public chType As Char
        Public description As String
        Public ReadFunction As ReadObject
        Public DisplayFunction As DisplayObject
        Sub New(ByVal c As Char, ByVal d As String, ByVal r As ReadObject, ByVal dobj As DisplayObject)
            chType = c
            description = d
            ReadFunction = r
            DisplayFunction = dobj
        End Sub
    End Structure

    Friend Structure Level1Element
        Public name As String
        Public offset As Long
        Sub New(ByVal n As String, ByVal o As Long)
            name = n
            offset = o
        End Sub
    End Structure

    Friend mandatoryItemsHash As New Hashtable()

    ''' <summary>
    ''' The master entry has no reader or formatter, so both lookups return Nothing for m, just as
    ''' they do for an unknown code.
    ''' </summary>
    Public dataTypes() As DataType = _
    {New DataType("m"c, "Master", Nothing, Nothing), _
     New DataType("u"c, "unsigned int", AddressOf ReadUint, AddressOf DisplayUint), _
     New DataType("i"c, "signed int", AddressOf ReadInt, AddressOf DisplayInt), _
     New DataType("s"c, "string", AddressOf ReadString, AddressOf DisplayString), _
     New DataType("8"c, "UTF-8 string", AddressOf ReadUTF8, AddressOf DisplayUTF8), _
     New DataType("b"c, "binary", AddressOf ReadBinary, AddressOf DisplayBinary), _
     New DataType("f"c, "float", AddressOf ReadFloat, AddressOf DisplayFloat), _
     New DataType("d"c, "date", AddressOf ReadDate, AddressOf DisplayDate)}

    Friend NameToID As New Hashtable()
    Friend SeekTargets As New ArrayList()

    Public Structure coverData
        Public filename As String
        Public mimeType As String
        Public data As Byte()
    End Structure

    Public Structure chapData
        Public title As String
        Public startTime As UInt32
        Public endTime As UInt32
        Public UID As Long
    End Structure

    Public Structure MKVTags
        Public name As String
        Public artist As String
        Public director As String
        Public producer As String
        Public screenWriter As String
        Public studio As String
        Public comment As String
        Public genre As String
        Public releaseDate As String
        Public kind As String

        Public description As String
        Public longDescription As String
        Public contentRating As String
        Public sortName As String


        Public copyright As String
        Public encodingTool As String
        Public encodedBy As String
        Public keywords As String

        Public duration As Long
        Public chapters() As chapData 'start offset, then stop offset.  Convert to ns in the actual tagwriting.
        Public coverArt As coverData

        Public MuxApp As String
        Public WriteApp As String

        Public title As String

        Public nameToggle As Boolean
        Public artistToggle As Boolean
        Public directorToggle As Boolean
        Public producerToggle As Boolean
        Public screenwriterToggle As Boolean
        Public studioToggle As Boolean
        Public commentToggle As Boolean
        Public genreToggle As Boolean
        Public releaseDateToggle As Boolean
        Public kindToggle As Boolean
        Public descriptionToggle As Boolean
        Public longDescriptionToggle As Boolean
        Public contentRatingToggle As Boolean
        Public sortNameToggle As Boolean
        Public copyrightToggle As Boolean
        Public encodingToolToggle As Boolean
        Public encodedByToggle As Boolean
        Public keywordsToggle As Boolean
        Public chaptersToggle As Boolean
        Public coverArtToggle As Boolean


    End Structure

    ''' <summary>
    ''' Leaves the reader just past the size field, at the start of the payload. The ID text joins
    ''' each byte's hex digits without padding, so a byte below &amp;H10 adds a single digit, and
    ''' any ID compared with this string must be written the same way.
    ''' </summary>
    Friend Function GetID(ByVal br As System.IO.BinaryReader) As MKID
        Dim startOfID As Long = br.BaseStream.Position
        Dim b As Byte = br.ReadByte()
        Dim idLen As Integer = IDLength(b)
        Dim id As String = b.ToString("X")

        For i As Integer = 0 To idLen - 2
            b = br.ReadByte()
            id += b.ToString("X") 'hack
        Next i

        Dim ret As New MKID()
        ret.ID = id
        ret.offset = startOfID
        ret.IDLen = CInt(br.BaseStream.Position - startOfID)

        ret.len = GetDataSize(br, ret.dsLen)

        If Not ret.len = -1 Then
            IDPlusLen = br.BaseStream.Position - startOfID
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Width of an EBML ID from its leading bits, tested on the high nibble: 1xxx gives 1 byte,
    ''' 01xx gives 2, 001x gives 3 and anything lower gives 4. For example, &amp;H1A has nibble 1
    ''' and gives 4.
    ''' </summary>
    Friend Function IDLength(ByVal b As Byte) As Integer
        b = (b >> 4)

        If b >= 8 Then
            Return 1
        End If

        If b >= 4 Then
            Return 2
        End If

        If b >= 2 Then
            Return 3
        End If

        Return 4

    End Function

    ''' <summary>
    ''' Width of a size field from the position of its first set bit. When the high nibble is zero,
    ''' the low nibble is moved up, tested the same way and 4 is added: &amp;H08 becomes &amp;H80
    ''' and gives 5, and &amp;H01 becomes &amp;H10 and gives 8. A zero byte also gives 8.
    ''' </summary>
    Friend Function DataSizeLength(ByVal b As Byte) As Integer
        Dim nib As Byte = b >> 4
        If nib = 0 Then
            b = b << 4
            Return (IDLength(b) + 4)
        End If
        Return IDLength(b)
    End Function

    ''' <summary>
    ''' Decodes the size field at the reader's position, stores its width in fieldLen and returns
    ''' the value. It returns -1 when the first byte is &amp;HFF, in which case fieldLen is left
    ''' untouched, or when any read fails, such as at the end of the stream.
    ''' </summary>
    Friend Function GetDataSize(ByVal br As System.IO.BinaryReader, ByRef fieldLen As Integer) As Long
        Dim curLong As Long = 0
        Dim val As Byte

        Try
            val = br.ReadByte
            If val = &HFF Then
                LogError("Unknown length not supported.")
                Return -1
            End If

            fieldLen = DataSizeLength(val)

            ' A one-byte size drops only its marker bit: &H85 gives 5.
            If fieldLen = 1 Then
                Return (val And &H7F)
            End If

            ' Clears the marker bit at 1 << (8 - fieldLen). For &H41 &H23 the width is 2, &H41 Xor
            ' &H40 leaves 1, and the loop gives &H123 = 291. At width 8 this step is skipped and
            ' curLong starts at 0, so the first byte adds nothing.
            If fieldLen < 8 Then
                curLong = val Xor (1 << (8 - fieldLen))
            End If

            For i As Integer = 0 To fieldLen - 2          ' Subtract 2 because length info contributes 1 byte to fieldLen.
                val = br.ReadByte
                curLong = curLong << 8
                curLong = curLong + val
            Next i

        Catch ex As Exception
            MsgBox("Failed reading file at " + CStr(br.BaseStream.Position))
            Return -1
        End Try

        Return curLong

    End Function

    Friend Function NumberToByteArray(ByVal num As Double, ByVal len As Integer) As Byte()
        Return NumberToByteArray(CLng(num), len)
    End Function

    ''' <summary>
    ''' Big-endian encoding of the low len bytes of num. On a little-endian host BitConverter gives
    ''' the least significant byte first, and the bytes are copied in reverse: &amp;H1234 with len 2
    ''' gives &amp;H12 &amp;H34. Higher bytes that do not fit are dropped, so &amp;H10000 with len 2
    ''' gives &amp;H00 &amp;H00.
    ''' </summary>
    Friend Function NumberToByteArray(ByVal num As Long, ByVal len As Integer) As Byte()
        Dim ret(len - 1) As Byte
        Dim b As Byte() = System.BitConverter.GetBytes(num)
        Dim addr As Integer = 0

        For i As Integer = len - 1 To 0 Step -1
            ret(addr) = b(i)
            addr += 1
        Next i

        Return ret

    End Function

    ''' <summary>
    ''' Linear search of dataTypes; the result is Nothing for a code not in the table and for m.
    ''' </summary>
    Friend Function GetReadFunction(ByVal ch As Char) As ReadObject
        For Each dt As DataType In dataTypes
            If dt.chType = ch Then
                Return dt.ReadFunction
            End If
        Next dt
        Return Nothing
    End Function

    Friend Function GetDisplayFunction(ByVal ch As Char) As DisplayObject
        For Each dt As DataType In dataTypes
            If dt.chType = ch Then
                Return dt.DisplayFunction
            End If
        Next dt
        Return Nothing
    End Function

    ''' <summary>
    ''' Big-endian: each byte is shifted in below the earlier ones, so &amp;H01 &amp;H00 gives 256
    ''' and len 0 gives 0. Past eight bytes, the earliest bytes are pushed out of the Long.
    ''' </summary>
    Friend Function ReadLong(ByVal br As System.IO.BinaryReader, ByVal len As Long) As Long
        Dim num As Long = 0
        Dim b As Byte

        For i As Integer = 0 To len - 1
            num = num << 8
            b = br.ReadByte
            num = num + b
        Next

        Return num

    End Function

    Friend Function ReadUint(ByVal br As System.IO.BinaryReader, ByVal len As Long) As UInt64
        Dim num As UInt64
        Dim b As Byte

        For i As Long = 0 To len - 1
            num = num << 8
            b = br.ReadByte
            num = num + b
        Next

        Return num

    End Function

    Friend Function ReadInt(ByVal br As System.IO.BinaryReader, ByVal len As Long) As Long
        Dim num As Long
        Dim b As Byte

        For i As Integer = 0 To len - 1
            num = num << 8
            b = br.ReadByte
            num = num + b
        Next
        ' The first byte's top bit is the sign, so the byte D8 is -40.
        If len > 0 AndAlso len < 8 AndAlso num >= 1L << (8 * len - 1) Then num -= 1L << (8 * len)

        ' At len 8 the Long already holds the sign, so it is returned as assembled.
        Return num

    End Function

    ''' <summary>
    ''' Clamps a requested count to what remains in the stream and to the Integer range that
    ''' ReadBytes takes, and raises a negative count to 0. Asking for 100 bytes with 30 left gives
    ''' 30.
    ''' </summary>
    Private Function BoundedLength(ByVal br As System.IO.BinaryReader, ByVal len As Long) As Integer
        Dim remaining As Long = br.BaseStream.Length - br.BaseStream.Position
        If len > remaining Then len = remaining
        If len > Integer.MaxValue Then len = Integer.MaxValue
        If len < 0 Then len = 0
        Return CInt(len)
    End Function

    Friend Function ReadString(ByVal br As System.IO.BinaryReader, ByVal len As Long) As String
        Dim ba As Byte() = br.ReadBytes(BoundedLength(br, len))
        Dim asc As New System.Text.ASCIIEncoding()
        Return asc.GetString(ba)
    End Function

    Friend Function ReadUTF8(ByVal br As System.IO.BinaryReader, ByVal len As Long) As String
        Dim ba As Byte() = br.ReadBytes(BoundedLength(br, len))
        Dim uEncoder As New System.Text.UTF8Encoding()
        Return uEncoder.GetString(ba)
    End Function

    Friend Function ReadBinary(ByVal br As System.IO.BinaryReader, ByVal len As Long) As Byte()
        Dim ba As Byte() = br.ReadBytes(BoundedLength(br, len))
        Return ba
    End Function

    ''' <summary>
    ''' Length 0 is 0 and reads nothing, length 4 is read as a Single and any other length as an
    ''' 8-byte Double. The bytes are reversed because the file stores them big-endian, while
    ''' BitConverter reads in host order, which is little-endian on Windows.
    ''' </summary>
    Friend Function ReadFloat(ByVal br As System.IO.BinaryReader, ByVal len As Long) As Double
        If len = 0 Then Return 0
        If len = 4 Then
            Dim ba(3), rev(3) As Byte
            ba = br.ReadBytes(4)
            rev(0) = ba(3)
            rev(1) = ba(2)
            rev(2) = ba(1)
            rev(3) = ba(0)
            Return System.BitConverter.ToSingle(rev, 0)
        Else
            Dim ba(7), rev(7) As Byte
            ba = br.ReadBytes(8)
            rev(0) = ba(7)
            rev(1) = ba(6)
            rev(2) = ba(5)
            rev(3) = ba(4)
            rev(4) = ba(3)
            rev(5) = ba(2)
            rev(6) = ba(1)
            rev(7) = ba(0)
            Return System.BitConverter.ToDouble(rev, 0)
        End If
    End Function

    ''' <summary>
    ''' The payload counts nanoseconds from the start of 2001, and dividing by 100 gives TimeSpan
    ''' ticks: 1,000,000,000 becomes 10,000,000 ticks, one second after that start. The division
    ''' yields a Double, which is rounded, not truncated, on conversion to Long.
    ''' </summary>
    Friend Function ReadDate(ByVal br As System.IO.BinaryReader, ByVal len As Long) As Date
        Dim ns As Long = ReadUint(br, len)
        Dim tick As Long = ns / 100
        Dim dt As New Date(2001, 1, 1)
        dt = dt.Add(New TimeSpan(tick))
        Return dt
    End Function

    Friend Function DisplayLong(ByVal o As Object) As String
        If displayHex Then
            Return "0X" + Hex(CLng(o))
        End If
        Return CLng(o).ToString
    End Function

    Friend Function DisplayUint(ByVal o As Object) As String
        If displayHex Then
            Return "0X" + Hex(CULng(o))
        End If
        Return CULng(o).ToString
    End Function

    ''' <summary>
    ''' ReadInt gives a Long, so it shows as DisplayLong shows it.
    ''' </summary>
    Friend Function DisplayInt(ByVal o As Object) As String
        Return DisplayLong(o)
    End Function

    Friend Function DisplayString(ByVal o As Object) As String
        Return CType(o, String)
    End Function

    Friend Function DisplayUTF8(ByVal o As Object) As String
        Return CType(o, String)
    End Function

    ''' <summary>
    ''' Shows at most the first 16 bytes, each followed by a space, and appends ... when the array
    ''' is longer. A shorter array is shown in full with its trailing space removed, and an empty
    ''' one gives an empty string.
    ''' </summary>
    Friend Function DisplayBinary(ByVal o As Object) As String
        Dim ba As Byte()
        Dim s As New StringBuilder()
        ba = CType(o, Byte())

        If ba.Length > 16 Then
            For i As Integer = 0 To 15
                If displayHex Then
                    s.Append("0X" + Hex(ba(i)) + " ")
                Else
                    s.Append(ba(i).ToString + " ")
                End If
            Next i
            Return s.ToString + "..."
        Else
            For Each b As Byte In ba
                If displayHex Then
                    s.Append("0X" + Hex(b) + " ")
                Else
                    s.Append(b.ToString + " ")
                End If
            Next b
            If s.Length > 1 Then
                s.Remove(s.Length - 1, 1)   'remove trailing " "
            End If
            Return s.ToString
        End If
    End Function

    Friend Function DisplayFloat(ByVal o As Object) As String
        Return CDbl(o).ToString
    End Function

    Friend Function DisplayDate(ByVal o As Object) As String
        Return CDate(o).ToShortDateString + " " + CDate(o).ToShortTimeString
    End Function

    ''' <summary>
    ''' Summarizes the header at the start of a block payload: a variable-length track number, two
    ''' timecode bytes, then a flags byte. For track 1, timecode bytes &amp;H01 &amp;HF4, flags 0
    ''' and lastClusterTimecode 10, the text is (track number 1, timecode 0.5 = 10.5, no lacing).
    ''' </summary>
    Friend Function DisplayBlock(ByVal bytes As Byte()) As String
        Dim s As New StringBuilder()
        Dim trackNum As Integer
        Dim tcTotal As Decimal
        Dim invisible As Boolean
        Dim lace As Integer
        Dim laceTypes() As String = {"no", "Xiph", "fixed-size", "EBML"}

        Dim nextField As Integer = GetIntFromBytes(bytes, 0, trackNum)
        ' The two timecode bytes are a signed big-endian number scaled down by 1000: &H01 &HF4 is
        ' 500, shown as 0.5, and &HFF &HFE is -2. This is added to lastClusterTimecode, which must
        ' use the same units. Shifting the first byte to the top and back keeps its sign.
        tcTotal = CDec((CInt(bytes(nextField)) << 24 >> 16) + bytes(nextField + 1))
        tcTotal /= 1000

        nextField += 2

        If (bytes(nextField) And &H8) > 0 Then invisible = True
        ' The lacing bits, &H6, give 0 to 3, so the laceTypes index is always in range.
        lace = (bytes(nextField) And &H6) >> 1
        s.Append(" (")

        s.Append("track number " & trackNum & ", ")
        s.Append("timecode " & tcTotal & " = " & tcTotal + lastClusterTimecode & ", ")
        s.Append(laceTypes(lace) + " lacing)")

        Return s.ToString

    End Function

    ''' <summary>
    ''' Same header layout as DisplayBlock, but bit &amp;H80 of the flags byte marks a keyframe,
    ''' which puts key, right after the opening parenthesis.
    ''' </summary>
    Friend Function DisplaySimpleBlock(ByVal bytes As Byte()) As String
        Dim s As New StringBuilder()
        Dim trackNum As Integer
        Dim tcTotal As Decimal
        Dim keyframe, invisible As Boolean
        Dim lace As Integer
        Dim laceTypes() As String = {"no", "Xiph", "fixed-size", "EBML"}

        Dim nextField As Integer = GetIntFromBytes(bytes, 0, trackNum)
        tcTotal = CDec((CInt(bytes(nextField)) << 24 >> 16) + bytes(nextField + 1))
        tcTotal /= 1000

        nextField += 2

        If (bytes(nextField) And &H80) > 0 Then keyframe = True
        If (bytes(nextField) And &H8) > 0 Then invisible = True
        lace = (bytes(nextField) And &H6) >> 1
        s.Append(" (")
        If keyframe Then s.Append("key, ")

        s.Append("track number " & trackNum & ", ")
        s.Append("timecode " & tcTotal & " = " & tcTotal + lastClusterTimecode & ", ")
        s.Append(laceTypes(lace) + " lacing)")

        Return s.ToString

    End Function

    ''' <summary>
    ''' Decodes the variable-length number at the start of bytes into field and returns its width,
    ''' which callers use as the index of the next field. &amp;H81 gives 1 with width 1, and
    ''' &amp;H40 &amp;H05 gives 5 with width 2.
    ''' </summary>
    Public Function GetIntFromBytes(ByVal bytes As Byte(), ByVal start As Integer, ByRef field As Integer) As Integer
        Dim len As Integer = DataSizeLength(bytes(0))

        If len = 1 Then
            field = bytes(0) And &H7F
        Else
            field = bytes(0) Xor (1 << (8 - len))
            For i As Integer = 1 To len - 1
                field = field << 8
                field = field + bytes(i)
            Next
        End If

        Return len

    End Function


    ''' <summary>
    ''' Replaces whatever the status strip on the MKVInfo form shows with the single message s.
    ''' </summary>
    Friend Sub LogStatus(ByVal s As String)
        MKVInfo.ssStatus.Items.Clear()
        MKVInfo.ssStatus.Items.Add(s)
    End Sub

    Friend Sub LogError(ByVal s As String)
        MsgBox(s)
    End Sub

    ''' <summary>
    ''' Only Abort changes state, by raising cancel; Retry is reported as unavailable and then
    ''' treated like Ignore.
    ''' </summary>
    Friend Sub LogErrorAbortIgnore(ByVal s As String)
        Dim ret As MsgBoxResult = MsgBox(s, MsgBoxStyle.AbortRetryIgnore)
        Select Case ret
            Case MsgBoxResult.Abort
                cancel = True
            Case MsgBoxResult.Ignore
            Case MsgBoxResult.Retry
                MsgBox("Retry, not available.  Ignoring.")
            Case Else
                MsgBox("Invalid return from msgbox: " + ret.ToString)
        End Select
    End Sub

End Module
