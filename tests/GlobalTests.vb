''' <summary>
''' The readers and display functions of Global.vb that parsing rests on.
''' </summary>
Public Class GlobalTests

    Private Shared Function Reader(ByVal ParamArray bytes As Byte()) As BinaryReader
        Return New BinaryReader(New MemoryStream(bytes))
    End Function

    <Fact>
    Public Sub IdsAndSizesOfEveryWidthAreRead()
        RunOnUi(Sub()
                    ' Worked example: the size field begins 01, whose only set bit marks an 8-byte
                    ' field. The seven bytes after it, 00 00 00 00 00 01 23, give 0x123.
                    Dim id As MKID = GetID(Reader(&H1A, &H45, &HDF, &HA3, &H1, 0, 0, 0, 0, 0, &H1, &H23))
                    Assert.Equal("1A45DFA3", id.ID)
                    Assert.Equal(4, id.IDLen)
                    Assert.Equal(8, id.dsLen)
                    Assert.Equal(&H123L, id.len)

                    Dim fieldLen As Integer
                    For width As Integer = 1 To 8
                        Dim field(width - 1) As Byte
                        ' The marker bit for width w is 1 << (8 - w): 0x80 for 1 byte, 0x01 for 8.
                        ' At width 1 the byte becomes 0x85, which must still read as 5, so the
                        ' marker is dropped from the value.
                        field(0) = CByte(1 << (8 - width))
                        field(width - 1) = field(width - 1) Or CByte(5)
                        Assert.Equal(5L, GetDataSize(Reader(field), fieldLen))
                        Assert.Equal(width, fieldLen)
                    Next
                    ' 0x41 has the 0x40 marker of a 2-byte field, so the value is 0x0123.
                    Assert.Equal(&H123L, GetDataSize(Reader(&H41, &H23), fieldLen))

                    ' A one-byte size with every value bit set is read as unknown length. The
                    ' result is -1 and one message box.
                    Assert.Equal(-1L, GetDataSize(Reader(&HFF), fieldLen))
                    Assert.Equal({"Unknown length not supported."}, Messages)
                End Sub)
    End Sub

    <Fact>
    Public Sub FloatsDatesAndBinariesAreShown()
        RunOnUi(Sub()
                    displayHex = False
                    ' The reader expects big-endian: 3F C0 00 00 is the IEEE single 1.5.
                    ' BitConverter bytes are reversed to match on a little-endian machine.
                    Assert.Equal(1.5, ReadFloat(Reader(&H3F, &HC0, 0, 0), 4))
                    Assert.Equal(-2.25, ReadFloat(Reader(BitConverter.GetBytes(-2.25).Reverse().ToArray()), 8))
                    ' 86,401,000,000,000 ns is 86,401 s, one day and one second, which lands on
                    ' 2001-01-02 00:00:01.
                    Assert.Equal(New Date(2001, 1, 2, 0, 0, 1), ReadDate(Reader(BitConverter.GetBytes(86401000000000L).Reverse().ToArray()), 8))
                    Assert.Equal("0 1 2 3 4 5 6 7 8 9 10 11 12 13 14 15 ...", DisplayBinary(Enumerable.Range(0, 17).Select(Function(i) CByte(i)).ToArray()))
                    Assert.Equal("1 255", DisplayBinary(New Byte() {1, 255}))
                End Sub)
    End Sub

    <Fact>
    Public Sub BlocksShowKeyframeTrackTimeAndLacing()
        RunOnUi(Sub()
                    lastClusterTimecode = 12
                    ' With 12 as the cluster timecode, the first block has track vint 81 = 1,
                    ' relative timecode 01F4 = 500 shown as 0.5, and flags 80 = key without
                    ' lacing. The second has FA = 250 and lacing bits 01 = Xiph. The third has
                    ' track 41 2C = 300 and lacing bits 11 = EBML.
                    Assert.Equal(" (key, track number 1, timecode 0.5 = 12.5, no lacing)", DisplaySimpleBlock({&H81, &H1, &HF4, &H80}))
                    Assert.Equal(" (track number 2, timecode 0.25 = 12.25, Xiph lacing)", DisplaySimpleBlock({&H82, 0, &HFA, &H2}))
                    Assert.Equal(" (track number 300, timecode 0 = 12, EBML lacing)", DisplayBlock({&H41, &H2C, 0, 0, &H6}))
                End Sub)
    End Sub

End Class
