Imports System.IO

Public Class Validation

    Friend Delegate Sub CheckNodeFunction(ByVal tn As TreeNode)

    Private Structure CheckNodeStruct
        Public ID As String
        Public fnc As CheckNodeFunction
    End Structure

    Private Enum MsgType
        Info = 0
        Warning = 1
        ErrorMsg = 2
    End Enum


    'Sets max value for EBMLReadVersion that the app supports.
    Const supportedEBMLReadVersion As Integer = 2

    'Sets max value for EBMLVersion that the app supports.
    Const supportedEBMLVersion As Integer = 2

    'Sets max value of EBMLMaxIDLength that the app supports.
    Const maxEBMLMaxIDLength As Integer = 4

    'Sets max value of EBMLMaxSize that the app supports.
    Const maxEBMLMaxSize As Integer = 8


    'Used to easily check additional requirements when it's read into the tree
    Dim CheckNodeFunctions As Dictionary(Of String, CheckNodeFunction) = New Dictionary(Of String, CheckNodeFunction)

    'Used to read the Matroska file.
    Dim br As BinaryReader

    Dim firstNode As Boolean = True

    'Holds the total voids and the number of voids, for stats purposes at end.
    Dim totalVoids As Long
    Dim numVoids As Integer

    'Holds the doctype version and read version to be compared.
    Dim docTypeVersion, docTypeReadVersion As Integer

    'Set to true when Specific Element is referenced
    Dim SegmentInfoReferenced As Boolean
    Dim TrackInfoReferenced As Boolean
    Dim CuesReferenced As Boolean
    Dim TagsReferenced As Boolean
    Dim ChaptersReferenced As Boolean
    Dim AttachmentsReferenced As Boolean
    Dim SecondaryReferenced As Boolean

    'Flags to indicate if a SegInfo has been found 
    ' Cluster
    ' A level one element
    ' SeekHead
    Dim foundSegInfo, foundSeekHead As Boolean
    Dim foundCluster As Boolean

    'Contains the top level offsets where in the file the element resides
    Dim attachmentsOffset, chaptersOffset, cuesOffset, seekHeadOffset As Long
    Dim segmentInfoOffset, tagsOffset, trackInfoOffset As Long

    'Lists the valid codecs.
    Dim videoCodecs() As String = {"V_MS/VFW/FOURCC", "V_UNCOMPRESSED", "V_MPEG4/ISO/*",
                                   "V_MPEG*", "V_REAL/*", "V_QUICKTIME", "V_THEORA", "V_PRORES"}
    Dim audioCodecs() As String = {"A_MPEG/*", "A_PCM/*", "A_MPC", "A_AC3*", "A_ALAC",
                                   "A_DTS*", "A_VORBIS", "A_FLAC", "A_REAL/*", "A_MS/ACM",
                                   "A_AAC*", "A_QUICKTIME*", "A_TTA1", "A_WAVPACK4"}
    Dim subtitleCodecs() As String = {"S_TEXT/*", "S_IMAGE/BMP", "S_VOBSUB", "S_KATE"}


    'Holds the tracks found.
    Dim tracks As New ArrayList()

    ''' <summary>
    ''' Setup for the validation form.
    ''' </summary>
    ''' <param name="sender">Unused.</param>
    ''' <param name="e">Unused.</param>
    ''' <remarks>The form is setup to go and call the start validation when it's displayed.</remarks>
    Private Sub Validation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CreateCheckNodeFunctions()
        ' Calling the click handler directly starts validation when the form loads.
        ' CreateCheckNodeFunctions must run first because CheckNode looks up that dictionary.
        btnStartValidation_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Event handler when Start of Cancel it hit, this drives the main validation loop.
    ''' </summary>
    ''' <param name="sender"> Unused.</param>
    ''' <param name="e">  Unused.</param>
    ''' <remarks>This is the main event for the form.  From this handler, the MKV file is opened and then parsed
    ''' and looked at.</remarks>
    Private Sub btnStartValidation_Click(sender As Object, e As EventArgs) Handles btnStartValidation.Click
        ' The button text doubles as the run state. "Start" means idle and "Cancel" means a walk
        ' is running, because DoEvents lets a second click enter this handler during the walk.
        If btnStartValidation.Text = "Start" Then
            ' The file is opened with FileShare.ReadWrite so it can stay open elsewhere while this
            ' form reads it. br must be open before the walk because ValidateSeekPoint reads from
            ' it.
            Try
                br = New BinaryReader(File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Catch ex As Exception
                LogError("Could not open " & fileName & ", " & ex.Message)
                Return
            End Try

            ' A new Start checks the tree afresh, so nothing found by an earlier run is kept.
            cancel = False
            firstNode = True
            totalVoids = 0
            numVoids = 0
            docTypeVersion = 0
            docTypeReadVersion = 0
            SegmentInfoReferenced = False
            TrackInfoReferenced = False
            CuesReferenced = False
            TagsReferenced = False
            ChaptersReferenced = False
            AttachmentsReferenced = False
            SecondaryReferenced = False
            foundSegInfo = False
            foundSeekHead = False
            foundCluster = False
            attachmentsOffset = 0
            chaptersOffset = 0
            cuesOffset = 0
            seekHeadOffset = 0
            segmentInfoOffset = 0
            tagsOffset = 0
            trackInfoOffset = 0
            tracks.Clear()

            btnStartValidation.Text = "Cancel"
            ' The walk runs on the UI thread. DoEvents repaints the button and lets a Cancel click
            ' be handled between nodes.
            Application.DoEvents()

            'Walk through the tree.  For each node, skipping the EBML component
            'confirm the sub-elements are all there.  Eg the VideoTrack item should have
            'CodecID, DefaultDuration, Name and Number and UID, then for video it needs PixelWidth/Height
            'for audio it needs Channels and Frequency (I think)
            If skipClusters Then LogStatus("Skip Clusters has been selected, Clusters will not be validated.")
            LogStatus("Validation starting ...")
            ' Nodes are visited in tree order, and each parent's extra check runs before its
            ' children. ValidateTrack fills tracks as TrackEntry nodes are met, so ValidateBlock
            ' and ValidateCueTrackPositions only accept tracks whose TrackEntry was visited
            ' earlier in the walk.
            For Each n As TreeNode In MKVInfo.tvItems.Nodes
                CheckNode(n)
                ' Checked after each node, so a Cancel in the last one stops the walk too. The flag
                ' is cleared so that the next Start is not stopped straight away.
                If cancel Then
                    cancel = False
                    br.Close()
                    Return
                End If
            Next

            'Check to see that if an Element is referenced, there is a Seek to it.
            CheckSeekReference(SegmentInfoReferenced, "Segment Info")
            CheckSeekReference(TrackInfoReferenced, "Track Info")
            CheckSeekReference(CuesReferenced, "Cues")
            CheckSeekReference(TagsReferenced, "Tags")
            CheckSeekReference(ChaptersReferenced, "Chapters")
            CheckSeekReference(AttachmentsReferenced, "Attachments")
            CheckSeekReference(SecondaryReferenced, "Secondary SeekHead")

            'DocTypeVersion and DocTypeReadVersion have a different form of evaluation
            If Not docTypeReadVersion = 0 AndAlso Not docTypeVersion = 0 AndAlso docTypeVersion > docTypeReadVersion Then
                LogViolation("DocTypeVersion (" & docTypeVersion & ") is greater than DocTypeReadVersion (" & docTypeReadVersion & ")", MsgType.ErrorMsg)
            End If

            If Not foundSegInfo Then
                LogViolation("No Segment Info element found", MsgType.ErrorMsg)
            End If
            If Not foundSeekHead Then
                LogViolation("No SeekHead found", MsgType.ErrorMsg)
            End If
            If foundCluster Then
                ' An offset of 0 means no such element was recorded. A -1 from GetAddress is
                ' nonzero, so it counts as present.
                If cuesOffset = 0 Then
                    LogViolation("The segment has Clusters but no Cues section (bad for seeking", MsgType.Warning)
                End If
                If trackInfoOffset = 0 Then
                    LogViolation("The segment has Clusters but no TrackInfo section", MsgType.Warning)
                End If
            End If
            If cuesOffset <> 0 Then
                If segmentInfoOffset = 0 Then
                    LogViolation("A Cues (index) is defined but no SegmentInfo was found", MsgType.Warning)
                End If
            End If

            'Report the number and total size of the voids.
            LogViolation("There were " & numVoids & " voids for " & totalVoids & " bytes.", MsgType.Info)

            'Log when the validation is complete.
            LogStatus("Validation complete.")
            btnStartValidation.Text = "Start"
            br.Close()
        Else
            btnStartValidation.Text = "Start"
            ' This handler runs nested inside the running walk through DoEvents. Setting cancel
            ' makes CheckNode and the outer loop return at their next check.
            cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Handles when a save option is clicked.  This save all messages in the underlying listbox
    ''' to a file.
    ''' </summary>
    ''' <param name="sender">Unused.</param>
    ''' <param name="e">Unused.</param>
    ''' <remarks>The message list is saved into a text file, one message per line.  If an error
    ''' occurs during open, it notifies user.</remarks>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim ofd As New OpenFileDialog
        Dim file As StreamWriter

        ofd.AddExtension = True
        ofd.Multiselect = False

        ' A name that does not exist yet can be chosen. StreamWriter replaces an existing file.
        ofd.CheckFileExists = False
        ofd.Filter = "Validation Log File (*.txt)|*.txt"
        ofd.Title = "Create Validation Log File"

        ' An empty lastDir falls back to the current directory.
        If lastDir = "" Then
            ofd.InitialDirectory = Environment.CurrentDirectory
        Else
            ofd.InitialDirectory = lastDir
        End If

        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                file = New StreamWriter(ofd.FileName)
            Catch ex As Exception
                LogError("Could not open " & ofd.FileName)
                Return
            End Try

            ' Every item in the list is a string, so each one is written as a single line.
            For Each s As String In lbValidStatus.Items
                file.WriteLine(s)
            Next
            file.Close()
        End If

    End Sub

    ''' <summary>
    ''' Sets up which functions are called when the particular node is found when walking
    ''' the tree.
    ''' </summary>
    ''' <remarks>Each node name, if in the Check list, is maped to the function the provides
    ''' the extra check.</remarks>
    Private Sub CreateCheckNodeFunctions()

        ' Keys are element names as taken from the text before the first space in a node.
        ' Dictionary.Add throws on a duplicate key, so this must run only once per form instance.
        CheckNodeFunctions.Add("EBMLMaxIDLength", AddressOf ValidateEBMLMaxIDLength)
        CheckNodeFunctions.Add("EBMLMaxSizeLength", AddressOf ValidateEBMLMaxSize)
        CheckNodeFunctions.Add("Seek", AddressOf ValidateSeekPoint)
        CheckNodeFunctions.Add("DocType", AddressOf ValidateDocType)
        CheckNodeFunctions.Add("DocTypeVersion", AddressOf ValidateVersion)
        CheckNodeFunctions.Add("DocTypeReadVersion", AddressOf ValidateReadVersion)
        CheckNodeFunctions.Add("Video", AddressOf ValidateVideo)
        ' Block and SimpleBlock share one validator because both carry the track number in the
        ' same text form.
        CheckNodeFunctions.Add("Block", AddressOf ValidateBlock)
        CheckNodeFunctions.Add("SimpleBlock", AddressOf ValidateBlock)
        CheckNodeFunctions.Add("TrackEntry", AddressOf ValidateTrack)
        CheckNodeFunctions.Add("Attachments", AddressOf ValidateAttachments)
        CheckNodeFunctions.Add("Chapters", AddressOf ValidateChapters)
        CheckNodeFunctions.Add("Cues", AddressOf ValidateCues)
        CheckNodeFunctions.Add("SeekHead", AddressOf ValidateSeekHead)
        CheckNodeFunctions.Add("Info", AddressOf ValidateSegmentInfo)
        CheckNodeFunctions.Add("Tags", AddressOf ValidateTags)
        CheckNodeFunctions.Add("Tracks", AddressOf ValidateTrackInfo)
        CheckNodeFunctions.Add("CueTrackPositions", AddressOf ValidateCueTrackPositions)
        CheckNodeFunctions.Add("Cluster", AddressOf ValidateCluster)
        CheckNodeFunctions.Add("Void", AddressOf TallyVoids)
    End Sub

    ''' <summary>
    ''' Log whether a particular element is referenced in the seek head.
    ''' </summary>
    ''' <param name="b">Boolean indicating whether particular element name 
    ''' is fround in the seekhead.</param>
    ''' <param name="l">String used for error message display.</param>
    Private Sub CheckSeekReference(ByVal b As Boolean, ByVal l As String)
        If Not b Then
            LogViolation(l & " was not referenced in the Primary Seek", MsgType.Warning)
        End If
    End Sub

    Private Function ElementNameFromNode(ByVal tName As String) As String
        Dim ind As Integer = tName.IndexOf(" ")
        If ind = -1 Then
            LogError("Invalid node: " & tName & ", it will be ignored.")
            Return ""
        End If
        Return tName.Substring(0, ind)
    End Function

    ''' <summary>
    ''' Using the name of the Node in the passed tree node to get
    ''' more information stored on the element definition as well as the
    ''' code behind it.
    ''' </summary>
    ''' <param name="tn">The tree node to begin checking at</param>
    ''' <remarks>Called recursively.</remarks>
    Private Sub CheckNode(ByVal tn As TreeNode)

        Dim el As GenCode.MKVItem = Nothing
        Dim mandatoryItemList() As String
        Dim itemList As New ArrayList
        Dim itemName As String
        Dim ind As Integer

        If cancel Then
            Return
        End If

        ' Checked here so that a malformed node is logged once and none of its children are
        ' visited.
        ind = tn.Text.IndexOf(" ")
        If ind = -1 Then
            LogError("Invalid node in tree: " & tn.Text & ", it will be ignored.")
            Return
        End If
        Dim code As String
        Dim elName As String

        elName = ElementNameFromNode(tn.Text)

        If elName = "Info" Then
            foundSegInfo = True
        End If
        If elName = "SeekHead" Then
            foundSeekHead = True
        End If


        ' Only the first node visited by this form is checked, and that is the first root of the
        ' tree.
        If firstNode Then
            firstNode = False
            If elName <> "EBML" Then
                LogViolation("First node is not an EBML", MsgType.ErrorMsg)
            End If
        End If

        'Get the element ID of the Node
        code = NameToID(elName)
        ' An unknown name returns here, so none of that node's children are checked.
        If code = "" Then
            LogViolation("Invalid node name: " & elName, MsgType.ErrorMsg)
            Return
        End If

        'Do the extra check if one is defined
        If CheckNodeFunctions.ContainsKey(elName) Then
            Dim cnf As CheckNodeFunction = CheckNodeFunctions(elName)
            ' The extra check runs before the mandatory check and before recursion. This lets
            ' container handlers record state, such as track numbers, before their children are
            ' visited.
            cnf(tn)
        End If

        'Get the element stored in MKVItems for this definition.
        el = CType(GenCode.MKVItems(code), GenCode.MKVItem)

        'If the element is not a container, then there aren't any mandatory items to check.
        If Not el.container Then
            ' Non-containers return here without recursing.
            Return
        End If

        'Get the mandatory list for the element.
        mandatoryItemList = CType(mandatoryItemsHash(elName), String())

        'If there isn't a mandatory items list, don't check it, also container with
        'no children may appear valid.
        If mandatoryItemList IsNot Nothing Then
            For Each subEl As TreeNode In tn.Nodes
                ind = subEl.Text.IndexOf(" ")
                If ind = -1 Then
                    LogError("Invalid node in tree: " & subEl.Text & ", it will be ignored.")
                    Continue For
                End If

                itemName = ElementNameFromNode(subEl.Text)
                ' itemList holds each child name once, so only presence is tested, not how many
                ' times a child appears.
                If Not itemList.Contains(itemName) Then
                    itemList.Add(itemName)
                End If
            Next

            For Each item As String In mandatoryItemList
                If Not itemList.Contains(item) Then
                    lbValidStatus.Items.Add(elName & " doesn't have mandatory subitem " & item)
                    Application.DoEvents()
                End If
            Next
        End If

        ' Recursion depth equals the tree depth.
        For Each subNd As TreeNode In tn.Nodes
            CheckNode(subNd)
        Next

    End Sub

    ''' <summary>
    ''' Does extra validation on a seek point to verify it is referencing valid information in the file.
    ''' </summary>
    ''' <param name="tn">The tree node that's the first level under Seek.</param>
    ''' <remarks>Checks the referenced address exists in the file and that it points to the correct object.</remarks>
    Private Sub ValidateSeekPoint(ByVal tn As TreeNode)

        Dim mk As MKID
        Dim id As String = ""
        Dim address As Long

        ' Children are told apart by the MKID in their Tag, not by their text.
        For Each n As TreeNode In tn.Nodes
            'Find the seek ID, if present get it's id value.
            mk = n.Tag
            Select Case (mk.ID)
                Case "53AB"
                    Dim val As String
                    Dim eq As Integer
                    eq = n.Text.IndexOf("=")
                    If eq = -1 Then
                        LogViolation(n.Text & " not valid for a SeekID", MsgType.ErrorMsg)
                        Continue For
                    End If

                    ' The text after "= " has "0X" and spaces removed and is cut at the first "(".
                    ' For example "0X1C53BB6B (x)" gives "1C53BB6B".
                    val = n.Text.Substring(eq + 2)
                    id = val.Replace("0X", "").Replace(" ", "")

                    eq = id.IndexOf("(")
                    If eq = -1 Then
                        LogViolation(id & " not valid for SeekID", MsgType.ErrorMsg)
                        Continue For
                    End If
                    id = id.Substring(0, eq)

                    'Check for the element name that the id is seeking to
                    Select Case (id)
                        Case "1549A966"
                            SegmentInfoReferenced = True
                        Case "1654AE6B"
                            TrackInfoReferenced = True
                        Case "1C53BB6B"
                            CuesReferenced = True
                        Case "1254C367"
                            TagsReferenced = True
                        Case "1043A770"
                            ChaptersReferenced = True
                        Case "1941A469"
                            AttachmentsReferenced = True
                        Case "114D9B74"
                            SecondaryReferenced = True
                        ' Cluster targets are accepted without setting a flag.
                        Case "1F43B675"
                            'This is used as the cluster case - enables to check the cluster read in 
                            'by walking the tree as a seek point back.
                            'We do the check back, so nothing additional needs to be done here.
                        Case Else
                            LogViolation("Seek points to a " & id & " which is not a level one element.", MsgType.Warning)
                    End Select


                Case "53AC"
                    'Get seek position
                    Dim val As String
                    Dim eq As Integer
                    eq = n.Text.IndexOf("=")
                    If eq = -1 Then
                        LogViolation(n.Text & " not valid for SeekPosition", MsgType.ErrorMsg)
                        Continue For
                    End If
                    If displayHex Then
                        ' In hex mode the 4 characters skipped are "= " plus the two-character hex
                        ' prefix. In decimal mode only "= " is skipped.
                        val = n.Text.Substring(eq + 4)
                        If Not Long.TryParse(val, Globalization.NumberStyles.HexNumber, Nothing, address) Then
                            LogViolation(n.Text & " has an invalid position", MsgType.ErrorMsg)
                        End If
                    Else
                        val = n.Text.Substring(eq + 2)
                        If Not Long.TryParse(val, address) Then
                            LogViolation(n.Text & " has an invalid position", MsgType.ErrorMsg)
                        Else
                            ' SeekPosition is relative to the segment, so segmentOffset is added
                            ' to get a file offset. For example, a position of 4096 with a
                            ' segmentOffset of 52 is checked against byte 4148 of the file.
                            If address + segmentOffset > br.BaseStream.Length Then
                                LogViolation("Seek for " & id & " points past the end of the file.", MsgType.ErrorMsg)
                                ' There is no element there to read back.
                                Return
                            End If
                        End If
                    End If

                Case Else
                    LogError("Invalid Element in Seek: " & mk.ID)
            End Select
        Next

        ' id and address hold the last SeekID and SeekPosition found among the children. An
        ' address of 0 counts as missing.
        If id = "" OrElse address = 0 Then
            LogViolation("Seek at  doesn't have a SeekID and a Seekposition", MsgType.ErrorMsg)
            Return
        End If

        'Verify the address has the element and that it's the id element
        br.BaseStream.Position = address + segmentOffset
        mk = GetID(br)
        If mk.ID <> id Then
            LogViolation("Seek at  points to " & address & "  which should have a " & id & " but actually has a " & mk.ID, MsgType.ErrorMsg)
        End If

    End Sub

    ''' <summary>
    ''' Records the tracks that are valid and does extra valdation
    ''' on the track - checking that the right codec is used for
    ''' each track.
    ''' </summary>
    ''' <param name="tn">The tree node to start checking at.</param>
    ''' <remarks>TrackType and CodeID are checked that codec is appropriate
    ''' for the track type.</remarks>
    Private Sub ValidateTrack(ByVal tn As TreeNode)

        Dim TrackNumber, TrackType As Integer
        Dim elName As String
        Dim codecFound As Boolean
        Dim s1 As String

        For Each subNd As TreeNode In tn.Nodes
            elName = ElementNameFromNode(subNd.Text)
            Select Case (elName)
                Case "TrackNumber"
                    TrackNumber = GetInteger(subNd.Text)
                    ' The number is recorded as soon as it is read, before the codec check, and a
                    ' -1 from GetInteger is recorded too.
                    tracks.Add(TrackNumber)
                Case "TrackType"
                    TrackType = GetInteger(subNd.Text)
                Case "CodecID"
                    s1 = GetString(subNd.Text)
                    If s1 <> s1.ToUpper Then
                        LogViolation("CodecID " & s1 & " should be uppercase.", MsgType.ErrorMsg)
                    End If
                    ' TrackType must come before CodecID among the TrackEntry children. If it
                    ' comes after, TrackType is still 0 here, the Case Else is taken, and both the
                    ' track type message and the codec warning are logged.
                    Select Case TrackType
                        Case 1
                            For Each c As String In videoCodecs
                                ' A list entry ending in "*" matches any codec that contains the
                                ' entry minus the star anywhere in it, not only at the start. For
                                ' example "A_AAC*" matches "A_AAC/MPEG4/LC". Entries without a
                                ' star need an exact, case-sensitive match.
                                If (c.Contains("*") AndAlso s1.Contains(c.Substring(0, c.Length - 1))) OrElse
                                    c = s1 Then
                                    codecFound = True
                                    Exit For
                                End If
                            Next
                        Case 2
                            For Each c As String In audioCodecs
                                If (c.Contains("*") AndAlso s1.Contains(c.Substring(0, c.Length - 1))) OrElse
                                    c = s1 Then
                                    codecFound = True
                                    Exit For
                                End If
                            Next

                            'Not sure what codecs fall under complex - have asked Matroska server
                            'for answers.  what I found so far (and no idea if it's complete or acurate)
                        Case 3
                            'V_MS/VFW/FOURCC, V_MPEG*, V_REAL*, V_QUICKTIME, V_ THEORA
                            codecFound = True
                        Case 16
                            'A_MS/ACM
                            codecFound = True
                        Case 17
                            'S_ VOBSUB, S_ HDMYSUB, 
                            For Each c As String In subtitleCodecs
                                If (c.Contains("*") AndAlso s1.Contains(c.Substring(0, c.Length - 1))) OrElse
                                    c = s1 Then
                                    codecFound = True
                                    Exit For
                                End If
                            Next
                        Case 18
                            If s1 = "B_VOBBTN" Then
                                codecFound = True
                            End If
                        Case 32
                            'K_TEXT/USLT, K_TEXT/SYLT, K_TEXT/ETM, K_TEXT/WWW, K_CONTROL
                            codecFound = True
                        Case Else
                            LogViolation("Invalid value for track type for track " & TrackNumber & ": " & TrackType, MsgType.ErrorMsg)
                    End Select

                    ' codecFound is still False after the Case Else, so an invalid track type also
                    ' produces this warning.
                    If Not codecFound Then
                        LogViolation("Track " & TrackNumber & " has a codec " & s1 & " which doesn't appear valid", MsgType.Warning)
                    End If
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Handles the totals for the Void check.
    ''' </summary>
    ''' <param name="tn">Void node to check.</param>
    ''' <remarks>Using a found node.  Gets the Void number of bytes and increments
    ''' the number of finds and the total number of voids.</remarks>
    Private Sub TallyVoids(ByVal tn As TreeNode)
        Dim tmpStr As String
        Dim ind As Integer
        Dim tmp As Long

        ind = tn.Text.IndexOf("size(")
        If ind = -1 Then
            LogError(tn.Text & " is an invalid Void node")
            Return
        End If
        If displayHex Then
            ' The 7 skipped characters are "size(" plus the two-character hex prefix. In decimal
            ' mode only "size(" is skipped, so "size(120)" gives 120.
            tmpStr = tn.Text.Substring(ind + 7)
            ind = tmpStr.IndexOf(")")
            If ind = -1 Then
                LogError(tn.Text & " is an invalid Void node")
                Return
            End If
            tmpStr = tmpStr.Substring(0, ind)
            If Not Long.TryParse(tmpStr, Globalization.NumberStyles.HexNumber, Nothing, tmp) Then
                LogViolation(tn.Text & " has an invalid value for size.", MsgType.ErrorMsg)
                Return
            End If
        Else
            tmpStr = tn.Text.Substring(ind + 5)
            ind = tmpStr.IndexOf(")")
            If ind = -1 Then
                LogError(tn.Text & " is an invalid Void node")
                Return
            End If
            tmpStr = tmpStr.Substring(0, ind)
            If Not Long.TryParse(tmpStr, tmp) Then
                LogViolation(tn.Text & " has an invalid value for size.", MsgType.ErrorMsg)
                Return
            End If
        End If
        ' Only voids whose size parsed are counted or added to the total.
        numVoids += 1
        totalVoids += tmp
    End Sub

    ''' <summary>
    ''' Checks that the DocType is a valid value.
    ''' </summary>
    ''' <param name="tn">DocType node</param>
    ''' <remarks>Only the Valid value is Matroska, anything else causes
    ''' a violation message.</remarks>
    Private Sub ValidateDocType(ByVal tn As TreeNode)
        Dim sIndex As Integer = tn.Text.IndexOf(" = ")
        If sIndex = -1 Then
            LogError(tn.Text & " is invalid node for DocType")
            Return
        End If

        Dim docType As String = tn.Text.Substring(sIndex + 3)
        ' The comparison is case-sensitive, so only lowercase "matroska" passes.
        If docType.Trim <> "matroska" Then
            LogViolation("Invalid DocType of " & docType.Trim, MsgType.ErrorMsg)
        End If
    End Sub

    ''' <summary>
    ''' Calls the generic version check to check whether the version of the 
    ''' information is valid for the supported version of the reader.
    ''' </summary>
    ''' <param name="tn">The DocTypeVersoin node of the tree.</param>
    ''' <remarks>The generic routine handles the work.</remarks>
    Private Sub ValidateVersion(ByVal tn As TreeNode)
        ' DocTypeVersion is checked against supportedEBMLVersion.
        docTypeVersion = genericValidateVersion(tn, "DocTypeVersion", supportedEBMLVersion)
    End Sub

    ''' <summary>
    ''' Calls the generic version check to check whether the version of the 
    ''' information is valid for the supported version of the reader.
    ''' </summary>
    ''' <param name="tn">The DocTypeReadVersoin node of the tree.</param>
    ''' <remarks>The generic routine handles the work.</remarks>
    Private Sub ValidateReadVersion(ByVal tn As TreeNode)
        docTypeReadVersion = genericValidateVersion(tn, "DocTypeReadVersion", supportedEBMLReadVersion)
    End Sub

    ''' <summary>
    ''' Validates that the EBMLMaxIDLength is in the valid 
    ''' range for the current player.
    ''' </summary>
    ''' <param name="tn">EBMLMaxIDLength node.</param>
    ''' <remarks>>Checks that it's less than or equal to 4,
    ''' which the max the reader supports.</remarks>
    Private Sub ValidateEBMLMaxIDLength(ByVal tn As TreeNode)
        Dim tmp As Integer = GetInteger(tn.Text)
        ' A -1 from GetInteger is never greater than the limit, so unparseable values are not
        ' reported here.
        If tmp > maxEBMLMaxIDLength Then
            LogViolation("EBMLMaxIDLength of " & tmp & " is greater than " & maxEBMLMaxIDLength & " (max allowed)", MsgType.ErrorMsg)
        End If
    End Sub

    ''' <summary>
    ''' Validates that the EBMLMaxSize is in the valid 
    ''' range for the current player.
    ''' </summary>
    ''' <param name="tn">EBMLMaxSize node.</param>
    ''' <remarks>>Checks that it's less than or equal to 8,
    ''' which the max the reader supports.</remarks>
    Private Sub ValidateEBMLMaxSize(ByVal tn As TreeNode)
        Dim tmp As Integer = GetInteger(tn.Text)
        If tmp > maxEBMLMaxSize Then
            LogViolation("EBMLMaxSize of " & tmp & " is greater than " & maxEBMLMaxSize & " (max allowed)", MsgType.ErrorMsg)
        End If
    End Sub

    ''' <summary>
    ''' Checks that the provided version is equal or less than the supported version.
    ''' </summary>
    ''' <param name="tn">The tree node to start checking at.  Used to get the value
    ''' and to display any error messages..</param>
    ''' <param name="label">The string to be used in the error messages.</param>
    ''' <returns>The integer value of the node tree if there isn't a problem, -1 if
    ''' there is a problem.</returns>
    Private Function genericValidateVersion(ByVal tn As TreeNode, ByVal label As String, ByVal v As Integer) As Integer
        Dim rtValue As Integer
        Dim sIndex As Integer = tn.Text.IndexOf(" = ")

        If sIndex = -1 Then
            LogError(tn.Text & " is invalid node for " & label)
            ' The same -1 is returned for missing text and for an unparseable value.
            Return sIndex
        End If

        rtValue = GetInteger(tn.Text)
        If rtValue = -1 Then
            LogViolation(tn.Text & " has an invalid value for " & label & ".", MsgType.ErrorMsg)
            Return rtValue
        End If

        If rtValue > v Then
            LogViolation(rtValue & " is greater than the supported version for " & label & ".", MsgType.ErrorMsg)
        End If

        Return rtValue
    End Function

    ''' <summary>
    ''' Checks that all tracks referenced by CueTrackPositions references a valid
    ''' track.
    ''' </summary>
    ''' <param name="tn">The node to start checking for CueTrack values that
    ''' refer to an invalid track.</param>
    ''' <remarks>If an invalid track is found, it creates an error message.</remarks>
    Private Sub ValidateCueTrackPositions(ByVal tn As TreeNode)
        Dim elName As String = ""
        Dim elValue As Integer

        For Each subnd As TreeNode In tn.Nodes
            GetNameAndValue(subnd.Text, elName, elValue)
            If elName = "CueTrack" Then
                ' elValue is an Integer, so it matches the boxed Integers in tracks.
                If Not tracks.Contains(elValue) Then
                    LogViolation("CueTrack references track " & elValue & ", which isn't a valid track.", MsgType.ErrorMsg)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks what tracks are referenced in the block are valid tracks.
    ''' </summary>
    ''' <param name="tn">The block node that is checked.</param>
    ''' <remarks>Only SimpleBlock and Block nodes are checked with this function
    ''' which makes sure the tracks referenced in a SimpleBlock and Block
    ''' references a valid track.</remarks>
    Private Sub ValidateBlock(ByVal tn As TreeNode)
        Dim work As String = GetString(tn.Text)
        Dim ind As Integer

        ind = work.IndexOf("track number ")
        If ind = -1 Then
            LogError("Invalid string for block: " & tn.Text)
            Return
        End If
        ' "track number " is 13 characters long. The number runs up to the next comma, so "track
        ' number 2, ..." gives "2".
        work = work.Substring(ind + 13)

        ind = work.IndexOf(",")
        If ind = -1 Then
            LogError("Invalid string for block: " & tn.Text)
            Return
        End If
        work = work.Substring(0, ind)

        If Not IsNumeric(work) Then
            LogError("Invalid string for block: " & tn.Text)
            Return
        End If

        ' tracks holds boxed Integers, and ArrayList.Contains uses Equals, so the lookup value
        ' must also be an Integer. A Long of the same value would never match.
        If Not tracks.Contains(CType(work, Integer)) Then
            LogViolation("Track " & work & " referenced in block is not valid.", MsgType.ErrorMsg)
        End If
    End Sub

    ''' <summary>
    ''' Checks Video values for errors and problems.
    ''' </summary>
    ''' <param name="tn">The video node to check.</param>
    ''' <remarks>Does basic validation on the values found in a video setup.</remarks>
    Private Sub ValidateVideo(ByVal tn As TreeNode)
        Dim myMkId As MKID

        'DisplayUnit, DisplayHeight, DisplayWidth and AspectRatioType read from the video node
        Dim displayHeight, displayWidth, displayUnit, AspectRatioType As Integer
        Dim pixelWidth, pixelHeight As Integer

        'PixelCropBottom, PixelCropTop, PixelCropLeft, PixelCropRight read from the video node
        Dim pixelCropBottom, pixelCropTop, pixelCropLeft, pixelCropRight As Integer


        For Each subNd As TreeNode In tn.Nodes

            myMkId = subNd.Tag
            Select Case (myMkId.ID)
                Case "B0"
                    pixelWidth = GetInteger(subNd.Text)
                Case "BA"
                    pixelHeight = GetInteger(subNd.Text)
                Case "54B0"
                    displayWidth = GetInteger(subNd.Text)
                Case "54BA"
                    displayHeight = GetInteger(subNd.Text)
                Case "54B2"
                    displayUnit = GetInteger(subNd.Text)
                Case "54B3"
                    AspectRatioType = GetInteger(subNd.Text)
                Case "54AA"
                    pixelCropBottom = GetInteger(subNd.Text)
                Case "54BB"
                    pixelCropTop = GetInteger(subNd.Text)
                Case "54CC"
                    pixelCropLeft = GetInteger(subNd.Text)
                Case "54DD"
                    pixelCropRight = GetInteger(subNd.Text)
            End Select
        Next

        'Check that if the unit is not pixel then the display height and width are valid
        If displayUnit <> 0 Then
            If displayWidth = 0 OrElse displayHeight = 0 Then
                LogViolation("DisplayUnit is not 0, but there isn't a value for DisplayWidth or DisplayHeight", MsgType.ErrorMsg)
            End If
        End If

        'For free aspect ratio, there can't be a crop
        If AspectRatioType = 0 Then
            If pixelCropBottom <> 0 Then
                LogViolation("Video track has unconstrained aspect ration and a bottom crop of " & pixelCropBottom, MsgType.ErrorMsg)
            End If
            If pixelCropTop <> 0 Then
                LogViolation("Video track has unconstrained aspect ration and a top crop of " & pixelCropTop, MsgType.ErrorMsg)
            End If
            If pixelCropLeft <> 0 Then
                LogViolation("Video track has unconstrained aspect ration and a left crop of " & pixelCropLeft, MsgType.ErrorMsg)
            End If
            If pixelCropRight <> 0 Then
                LogViolation("Video track has unconstrained aspect ration and a right crop of " & pixelCropRight, MsgType.ErrorMsg)
            End If
        End If

        'When the unit is aspect ratio, the display values should be small.
        If displayUnit = 3 Then
            ' Values above 10 are taken to mean the display size was given in pixels.
            If displayWidth > 10 OrElse displayHeight > 10 Then
                LogViolation("DisplayUnit seems to be pixels not aspect-ratio", MsgType.ErrorMsg)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves the first attachment element address.
    ''' </summary>
    ''' <param name="tn">Attachment node from the tree.</param>
    ''' <remarks>If more than one is encountered, a warning is generated.</remarks>
    Private Sub ValidateAttachments(ByVal tn As TreeNode)
        ' Only the first container is recorded. A GetAddress result of 0 leaves the slot open for
        ' the next one.
        If attachmentsOffset = 0 Then
            attachmentsOffset = GetAddress(tn.Text)
        Else
            LogViolation("Multiple Attachment containers found.", MsgType.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Saves the first Chapter element address.
    ''' </summary>
    ''' <param name="tn">Chapter node from the tree.</param>
    ''' <remarks>If more than one is encountered, a warning is generated.</remarks>
    Private Sub ValidateChapters(ByVal tn As TreeNode)
        If chaptersOffset = 0 Then
            chaptersOffset = GetAddress(tn.Text)
        Else
            LogViolation("Multiple Chapter containers.", MsgType.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Saves the first Cues element address.
    ''' </summary>
    ''' <param name="tn">Cues node from the tree.</param>
    ''' <remarks>If more than one is encountered, a warning is generated.</remarks>
    Private Sub ValidateCues(ByVal tn As TreeNode)
        If cuesOffset = 0 Then
            cuesOffset = GetAddress(tn.Text)
        Else
            LogViolation("Multiple Cues containers found.", MsgType.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Saves the first SeekHead element address.
    ''' </summary>
    ''' <param name="tn">SeekHead node from the tree.</param>
    Private Sub ValidateSeekHead(ByVal tn As TreeNode)
        ' Unlike the other containers, a second SeekHead is accepted without a message, since a
        ' secondary SeekHead can be referenced.
        If seekHeadOffset = 0 Then
            seekHeadOffset = GetAddress(tn.Text)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Saves the first Segment Info element address.
    ''' </summary>
    ''' <param name="tn">Segment Info node from the tree.</param>
    ''' <remarks>If more than one is encountered, a warning is generated.</remarks>
    Private Sub ValidateSegmentInfo(ByVal tn As TreeNode)
        If segmentInfoOffset = 0 Then
            segmentInfoOffset = GetAddress(tn.Text)
        Else
            LogViolation("Multiple SegmentInfo containers found.", MsgType.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Sets the flag that indicates that there's Clusters found in the 
    ''' file.
    ''' </summary>
    ''' <param name="tn">The node from a Cluster entry.</param>
    ''' <remarks>Since objects are checked in order, if another level one element,
    ''' no other error message need to be generated.</remarks>
    Private Sub ValidateCluster(ByVal tn As TreeNode)
        ' This flag is only read after the walk ends.
        foundCluster = True
    End Sub

    ''' <summary>
    ''' Saves the first Tags element address.
    ''' </summary>
    ''' <param name="tn">Tags node from the tree.</param>
    ''' <remarks>If more than one is encountered, a warning is generated.</remarks>
    Private Sub ValidateTags(ByVal tn As TreeNode)
        If tagsOffset = 0 Then
            tagsOffset = GetAddress(tn.Text)
        Else
            LogViolation("Multiple Tags containers found.", MsgType.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Saves the first TrackInfo element address.
    ''' </summary>
    ''' <param name="tn">TrackInfo node from the tree.</param>
    ''' <remarks>If more than one is encountered, a warning is generated.</remarks>
    Private Sub ValidateTrackInfo(ByVal tn As TreeNode)
        If trackInfoOffset = 0 Then
            trackInfoOffset = GetAddress(tn.Text)
        Else
            LogViolation("Multiple TrackInfo container found.", MsgType.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Extracts the name and value from a node.
    ''' </summary>
    ''' <param name="tnText">The Text from the tree to get the name and value
    ''' from.</param>
    ''' <param name="elName">The element name found in the node, empty string
    ''' is there isn't a valid name-value in the node.</param>
    ''' <param name="elValue">The value is in the node, or zero if there isn't
    ''' a valid name-value in the node.</param>
    ''' <remarks>>Assumes the name and value are seperated by a space and no
    ''' spaces be in a name.</remarks>
    Private Sub GetNameAndValue(ByVal tnText As String, ByRef elName As String, ByRef elValue As Integer)

        Dim stIndex As Integer = tnText.IndexOf(" ")
        ' When there is no space, elName and elValue are left exactly as the caller passed them
        ' in.
        If stIndex = -1 Then
            LogError(tnText & " does not have a valid element name")
            Return
        End If

        elName = tnText.Substring(0, stIndex)
        ' The value is read starting 3 characters after the first space, which assumes the text
        ' has " = " directly after the name.
        elValue = GetInteger(tnText.Substring(stIndex + 3))

        stIndex = tnText.IndexOf(" = ")
        If stIndex = -1 Then
            LogError(tnText & " does not have a valid value")
            Return
        End If
    End Sub

    ''' <summary>
    ''' Extract the address from a node.
    ''' </summary>
    ''' <param name="tnText">The tree node to use for retrieving
    ''' the address</param>
    ''' <returns>The address in the nodes or zero if invalid address.</returns>
    ''' <remarks>Can handle both hex values and base 10 values.</remarks>
    Private Function GetAddress(ByVal tnText As String) As Long
        Dim stIndex As Integer
        Dim rtValue As Long = -1

        stIndex = tnText.IndexOf("@")
        If stIndex = -1 Then
            LogError(tnText & " doesn't have a valid address.")
            Return rtValue
        End If
        ' The 2 skipped characters are "@ ", and the address runs up to the next space. For
        ' example "@ 4096 ..." gives 4096.
        tnText = tnText.Substring(stIndex + 2)

        stIndex = tnText.IndexOf(" ")
        If stIndex = -1 Then
            LogError(tnText & " doesn't have a valid address.")
            Return rtValue
        End If
        tnText = tnText.Substring(0, stIndex).Trim

        If displayHex Then
            ' This drops the two-character hex prefix before parsing. On a failed hex parse
            ' TryParse sets rtValue to 0, not -1. Callers that test for 0 then treat the element
            ' as not yet recorded.
            Long.TryParse(tnText.Substring(2), Globalization.NumberStyles.HexNumber, Nothing, rtValue)
        Else
            If IsNumeric(tnText) Then
                rtValue = CLng(tnText)
            Else
                LogError(tnText & " doesn't have a valid address.")
            End If
        End If

        Return rtValue
    End Function

    ''' <summary>
    ''' Gets the long value from a string that may have a hex value.
    ''' </summary>
    ''' <param name="s">The starting location of the long to be found.</param>
    ''' <returns>The long value from the string, -1 if the string doesn't 
    ''' contain a long value.</returns>
    ''' <remarks>Will handle hex or base 10 values, depending on the current
    ''' display management.</remarks>
    Private Function GetLong(ByVal s As String) As Long
        Dim rtValue As Long

        If displayHex Then
            ' This drops the two-character hex prefix before parsing.
            s = s.Substring(2)
            If Not Long.TryParse(s, Globalization.NumberStyles.HexNumber, Nothing, rtValue) Then
                rtValue = -1
            End If
        Else
            If Not Long.TryParse(s, rtValue) Then
                rtValue = -1
            End If
        End If
        Return rtValue
    End Function


    ''' <summary>
    ''' Gets the integer value from a string that may have a hex value.
    ''' </summary>
    ''' <param name="s">The start of the value to be found.</param>
    ''' <returns>The integer value from the string, -1 if the string doesn't 
    ''' contain a integer value.</returns>
    ''' <remarks>Will handle hex or base 10 values, depending on the current
    ''' display management.</remarks>
    Private Function GetInteger(ByVal s As String) As Integer
        Dim stIndex As Integer
        Dim rtValue As Integer

        stIndex = s.IndexOf(" = ")
        If stIndex = -1 Then
            LogError(s & " does not have a valid value")
            Return stIndex
        End If
        s = s.Substring(stIndex + 3)

        If displayHex Then
            s = s.Substring(2)
            ' A hex string longer than 8 digits fails and gives -1. "FFFFFFFF" parses as -1 under
            ' HexNumber, so it looks the same as a failure to callers.
            If Not Integer.TryParse(s, Globalization.NumberStyles.HexNumber, Nothing, rtValue) Then
                rtValue = -1
            End If
        Else
            If Not Integer.TryParse(s, rtValue) Then
                rtValue = -1
            End If
        End If
        Return rtValue
    End Function

    ''' <summary>
    ''' Extracts the string type data value from the node.
    ''' </summary>
    ''' <param name="s">The starting location for the string value to be found.</param>
    ''' <returns>A String equal to the values in the node.  If invalid string
    ''' value, returns a single quote character.</returns>
    Private Function GetString(ByVal s As String) As String
        Dim stIndex As Integer

        stIndex = s.IndexOf(" = ")
        If stIndex = -1 Then
            LogError(s & " does not have a valid value")
            ' This returns a string holding one double-quote character, so callers that search it
            ' for text find nothing and take their own error path.
            Return """"
        End If
        Return s.Substring(stIndex + 3).Trim

    End Function

    ''' <summary>
    ''' Records the supplies string for later output.
    ''' </summary>
    ''' <param name="s">The string to be recorded.</param>
    ''' <param name="mt">The message type, if debug or warning or violation.</param>
    ''' <remarks>This routine is designed to allow for a different set of mechanisms
    ''' to capture the message.</remarks>
    Private Sub LogViolation(ByVal s As String, ByVal mt As MsgType)
        ' Every message becomes a plain string line in the list box, which is what btnSave_Click
        ' writes out.
        lbValidStatus.Items.Add(s)
    End Sub


End Class
