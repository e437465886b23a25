''' <summary>
''' Builds the small Matroska files that the tests open. An element is named as in
''' GenCode.BuildMKVItems, or given by its ID in hex when it is not there.
''' </summary>
Friend Module Mkv

    Friend Function IdBytes(ByVal name As String) As Byte()
        If GenCode.MKVItems.Count = 0 Then GenCode.BuildMKVItems()
        Dim id As String = name
        For Each item As GenCode.MKVItem In GenCode.MKVItems.Values
            If item.name = name Then id = item.ID
        Next
        Return Enumerable.Range(0, id.Length \ 2).Select(Function(i) Convert.ToByte(id.Substring(2 * i, 2), 16)).ToArray()
    End Function

    ''' <summary>
    ''' An element: its ID, its size (one byte below 127, else eight) and its data.
    ''' </summary>
    Friend Function El(ByVal name As String, ByVal data As Byte()) As Byte()
        Dim size As Byte() = NumberToByteArray(CLng(data.Length), 8)
        If data.Length < 127 Then
            size = {CByte(&H80 Or data.Length)}
        Else
            size(0) = 1
        End If
        Return IdBytes(name).Concat(size).Concat(data).ToArray()
    End Function

    Friend Function M(ByVal name As String, ByVal ParamArray children As Byte()()) As Byte()
        Return El(name, children.SelectMany(Function(c) c).ToArray())
    End Function

    Friend Function U(ByVal name As String, ByVal value As Long) As Byte()
        Dim width As Integer = 1
        Do While width < 8 AndAlso value >> (8 * width) <> 0
            width += 1
        Loop
        Return El(name, NumberToByteArray(value, width))
    End Function

    Friend Function S(ByVal name As String, ByVal text As String) As Byte()
        Return El(name, System.Text.Encoding.ASCII.GetBytes(text))
    End Function

    Friend Function F(ByVal name As String, ByVal value As Double) As Byte()
        Return El(name, BitConverter.GetBytes(value).Reverse().ToArray())
    End Function

    Friend Function Header(Optional ByVal docType As String = "matroska", Optional ByVal maxSizeLength As Integer = 8,
                           Optional ByVal docTypeVersion As Integer = 2) As Byte()
        Return M("EBML", U("EBMLVersion", 1), U("EBMLReadVersion", 1), U("EBMLMaxIDLength", 4),
                 U("EBMLMaxSizeLength", maxSizeLength), S("DocType", docType),
                 U("DocTypeVersion", docTypeVersion), U("DocTypeReadVersion", 2))
    End Function

    Friend Function Info() As Byte()
        Return M("Info", U("TimecodeScale", 1000000), S("MuxingApp", "tests"), S("WritingApp", "tests"), F("Duration", 5000))
    End Function

    Friend Function Track(ByVal number As Integer, ByVal type As Integer, ByVal codec As String) As Byte()
        Return M("TrackEntry", U("TrackNumber", number), U("TrackUID", number), U("TrackType", type), S("CodecID", codec))
    End Function

    ''' <summary>
    ''' A simple block of track 1 at 500 (0.5 s) past the cluster's timecode, a keyframe.
    ''' </summary>
    Friend Function Cluster(Optional ByVal track As Byte = &H81) As Byte()
        Return M("Cluster", U("Timecode", 12000), El("SimpleBlock", {track, &H1, &HF4, &H80, &H48, &H69}))
    End Function

    ''' <summary>
    ''' A Segment of a Void, then Info, Tracks (one subtitle track), a SeekHead pointing at those
    ''' two, a Cluster and Cues; more elements go at its end.
    ''' </summary>
    Friend Function Segment(ByVal ParamArray more As Byte()()) As Byte()
        Dim void As Byte() = El("Void", {0})
        Dim inf As Byte() = Info()
        Dim tracks As Byte() = M("Tracks", Track(1, 17, "S_TEXT/UTF8"))
        Dim seeks As Byte() = M("SeekHead", M("Seek", El("SeekID", IdBytes("Info")), U("SeekPosition", void.Length)),
                                M("Seek", El("SeekID", IdBytes("Tracks")), U("SeekPosition", void.Length + inf.Length)))
        Dim clusterPosition As Integer = void.Length + inf.Length + tracks.Length + seeks.Length
        Dim cues As Byte() = M("Cues", M("CuePoint", U("CueTime", 12000),
                                         M("CueTrackPositions", U("CueTrack", 1), U("CueClusterPosition", clusterPosition))))
        Return M("Segment", {void, inf, tracks, seeks, Cluster(), cues}.Concat(more).ToArray())
    End Function

    Friend Function WriteMkv(ByVal ParamArray parts As Byte()()) As String
        Dim path As String = NewPath(".mkv")
        File.WriteAllBytes(path, parts.SelectMany(Function(p) p).ToArray())
        Return path
    End Function

    ''' <summary>
    ''' The usual test file: the header and the Segment above.
    ''' </summary>
    Friend Function SampleFile() As String
        Return WriteMkv(Header(), Segment())
    End Function

End Module
