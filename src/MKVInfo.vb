' Parses a Matroska file into a tree of element nodes and runs the main window around that tree:
' opening files, the hex panel, searches, export and saved preferences. ReadFile walks the
' top-level elements with the shared reader br and passes each container to ReadContainer.
' ReadContainer recurses, decodes leaf values through per-type read and display delegates, and
' calls SearchForGoodLocation to step over unrecognized bytes, which it records as a Junk node.
' Each node's Tag holds its MKID, and its offset and lengths drive the address and ID searches,
' the hex selection and the XML export. The hex panel uses one FileByteProvider, which OpenFileHex
' opens and CloseFileHex releases, and data searches run inside that hex box.
Imports Be.Windows.Forms
Imports System.Xml
Imports Microsoft.Win32
Imports System.IO

Public Class MKVInfo
    ''' <summary>
    ''' SearchForGoodLocation accepts a resync point only after this many recognized elements in a
    ''' row, each starting exactly where the previous one ended.
    ''' </summary>
    Private Const maxAttemptsToRecover As Integer = 3

    ''' <summary>
    ''' CheckRegistryRoot caches this key on its first call, and every later settings read or write
    ''' reuses it.
    ''' </summary>
    Friend RegistryRoot As RegistryKey

    ''' <summary>
    ''' Duration values are scaled by this. It starts at 1000000 and is replaced whenever a
    ''' TimecodeScale element is parsed; the new value holds for every element read after it,
    ''' including elements in later files.
    ''' </summary>
    Private timecodeScale As Long = 1000000
    Private tab As Char = vbTab
    ''' <summary>
    ''' ReadFile, ReadContainer and SearchForGoodLocation all move this reader's position. The
    ''' recursive parse works only because each step leaves the reader at the start of the next
    ''' element.
    ''' </summary>
    Private br As BinaryReader
    ''' <summary>
    ''' Holds the length of the file read last, and is also the divisor for parse and search
    ''' progress.
    ''' </summary>
    Private fileSize As Long
    ''' <summary>
    ''' Starts at -1 so that the first computed percentage, even 0, differs from it and gets logged.
    ''' </summary>
    Private lastPercentComplete As Integer = -1
    Private displayFont As Font
    ''' <summary>
    ''' Holds the node the last ID search returned. FindElementByID passes over every match up to
    ''' and including it, so Find Next moves on.
    ''' </summary>
    Private lastFindNode As TreeNode
    ''' <summary>
    ''' The find commands leave only one of lastFindByID, lastFindDataString and lastFindDataBytes
    ''' set. Find Next checks the bytes first, then the string, then the ID.
    ''' </summary>
    Private lastFindByID As String
    Private lastFindDataString As String
    Private lastFindMatchCase As Boolean
    Private lastFindDataBytes As Byte()
    ''' <summary>
    ''' Becomes True once the walk has passed lastFindNode, or at once when there is no last node.
    ''' Only then may a matching ID be returned.
    ''' </summary>
    Private foundFindNextStartingNode As Boolean

    Friend mainForm As Form 'this form
    Friend FileByteProvider As FileByteProvider
    ''' <summary>
    ''' Widths taken before the hex panel opened; CloseFileHex restores them.
    ''' </summary>
    Friend origTvWidth As Integer ' tvItems width
    Friend origFormWidth As Integer 'the window width                           

    Private Sub mainform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim fontFamilyName As String
        Dim fontSize As String
        Dim fnt As Font
        Dim x As Integer
        Dim y As Integer
        Dim formWidth As Integer
        Dim formHeight As Integer
        Dim maximized As Boolean

        ' mainForm is set first because OpenFileHex and CloseFileHex resize the window through it.
        mainForm = Me

        ' create the MKV item table, ID, info about what to do with data, etc
        BuildMKVItems()

        ' create table of required items of Containers, for validation
        For Each mi As MandatoryItem In mandatoryItems
            ' Maps each container to the elements it must hold, for validation.
            mandatoryItemsHash.Add(mi.container, mi.mandatoryItems)
        Next

        For Each mki As MKVItem In MKVItems.Values
            ' Lets Find Element by Name turn a typed name into the ID that the node Tags carry.
            NameToID.Add(mki.name, mki.ID)
        Next

        ' junk is not a real element, just a placeholder
        NameToID.Add("Junk", "00")

        ' GetSetting returns "" for a missing value, and that makes the open and save dialogs fall
        ' back to the current directory.
        lastDir = GetSetting("Preferences", "lastDir")

        ' A flag that was never saved reads as False; see GetBoolFromRegistry.
        skipClusters = GetBoolFromRegistry("skipClusters")
        If skipClusters Then mnuSkipClusters.Checked = True

        displayHex = GetBoolFromRegistry("displayHex")
        If displayHex Then mnuDisplayHex.Checked = True

        expandAll = GetBoolFromRegistry("expandAll")
        If expandAll Then mnuExpandAll.Checked = True

        ' With hexEdit set, ReadFile opens the hex panel after each parse and ticks the menu item
        ' there.
        hexEdit = GetBoolFromRegistry("HexEdit")

        fontFamilyName = GetSetting("Preferences", "fontFamily")
        fontSize = GetSetting("Preferences", "fontSize")

        ' The font is restored only when both parts were saved. The size string is parsed with
        ' CSng, in the form SaveSetting wrote it from a Single.
        If fontFamilyName <> "" AndAlso fontSize <> "" Then
            fnt = New Font(fontFamilyName, CSng(fontSize))
            tvItems.Font = fnt
        End If

        ' A value of -1 marks a missing entry, so the window is placed and sized only when all
        ' four values were saved.
        x = GetIntFromRegistry("xPos", -1)
        y = GetIntFromRegistry("yPos", -1)
        formWidth = GetIntFromRegistry("width", -1)
        formHeight = GetIntFromRegistry("height", -1)
        maximized = GetBoolFromRegistry("Maximized")

        If x <> -1 AndAlso y <> -1 AndAlso formWidth <> -1 AndAlso formHeight <> -1 Then
            Me.Location = New Point(x, y)
            Me.Width = formWidth
            Me.Height = formHeight
            If maximized Then Me.WindowState = FormWindowState.Maximized
        End If

        ' The hex box starts hidden; OpenFileHex shows it and lays it out beside the tree.
        hexboxDisplay.Visible = False
        hexboxDisplay.Anchor = AnchorStyles.None

    End Sub

    Private Sub mainform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Toggling the menu closes the panel through CloseFileHex. That offers to save pending
        ' edits and shrinks the window back before its size is stored below.
        If hexboxDisplay.Visible Then mnuHexEdit_Click(Nothing, Nothing)

        ' A maximized window returns here, so the position and size saved at the last normal-state
        ' close are kept.
        If Me.WindowState = FormWindowState.Maximized Then
            SaveSetting("Config", "Maximized", True)
            Return
        Else
            SaveSetting("Config", "Maximized", False)
        End If

        ' If it's minimized don't save it
        If Me.Location.X >= 0 AndAlso Me.Location.Y >= 0 Then
            ' These values are stored as strings and read back with GetIntFromRegistry. They are
            ' written under "Config", but CheckRegistryRoot returns the key it cached at load, and
            ' Load reads them from there under "Preferences".
            SaveSetting("Config", "xPos", Me.Location.X.ToString())
            SaveSetting("Config", "yPos", Me.Location.Y.ToString())
            SaveSetting("Config", "width", Me.Width.ToString())
            SaveSetting("Config", "height", Me.Height.ToString())
        End If

    End Sub

    Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click
        Dim ofd As New OpenFileDialog

        ofd.AddExtension = True
        ofd.Multiselect = False
        ofd.CheckFileExists = True
        ofd.Filter = "MKV Files (*.mkv)|*.mkv"
        ofd.Title = "Open MKV File"

        If lastDir = "" Then
            ofd.InitialDirectory = System.Environment.CurrentDirectory
        Else
            ofd.InitialDirectory = lastDir
        End If

        ' After the parse, OpenFileHex(False) only points an already visible panel at the new
        ' file. When the panel is hidden it opens nothing.
        If ofd.ShowDialog = DialogResult.OK Then
            lastDir = IO.Path.GetDirectoryName(ofd.FileName)
            SaveSetting("Preferences", "lastDir", lastDir)
            fileName = ofd.FileName
            ReadFile(ofd.FileName)
            cancel = False
            OpenFileHex(False)
            EnableMenuItems(True)
        End If

    End Sub

    Private Sub mnuSaveToText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveToText.Click
        Dim ofd As New OpenFileDialog
        Dim ext As String

        ofd.AddExtension = True
        ofd.Multiselect = False
        ' CheckFileExists is off so that a new file name can be typed. SaveToXML and SaveToText
        ' each ask before overwriting an existing file.
        ofd.CheckFileExists = False
        ofd.Filter = "Text file (*.txt)|*.txt|" & "XML file (*.xml)|*.xml|" & "All files (*.*)|*.*"
        ofd.Title = "Save to file"

        If lastDir = "" Then
            ofd.InitialDirectory = System.Environment.CurrentDirectory
        Else
            ofd.InitialDirectory = lastDir
        End If

        If ofd.ShowDialog = DialogResult.OK Then
            lastDir = IO.Path.GetDirectoryName(ofd.FileName)
            SaveSetting("Preferences", "lastDir", lastDir)

            ext = IO.Path.GetExtension(ofd.FileName)
            ' The comparison is exact, so only a lowercase .xml extension produces XML. Any other
            ' extension, ".XML" included, is written as indented text.
            If ext = ".xml" Then
                SaveToXML(ofd.FileName)
            Else
                SaveToText(ofd.FileName)
            End If

        End If

    End Sub

    Private Sub mnuPreferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPreferences.Click
        Dim p As New Preferences

        p.cbHexEdit.Checked = hexEdit
        p.cbDisplayHex.Checked = displayHex
        p.cbExpandAll.Checked = expandAll
        p.cbSkipClusters.Checked = skipClusters

        p.lblCurrentFont.Font = tvItems.Font

        If p.ShowDialog() = DialogResult.OK Then
            ' SaveSetting takes a String, so each Boolean is stored as "True" or "False", which
            ' Boolean.TryParse accepts in GetBoolFromRegistry.
            SaveSetting("Preferences", "HexEdit", p.cbHexEdit.Checked)
            SaveSetting("Preferences", "displayHex", p.cbDisplayHex.Checked)
            SaveSetting("Preferences", "skipClusters", p.cbSkipClusters.Checked)
            SaveSetting("Preferences", "expandAll", p.cbExpandAll.Checked)

            mnuHexEdit.Checked = p.cbHexEdit.Checked
            hexEdit = p.cbHexEdit.Checked
            ' Turning hex edit on opens the panel only when a file is loaded. Turning it off here
            ' leaves a visible panel as it is.
            If hexEdit AndAlso fileName <> "" Then OpenFileHex(True) ' true => open pannel

            mnuDisplayHex.Checked = p.cbDisplayHex.Checked
            ' The new base applies to node text built by the next read; the current tree text is
            ' not rebuilt here.
            displayHex = p.cbDisplayHex.Checked

            mnuSkipClusters.Checked = p.cbSkipClusters.Checked
            skipClusters = p.cbSkipClusters.Checked

            mnuExpandAll.Checked = p.cbExpandAll.Checked
            expandAll = p.cbExpandAll.Checked

            tvItems.Font = p.newFont
            SaveSetting("Preferences", "fontFamily", tvItems.Font.FontFamily.Name)
            SaveSetting("Preferences", "fontSize", tvItems.Font.Size)

        End If

    End Sub

    Private Sub mnuGoToAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGoToAddress.Click
        Dim gtaf As New GoToAddress

        gtaf.type = "address"
        If gtaf.ShowDialog = DialogResult.OK Then
            If mnuHexEdit.Checked = True Then
                ' With the hex panel on, four bytes starting at the address are highlighted, and
                ' the tree node holding the address is selected too.
                hexboxDisplay.Select(gtaf.addr, 4)
            End If
            If Not FindElementByAddress(tvItems.Nodes, gtaf.addr) Then LogError("Could not find an Element containing address " & gtaf.addr)
        End If
        gtaf.Dispose()

    End Sub

    Private Sub mnuFindElementByName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFindElementByName.Click
        Dim fef As New GoToAddress

        fef.Text = "Enter Element Name"
        fef.lblType.Text = "Enter Name"
        fef.type = "element name"
        fef.tbAddress.CharacterCasing = CharacterCasing.Normal

        If fef.ShowDialog = DialogResult.OK Then

            ' Clearing lastFindNode and setting the flag True lets the first matching node
            ' anywhere in the tree be returned. Clearing the data search fields makes Find Next
            ' repeat this ID search.
            lastFindNode = Nothing
            mnuFindNext.Enabled = True
            foundFindNextStartingNode = True
            lastFindDataBytes = Nothing
            lastFindDataString = Nothing

            ' The typed name is turned into an ID through NameToID, and then searched the same way
            ' as Find Element by ID.
            lastFindByID = NameToID(fef.tbAddress.Text)
            If lastFindByID = "" Then
                LogError(fef.tbAddress.Text & " is not a valid element name.")
            Else
                If Not FindElementByID(tvItems.Nodes, lastFindByID) Then
                    LogError("No element with name " & fef.tbAddress.Text & " found.")
                Else
                    ' After a hit the flag drops to False, so Find Next has to walk past
                    ' lastFindNode before it accepts another match.
                    foundFindNextStartingNode = False
                End If
            End If
        End If
        fef.Dispose()

    End Sub

    Private Sub mnuFindElementByID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFindElementByID.Click
        Dim fef As New GoToAddress

        fef.Text = "Enter Element ID"
        fef.lblType.Text = "Enter ID"
        fef.type = "element ID"

        If fef.ShowDialog = DialogResult.OK Then
            lastFindNode = Nothing
            mnuFindNext.Enabled = True
            lastFindDataBytes = Nothing
            lastFindDataString = Nothing
            foundFindNextStartingNode = True

            ' The text is compared as typed against the MKID IDs, with no conversion.
            lastFindByID = fef.tbAddress.Text
            If Not FindElementByID(tvItems.Nodes, lastFindByID) Then
                LogError("No element with ID " & fef.tbAddress.Text & " found.")
            Else
                foundFindNextStartingNode = False
            End If
        End If
        fef.Dispose()

    End Sub

    Private Sub mnuFindData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFindData.Click
        Dim fef As New SearchForData
        Dim rc As Long
        Dim hexStr As System.Text.StringBuilder

        ' need hex edit open to find data
        If mnuHexEdit.Checked = False Then
            mnuHexEdit_Click(Nothing, Nothing)
        End If

        If fef.ShowDialog() = DialogResult.OK Then
            ' The timer polls the hex box's find position to fill pbSearch, and clicking the bar
            ' aborts the find.
            tmrSearch.Start()
            pbSearch.Maximum = 100
            pbSearch.Value = 0
            pbSearch.Visible = True
            ssStatus.Visible = False
            lastFindByID = Nothing

            ' find hex string
            If fef.rbHex.Checked Then
                lastFindDataString = Nothing
                lastFindDataBytes = fef.byteArray
                ' FindBytes returns -1 when nothing is found and -2 when the find was aborted. Any
                ' other value is the address of the match.
                rc = FindBytes(lastFindDataBytes)
                If rc = -1 Then
                    hexStr = New System.Text.StringBuilder
                    For Each b As Byte In fef.byteArray
                        hexStr.Append(b.ToString("X") & " ")
                    Next
                    LogError("Hex data: " & hexStr.ToString() & " was not found.")
                ElseIf rc = -2 Then ' user cancelled
                    LogError("Search was cancelled.")

                End If
            Else ' find unicode or ansi string
                ' find unicode string
                If fef.cbUnicode.Checked Then
                    lastFindDataString = Nothing
                    ' Encoding.Unicode gives UTF-16 little-endian bytes, two per character, and
                    ' these are then searched as a raw byte sequence.
                    lastFindDataBytes = System.Text.Encoding.Unicode.GetBytes(fef.tbString.Text)
                    rc = FindBytes(lastFindDataBytes)
                    If rc = -1 Then
                        LogError("Unicode String " & fef.tbString.Text & " was not found.")
                    ElseIf rc = -2 Then ' user cancelled
                        LogError("Search was cancelled.")
                    End If
                Else
                    ' find ansi string
                    lastFindDataBytes = Nothing
                    lastFindDataString = fef.tbString.Text
                    ' The match-case choice is kept so that Find Next repeats the text search with
                    ' the same setting.
                    lastFindMatchCase = fef.cbMatchCase.Checked
                    rc = FindString(lastFindDataString)
                    If rc = -1 Then
                        LogError("String " & fef.tbString.Text & " was not found.")
                    ElseIf rc = -2 Then ' user cancelled
                        LogError("Search was cancelled.")
                    End If
                End If
            End If

            pbSearch.Visible = False
            ssStatus.Visible = True
            tmrSearch.Stop()

            mnuFindNext.Enabled = True

        End If
        fef.Dispose()

    End Sub

    Private Sub mnuFindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFindNext.Click
        Dim rc As Long

        Debug.WriteLine("entered find next")

        ' a Find Data search goes on in the hex edit, so it needs to be open
        If (lastFindDataBytes IsNot Nothing OrElse lastFindDataString <> "") AndAlso mnuHexEdit.Checked = False Then
            mnuHexEdit_Click(Nothing, Nothing)
        End If

        ' Bytes take priority over text, and text over element IDs, following whichever field the
        ' last find left set.
        If lastFindDataBytes IsNot Nothing Then
            rc = FindBytes(lastFindDataBytes)
            If rc = -1 Then LogError("End of file.")
        ElseIf lastFindDataString <> "" Then
            rc = FindString(lastFindDataString)
            If rc = -1 Then LogError("End of file.")
        ElseIf lastFindByID <> "" Then
            ' FindElementByID starts again at the tree root but accepts only matches after
            ' lastFindNode, so False here means no later element has the ID.
            If Not FindElementByID(tvItems.Nodes, lastFindByID) Then
                LogError("End of file.")
            Else
                foundFindNextStartingNode = False
            End If
        End If


    End Sub

    Private Sub mnuValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuValidate.Click
        ' Validation needs a parsed tree; an empty tree stops here with a message.
        If tvItems.Nodes.Count = 0 Then
            MsgBox("Nothing to validate, please open a file.")
            Exit Sub
        End If
        Dim validationDlg As New Validation
        validationDlg.ShowDialog()

    End Sub

    Private Sub mnuHexEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHexEdit.Click

        If fileName = "" Then
            MsgBox("Please open a file first.")
            Exit Sub
        End If

        ' The menu tick records whether the panel is showing. Closing passes True so the window
        ' shrinks back to its earlier width.
        If mnuHexEdit.Checked Then
            mnuHexEdit.Checked = False
            CloseFileHex(True) ' true => close panel
        Else
            mnuHexEdit.Checked = True
            OpenFileHex(True) ' true => open panel
        End If

    End Sub

    Private Sub mnuSkipClusters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSkipClusters.Click
        Dim rc As MsgBoxResult
        Dim clusters As List(Of TreeNode)

        If mnuSkipClusters.Checked Then
            mnuSkipClusters.Checked = False
            skipClusters = False

            ' need to reread the file to add clusters since we didn't remember their
            ' location in the first pass
            If fileName <> "" Then
                rc = MsgBox("Re-read file to add clusters?", MsgBoxStyle.YesNo)
                If rc = MsgBoxResult.Yes Then ReadFile(fileName)
            End If

        Else
            mnuSkipClusters.Checked = True
            skipClusters = True
            ' Only Cluster nodes directly under top-level Segment nodes are removed. They are
            ' collected first because removing nodes while For Each walks the same collection
            ' would break the enumeration.
            For Each tn As TreeNode In tvItems.Nodes
                If tn.Text.StartsWith("Segment") Then
                    clusters = RemoveClusters(tn.Nodes)
                    For Each tn2 As TreeNode In clusters
                        tn.Nodes.Remove(tn2)
                    Next
                End If
            Next
        End If


    End Sub

    Private Sub mnuDisplayHex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayHex.Click
        If mnuDisplayHex.Checked Then
            mnuDisplayHex.Checked = False
            displayHex = False
        Else
            mnuDisplayHex.Checked = True
            displayHex = True
        End If

        ' The values are read only from the file, so an open file is read again in the new base.
        tvItems.BeginUpdate()
        If fileName <> "" Then ReadFile(fileName)
        ssStatus.Text = ""
        tvItems.EndUpdate()
    End Sub

    ''' <summary>
    ''' The chosen font is saved as a family and a size, the two values Load needs to rebuild it.
    ''' </summary>
    Private Sub mnuChooseFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChooseFont.Click
        Dim fd As New FontDialog

        fd.FontMustExist = True
        fd.Font = tvItems.Font

        If fd.ShowDialog = DialogResult.OK Then
            tvItems.Font = fd.Font
            SaveSetting("Preferences", "fontFamily", fd.Font.FontFamily.Name)
            SaveSetting("Preferences", "fontSize", fd.Font.Size)

        End If

    End Sub

    Private Sub mnuExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExpandAll.Click
        If mnuExpandAll.Checked Then
            mnuExpandAll.Checked = False
            expandAll = False
            tvItems.CollapseAll()
        Else
            mnuExpandAll.Checked = True
            expandAll = True
            ' Cluster and Cues subtrees are left collapsed while the rest is expanded.
            ExpandAllExceptCuesClusters(tvItems.Nodes)
        End If

    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        Help.ShowHelp(Me, "mkvdisplay.chm")
    End Sub

    Private Sub tvItems_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvItems.KeyUp
        Dim fnt As Font

        If e.Control Then
            ' Ctrl with plus or minus, from the keypad or the main keyboard, changes the tree font
            ' by one point. This size is not saved.
            If e.KeyCode = Keys.Add OrElse e.KeyCode = Keys.Oemplus Then
                fnt = New Font(tvItems.Font.FontFamily, tvItems.Font.Size + 1)
                tvItems.Font = fnt
            ElseIf e.KeyCode = Keys.Subtract OrElse e.KeyCode = Keys.OemMinus Then
                fnt = New Font(tvItems.Font.FontFamily, tvItems.Font.Size - 1)
                tvItems.Font = fnt
            End If
        End If

    End Sub

    Private Sub tvItems_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvItems.NodeMouseClick
        If e.Node Is Nothing Then Exit Sub

        Dim offset As Long
        Dim mki As MKID

        ' Scrolls the element's first byte into view, then selects its header and data. For
        ' example, offset 200 with IDLen 2, dsLen 1 and len 30 selects 33 bytes from 200.
        offset = GetOffsetFromTN(e.Node)
        mki = e.Node.Tag
        hexboxDisplay.ScrollByteIntoView(offset)
        hexboxDisplay.Select(mki.offset, mki.len + mki.IDLen + mki.dsLen)

    End Sub

    Private Sub tmrSearch_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSearch.Tick
        Dim percent As Integer

        ' For example, a find position of 250000 in a 1000000-byte file shows 25. fileSize comes
        ' from the last ReadFile.
        percent = CInt((100 * hexboxDisplay.CurrentFindingPosition) / fileSize)
        pbSearch.Value = percent
    End Sub

    Private Sub pbSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbSearch.Click
        hexboxDisplay.AbortFind()
    End Sub

    ''' <summary>
    ''' Opening the panel widens the form by the hex box width plus 5 and places the box 2 pixels
    ''' right of the tree. The original widths are kept for CloseFileHex to restore. A panel that is
    ''' already visible only gets a new provider for fileName, once CloseFileHex has offered to save
    ''' the old one's pending edits and disposed it.
    ''' </summary>
    Private Sub OpenFileHex(ByVal openPanel As Boolean)

        If hexboxDisplay.Visible = False Then
            If openPanel Then
                FileByteProvider = New Be.Windows.Forms.FileByteProvider(fileName)
                hexboxDisplay.ByteProvider = FileByteProvider
                hexboxDisplay.Visible = True
                origTvWidth = tvItems.Width
                origFormWidth = mainForm.Width
                ' Anchoring the tree to the left only keeps its width while the form grows, so the
                ' added width goes to the hex box.
                tvItems.Anchor = AnchorStyles.Left
                mainForm.Width = mainForm.Width + hexboxDisplay.RequiredWidth + 5
                hexboxDisplay.Width = hexboxDisplay.RequiredWidth
                hexboxDisplay.Left = tvItems.Right + 2
                hexboxDisplay.Anchor = AnchorStyles.None
                hexboxDisplay.Top = tvItems.Top
                hexboxDisplay.Height = tvItems.Height
            End If
        Else
            CloseFileHex(False)
            FileByteProvider = New Be.Windows.Forms.FileByteProvider(fileName)
            hexboxDisplay.ByteProvider = FileByteProvider
        End If

    End Sub

    Private Sub SaveToXML(ByVal fn As String)
        Dim writer As XmlWriter = Nothing
        Dim settings As New XmlWriterSettings
        Dim rc As MsgBoxResult

        If File.Exists(fn) Then
            rc = MsgBox(fn & " already exists, overwrite?", MsgBoxStyle.YesNo)
            If rc = MsgBoxResult.No Then Exit Sub
        End If

        Try
            settings.Indent = True
            ' Output is indented with tabs and puts each attribute on its own line.
            settings.IndentChars = tab
            settings.NewLineChars = ControlChars.NewLine
            settings.NewLineOnAttributes = True

            writer = XmlWriter.Create(fn, settings)

            writer.WriteStartDocument()
            writer.WriteComment("This file created by MKVIno for Windows")
            ' The root element is named after the parsed MKV file, not the output file. EncodeName
            ' escapes characters that are not allowed in an XML name.
            writer.WriteStartElement(XmlConvert.EncodeName(Path.GetFileNameWithoutExtension(fileName)))

            For Each tn As TreeNode In tvItems.Nodes
                PrintNodeToXML(writer, tn)
            Next

            writer.WriteEndElement()
            writer.WriteEndDocument()
            writer.Close()

        Catch ex As Exception
            ' If Create got far enough to make a writer it is closed here, and a partly written
            ' file may be left behind.
            If writer IsNot Nothing Then writer.Close()
            LogError("Failed creating XML file. " & ex.Message)
        End Try

    End Sub

    Private Sub PrintNodeToXML(ByVal xw As XmlWriter, ByVal tn As TreeNode)
        ' Tag must hold an MKID; every node ReadFile and ReadContainer build gets one.
        Dim mki As MKID = DirectCast(tn.Tag, MKID)
        Dim idx As Integer
        Dim val As String

        ' The element name is the node text up to its first space, because GetTNText writes "name
        ' @ offset size(n)".
        idx = tn.Text.IndexOf(" ")
        If idx = -1 Then
            LogError("Invalid node string: " & tn.Text)
            Exit Sub
        End If

        xw.WriteStartElement(tn.Text.Substring(0, idx))
        xw.WriteAttributeString("ID", mki.ID)
        xw.WriteAttributeString("Offset", mki.offset)
        xw.WriteAttributeString("Length", mki.len)

        ' The value is whatever follows "= ", cut at its first "(". For "Name @ 10 size(5) = 0X1
        ' 0X2 (Other)" the value is "0X1 0X2". The "(" search runs on the value alone, so the size
        ' parentheses before "=" do not interfere.
        idx = tn.Text.IndexOf("=")

        If idx <> -1 Then
            val = tn.Text.Substring(idx + 2) ' +2 for = and space
            idx = val.IndexOf("(")
            If idx <> -1 Then
                val = val.Substring(0, idx).Trim
            End If
            xw.WriteAttributeString("Value", val)
        End If

        ' Child nodes are written as nested elements before this element is closed.
        For Each tn2 As TreeNode In tn.Nodes
            PrintNodeToXML(xw, tn2)
        Next

        xw.WriteEndElement()

    End Sub

    Private Sub SaveToText(ByVal fn As String)
        Dim sw As StreamWriter
        Dim rc As MsgBoxResult

        If File.Exists(fn) Then
            rc = MsgBox(fn & " already exists, overwrite?", MsgBoxStyle.YesNo)
            If rc = MsgBoxResult.No Then Exit Sub
        End If

        Try
            ' A failed open is logged and nothing is written. Once the file is open, Finally
            ' closes the writer even if writing throws.
            sw = New StreamWriter(fn)
        Catch ex As Exception
            LogError("Could not open " & fn & " ." & ex.Message)
            Exit Sub
        End Try

        Try
            For Each tn As TreeNode In tvItems.Nodes
                PrintNodeToText(sw, tab, tn)
            Next
        Finally
            sw.Close()
        End Try

    End Sub

    Private Sub PrintNodeToText(ByVal sw As StreamWriter, ByVal tabs As String, ByVal tn As TreeNode)

        ' Top-level nodes start at one tab, and each deeper level adds another.
        sw.WriteLine(tabs & tn.Text)
        If tn.Nodes.Count > 0 Then
            tabs = tabs & tab
            For Each tn2 As TreeNode In tn.Nodes
                PrintNodeToText(sw, tabs, tn2)
            Next
        End If

    End Sub

    Private Function RemoveClusters(ByVal tnc As TreeNodeCollection) As List(Of TreeNode)
        Dim clusters As New List(Of TreeNode)

        ' Only the direct children of the given collection are checked. Nothing is removed here,
        ' so the caller can remove the nodes outside its own enumeration.
        For Each tn As TreeNode In tnc
            If tn IsNot Nothing AndAlso tn.Text.StartsWith("Cluster") Then
                clusters.Add(tn)
            End If
        Next

        Return clusters

    End Function

    Private Function FindString(ByVal s As String) As Long
        Dim fo As New FindOptions
        Dim pos As Long

        ' DoEvents lets pending UI work, such as showing the progress bar, run before the find
        ' takes over.
        Application.DoEvents()

        fo.Type = FindType.Text
        fo.MatchCase = lastFindMatchCase
        fo.Text = s

        pos = hexboxDisplay.Find(fo)

        ' Only a real address, not -1 or -2, is mapped to a tree node. The code is returned to the
        ' caller unchanged either way.
        If pos <> -1 AndAlso pos <> -2 Then
            If Not FindElementByAddress(tvItems.Nodes, pos) Then
                LogError("Could not find an Element containing address " & pos)
            End If
        End If

        Return pos

    End Function

    Private Function FindBytes(ByVal bytes As Byte()) As Long
        Dim fo As New FindOptions
        Dim pos As Long

        Application.DoEvents()

        ' Hex mode searches for the exact byte sequence, so the match-case setting plays no part.
        fo.Type = FindType.Hex
        fo.Hex = bytes

        pos = hexboxDisplay.Find(fo)

        If pos <> -1 AndAlso pos <> -2 Then
            If Not FindElementByAddress(tvItems.Nodes, pos) Then
                LogError("Could not find an Element containing address " & pos)
            End If
        End If

        Return pos

    End Function

    Private Sub CloseFileHex(ByVal closePanel As Boolean)
        Dim rc As MsgBoxResult

        ' Nothing happens when no provider is open, and in that case the panel does not shrink.
        If FileByteProvider IsNot Nothing Then
            If FileByteProvider.HasChanges Then
                ' The provider's own file is named, as fileName may already be the next file's.
                rc = MsgBox(FileByteProvider.FileName & " has changed.  Save changes?", MsgBoxStyle.YesNo)
                If rc = MsgBoxResult.Yes Then FileByteProvider.ApplyChanges()
            End If
            FileByteProvider.Dispose()
            ' Dropped as well, so that a second close, as OpenFileHex makes after ReadFile's, has
            ' nothing to ask about or dispose.
            FileByteProvider = Nothing
            hexboxDisplay.ByteProvider = Nothing

            If closePanel Then
                ' The tree stays anchored left while the form shrinks so it keeps its size. Its
                ' own width is then set back, and anchoring returns to None.
                tvItems.Anchor = AnchorStyles.Left
                mainForm.Width = origFormWidth
                tvItems.Width = origTvWidth
                hexboxDisplay.Visible = False
                hexboxDisplay.Anchor = AnchorStyles.None
                tvItems.Anchor = AnchorStyles.None
            End If

        End If
    End Sub


    Friend Function GetOffsetFromTN(ByVal tn As TreeNode) As Long
        Dim mki As MKID

        ' The result is the element's start address, the first byte of its ID.
        mki = CType(tn.Tag, MKID)

        Return mki.offset

    End Function

    Private Sub ExpandAllExceptCuesClusters(ByVal parentTN As TreeNodeCollection)

        For Each tn As TreeNode In parentTN
            ' Contains matches anywhere in the node text, so a node whose displayed value mentions
            ' Cues, such as a SeekID ending in "(Cues)", is also left collapsed. The children of a
            ' skipped node are not visited.
            If Not tn.Text.Contains("Cluster") AndAlso Not tn.Text.Contains("Cues") Then
                If tn.Nodes.Count > 0 Then
                    ExpandAllExceptCuesClusters(tn.Nodes)
                End If
                tn.Expand()
            End If
        Next

    End Sub

    Private Sub ReadFile(ByVal fn As String)
        Dim mki As MKID
        Dim mkvi As MKVItem
        Dim tn As TreeNode

        Try
            ' ReadWrite sharing lets other handles keep the file open for writing while it is
            ' parsed.
            br = New System.IO.BinaryReader(System.IO.File.Open(fn, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
        Catch ex As Exception
            LogError("Could not open " & fn & ", " & ex.Message)
            Exit Sub
        End Try

        Me.Text = "MKVInfo - " & fn
        tvItems.Nodes.Clear()
        ' A flag left set by an abort in an earlier read would stop this one at once.
        cancel = False
        SeekTargets = New System.Collections.ArrayList
        fileSize = br.BaseStream.Length

        Do While br.BaseStream.Position < fileSize
            If cancel Then
                br.Close()
                Exit Sub
            End If
            ' GetID reads the element header and leaves the stream at the start of the data, which
            ' the Seek below relies on when skipping a leaf.
            mki = GetID(br)
            mkvi = MKVItems(mki.ID)

            'special case, need this location to find clusters if Cues comes first
            If mkvi.name = "Segment" Then segmentOffset = mki.offset + mki.IDLen + mki.dsLen

            ' create node for item
            ' if it's a container, also populate with contained nodes
            If mkvi.container = False Then
                tn = New TreeNode(GetTNText(mkvi.name, mki))
                tn.Tag = mki
                tvItems.Nodes.Add(tn)
                ' Its data is skipped, so that the next element is read from its ID.
                br.BaseStream.Seek(mki.len, IO.SeekOrigin.Current)
            Else
                ' if it's a container, fill in the node info here, then
                ' recurse to get the contained items
                tn = New TreeNode(GetTNText(mkvi.name, mki))
                ' ReadContainer reads from the data start until the position reaches len bytes
                ' further on, leaving the reader at the next top-level element.
                ReadContainer(tn, mki.len)
                tn.Tag = mki
                tvItems.Nodes.Add(tn)
            End If

        Loop

        br.Close()

        ' If we are in hexedit mode then close the file to re-sync with any changes
        ' made and re-open it
        If hexEdit = True Then
            CloseFileHex(False)
            OpenFileHex(True)
            If mnuHexEdit.Checked = False Then
                mnuHexEdit.Checked = True
            End If
        End If

        LogStatus("Done parsing ...")

        ' Expansion runs only once the whole tree has been built.
        If expandAll Then
            ExpandAllExceptCuesClusters(tvItems.Nodes)
        End If

    End Sub

    Private Sub EnableMenuItems(ByVal b As Boolean)
        ' Opens the Search and View menus and the save command to a loaded file, or closes them.
        mnuSearch.Enabled = b
        mnuView.Enabled = b
        mnuSaveToText.Enabled = b
    End Sub

    Private Sub ReadContainer(ByRef parentTN As TreeNode, ByVal len As Long)
        Dim mki As MKID
        Dim mkvi As MKVItem
        Dim tn As TreeNode
        Dim sst As Long
        Dim lvl As Integer
        Dim containerEnd As Long
        Dim readFn As ReadObject
        Dim displayFn As DisplayObject
        Dim d As Double
        Dim per As Integer
        Dim foundGoodLocation As Long
        Dim IDString As String
        Dim tmp As Byte()

        ' The container ends len bytes after its data start, which is where the caller left the
        ' reader.
        containerEnd = br.BaseStream.Position + len

        Do While br.BaseStream.Position < containerEnd
            If cancel Then Return

            ' For example, position 30000000 in a 120000000-byte file gives 25. Status and
            ' DoEvents run only when that whole percentage changes, which limits UI work to once
            ' per percent.
            per = CInt((br.BaseStream.Position * 100) / fileSize)
            If per <> lastPercentComplete Then
                LogStatus("Parsing " & per & "%")
                Application.DoEvents()
                lastPercentComplete = per
            End If

            ' sst keeps the element start so that an unknown ID can be turned into a Junk node
            ' beginning there.
            sst = br.BaseStream.Position

            ' get the node ID and look up the name and info about this item
            mki = GetID(br)

            mkvi = MKVItems(mki.ID)

            ' An empty name means the ID has no entry in the item table.
            If mkvi.name = "" Then
                If displayHex Then
                    LogErrorAbortIgnore("No record for ID " & mki.ID & " at " & Hex(mki.offset))
                Else
                    LogErrorAbortIgnore("No record for ID " & mki.ID & " at " & mki.offset)
                End If
                ' When the prompt leaves cancel set, this call returns. Every enclosing
                ' ReadContainer loop and the ReadFile loop test the same flag, so the whole parse
                ' stops.
                If cancel Then
                    Exit Sub
                End If

                'link failed, find the next good link
                foundGoodLocation = SearchForGoodLocation(sst, 1) ' look for 3 consecutive good locations (attempt 1)
                ' A result of -1 ends this container early, with the reader left wherever the
                ' search stopped.
                If foundGoodLocation = -1 Then 'didn't find any more good links, bail out early
                    Exit Sub
                Else
                    br.BaseStream.Position = foundGoodLocation
                    mkvi.name = "Junk"
                    ' The Junk node spans sst up to the recovered element; sst 1000 and recovery
                    ' at 1040 gives a length of 40. ID "00" is the Junk entry Load adds to
                    ' NameToID. Clearing cancel lets the remaining elements keep parsing.
                    mki = New MKID("00", sst, foundGoodLocation - sst, 0, 0)
                    tn = New TreeNode(GetTNText(mkvi.name, mki))
                    tn.Tag = mki
                    parentTN.Nodes.Add(tn)
                    cancel = False
                End If
            Else

                ' handle special cases
                ' if skipClusters => just go to the next element ... saves LOTS of memory for big files
                If skipClusters AndAlso mkvi.name = "Cluster" Then
                    ' Skipped clusters get no node. Their positions are not kept, which is why
                    ' turning the option off asks to re-read the file.
                    br.BaseStream.Seek(mki.len, IO.SeekOrigin.Current)
                Else
                    ' keep track cues or seek targets
                    If mkvi.level = 1 AndAlso mkvi.name <> "Cluster" Then
                        ' gets strange, cues are incorrectly nested sometimes in seek pos not nested in Seek item
                        SeekTargets.Add(New Level1Element(mkvi.name, mki.offset))
                    End If

                    ' create the node for this item, recurse if this is a container
                    If mkvi.container Then
                        ' Nested containers recurse on the same reader, and the node is attached
                        ' to its parent only after its children have been read.
                        tn = New TreeNode(GetTNText(mkvi.name, mki))
                        ReadContainer(tn, mki.len)
                        tn.Tag = mki
                        parentTN.Nodes.Add(tn)
                    Else
                        ' not a container, so add this node
                        tn = New TreeNode(GetTNText(mkvi.name, mki))
                        ' A leaf whose table level is -1 takes the level of the previous leaf
                        ' handled in this call, or 0 when there was none.
                        If mkvi.level = -1 Then mkvi.level = lvl
                        lvl = mkvi.level
                        ' read the data here, since the size is specified binary data is faster than ASCII style
                        readFn = GetReadFunction(mkvi.type)
                        displayFn = GetDisplayFunction(mkvi.type)
                        ' Without both delegates the data is skipped unread. Type "m" takes this
                        ' path without logging an error.
                        If readFn Is Nothing OrElse displayFn Is Nothing Then
                            If mkvi.type <> "m" Then
                                LogError("No read or display function for type " & mkvi.type)
                            End If
                            br.BaseStream.Seek(mki.len, System.IO.SeekOrigin.Current)
                        Else
                            ' special cases for these elements, they don't get output as "name = data", 
                            ' instead they define various modifiers for other elements
                            Select Case mkvi.name
                                Case "TimecodeScale"
                                    ' The scale is stored for Duration elements parsed later, as
                                    ' well as being displayed.
                                    timecodeScale = CLng(readFn.Invoke(br, mki.len))
                                    tn.Text = tn.Text & " = " & displayFn.Invoke(timecodeScale)
                                Case "Timecode"
                                    ' The raw value is divided by 1000, so 12000 shows as 12.
                                    lastClusterTimecode = CInt(readFn.Invoke(br, mki.len)) / 1000
                                    tn.Text = tn.Text & " = " & lastClusterTimecode
                                Case "Duration"
                                    ' The raw duration is multiplied by the scale, divided by
                                    ' 1000000 and then by 1000. A raw 5000 with scale 1000000
                                    ' gives 5000 × 1000000 / 1000000 / 1000 = 5.
                                    d = CDbl(readFn.Invoke(br, mki.len))
                                    d *= timecodeScale
                                    d /= 1000000
                                    d /= 1000
                                    tn.Text = tn.Text & " = " & d
                                Case "SeekID"
                                    ' Seek Targets are saved as symbolic names (ie CuesID), need to convert to real names 
                                    tmp = CType(readFn.Invoke(br, mki.len), Byte())
                                    IDString = ""
                                    ' Each byte in hex without a leading zero, joined together,
                                    ' forms the MKVItems key. Bytes 0x1A and 0x05 give "1A5" for
                                    ' the lookup and "0X1A 0X5 " for display.
                                    For Each tb As Byte In tmp
                                        IDString &= tb.ToString("X")
                                    Next
                                    mkvi = MKVItems(IDString)
                                    IDString = ""
                                    For Each tb As Byte In tmp
                                        IDString &= "0X" & tb.ToString("X") & " "
                                    Next
                                    tn.Text = tn.Text & " = " & IDString & " (" & mkvi.name & ")"
                                Case "Block"
                                    ' figure out what is in the block
                                    tn.Text = tn.Text & " = " & DisplayBlock(CType(readFn.Invoke(br, mki.len), Byte()))
                                Case "SimpleBlock"
                                    ' figure out what is in the Simple block
                                    tn.Text &= " = " & DisplaySimpleBlock(CType(readFn.Invoke(br, mki.len), Byte()))
                                Case Else
                                    ' Every other leaf is read by its type's read delegate and
                                    ' formatted by its display delegate.
                                    tn.Text = tn.Text & " = " & displayFn.Invoke(readFn.Invoke(br, mki.len))
                            End Select

                        End If
                        tn.Tag = mki
                        parentTN.Nodes.Add(tn)
                    End If
                End If
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Attempt 1 scans forward byte by byte for an ID in the item table, while attempts 2 and 3
    ''' must find a known ID at the very next position. A candidate is accepted only when the
    ''' elements after it chain up to maxAttemptsToRecover; the result is the candidate's start, or
    ''' -1.
    ''' </summary>
    Private Function SearchForGoodLocation(ByVal saveLocation As Long, _
                                  ByVal attempt As Integer) As Long
        Dim mki As MKID
        Dim mkvi As New MKVItem

        Do
            Try
                ' read bytes until a recognized ID is found
                Do
                    ' Each read starts one byte past the given position, which is why the caller
                    ' seeks to mki.len - 1.
                    saveLocation += 1

                    ' reset read location
                    br.BaseStream.Seek(saveLocation, IO.SeekOrigin.Begin)

                    ' look for start of element ID
                    mki = GetID(br)

                    ' look up the name and info about this item
                    mkvi = MKVItems(mki.ID)

                    ' end loop if we found a good element
                    If mkvi.name <> "" Then Exit Do

                    ' only the first attempt may skip over junk, later attempts must hit a good element right away
                    If attempt <> 1 Then Return -1

                Loop

            Catch ex As Exception
                ' Any exception from seeking, reading or the table lookup ends the search with -1.
                Return -1
            End Try

            ' if found 3 in a row, use the original location as a good one, the stuff in between is junk
            If attempt = maxAttemptsToRecover Then Return saveLocation

            ' jump leading ID of element just found (foundMe)
            ' go to offset after in case the foundMe is a false positive
            saveLocation = br.BaseStream.Position - mki.IDLen - mki.dsLen

            br.BaseStream.Seek(mki.len - 1, IO.SeekOrigin.Current)

            ' When the chain breaks with -1, Continue Do sends the loop back to scanning from
            ' saveLocation, the rejected candidate's start, so the search resumes one byte past
            ' it.
            Dim rc As Long = SearchForGoodLocation(br.BaseStream.Position, attempt + 1)

            ' if rc == -2, went too far and found too many bogus chars in row
            ' revert to last good link
            If rc = -2 Then Return saveLocation

            ' if rc == -1, the next element was not good, so keep searching after this one
            ' if rc >= 0, then we found enough good links in a row so this one is good
            If rc = -1 Then Continue Do
            Return saveLocation
        Loop

    End Function

    Private Function FindElementByAddress(ByVal tnNodes As TreeNodeCollection, ByVal addr As Long) As Boolean
        Dim mki As MKID

        For Each tn As TreeNode In tnNodes
            mki = CType(tn.Tag, MKID)
            ' An address inside an element's header, its ID and size bytes, selects that element,
            ' whether or not it is a container. For example, offset 100 with IDLen 2 and dsLen 1
            ' covers 100 to 102.
            If addr >= mki.offset AndAlso addr < mki.offset + mki.IDLen + mki.dsLen Then
                ' found the element address is in
                tn.EnsureVisible()
                tvItems.SelectedNode = tn
                Return True
            End If
            If tn.Nodes.Count > 0 Then
                ' if the address is in a container element, use the Select addr length
                ' to see if we are within any sub elements within the container
                If FindElementByAddress(tn.Nodes, addr) Then
                    Return True
                End If
            ElseIf addr > mki.offset AndAlso addr < mki.offset + mki.len + mki.IDLen + mki.dsLen Then
                ' if the address is in an element at level 0, then just check the 
                ' entire element

                ' found the element address is in
                tn.EnsureVisible()
                tvItems.SelectedNode = tn
                Return True
            End If
        Next

        Return False

    End Function

    Private Function FindElementByID(ByVal tnNodes As TreeNodeCollection, ByVal ID As String) As Boolean
        Dim mki As MKID

        For Each tn As TreeNode In tnNodes
            ' Nodes are walked depth-first in tree order. Passing lastFindNode sets the flag so
            ' that the next match after it is returned, and lastFindNode's own children are not
            ' descended into.
            If tn Is lastFindNode Then
                foundFindNextStartingNode = True
            Else
                ' if this was the last node found, start looking from here
                ' start at the first node after it
                mki = CType(tn.Tag, MKID)
                If foundFindNextStartingNode AndAlso mki.ID = ID Then
                    lastFindNode = tn
                    tvItems.SelectedNode = tn
                    Return True
                Else
                    If tn.Nodes.Count > 0 Then
                        If FindElementByID(tn.Nodes, ID) Then
                            Return True
                        End If
                    End If
                End If
            End If
        Next

        Return False

    End Function

    Private Function GetTNText(ByVal elementName As String, ByVal mki As MKID) As String
        Dim s As String

        ' display in hex if option is set
        If displayHex Then
            ' The size is the whole element, header included. For example, offset 4096 with IDLen
            ' 4, dsLen 8 and len 100 gives "Segment @ 4096 size(112)", or "Segment @ 0X1000
            ' size(0X70)" in hex mode.
            s = elementName & " @ 0X" & Hex(mki.offset) & " size(0X" & Hex(mki.len + mki.dsLen + mki.IDLen) & ")"
        Else
            s = elementName & " @ " & mki.offset.ToString & " size(" & (mki.len + mki.dsLen + mki.IDLen).ToString & ")"
        End If
        Return s
    End Function

    Friend Function CheckRegistryRoot(ByVal keyname As String, Optional ByVal needWrite As Boolean = True) As Microsoft.Win32.RegistryKey
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim CurrentUserKey As Microsoft.Win32.RegistryKey

        ' Only the first call opens a key. After that the cached key is returned whatever keyname
        ' is passed, so "Preferences" and "Config" values share the key first opened, which is the
        ' one Load's lastDir read opens.
        If RegistryRoot Is Nothing Then
            CurrentUserKey = Microsoft.Win32.Registry.CurrentUser
            regKey = CurrentUserKey.OpenSubKey("Software\Example Vendor\MKVInfo\" & keyname, needWrite)
            If regKey Is Nothing Then
                ' When the key does not exist yet it is created, and CreateSubKey returns it open
                ' for writing.
                regKey = CurrentUserKey.CreateSubKey("Software\Example Vendor\MKVInfo\" & keyname)
            End If

            RegistryRoot = regKey

            Return regKey
        Else
            Return Me.RegistryRoot
        End If

    End Function

    Friend Function GetSetting(ByVal keyname As String, ByVal valuename As String) As String
        Dim regKey As RegistryKey
        Dim cfgval As String
        regKey = CheckRegistryRoot(keyname, True)

        If regKey Is Nothing Then
            Return ""
        End If

        ' A missing value comes back as "", the default passed to GetValue.
        cfgval = CStr(regKey.GetValue(valuename, ""))

        Return cfgval

    End Function
    Friend Sub SaveSetting(ByVal keyname As String, ByVal valuename As String, ByVal value As String)
        Dim regKey As RegistryKey

        regKey = CheckRegistryRoot(keyname, True)
        If regKey Is Nothing Then Exit Sub

        ' SetValue with a String stores text, so every setting, Booleans and numbers included,
        ' reads back as a string.
        regKey.SetValue(valuename, value)

    End Sub
    Private Function GetBoolFromRegistry(ByVal key As String, Optional ByVal def As Boolean = False) As Boolean
        Dim s As String
        Dim v As Boolean

        s = GetSetting("Preferences", key)
        ' A missing value leaves v at False whatever def is; def is returned only for text that
        ' TryParse rejects.
        If s <> "" Then
            If Not Boolean.TryParse(s, v) Then
                LogError("Invalid value for " & key & ": " & s)
                Return def
            End If
        End If

        Return v

    End Function

    Private Function GetIntFromRegistry(ByVal key As String, Optional ByVal def As Integer = 0) As Integer
        Dim s As String
        Dim v As Integer

        s = GetSetting("Preferences", key)
        If s = "" Then
            Return def
        ElseIf IsNumeric(s) = False Then
            LogError("Invalid value for " & key & ": " & s)
            Return def
        Else
            ' IsNumeric also accepts decimals, which CInt rounds half to even, so "12.5" becomes
            ' 12.
            v = CInt(s)
        End If

        Return v

    End Function

End Class
