''' <summary>
''' Checks the Validation window on small built files. Most tests open a file, take the lines
''' returned by Validate, and look for expected messages or their absence. One test drives the
''' window with a timer tick, cancelling a check while a message box is open and then starting
''' again. The rest cover validating with no file, validating with hex display turned on, and saving
''' the status list.
''' </summary>
Public Class ValidationTests

    <Fact>
    Public Sub AFileWithInfoTracksClustersAndCuesValidates()
        RunOnUi(Sub()
                    ' The sample has Info, Tracks, a Cluster and Cues, so none of the
                    ' missing-section or mandatory-subitem messages may appear.
                    Dim list As List(Of String) = Validate(OpenInProgram(SampleFile()))

                    Assert.DoesNotContain(list, Function(s) s.Contains("no TrackInfo section"))
                    Assert.DoesNotContain(list, Function(s) s.Contains("no SegmentInfo was found"))
                    Assert.DoesNotContain(list, Function(s) s.Contains("doesn't have mandatory subitem"))
                    ' The Segment's one Void is 3 bytes in all: a one-byte ID, a one-byte size and
                    ' one data byte.
                    Assert.Equal("There were 1 voids for 3 bytes.", list.Last())
                End Sub)
    End Sub

    <Fact>
    Public Sub RepeatedLevelOneContainersAndEbmlLimitsAreReported()
        RunOnUi(Sub()
                    ' A maximum size length of 9 exceeds the limit of 8, and the extra Tracks
                    ' added at the Segment's end makes a second track container.
                    Dim path As String = WriteMkv(Header(maxSizeLength:=9), Segment(M("Tracks", Track(2, 2, "A_VORBIS"))))
                    Dim list As List(Of String) = Validate(OpenInProgram(path))

                    Assert.Contains("Multiple TrackInfo container found.", list)
                    Assert.Contains("EBMLMaxSize of 9 is greater than 8 (max allowed)", list)
                End Sub)
    End Sub

    <Fact>
    Public Sub ACancelInTheLastElementGivesNoTotalsAndStartChecksAfresh()
        RunOnUi(Sub()
                    ' Segment puts this extra SeekHead after Cues, so the Void inside its Seek
                    ' lies in the last element of the file.
                    Dim seeks As Byte() = M("SeekHead", M("Seek", El("SeekID", IdBytes("Info")), U("SeekPosition", 3), El("Void", {0})))
                    Dim main As MKVInfo = OpenInProgram(WriteMkv(Header(), Segment(seeks)))
                    Dim runs As New List(Of String())
                    ' The Void in the last Seek opens a box in the Segment, the last top-level
                    ' element. Cancel is clicked while it is open, as a click that DoEvents lets in
                    ' runs within the check, and Start once the check is back.
                    OnEveryTick(Sub()
                                    Dim v As Validation = Application.OpenForms.OfType(Of Validation)().FirstOrDefault()
                                    ' Only the first pass through the window is recorded; later
                                    ' ticks do nothing.
                                    If v Is Nothing OrElse runs.Count > 0 Then Return
                                    ' The button reads Cancel while a check is running; a click is
                                    ' made only while another modal form, the box opened by the
                                    ' Void, is showing.
                                    If v.btnStartValidation.Text = "Cancel" Then
                                        If Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Modal AndAlso f IsNot v) Then CallPrivate(v.btnStartValidation, "OnClick", EventArgs.Empty)
                                    Else
                                        ' The check has stopped, and the list it left behind is
                                        ' taken as the first run.
                                        runs.Add(v.lbValidStatus.Items.Cast(Of String)().ToArray())
                                        ' After the tick, so that the timer answers the box again.
                                        v.BeginInvoke(New Action(Sub()
                                                                     v.btnStartValidation.PerformClick()
                                                                     ' Only the lines added by the second run are kept,
                                                                     ' by skipping as many as the first run produced.
                                                                     runs.Add(v.lbValidStatus.Items.Cast(Of String)().Skip(runs(0).Length).ToArray())
                                                                     v.Close()
                                                                 End Sub))
                                    End If
                                End Sub)
                    ' The queued answer only checks that the window is shown modally; the timer
                    ' above does the clicking.
                    AnswerDialog(Of Validation)(Sub(v) Assert.True(v.Modal))
                    main.mnuValidate.PerformClick()

                    ' A cancelled check must not print totals.
                    Assert.DoesNotContain(runs(0), Function(s) s.StartsWith("There were "))
                    ' Had the counts from the cancelled run carried over, Info and Tracks would be
                    ' counted twice and reported as multiple containers.
                    Assert.DoesNotContain(runs(1), Function(s) s.StartsWith("Multiple "))
                    ' Two Voids of 3 bytes each: the Segment's own and the one in the extra Seek.
                    Assert.Equal("There were 2 voids for 6 bytes.", runs(1).Last())
                End Sub)
    End Sub

    <Fact>
    Public Sub WithNoFileThereIsNothingToValidate()
        RunOnUi(Sub()
                    StartProgram().mnuValidate.PerformClick()
                    Assert.Equal({"Nothing to validate, please open a file."}, Messages)
                End Sub)
    End Sub

    <Fact>
    Public Sub TheDocTypeAndItsVersionsAreChecked()
        RunOnUi(Sub()
                    ' The header declares DocType webm and DocTypeVersion 3, above its
                    ' DocTypeReadVersion of 2.
                    Dim list As List(Of String) = Validate(OpenInProgram(WriteMkv(Header("webm", docTypeVersion:=3), Segment())))

                    Assert.Contains("Invalid DocType of webm", list)
                    Assert.Contains("3 is greater than the supported version for DocTypeVersion.", list)
                    Assert.Contains("DocTypeVersion (3) is greater than DocTypeReadVersion (2)", list)
                End Sub)
    End Sub

    <Fact>
    Public Sub SeekPointsMustLeadToTheirElement()
        RunOnUi(Sub()
                    ' Position 3 is just after the 3-byte Void, where Info starts, so the Tags
                    ' seek finds Info's ID there; 100000 lies past the end of the file.
                    Dim seeks As Byte() = M("SeekHead", M("Seek", El("SeekID", IdBytes("Tags")), U("SeekPosition", 3)),
                                            M("Seek", El("SeekID", IdBytes("Cues")), U("SeekPosition", 100000)))
                    Dim list As List(Of String) = Validate(OpenInProgram(WriteMkv(Header(), Segment(seeks))))

                    Assert.Contains("Seek at  points to 3  which should have a 1254C367 but actually has a 1549A966", list)
                    Assert.Contains("Seek for 1C53BB6B points past the end of the file.", list)
                End Sub)
    End Sub

    <Fact>
    Public Sub TracksAndWhatRefersToThemAreChecked()
        RunOnUi(Sub()
                    ' The PixelCropTop of 2 is expected to be reported together with the
                    ' unconstrained aspect ratio; the entry also lacks TrackUID and pairs a video
                    ' type with an audio codec.
                    Dim video As Byte() = M("Video", U("PixelWidth", 4), U("PixelHeight", 4), U("PixelCropTop", 2))
                    Dim tracks As Byte() = M("Tracks", M("TrackEntry", U("TrackNumber", 3), U("TrackType", 1), S("CodecID", "A_VORBIS"), video))
                    Dim cues As Byte() = M("Cues", M("CuePoint", U("CueTime", 0), M("CueTrackPositions", U("CueTrack", 7), U("CueClusterPosition", 1))))
                    ' Cluster(&H85) puts its block on track 5 (0x85 as a size-coded number), and
                    ' the Cues name track 7; only tracks 1 and 3 exist.
                    Dim list As List(Of String) = Validate(OpenInProgram(WriteMkv(Header(), Segment(tracks, Cluster(&H85), cues))))

                    Assert.Contains("TrackEntry doesn't have mandatory subitem TrackUID", list)
                    Assert.Contains("Track 3 has a codec A_VORBIS which doesn't appear valid", list)
                    Assert.Contains("Video track has unconstrained aspect ration and a top crop of 2", list)
                    Assert.Contains("Track 5 referenced in block is not valid.", list)
                    Assert.Contains("CueTrack references track 7, which isn't a valid track.", list)
                End Sub)
    End Sub

    <Fact>
    Public Sub AFileShownInHexValidatesAlike()
        RunOnUi(Sub()
                    ' The hex display setting is saved first, so the file opened next is shown in
                    ' hex; validation must give the same result as in decimal.
                    StartProgram().SaveSetting("Preferences", "displayHex", "True")
                    Dim list As List(Of String) = Validate(OpenInProgram(SampleFile(), keepSettings:=True))

                    Assert.DoesNotContain(list, Function(s) s.Contains("but no"))
                    Assert.Equal("There were 1 voids for 3 bytes.", list.Last())
                End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesTheListToAFile()
        RunOnUi(Sub()
                    Dim path As String = NewPath(".txt")
                    Dim list As New List(Of String)
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    ' The answer copies the status list, saves it through the file dialog and
                    ' closes the window; the saved lines must match the list one for one.
                    AnswerDialog(Of Validation)(Sub(v)
                                                    list.AddRange(v.lbValidStatus.Items.Cast(Of String)())
                                                    AnswerFileDialog(path)
                                                    v.btnSave.PerformClick()
                                                    v.Close()
                                                End Sub)
                    main.mnuValidate.PerformClick()

                    Assert.Equal(list, File.ReadAllLines(path))
                End Sub)
    End Sub

End Class
