Public Class ValidationTests

    <Fact>
    Public Sub AFileWithInfoTracksClustersAndCuesValidates()
        RunOnUi(Sub()
                    Dim list As List(Of String) = Validate(OpenInProgram(SampleFile()))

                    Assert.DoesNotContain(list, Function(s) s.Contains("no TrackInfo section"))
                    Assert.DoesNotContain(list, Function(s) s.Contains("no SegmentInfo was found"))
                    Assert.DoesNotContain(list, Function(s) s.Contains("doesn't have mandatory subitem"))
                    Assert.Equal("There were 1 voids for 3 bytes.", list.Last())
                End Sub)
    End Sub

    <Fact>
    Public Sub RepeatedLevelOneContainersAndEbmlLimitsAreReported()
        RunOnUi(Sub()
                    Dim path As String = WriteMkv(Header(maxSizeLength:=9), Segment(M("Tracks", Track(2, 2, "A_VORBIS"))))
                    Dim list As List(Of String) = Validate(OpenInProgram(path))

                    Assert.Contains("Multiple TrackInfo container found.", list)
                    Assert.Contains("EBMLMaxSize of 9 is greater than 8 (max allowed)", list)
                End Sub)
    End Sub

End Class
