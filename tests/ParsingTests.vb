''' <summary>
''' How File > Open shows elements, recovers from unknown IDs and skips clusters.
''' </summary>
Public Class ParsingTests

    <Fact>
    Public Sub ValuesShowAsTheirElementsSay()
        RunOnUi(Sub()
                    ' Title's three bytes are read as UTF-8, so the last two make one character
                    ' (see the Title assert), and DateUTC's eight zero bytes are a count from
                    ' Matroska's 2001-01-01 epoch.
                    Dim info As Byte() = M("Info", U("TimecodeScale", 2000000), F("Duration", 5000), El("Title", {&H54, &HC3, &HA9}),
                                           El("SegmentUID", {1, 2, 3}), El("DateUTC", New Byte(7) {}))
                    Dim seek As Byte() = M("SeekHead", M("Seek", El("SeekID", IdBytes("Cues")), U("SeekPosition", 1)))
                    Dim colour As Byte() = M("Colour", U("MatrixCoefficients", 9), M("MasteringMetadata", F("LuminanceMax", 1000)))
                    Dim tracks As Byte() = M("Tracks", M("TrackEntry", M("Video", U("PixelWidth", 4), colour)))
                    ' This Segment holds no Cues and no Void; only the elements whose display is
                    ' asserted below are built.
                    Dim tree As String = TreeText(OpenInProgram(WriteMkv(Header(), M("Segment", info, seek, tracks, Cluster()))).tvItems.Nodes)

                    Assert.Matches("TimecodeScale @ \d+ size\(\d+\) = 2000000\r?\n", tree)
                    ' Duration is scaled by this file's TimecodeScale: 5000 × 2000000 ns gives 10
                    ' seconds.
                    Assert.Matches("Duration @ \d+ size\(\d+\) = 10\r?\n", tree)
                    Assert.Matches("Title @ \d+ size\(\d+\) = T\u00e9\r?\n", tree)
                    Assert.Matches("SegmentUID @ \d+ size\(\d+\) = 1 2 3\r?\n", tree)
                    Assert.Matches("DateUTC @ \d+ size\(\d+\) = " & Text.RegularExpressions.Regex.Escape(New Date(2001, 1, 1).ToShortDateString()), tree)
                    ' A SeekID shows its bytes in hex, then the name of the element that ID
                    ' belongs to, in brackets.
                    Assert.Matches("SeekID @ \d+ size\(\d+\) = 0X1C 0X53 0XBB 0X6B  \(Cues\)\r?\n", tree)
                    Assert.Matches("Timecode @ \d+ size\(\d+\) = 12\r?\n", tree)
                    Assert.Matches("Colour @ \d+ size\(\d+\)\r?\n +MatrixCoefficients @ \d+ size\(\d+\) = 9\r?\n +MasteringMetadata @ .*\r?\n +LuminanceMax @ \d+ size\(\d+\) = 1000\r?\n", tree)
                    ' The block bytes give track 0x81 = 1, relative timecode 0x01F4 = 500 shown as
                    ' 0.5, and flags 0x80 = keyframe; 12 + 0.5 gives 12.5.
                    Assert.Matches("SimpleBlock @ \d+ size\(\d+\) =  \(key, track number 1, timecode 0.5 = 12.5, no lacing\)", tree)
                End Sub)
    End Sub

    <Fact>
    Public Sub SignedIntegersKeepTheirSign()
        RunOnUi(Sub()
                    ' These sizes exercise sign handling: 0xD8 is -40 as one signed byte,
                    ' 0xFFB3B4C0 is -5000000 in four bytes, and 1 followed by four zero bytes is
                    ' 2^32, positive because its top bit is clear.
                    Dim group As Byte() = M("BlockGroup", El("ReferenceBlock", {&HD8}), El("DiscardPadding", {&HFF, &HB3, &HB4, &HC0}),
                                            El("ReferenceBlock", {&H64}), El("DiscardPadding", {1, 0, 0, 0, 0}))
                    Dim cluster As Byte() = M("Cluster", U("Timecode", 12000), group, El("SimpleBlock", {&H81, &HFF, &HFE, &H80}))
                    Dim main As MKVInfo = OpenInProgram(WriteMkv(Header(), M("Segment", cluster)))
                    Dim tree As String = TreeText(main.tvItems.Nodes)

                    Assert.Matches("ReferenceBlock @ \d+ size\(\d+\) = -40\r?\n", tree)
                    Assert.Matches("DiscardPadding @ \d+ size\(\d+\) = -5000000\r?\n", tree)
                    Assert.Matches("ReferenceBlock @ \d+ size\(\d+\) = 100\r?\n", tree)
                    Assert.Matches("DiscardPadding @ \d+ size\(\d+\) = 4294967296\r?\n", tree)
                    ' The block's relative timecode 0xFFFE is -2, shown as -0.002, so the absolute
                    ' time is 12 - 0.002 = 11.998.
                    Assert.Matches("SimpleBlock @ \d+ size\(\d+\) =  \(key, track number 1, timecode -0.002 = 11.998, ", tree)
                    main.mnuDisplayHex.PerformClick()
                    ' In hex display the negative DiscardPadding is sign-extended to eight bytes
                    ' rather than kept at its four stored ones.
                    Assert.Matches("DiscardPadding @ 0X\w+ size\(0X\w+\) = 0XFFFFFFFFFFB3B4C0\r?\n", TreeText(main.tvItems.Nodes))
                End Sub)
    End Sub

    <Fact>
    Public Sub AnUnknownIdBecomesJunkAndParsingGoesOn()
        RunOnUi(Sub()
                    Dim info As Byte() = M("Info", U("TimecodeScale", 1000000), El("5F5F", {7, 7}), S("MuxingApp", "tests"),
                                           S("WritingApp", "tests"), F("Duration", 5000))
                    ' The offset of the unknown element is the header, plus 5 bytes for the
                    ' Segment's ID and one-byte size, 5 for Info's, and 7 for TimecodeScale
                    ' (1000000 needs three value bytes).
                    Dim junkAt As Integer = Header().Length + 5 + 5 + 7
                    ' The box reporting the unknown ID is answered Ignore, and parsing must then
                    ' carry on with the next element.
                    AnswerBox(DialogResult.Ignore)
                    Dim main As MKVInfo = OpenInProgram(WriteMkv(Header(), M("Segment", info)))

                    Assert.Equal({"No record for ID 5F5F at " & junkAt}, Messages)
                    Dim junk As TreeNode = FindNode(main.tvItems.Nodes, "Junk")
                    ' Junk covers the whole unknown element: its two-byte ID, one size byte and
                    ' two data bytes make 5.
                    Assert.Equal("Junk @ " & junkAt & " size(5)", junk.Text)
                    ' Parsing resumes right after the junk, and the Info's last child is still
                    ' read.
                    Assert.StartsWith("MuxingApp @ " & (junkAt + 5) & " ", junk.NextNode.Text)
                    Assert.StartsWith("Duration @ ", junk.Parent.LastNode.Text)
                End Sub)
    End Sub

End Class
