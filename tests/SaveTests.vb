Imports System.Xml

''' <summary>
''' File > Save to Text File, as XML or as text.
''' </summary>
Public Class SaveTests

    ''' <summary>
    ''' Queues the path as the answer to the save dialog before clicking the menu item; the
    ''' extension of the path decides between XML and text output, as the tests below show.
    ''' </summary>
    Private Shared Function SaveAs(ByVal main As MKVInfo, ByVal extension As String) As String
        Dim path As String = NewPath(extension)
        AnswerFileDialog(path)
        main.mnuSaveToText.PerformClick()
        Return path
    End Function

    <Fact>
    Public Sub AnXmlNameGivesElementsWithIdOffsetLengthAndValue()
        RunOnUi(Sub()
                    Dim mkv As String = SampleFile()
                    Dim doc As New XmlDocument()
                    doc.Load(SaveAs(OpenInProgram(mkv), ".xml"))

                    ' The root element is named after the .mkv file without its extension, encoded
                    ' as an XML name, so DecodeName restores it.
                    Assert.Equal(IO.Path.GetFileNameWithoutExtension(mkv), XmlConvert.DecodeName(doc.DocumentElement.Name))
                    Dim ebml As XmlElement = CType(doc.DocumentElement.FirstChild, XmlElement)
                    Assert.Equal("EBML", ebml.Name)
                    ' Length 35 counts only the header's data: six unsigned elements of 4 bytes
                    ' each (two-byte ID, size byte, one value byte) plus an 11-byte DocType
                    ' holding "matroska".
                    Assert.Equal({"1A45DFA3", "0", "35"}, {ebml.GetAttribute("ID"), ebml.GetAttribute("Offset"), ebml.GetAttribute("Length")})
                    Assert.Equal("matroska", ebml.SelectSingleNode("DocType/@Value").Value)
                    ' The first SeekID in the sample points at Info, so its value is Info's ID
                    ' bytes in hex.
                    Assert.Equal("0X15 0X49 0XA9 0X66", doc.SelectSingleNode("//SeekID/@Value").Value)
                End Sub)
    End Sub

    <Fact>
    Public Sub AnyOtherNameGivesTextIndentedByDepth()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    Dim lines As String() = File.ReadAllLines(SaveAs(main, ".txt"))

                    ' Each text line is indented with one tab per level of depth, starting with
                    ' one tab at the top level.
                    Assert.Equal(vbTab & main.tvItems.Nodes(0).Text, lines(0))
                    Assert.Equal(vbTab & vbTab & main.tvItems.Nodes(0).FirstNode.Text, lines(1))
                    ' One saved line is expected for each non-empty line of the tree's text.
                    Assert.Equal(TreeText(main.tvItems.Nodes).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length, lines.Length)
                End Sub)
    End Sub

    <Fact>
    Public Sub AnExistingFileIsKeptWhenTheOverwriteIsRefused()
        RunOnUi(Sub()
                    Dim main As MKVInfo = OpenInProgram(SampleFile())
                    Dim path As String = SaveAs(main, ".txt")
                    ' The first save created the file; its content is replaced so that any later
                    ' overwrite would show.
                    File.WriteAllText(path, "keep")
                    AnswerFileDialog(path)
                    AnswerBox(DialogResult.No)
                    ' The overwrite question is answered No, so the save must leave the file as it
                    ' was.
                    main.mnuSaveToText.PerformClick()

                    Assert.Equal({path & " already exists, overwrite?"}, Messages)
                    Assert.Equal("keep", File.ReadAllText(path))
                End Sub)
    End Sub

End Class
