''' <summary>
''' One MKVItems table and one mandatoryItems array exist per process. Members of this Friend module
''' can be used without qualification anywhere in the MKVDisplay namespace of this assembly.
''' </summary>
Module GenCode

    ''' <summary>
    ''' Lookup table from element ID to MKVItem. It is filled by BuildMKVItems and is empty until
    ''' then. Keys are the raw ID bytes written as uppercase hex, two digits per byte, with no "0x"
    ''' prefix and with the EBML length-marker bits left in. For example, the EBML header ID
    ''' 0x1A45DFA3 is keyed "1A45DFA3" and Void is keyed "EC". With the default comparer a Hashtable
    ''' compares string keys case-sensitively, so "1a45dfa3" or "0x1A45DFA3" finds nothing. For an
    ''' absent key the indexer returns Nothing instead of throwing, so an ID that is not listed here
    ''' must be checked for after the lookup. Values are stored boxed as Object. Because MKVItem is
    ''' a structure, the value read back is a copy, and changing its fields leaves the stored entry
    ''' unchanged.
    ''' </summary>
    Friend MKVItems As New Hashtable()

    ''' <summary>
    ''' One element definition. Being a structure, it is copied whenever it is assigned, passed
    ''' ByVal or read back from MKVItems. An edit to a copy never reaches the stored entry, so
    ''' changing a definition means storing the changed value under its key again.
    ''' </summary>
    Friend Structure MKVItem
        ''' <summary>
        ''' Grouping label shared verbatim by all entries of a group. The values used are "EBML
        ''' Header", "Global elements (used everywhere in the format)", "Segment", "Meta Seek
        ''' Information", "Segment Information", "Cluster", "Track", "Cueing Data", "Attachment",
        ''' "Chapters" and "Tagging". Video, Audio and content-encoding elements are filed under
        ''' "Track" too.
        ''' </summary>
        Public category As String 'Attachement, Chapters, ...
        ''' <summary>
        ''' Element name as written in the element line above each Add. It is what mandatoryItems
        ''' matches on and what ToString returns.
        ''' </summary>
        Public name As String
        ''' <summary>
        ''' Always the same string as the key this item is stored under in MKVItems. Every Add
        ''' passes it twice, and the two copies must be kept equal by hand. An EBML ID's byte length
        ''' follows from its first byte: 0x80 or above means one byte, 0x40 to 0x7F two, 0x20 to
        ''' 0x3F three, and 0x10 to 0x1F four. So "E7" (Timecode) has 2 hex digits, "4286"
        ''' (EBMLVersion) 4, "2AD7B1" (TimecodeScale) 6 and "18538067" (Segment) 8, which is twice
        ''' the byte count in each case.
        ''' </summary>
        Public ID As String
        ''' <summary>
        ''' Free text for display, stored exactly as given, including the leading spaces in the
        ''' trick-track and font-extension entries.
        ''' </summary>
        Public description As String
        ''' <summary>
        ''' Depth below the file root, equal to the number of separators after the root in the
        ''' element's path. For example, "\EBML/EBMLVersion" is 1,
        ''' "\Segment/Cluster/BlockGroup/Block" is 3 and "\Segment/Tracks/TrackEntry/Audio/Channels"
        ''' is 4. Both roots, EBML and Segment, are 0, so 0 covers more than the header. The global
        ''' elements Void, CRC-32 and SignatureSlot are also entered with 0, even though they may
        ''' occur inside any master element. For them the value is not the depth at which they are
        ''' found, and SignatureSlot's children are numbered from that 0 rather than from where the
        ''' slot sits. No entry built in BuildMKVItems uses -1.
        ''' </summary>
        Public level As Integer ' -1 = n/a, 0 = header, 1 = top level, etc.
        ''' <summary>
        ''' One character per EBML data type, and all eight codes listed are used in BuildMKVItems.
        ''' The only entry with 'd' is DateUTC. 's' and '8' are both text: 's' for plain strings
        ''' such as DocType, CodecID or FileMimeType, and '8' for UTF-8 strings such as Title,
        ''' FileName or TagString. The value is a Char, so each code is exactly one character, and
        ''' '8' is that character, not the number eight.
        ''' </summary>
        Public type As Char ' u=unsigned int, i=signed int, s=string, 8=UTF-8 string, f=float, d=date, b=byte array, m=master
        ''' <summary>
        ''' Whether the element must be present inside its parent. It is not a copy of minOccurs.
        ''' Several elements with minOccurs 1 that also carry a default value are entered as False,
        ''' for example EBMLVersion (default 1), TimecodeScale (default 1000000), FlagEnabled
        ''' (default 1) and ChapLanguage (default eng). Elements with minOccurs 1 and no default,
        ''' such as MuxingApp, Timecode or CodecID, are entered as True. The lists of required
        ''' children per container are kept separately in mandatoryItems and refer to elements by
        ''' name.
        ''' </summary>
        Public mandatory As Boolean
        ''' <summary>
        ''' True when the element holds child elements rather than a value. In the entries built
        ''' here, it is True exactly for type 'm' and False for every other type, so the two have to
        ''' be changed together. For example, SeekHead is 'm' and True, while SeekID is 'b' and
        ''' False.
        ''' </summary>
        Public container As Boolean
        ''' <summary>
        ''' Parameters are positional and map, in order, to category, name, ID, description, level,
        ''' type, mandatory and container. The last two are both Boolean, so swapping them compiles
        ''' and runs without complaint; every call in BuildMKVItems passes mandatory before
        ''' container. Those calls pass the type as a String such as "m" and the flags as the
        ''' strings "True" or "False". Both are narrowing conversions, to Char and to Boolean, that
        ''' compile only with Option Strict Off. At run time the String-to-Char conversion keeps
        ''' just the first character, so "mb" would be stored as 'm' with no error. A flag string
        ''' that is not a valid Boolean, such as "Ture", throws InvalidCastException when
        ''' BuildMKVItems reaches that line.
        ''' </summary>
        Public Sub New(ByVal c As String, ByVal n As String, ByVal i As String, ByVal d As String, ByVal l As Integer, ByVal t As Char, ByVal m As Boolean, ByVal cnt As Boolean)
            category = c
            name = n
            ID = i
            description = d
            level = l
            type = t
            mandatory = m
            container = cnt
        End Sub

        ''' <summary>
        ''' Returns only the name, so a list control or String.Format that shows an MKVItem
        ''' displays, for example, "EBMLVersion" rather than the type name. ID, category and
        ''' description are not part of the text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure


    ''' <summary>
    ''' Required children for each container, matched by the container's name rather than its hex
    ''' ID. Names on both sides are the name strings of MKVItem entries: "Cluster" and "Timecode"
    ''' stand for the elements keyed "1F43B675" and "E7". Renaming an element in BuildMKVItems
    ''' therefore has to be repeated here, or the name no longer matches any entry. Each container
    ''' name appears once, the order carries no meaning, and there is no index by name. A container
    ''' with no entry here has no required children listed; the two roots, EBML and Segment, have no
    ''' entry. Nesting also goes through names: TrackCombinePlanes requires TrackPlane, which has
    ''' its own entry requiring TrackPlaneUID and TrackPlaneType. Unlike MKVItems, this array is
    ''' filled by its initializer when the module is first used, so it is ready before BuildMKVItems
    ''' runs.
    ''' </summary>
    Friend mandatoryItems As MandatoryItem() = {
        New MandatoryItem("TrackPlane", {"TrackPlaneUID", "TrackPlaneType"}),
        New MandatoryItem("SeekHead", {"Seek"}),
        New MandatoryItem("Info", {"MuxingApp", "WritingApp"}),
        New MandatoryItem("Attachments", {"AttachedFile"}),
        New MandatoryItem("BlockAdditions", {"BlockMore"}),
        New MandatoryItem("Cluster", {"Timecode"}),
        New MandatoryItem("Tags", {"Tag"}),
        New MandatoryItem("Cues", {"CuePoint"}),
        New MandatoryItem("CueReference", {"CueRefTime", "CueRefCluster"}),
        New MandatoryItem("Seek", {"SeekID", "SeekPosition"}),
        New MandatoryItem("BlockGroup", {"Block"}),
        New MandatoryItem("CuePoint", {"CueTime", "CueTrackPositions"}),
        New MandatoryItem("ContentEncodings", {"ContentEncoding"}),
        New MandatoryItem("ChapProcessCommand", {"ChapProcessTime", "ChapProcessData"}),
        New MandatoryItem("ChapterAtom", {"ChapterUID", "ChapterTimeStart"}),
        New MandatoryItem("TrackCombinePlanes", {"TrackPlane"}),
        New MandatoryItem("AttachedFile", {"FileName", "FileMimeType", "FileData", "FileUID"}),
        New MandatoryItem("BlockMore", {"BlockAdditional"}),
        New MandatoryItem("ChapterTrack", {"ChapterTrackNumber"}),
        New MandatoryItem("CueTrackPositions", {"CueTrack", "CueClusterPosition"}),
        New MandatoryItem("SimpleTag", {"TagName"}),
        New MandatoryItem("ChapterTranslate", {"ChapterTranslateCodec", "ChapterTranslateID"}),
        New MandatoryItem("TrackJoinBlocks", {"TrackJoinUID"}),
        New MandatoryItem("EditionEntry", {"ChapterAtom"}),
        New MandatoryItem("Tag", {"Targets", "SimpleTag"}),
        New MandatoryItem("ChapterDisplay", {"ChapString"}),
        New MandatoryItem("Tracks", {"TrackEntry"}),
        New MandatoryItem("Chapters", {"EditionEntry"}),
        New MandatoryItem("TrackEntry", {"TrackNumber", "TrackUID", "TrackType", "CodecID"}),
        New MandatoryItem("ReferenceFrame", {"ReferenceOffset", "ReferenceTimeCode"}),
        New MandatoryItem("TrackTranslate", {"TrackTranslateCodec", "TrackTranslateTrackID"}),
        New MandatoryItem("Video", {"PixelWidth", "PixelHeight"})
    }

    ''' <summary>
    ''' Pairs a container element with the names of the children it must hold. As a structure it is
    ''' copied on assignment, but the copy's array is the same object as the original's.
    ''' </summary>
    Friend Structure MandatoryItem
        ''' <summary>
        ''' Name of the parent element, matching an MKVItem name, for example "Info" for the element
        ''' keyed "1549A966".
        ''' </summary>
        Public container As String
        ''' <summary>
        ''' Inside MandatoryItem this name means this field, not the module-level mandatoryItems
        ''' array that shares the name. From outside, the field is reached through an instance; for
        ''' example, mandatoryItems(0).mandatoryItems is {"TrackPlaneUID", "TrackPlaneType"}. It
        ''' holds child element names, not hex IDs.
        ''' </summary>
        Public mandatoryItems As String()

        ''' <summary>
        ''' The array is kept as passed, not copied. Arrays are reference types, so a caller that
        ''' changes the array afterwards changes this entry too, and copies of the structure all
        ''' share the one array.
        ''' </summary>
        Public Sub New(ByVal c As String, ByVal al As String())
            container = c
            mandatoryItems = al
        End Sub
    End Structure

    Friend Sub BuildMKVItems()
        ' Built from https://www.matroska.org/technical/specs/index.html and XML file matroska.xml

        '<element name="EBML" path="\EBML" id="0x1A45DFA3" minOccurs="1" maxOccurs="1" range="not 0" default="next" length="0+">
        MKVItems.Add("1A45DFA3", New MKVItem("EBML Header", "EBML", "1A45DFA3", "Set the EBML characteristics of the data to follow. Each EBML document has to start with this.", 0, "m", "True", "True"))
        '<element name="EBMLVersion" path="\EBML/EBMLVersion" id="0x4286" minOccurs="1" maxOccurs="1" range="not 0" default="1" length="0+">
        MKVItems.Add("4286", New MKVItem("EBML Header", "EBMLVersion", "4286", "The version of EBML parser used to create the file.", 1, "u", "False", "False"))
        '<element name="EBMLReadVersion" path="\EBML/EBMLReadVersion" id="0x42F7" minOccurs="1" maxOccurs="1" range="1" default="1" length="0+">
        MKVItems.Add("42F7", New MKVItem("EBML Header", "EBMLReadVersion", "42F7", "The minimum EBML version a parser has to support to read this file.", 1, "u", "False", "False"))
        '<element name="EBMLMaxIDLength" path="\EBML/EBMLMaxIDLength" id="0x42F2" minOccurs="1" maxOccurs="1" range="not 0" default="4" length="0+">
        MKVItems.Add("42F2", New MKVItem("EBML Header", "EBMLMaxIDLength", "42F2", "The maximum length of the IDs you'll find in this file (4 or less in Matroska).", 1, "u", "False", "False"))
        '<element name="EBMLMaxSizeLength" path="\EBML/EBMLMaxSizeLength" id="0x42F3" minOccurs="1" maxOccurs="1" range="not 0" default="8" length="0+">
        MKVItems.Add("42F3", New MKVItem("EBML Header", "EBMLMaxSizeLength", "42F3", "The maximum length of the sizes you'll find in this file (8 or less in Matroska). This does not override the element size indicated at the beginning of an element. Elements that have an indicated size which is larger than what is allowed by EBMLMaxSizeLength shall be considered invalid.", 1, "u", "False", "False"))
        '<element name="DocType" path="\EBML/DocType" id="0x4282" minOccurs="1" maxOccurs="1" range="not 0" default="matroska" length="0+">
        MKVItems.Add("4282", New MKVItem("EBML Header", "DocType", "4282", "A string that describes the type of document that follows this EBML header. 'matroska' in our case or 'webm' for webm files.", 1, "s", "False", "False"))
        '<element name="DocTypeVersion" path="\EBML/DocTypeVersion" id="0x4287" minOccurs="1" maxOccurs="1" range="not 0" default="1" length="0+">
        MKVItems.Add("4287", New MKVItem("EBML Header", "DocTypeVersion", "4287", "The version of DocType interpreter used to create the file.", 1, "u", "False", "False"))
        '<element name="DocTypeReadVersion" path="\EBML/DocTypeReadVersion" id="0x4285" minOccurs="1" maxOccurs="1" range="not 0" default="1" length="0+">
        MKVItems.Add("4285", New MKVItem("EBML Header", "DocTypeReadVersion", "4285", "The minimum DocType version an interpreter has to support to read this file.", 1, "u", "False", "False"))

        '<element name="Void" path="\Void" id="0xEC" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("EC", New MKVItem("Global elements (used everywhere in the format)", "Void", "EC", "Used to void damaged data, to avoid unexpected behaviors when using damaged data. The content is discarded. Also used to reserve space in a sub-element for later use.", 0, "b", "False", "False"))
        '<element name="CRC-32" path="\CRC-32" id="0xBF" minOccurs="0" maxOccurs="0" range="" default="" length="4">
        MKVItems.Add("BF", New MKVItem("Global elements (used everywhere in the format)", "CRC-32", "BF", "The CRC is computed on all the data of the Master element it's in. The CRC element should be the first in it's parent master for easier reading. All level 1 elements should include a CRC-32. The CRC in use is the IEEE CRC32 Little Endian", 0, "b", "False", "False"))

        '<element name="SignatureSlot" path="\SignatureSlot" id="0x1B538667" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("1B538667", New MKVItem("Global elements (used everywhere in the format)", "SignatureSlot", "1B538667", "Contain signature of some (coming) elements in the stream.", 0, "m", "False", "True"))
        '<element name="SignatureAlgo" path="\SignatureSlot/SignatureAlgo" id="0x7E8A" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("7E8A", New MKVItem("Global elements (used everywhere in the format)", "SignatureAlgo", "7E8A", "Signature algorithm used (1=RSA, 2=elliptic).", 1, "u", "False", "False"))
        '<element name="SignatureHash" path="\SignatureSlot/SignatureHash" id="0x7E9A" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("7E9A", New MKVItem("Global elements (used everywhere in the format)", "SignatureHash", "7E9A", "Hash algorithm used (1=SHA1-160, 2=MD5).", 1, "u", "False", "False"))
        '<element name="SignaturePublicKey" path="\SignatureSlot/SignaturePublicKey" id="0x7EA5" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("7EA5", New MKVItem("Global elements (used everywhere in the format)", "SignaturePublicKey", "7EA5", "The public key to use with the algorithm (in the case of a PKI-based signature).", 1, "b", "False", "False"))
        '<element name="Signature" path="\SignatureSlot/Signature" id="0x7EB5" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("7EB5", New MKVItem("Global elements (used everywhere in the format)", "Signature", "7EB5", "The signature of the data (until a new.", 1, "b", "False", "False"))
        '<element name="SignatureElements" path="\SignatureSlot/SignatureElements" id="0x7E5B" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("7E5B", New MKVItem("Global elements (used everywhere in the format)", "SignatureElements", "7E5B", "Contains elements that will be used to compute the signature.", 1, "m", "False", "True"))
        '<element name="SignatureElementList" path="\SignatureSlot/SignatureElements/SignatureElementList" id="0x7E7B" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("7E7B", New MKVItem("Global elements (used everywhere in the format)", "SignatureElementList", "7E7B", "A list consists of a number of consecutive elements that represent one case where data is used in signature. Ex: Cluster|Block|BlockAdditional means that the BlockAdditional of all Blocks in all Clusters is used for encryption.", 2, "m", "False", "True"))
        '<element name="SignedElement" path="\SignatureSlot/SignatureElements/SignatureElementList/SignedElement" id="0x6532" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("6532", New MKVItem("Global elements (used everywhere in the format)", "SignedElement", "6532", "An element ID whose data will be used to compute the signature.", 3, "b", "False", "False"))

        '<element name="Segment" path="\Segment" id="0x18538067" minOccurs="1" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("18538067", New MKVItem("Segment", "Segment", "18538067", "This element contains all other top-level (level 1) elements. Typically a Matroska file is composed of 1 segment.", 0, "m", "True", "True"))

        '<element name="SeekHead" path="\Segment/SeekHead" id="0x114D9B74" minOccurs="0" maxOccurs="2" range="" default="" length="0+" webm="1">
        MKVItems.Add("114D9B74", New MKVItem("Meta Seek Information", "SeekHead", "114D9B74", "Contains the position of other level 1 elements.", 1, "m", "False", "True"))
        '<element name="Seek" path="\Segment/SeekHead/Seek" id="0x4DBB" minOccurs="1" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("4DBB", New MKVItem("Meta Seek Information", "Seek", "4DBB", "Contains a single seek entry to an EBML element.", 2, "m", "True", "True"))
        '<element name="SeekID" path="\Segment/SeekHead/Seek/SeekID" id="0x53AB" minOccurs="1" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("53AB", New MKVItem("Meta Seek Information", "SeekID", "53AB", "The binary ID corresponding to the element name.", 3, "b", "True", "False"))
        '<element name="SeekPosition" path="\Segment/SeekHead/Seek/SeekPosition" id="0x53AC" minOccurs="1" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("53AC", New MKVItem("Meta Seek Information", "SeekPosition", "53AC", "The position of the element in the segment in octets (0 = first level 1 element).", 3, "u", "True", "False"))

        '<element name="Info" path="\Segment/Info" id="0x1549A966" minOccurs="1" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("1549A966", New MKVItem("Segment Information", "Info", "1549A966", "Contains miscellaneous general information and statistics on the file.", 1, "m", "True", "True"))
        '<element name="SegmentUID" path="\Segment/Info/SegmentUID" id="0x73A4" minOccurs="0" maxOccurs="1" range="not 0" default="" length="16">
        MKVItems.Add("73A4", New MKVItem("Segment Information", "SegmentUID", "73A4", "A randomly generated unique ID to identify the current segment between many others (128 bits).", 2, "b", "False", "False"))
        '<element name="SegmentFilename" path="\Segment/Info/SegmentFilename" id="0x7384" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+">
        MKVItems.Add("7384", New MKVItem("Segment Information", "SegmentFilename", "7384", "A filename corresponding to this segment.", 2, "8", "False", "False"))
        '<element name="PrevUID" path="\Segment/Info/PrevUID" id="0x3CB923" minOccurs="0" maxOccurs="1" range="not 0" default="" length="16">
        MKVItems.Add("3CB923", New MKVItem("Segment Information", "PrevUID", "3CB923", "A unique ID to identify the previous chained segment (128 bits).", 2, "b", "False", "False"))
        '<element name="PrevFilename" path="\Segment/Info/PrevFilename" id="0x3C83AB" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+">
        MKVItems.Add("3C83AB", New MKVItem("Segment Information", "PrevFilename", "3C83AB", "An escaped filename corresponding to the previous segment.", 2, "8", "False", "False"))
        '<element name="NextUID" path="\Segment/Info/NextUID" id="0x3EB923" minOccurs="0" maxOccurs="1" range="not 0" default="" length="16">
        MKVItems.Add("3EB923", New MKVItem("Segment Information", "NextUID", "3EB923", "A unique ID to identify the next chained segment (128 bits).", 2, "b", "False", "False"))
        '<element name="NextFilename" path="\Segment/Info/NextFilename" id="0x3E83BB" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("3E83BB", New MKVItem("Segment Information", "NextFilename", "3E83BB", "An escaped filename corresponding to the next segment.", 2, "8", "False", "False"))
        '<element name="SegmentFamily" path="\Segment/Info/SegmentFamily" id="0x4444" minOccurs="0" maxOccurs="0" range="not 0" default="" length="16">
        MKVItems.Add("4444", New MKVItem("Segment Information", "SegmentFamily", "4444", "A randomly generated unique ID that all segments related to each other must use (128 bits).", 2, "b", "False", "False"))
        '<element name="ChapterTranslate" path="\Segment/Info/ChapterTranslate" id="0x6924" minOccurs="0" maxOccurs="0" range="not 0" default="" length="0+">
        MKVItems.Add("6924", New MKVItem("Segment Information", "ChapterTranslate", "6924", "A tuple of corresponding ID used by chapter codecs to represent this segment.", 2, "m", "False", "True"))
        '<element name="ChapterTranslateEditionUID" path="\Segment/Info/ChapterTranslate/ChapterTranslateEditionUID" id="0x69FC" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("69FC", New MKVItem("Segment Information", "ChapterTranslateEditionUID", "69FC", "Specify an edition UID on which this correspondance applies. When not specified, it means for all editions found in the segment.", 3, "u", "False", "False"))
        '<element name="ChapterTranslateCodec" path="\Segment/Info/ChapterTranslate/ChapterTranslateCodec" id="0x69BF" minOccurs="1" maxOccurs="1" range="not 0" default="" length="0+">
        MKVItems.Add("69BF", New MKVItem("Segment Information", "ChapterTranslateCodec", "69BF", "The chapter codec using this ID (0: Matroska Script, 1: DVD-menu).", 3, "u", "True", "False"))
        '<element name="ChapterTranslateID" path="\Segment/Info/ChapterTranslate/ChapterTranslateID" id="0x69A5" minOccurs="1" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("69A5", New MKVItem("Segment Information", "ChapterTranslateID", "69A5", "The binary value used to represent this segment in the chapter codec data. The format depends on the ChapProcessCodecID used.", 3, "b", "True", "False"))
        '<element name="ChapLanguageBCP47" path="\Segment\Info\ChapterTranslate\ChapLanguageBCP47" id="0x437D" minOccurs="0" maxOccurs="1" range="not 0" default="en" length="0+">
        MKVItems.Add("437D", New MKVItem("Segment Information", "ChapLanguageBCP47", "437D", " Specifies standard BCP 47 language codes for chapter titles, superseding older legacy language fields.", 3, "s", "True", "False"))
        '<element name="TimecodeScale" path="\Segment/Info/TimecodeScale" id="0x2AD7B1" minOccurs="1" maxOccurs="1" range="not 0" default="1000000" length="0+">
        MKVItems.Add("2AD7B1", New MKVItem("Segment Information", "TimecodeScale", "2AD7B1", "Timestamp scale in nanoseconds (1.000.000 means all timestamps in the segment are expressed in milliseconds).", 2, "u", "False", "False"))
        '<element name="Duration" path="\Segment/Info/Duration" id="0x4489" minOccurs="0" maxOccurs="1" range="" default="" length="4/8">
        MKVItems.Add("4489", New MKVItem("Segment Information", "Duration", "4489", "Duration of the segment (based on TimecodeScale).", 2, "f", "False", "False"))
        '<element name="DateUTC" path="\Segment/Info/DateUTC" id="0x4461" minOccurs="0" maxOccurs="1" range="" default="" length="8">
        MKVItems.Add("4461", New MKVItem("Segment Information", "DateUTC", "4461", "Date of the origin of timestamp (value 0), i.e. production date.", 2, "d", "False", "False"))
        '<element name="Title" path="\Segment/Info/Title" id="0x7BA9" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("7BA9", New MKVItem("Segment Information", "Title", "7BA9", "General name of the segment.", 2, "8", "False", "False"))
        '<element name="MuxingApp" path="\Segment/Info/MuxingApp" id="0x4D80" minOccurs="1" maxOccurs="1" range="not 0" default="" length="0+">
        MKVItems.Add("4D80", New MKVItem("Segment Information", "MuxingApp", "4D80", "Muxing application or library (libmatroska-0.4.3).", 2, "8", "True", "False"))
        '<element name="WritingApp" path="\Segment/Info/WritingApp" id="0x5741" minOccurs="1" maxOccurs="1" range="not 0" default="" length="0+">
        MKVItems.Add("5741", New MKVItem("Segment Information", "WritingApp", "5741", "Writing application (mkvmerge-0.3.3).", 2, "8", "True", "False"))

        '<element name="Cluster" path="\Segment/Cluster" id="0x1F43B675" minOccurs="0" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("1F43B675", New MKVItem("Cluster", "Cluster", "1F43B675", "The lower level element containing the (monolithic) Block structure.", 1, "m", "False", "True"))
        '<element name="Timecode" path="\Segment/Cluster/Timecode" id="0xE7" minOccurs="1" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("E7", New MKVItem("Cluster", "Timecode", "E7", "Absolute timestamp of the cluster (based on TimecodeScale).", 2, "u", "True", "False"))
        '<element name="SilentTracks" path="\Segment/Cluster/SilentTracks" id="0x5854" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("5854", New MKVItem("Cluster", "SilentTracks", "5854", "The list of tracks that are not used in that part of the stream. It is useful when using overlay tracks on seeking. Then you should decide what track to use.", 2, "m", "False", "True"))
        '<element name="SilentTrackNumber" path="\Segment/Cluster/SilentTracks/SilentTrackNumber" id="0x58D7" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("58D7", New MKVItem("Cluster", "SilentTrackNumber", "58D7", "One of the track number that are not used from now on in the stream. It could change later if not specified as silent in a further Cluster.", 3, "u", "False", "False"))
        '<element name="Position" path="\Segment/Cluster/Position" id="0xA7" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("A7", New MKVItem("Cluster", "Position", "A7", "The Position of the Cluster in the segment (0 in live broadcast streams). It might help to resynchronise offset on damaged streams.", 2, "u", "False", "False"))
        '<element name="PrevSize" path="\Segment/Cluster/PrevSize" id="0xAB" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("AB", New MKVItem("Cluster", "PrevSize", "AB", "Size of the previous Cluster, in octets. Can be useful for backward playing.", 2, "u", "False", "False"))
        '<element name="SimpleBlock" path="\Segment/Cluster/SimpleBlock" id="0xA3" minOccurs="0" maxOccurs="0" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("A3", New MKVItem("Cluster", "SimpleBlock", "A3", "Similar to Block but without all the extra information, mostly used to reduced overhead when no extra feature is needed. (see SimpleBlock Structure)", 2, "b", "False", "False"))
        '<element name="BlockGroup" path="\Segment/Cluster/BlockGroup" id="0xA0" minOccurs="0" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("A0", New MKVItem("Cluster", "BlockGroup", "A0", "Basic container of information containing a single Block or BlockVirtual, and information specific to that Block/VirtualBlock.", 2, "m", "False", "True"))
        '<element name="Block" path="\Segment/Cluster/BlockGroup/Block" id="0xA1" minOccurs="1" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("A1", New MKVItem("Cluster", "Block", "A1", "Block containing the actual data to be rendered and a timestamp relative to the Cluster Timecode. (see Block Structure)", 3, "b", "True", "False"))
        '<element name="BlockVirtual" path="\Segment/Cluster/BlockGroup/BlockVirtual" id="0xA2" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("A2", New MKVItem("Cluster", "BlockVirtual", "A2", "A Block with no data. It must be stored in the stream at the place the real Block should be in display order. (see Block Virtual)", 3, "b", "False", "False"))
        '<element name="BlockAdditions" path="\Segment/Cluster/BlockGroup/BlockAdditions" id="0x75A1" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("75A1", New MKVItem("Cluster", "BlockAdditions", "75A1", "Contain additional blocks to complete the main one. An EBML parser that has no knowledge of the Block structure could still see and use/skip these data.", 3, "m", "False", "True"))
        '<element name="BlockMore" path="\Segment/Cluster/BlockGroup/BlockAdditions/BlockMore" id="0xA6" minOccurs="1" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("A6", New MKVItem("Cluster", "BlockMore", "A6", "Contain the BlockAdditional and some parameters.", 4, "m", "True", "True"))
        '<element name="BlockAddID" path="\Segment/Cluster/BlockGroup/BlockAdditions/BlockMore/BlockAddID" id="0xEE" minOccurs="1" maxOccurs="1" range="not 0" default="1" length="0+" webm="1">
        MKVItems.Add("EE", New MKVItem("Cluster", "BlockAddID", "EE", "An ID to identify the BlockAdditional level.", 5, "u", "False", "False"))
        '<element name="BlockAdditional" path="\Segment/Cluster/BlockGroup/BlockAdditions/BlockMore/BlockAdditional" id="0xA5" minOccurs="1" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("A5", New MKVItem("Cluster", "BlockAdditional", "A5", "Interpreted by the codec as it wishes (using the BlockAddID).", 5, "b", "True", "False"))
        '<element name="BlockDuration" path="\Segment/Cluster/BlockGroup/BlockDuration" id="0x9B" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("9B", New MKVItem("Cluster", "BlockDuration", "9B", "The duration of the Block (based on TimecodeScale). This element is mandatory when DefaultDuration is set for the track (but can be omitted as other default values). When not written and with no DefaultDuration, the value is assumed to be the difference between the timestamp of this Block and the timestamp of the next Block in display order (not coding order). This element can be useful at the end of a Track (as there is not other Block available), or when there is a break in a track like for subtitle tracks. When set to 0 that means the frame is not a keyframe.", 3, "u", "False", "False"))
        '<element name="ReferencePriority" path="\Segment/Cluster/BlockGroup/ReferencePriority" id="0xFA" minOccurs="1" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("FA", New MKVItem("Cluster", "ReferencePriority", "FA", "This frame is referenced and has the specified cache priority. In cache only a frame of the same or higher priority can replace this frame. A value of 0 means the frame is not referenced.", 3, "u", "False", "False"))
        '<element name="ReferenceBlock" path="\Segment/Cluster/BlockGroup/ReferenceBlock" id="0xFB" minOccurs="0" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("FB", New MKVItem("Cluster", "ReferenceBlock", "FB", "Timestamp of another frame used as a reference (ie: B or P frame). The timestamp is relative to the block it's attached to.", 3, "i", "False", "False"))
        '<element name="ReferenceVirtual" path="\Segment/Cluster/BlockGroup/ReferenceVirtual" id="0xFD" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("FD", New MKVItem("Cluster", "ReferenceVirtual", "FD", "Relative position of the data that should be in position of the virtual block.", 3, "i", "False", "False"))
        '<element name="CodecState" path="\Segment/Cluster/BlockGroup/CodecState" id="0xA4" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("A4", New MKVItem("Cluster", "CodecState", "A4", "The new codec state to use. Data interpretation is private to the codec. This information should always be referenced by a seek entry.", 3, "b", "False", "False"))
        '<element name="DiscardPadding" path="\Segment/Cluster/BlockGroup/DiscardPadding" id="0x75A2" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("75A2", New MKVItem("Cluster", "DiscardPadding", "75A2", "Duration in nanoseconds of the silent data added to the Block (padding at the end of the Block for positive value, at the beginning of the Block for negative value). The duration of DiscardPadding is not calculated in the duration of the TrackEntry and should be discarded during playback.", 3, "i", "False", "False"))
        '<element name="Slices" path="\Segment/Cluster/BlockGroup/Slices" id="0x8E" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("8E", New MKVItem("Cluster", "Slices", "8E", "Contains slices description.", 3, "m", "False", "True"))
        '<element name="TimeSlice" path="\Segment/Cluster/BlockGroup/Slices/TimeSlice" id="0xE8" minOccurs="1" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("E8", New MKVItem("Cluster", "TimeSlice", "E8", "Contains extra time information about the data contained in the Block. While there are a few files in the wild with this element, it is no longer in use and has been deprecated. Being able to interpret this element is not required for playback.", 4, "m", "False", "True"))
        '<element name="LaceNumber" path="\Segment/Cluster/BlockGroup/Slices/TimeSlice/LaceNumber" id="0xCC" minOccurs="0" maxOccurs="1" range="" default="0" length="0+">
        MKVItems.Add("CC", New MKVItem("Cluster", "LaceNumber", "CC", "The reverse number of the frame in the lace (0 is the last frame, 1 is the next to last, etc). While there are a few files in the wild with this element, it is no longer in use and has been deprecated. Being able to interpret this element is not required for playback.", 5, "u", "False", "False"))
        '<element name="FrameNumber" path="\Segment/Cluster/BlockGroup/Slices/TimeSlice/FrameNumber" id="0xCD" minOccurs="0" maxOccurs="1" range="" default="0" length="0+">
        MKVItems.Add("CD", New MKVItem("Cluster", "FrameNumber", "CD", "The number of the frame to generate from this lace with this delay (allow you to generate many frames from the same Block/Frame).", 5, "u", "False", "False"))
        '<element name="BlockAdditionID" path="\Segment/Cluster/BlockGroup/Slices/TimeSlice/BlockAdditionID" id="0xCB" minOccurs="0" maxOccurs="1" range="" default="0" length="0+">
        MKVItems.Add("CB", New MKVItem("Cluster", "BlockAdditionID", "CB", "The ID of the BlockAdditional element (0 is the main Block).", 5, "u", "False", "False"))
        '<element name="Delay" path="\Segment/Cluster/BlockGroup/Slices/TimeSlice/Delay" id="0xCE" minOccurs="0" maxOccurs="1" range="" default="0" length="0+">
        MKVItems.Add("CE", New MKVItem("Cluster", "Delay", "CE", "The (scaled) delay to apply to the element.", 5, "u", "False", "False"))
        '<element name="SliceDuration" path="\Segment/Cluster/BlockGroup/Slices/TimeSlice/SliceDuration" id="0xCF" minOccurs="0" maxOccurs="1" range="" default="0" length="0+">
        MKVItems.Add("CF", New MKVItem("Cluster", "SliceDuration", "CF", "The (scaled) duration to apply to the element.", 5, "u", "False", "False"))
        '<element name="ReferenceFrame" path="\Segment/Cluster/BlockGroup/ReferenceFrame" id="0xC8" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("C8", New MKVItem("Cluster", "ReferenceFrame", "C8", "         DivX trick track extenstions", 3, "m", "False", "True"))
        '<element name="ReferenceOffset" path="\Segment/Cluster/BlockGroup/ReferenceFrame/ReferenceOffset" id="0xC9" minOccurs="1" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("C9", New MKVItem("Cluster", "ReferenceOffset", "C9", "         DivX trick track extenstions", 4, "u", "True", "False"))
        '<element name="ReferenceTimeCode" path="\Segment/Cluster/BlockGroup/ReferenceFrame/ReferenceTimeCode" id="0xCA" minOccurs="1" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("CA", New MKVItem("Cluster", "ReferenceTimeCode", "CA", "         DivX trick track extenstions", 4, "u", "True", "False"))
        '<element name="EncryptedBlock" path="\Segment/Cluster/EncryptedBlock" id="0xAF" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("AF", New MKVItem("Cluster", "EncryptedBlock", "AF", "Similar to SimpleBlock but the data inside the Block are Transformed (encrypt and/or signed). (see EncryptedBlock Structure)", 2, "b", "False", "False"))

        '<element name="Tracks" path="\Segment/Tracks" id="0x1654AE6B" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("1654AE6B", New MKVItem("Track", "Tracks", "1654AE6B", "A top-level block of information with many tracks described.", 1, "m", "False", "True"))
        '<element name="TrackEntry" path="\Segment/Tracks/TrackEntry" id="0xAE" minOccurs="1" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("AE", New MKVItem("Track", "TrackEntry", "AE", "Describes a track with all elements.", 2, "m", "True", "True"))
        '<element name="TrackNumber" path="\Segment/Tracks/TrackEntry/TrackNumber" id="0xD7" minOccurs="1" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("D7", New MKVItem("Track", "TrackNumber", "D7", "The track number as used in the Block Header (using more than 127 tracks is not encouraged, though the design allows an unlimited number).", 3, "u", "True", "False"))
        '<element name="TrackUID" path="\Segment/Tracks/TrackEntry/TrackUID" id="0x73C5" minOccurs="1" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("73C5", New MKVItem("Track", "TrackUID", "73C5", "A unique ID to identify the Track. This should be kept the same when making a direct stream copy of the Track to another file.", 3, "u", "True", "False"))
        '<element name="TrackType" path="\Segment/Tracks/TrackEntry/TrackType" id="0x83" minOccurs="1" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("83", New MKVItem("Track", "TrackType", "83", "A set of track types coded on 8 bits (1: video, 2: audio, 3: complex, 0x10: logo, 0x11: subtitle, 0x12: buttons, 0x20: control).", 3, "u", "True", "False"))
        '<element name="FlagEnabled" path="\Segment/Tracks/TrackEntry/FlagEnabled" id="0xB9" minOccurs="1" maxOccurs="1" range="0-1" default="1" length="1">
        MKVItems.Add("B9", New MKVItem("Track", "FlagEnabled", "B9", "Set if the track is usable. (1 bit)", 3, "u", "False", "False"))
        '<element name="FlagDefault" path="\Segment/Tracks/TrackEntry/FlagDefault" id="0x88" minOccurs="1" maxOccurs="1" range="0-1" default="1" length="1">
        MKVItems.Add("88", New MKVItem("Track", "FlagDefault", "88", "Set if that track (audio, video or subs) SHOULD be active if no language found matches the user preference. (1 bit)", 3, "u", "False", "False"))
        '<element name="FlagForced" path="\Segment/Tracks/TrackEntry/FlagForced" id="0x55AA" minOccurs="1" maxOccurs="1" range="0-1" default="0" length="1">
        MKVItems.Add("55AA", New MKVItem("Track", "FlagForced", "55AA", "Set if that track MUST be active during playback. There can be many forced track for a kind (audio, video or subs), the player should select the one which language matches the user preference or the default + forced track. Overlay MAY happen between a forced and non-forced track of the same kind. (1 bit)", 3, "u", "False", "False"))
        '<element name="FlagOriginal" path="\Segment/Tracks/TrackEntry/FlagOriginal" id="0x55AE" minOccurs="1" maxOccurs="1" range="0-1" default="0" length="1">
        MKVItems.Add("55AE", New MKVItem("Track", "FlagOriginal", "55AE", "Set to 1 if and only if that track is in the content's original language.", 3, "u", "False", "False"))
        '<element name="FlagLacing" path="\Segment/Tracks/TrackEntry/FlagLacing" id="0x9C" minOccurs="1" maxOccurs="1" range="0-1" default="1" length="1" webm="1">
        MKVItems.Add("9C", New MKVItem("Track", "FlagLacing", "9C", "Set if the track may contain blocks using lacing. (1 bit)", 3, "u", "False", "False"))
        '<element name="MinCache" path="\Segment/Tracks/TrackEntry/MinCache" id="0x6DE7" minOccurs="1" maxOccurs="1" range="" default="0" length="0+">
        MKVItems.Add("6DE7", New MKVItem("Track", "MinCache", "6DE7", "The minimum number of frames a player should be able to cache during playback. If set to 0, the reference pseudo-cache system is not used.", 3, "u", "False", "False"))
        '<element name="MaxCache" path="\Segment/Tracks/TrackEntry/MaxCache" id="0x6DF8" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("6DF8", New MKVItem("Track", "MaxCache", "6DF8", "The maximum cache size required to store referenced frames in and the current frame. 0 means no cache is needed.", 3, "u", "False", "False"))
        '<element name="DefaultDuration" path="\Segment/Tracks/TrackEntry/DefaultDuration" id="0x23E383" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("23E383", New MKVItem("Track", "DefaultDuration", "23E383", "Number of nanoseconds (not scaled via TimecodeScale) per frame ('frame' in the Matroska sense -- one element put into a (Simple)Block).", 3, "u", "False", "False"))
        '<element name="DefaultDecodedFieldDuration" path="\Segment/Tracks/TrackEntry/DefaultDecodedFieldDuration" id="0x234E7A" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+">
        MKVItems.Add("234E7A", New MKVItem("Track", "DefaultDecodedFieldDuration", "234E7A", "The period in nanoseconds (not scaled by TimcodeScale) between two successive fields at the output of the decoding process (see the notes)", 3, "u", "False", "False"))
        '<element name="TrackTimecodeScale" path="\Segment/Tracks/TrackEntry/TrackTimecodeScale" id="0x23314F" minOccurs="0" maxOccurs="1" range="not 0" default="1" length="0+" maxver="3">
        MKVItems.Add("23314F", New MKVItem("Track", "TrackTimecodeScale", "23314F", "DEPRECATED, DO NOT USE. The scale to apply on this track to work at normal speed in relation with other tracks (mostly used to adjust video speed when the audio length differs).", 3, "f", "False", "False"))
        '<element name="TrackOffset" path="\Segment/Tracks/TrackEntry/TrackOffset" id="0x537F" minOccurs="0" maxOccurs="1" range="" default="0" length="0+" maxver="3">
        MKVItems.Add("537F", New MKVItem("Track", "TrackOffset", "537F", "A value to add to the Block's Timestamp. This can be used to adjust the playback offset of a track.", 3, "i", "False", "False"))
        '<element name="MaxBlockAdditionID" path="\Segment/Tracks/TrackEntry/MaxBlockAdditionID" id="0x55EE" minOccurs="1" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("55EE", New MKVItem("Track", "MaxBlockAdditionID", "55EE", "The maximum value of BlockAddID. A value 0 means there is no BlockAdditions for this track.", 3, "u", "False", "False"))
        '<element name="Name" path="\Segment/Tracks/TrackEntry/Name" id="0x536E" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("536E", New MKVItem("Track", "Name", "536E", "A human-readable track name.", 3, "8", "False", "False"))
        '<element name="Language" path="\Segment/Tracks/TrackEntry/Language" id="0x22B59C" minOccurs="0" maxOccurs="1" range="not 0" default="eng" length="0+">
        MKVItems.Add("22B59C", New MKVItem("Track", "Language", "22B59C", "Specifies the language of the track in the Matroska languages form.", 3, "s", "False", "False"))
        '<element name="LanguageBCP47" path="\Segment\Tracks\TrackEntry\LanguageBCP47" id="0x22B59D" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+">
        MKVItems.Add("22B59D", New MKVItem("Track", "LanguageBCP47", "22B59D", "Specifies the language in IANA format of the track in the Matroska languages form.", 3, "s", "False", "False"))
        '<element name="CodecID" path="\Segment/Tracks/TrackEntry/CodecID" id="0x86" minOccurs="1" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("86", New MKVItem("Track", "CodecID", "86", "An ID corresponding to the codec, see the codec page for more info.", 3, "s", "True", "False"))
        '<element name="CodecPrivate" path="\Segment/Tracks/TrackEntry/CodecPrivate" id="0x63A2" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("63A2", New MKVItem("Track", "CodecPrivate", "63A2", "Private data only known to the codec.", 3, "b", "False", "False"))
        '<element name="CodecName" path="\Segment/Tracks/TrackEntry/CodecName" id="0x258688" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("258688", New MKVItem("Track", "CodecName", "258688", "A human-readable string specifying the codec.", 3, "8", "False", "False"))
        '<element name="AttachmentLink" path="\Segment/Tracks/TrackEntry/AttachmentLink" id="0x7446" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+" maxver="3">
        MKVItems.Add("7446", New MKVItem("Track", "AttachmentLink", "7446", "The UID of an attachment that is used by this codec.", 3, "u", "False", "False"))
        '<element name="CodecSettings" path="\Segment/Tracks/TrackEntry/CodecSettings" id="0x3A9697" minOccurs="0" maxOccurs="1" range="" default="" length="0+" maxver="2">
        MKVItems.Add("3A9697", New MKVItem("Track", "CodecSettings", "3A9697", "A string describing the encoding setting used.", 3, "8", "False", "False"))
        '<element name="CodecInfoURL" path="\Segment/Tracks/TrackEntry/CodecInfoURL" id="0x3B4040" minOccurs="0" maxOccurs="0" range="" default="" length="0+" maxver="2">
        MKVItems.Add("3B4040", New MKVItem("Track", "CodecInfoURL", "3B4040", "A URL to find information about the codec used.", 3, "s", "False", "False"))
        '<element name="CodecDownloadURL" path="\Segment/Tracks/TrackEntry/CodecDownloadURL" id="0x26B240" minOccurs="0" maxOccurs="0" range="" default="" length="0+" maxver="2">
        MKVItems.Add("26B240", New MKVItem("Track", "CodecDownloadURL", "26B240", "A URL to download about the codec used.", 3, "s", "False", "False"))
        '<element name="CodecDecodeAll" path="\Segment/Tracks/TrackEntry/CodecDecodeAll" id="0xAA" minOccurs="0" maxOccurs="1" range="0-1" default="1" length="1">
        MKVItems.Add("AA", New MKVItem("Track", "CodecDecodeAll", "AA", "The codec can decode potentially damaged data (1 bit).", 3, "u", "False", "False"))
        '<element name="TrackOverlay" path="\Segment/Tracks/TrackEntry/TrackOverlay" id="0x6FAB" minOccurs="0" maxOccurs="0" range="not 0" default="" length="0+">
        MKVItems.Add("6FAB", New MKVItem("Track", "TrackOverlay", "6FAB", "Specify that this track is an overlay track for the Track specified (in the u-integer). That means when this track has a gap (see SilentTracks) the overlay track should be used instead. The order of multiple TrackOverlay matters, the first one is the one that should be used. If not found it should be the second, etc.", 3, "u", "False", "False"))
        '<element name="CodecDelay" path="\Segment/Tracks/TrackEntry/CodecDelay" id="0x56AA" minOccurs="1" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("56AA", New MKVItem("Track", "CodecDelay", "56AA", "CodecDelay is The codec-built-in delay in nanoseconds. This value must be subtracted from each block timestamp in order to get the actual timestamp. The value should be small so the muxing of tracks with the same actual timestamp are in the same Cluster.", 3, "u", "False", "False"))
        '<element name="SeekPreRoll" path="\Segment/Tracks/TrackEntry/SeekPreRoll" id="0x56BB" minOccurs="1" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("56BB", New MKVItem("Track", "SeekPreRoll", "56BB", "After a discontinuity, SeekPreRoll is the duration in nanoseconds of the data the decoder must decode before the decoded data is valid.", 3, "u", "False", "False"))
        '<element name="TrackTranslate" path="\Segment/Tracks/TrackEntry/TrackTranslate" id="0x6624" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("6624", New MKVItem("Track", "TrackTranslate", "6624", "The track identification for the given Chapter Codec.", 3, "m", "False", "True"))
        '<element name="TrackTranslateEditionUID" path="\Segment/Tracks/TrackEntry/TrackTranslate/TrackTranslateEditionUID" id="0x66FC" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("66FC", New MKVItem("Track", "TrackTranslateEditionUID", "66FC", "Specify an edition UID on which this translation applies. When not specified, it means for all editions found in the segment.", 4, "u", "False", "False"))
        '<element name="TrackTranslateCodec" path="\Segment/Tracks/TrackEntry/TrackTranslate/TrackTranslateCodec" id="0x66BF" minOccurs="1" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("66BF", New MKVItem("Track", "TrackTranslateCodec", "66BF", "The chapter codec using this ID (0: Matroska Script, 1: DVD-menu).", 4, "u", "True", "False"))
        '<element name="TrackTranslateTrackID" path="\Segment/Tracks/TrackEntry/TrackTranslate/TrackTranslateTrackID" id="0x66A5" minOccurs="1" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("66A5", New MKVItem("Track", "TrackTranslateTrackID", "66A5", "The binary value used to represent this track in the chapter codec data. The format depends on the ChapProcessCodecID used.", 4, "b", "True", "False"))

        '<element name="Video" path="\Segment/Tracks/TrackEntry/Video" id="0xE0" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("E0", New MKVItem("Track", "Video", "E0", "Video settings.", 3, "m", "False", "True"))
        '<element name="FlagInterlaced" path="\Segment/Tracks/TrackEntry/Video/FlagInterlaced" id="0x9A" minOccurs="1" maxOccurs="1" range="0-1" default="0" length="1">
        MKVItems.Add("9A", New MKVItem("Track", "FlagInterlaced", "9A", "Set if the video is interlaced. (1 bit)", 4, "u", "False", "False"))
        '<element name="StereoMode" path="\Segment/Tracks/TrackEntry/Video/StereoMode" id="0x53B8" minOccurs="0" maxOccurs="1" range="0-14" default="0" length="0+" webm="1">
        MKVItems.Add("53B8", New MKVItem("Track", "StereoMode", "53B8", "Stereo-3D video mode (0: mono, 1: side by side (left eye is first), 2: top-bottom (right eye is first), 3: top-bottom (left eye is first), 4: checkboard (right is first), 5: checkboard (left is first), 6: row interleaved (right is first), 7: row interleaved (left is first), 8: column interleaved (right is first), 9: column interleaved (left is first), 10: anaglyph (cyan/red), 11: side by side (right eye is first), 12: anaglyph (green/magenta), 13 both eyes laced in one Block (left eye is first), 14 both eyes laced in one Block (right eye is first)) . There are some more details on 3D support in the Specification Notes.", 4, "u", "False", "False"))
        '<element name="AlphaMode" path="\Segment/Tracks/TrackEntry/Video/AlphaMode" id="0x53C0" minOccurs="0" maxOccurs="1" range="not 0" default="0" length="0+" webm="1">
        MKVItems.Add("53C0", New MKVItem("Track", "AlphaMode", "53C0", "Alpha Video Mode. Presence of this element indicates that the BlockAdditional element could contain Alpha data.", 4, "u", "False", "False"))
        '<element name="Colour" path="\Segment/Tracks/TrackEntry/Video/Colour" id="0x55B0" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55B0", New MKVItem("Track", "Colour", "55B0", "Settings describing the colour format.", 4, "m", "False", "True"))
        '<element name="MatrixCoefficients" path="\Segment/Tracks/TrackEntry/Video/Colour/MatrixCoefficients" id="0x55B1" minOccurs="0" maxOccurs="1" range="" default="2" length="0+">
        MKVItems.Add("55B1", New MKVItem("Track", "MatrixCoefficients", "55B1", "The Matrix Coefficients of the video used to derive luma and chroma values from red, green and blue colour primaries (0: GBR, 1: BT709, 2: unspecified, ...).", 5, "u", "False", "False"))
        '<element name="BitsPerChannel" path="\Segment/Tracks/TrackEntry/Video/Colour/BitsPerChannel" id="0x55B2" minOccurs="0" maxOccurs="1" range="" default="0" length="0+">
        MKVItems.Add("55B2", New MKVItem("Track", "BitsPerChannel", "55B2", "Number of decoded bits per channel. A value of 0 indicates that the BitsPerChannel is unspecified.", 5, "u", "False", "False"))
        '<element name="ChromaSubsamplingHorz" path="\Segment/Tracks/TrackEntry/Video/Colour/ChromaSubsamplingHorz" id="0x55B3" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55B3", New MKVItem("Track", "ChromaSubsamplingHorz", "55B3", "The amount of pixels to remove in the Cr and Cb channels for every pixel not removed horizontally.", 5, "u", "False", "False"))
        '<element name="ChromaSubsamplingVert" path="\Segment/Tracks/TrackEntry/Video/Colour/ChromaSubsamplingVert" id="0x55B4" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55B4", New MKVItem("Track", "ChromaSubsamplingVert", "55B4", "The amount of pixels to remove in the Cr and Cb channels for every pixel not removed vertically.", 5, "u", "False", "False"))
        '<element name="CbSubsamplingHorz" path="\Segment/Tracks/TrackEntry/Video/Colour/CbSubsamplingHorz" id="0x55B5" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55B5", New MKVItem("Track", "CbSubsamplingHorz", "55B5", "The amount of pixels to remove in the Cb channel for every pixel not removed horizontally. This is additive with ChromaSubsamplingHorz.", 5, "u", "False", "False"))
        '<element name="CbSubsamplingVert" path="\Segment/Tracks/TrackEntry/Video/Colour/CbSubsamplingVert" id="0x55B6" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55B6", New MKVItem("Track", "CbSubsamplingVert", "55B6", "The amount of pixels to remove in the Cb channel for every pixel not removed vertically. This is additive with ChromaSubsamplingVert.", 5, "u", "False", "False"))
        '<element name="ChromaSitingHorz" path="\Segment/Tracks/TrackEntry/Video/Colour/ChromaSitingHorz" id="0x55B7" minOccurs="0" maxOccurs="1" range="" default="0" length="0+">
        MKVItems.Add("55B7", New MKVItem("Track", "ChromaSitingHorz", "55B7", "How chroma is subsampled horizontally (0: unspecified, 1: left collocated, 2: half).", 5, "u", "False", "False"))
        '<element name="ChromaSitingVert" path="\Segment/Tracks/TrackEntry/Video/Colour/ChromaSitingVert" id="0x55B8" minOccurs="0" maxOccurs="1" range="" default="0" length="0+">
        MKVItems.Add("55B8", New MKVItem("Track", "ChromaSitingVert", "55B8", "How chroma is subsampled vertically (0: unspecified, 1: top collocated, 2: half).", 5, "u", "False", "False"))
        '<element name="Range" path="\Segment/Tracks/TrackEntry/Video/Colour/Range" id="0x55B9" minOccurs="0" maxOccurs="1" range="" default="0" length="0+">
        MKVItems.Add("55B9", New MKVItem("Track", "Range", "55B9", "Clipping of the colour ranges (0: unspecified, 1: broadcast range, 2: full range, 3: defined by MatrixCoefficients and TransferCharacteristics).", 5, "u", "False", "False"))
        '<element name="TransferCharacteristics" path="\Segment/Tracks/TrackEntry/Video/Colour/TransferCharacteristics" id="0x55BA" minOccurs="0" maxOccurs="1" range="" default="2" length="0+">
        MKVItems.Add("55BA", New MKVItem("Track", "TransferCharacteristics", "55BA", "The transfer characteristics of the video (1: BT709, 2: unspecified, 16: SMPTE ST 2084, 18: ARIB STD-B67 (HLG), ...).", 5, "u", "False", "False"))
        '<element name="Primaries" path="\Segment/Tracks/TrackEntry/Video/Colour/Primaries" id="0x55BB" minOccurs="0" maxOccurs="1" range="" default="2" length="0+">
        MKVItems.Add("55BB", New MKVItem("Track", "Primaries", "55BB", "The colour primaries of the video (1: BT709, 2: unspecified, 9: BT2020, ...).", 5, "u", "False", "False"))
        '<element name="MaxCLL" path="\Segment/Tracks/TrackEntry/Video/Colour/MaxCLL" id="0x55BC" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55BC", New MKVItem("Track", "MaxCLL", "55BC", "Maximum brightness of a single pixel (Maximum Content Light Level) in candelas per square meter (cd/m2).", 5, "u", "False", "False"))
        '<element name="MaxFALL" path="\Segment/Tracks/TrackEntry/Video/Colour/MaxFALL" id="0x55BD" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55BD", New MKVItem("Track", "MaxFALL", "55BD", "Maximum brightness of a single full frame (Maximum Frame-Average Light Level) in candelas per square meter (cd/m2).", 5, "u", "False", "False"))
        '<element name="MasteringMetadata" path="\Segment/Tracks/TrackEntry/Video/Colour/MasteringMetadata" id="0x55D0" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55D0", New MKVItem("Track", "MasteringMetadata", "55D0", "SMPTE 2086 mastering data.", 5, "m", "False", "True"))
        '<element name="PrimaryRChromaticityX" path="\Segment/Tracks/TrackEntry/Video/Colour/MasteringMetadata/PrimaryRChromaticityX" id="0x55D1" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55D1", New MKVItem("Track", "PrimaryRChromaticityX", "55D1", "Red X chromaticity coordinate as defined by CIE 1931.", 6, "f", "False", "False"))
        '<element name="PrimaryRChromaticityY" path="\Segment/Tracks/TrackEntry/Video/Colour/MasteringMetadata/PrimaryRChromaticityY" id="0x55D2" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55D2", New MKVItem("Track", "PrimaryRChromaticityY", "55D2", "Red Y chromaticity coordinate as defined by CIE 1931.", 6, "f", "False", "False"))
        '<element name="PrimaryGChromaticityX" path="\Segment/Tracks/TrackEntry/Video/Colour/MasteringMetadata/PrimaryGChromaticityX" id="0x55D3" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55D3", New MKVItem("Track", "PrimaryGChromaticityX", "55D3", "Green X chromaticity coordinate as defined by CIE 1931.", 6, "f", "False", "False"))
        '<element name="PrimaryGChromaticityY" path="\Segment/Tracks/TrackEntry/Video/Colour/MasteringMetadata/PrimaryGChromaticityY" id="0x55D4" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55D4", New MKVItem("Track", "PrimaryGChromaticityY", "55D4", "Green Y chromaticity coordinate as defined by CIE 1931.", 6, "f", "False", "False"))
        '<element name="PrimaryBChromaticityX" path="\Segment/Tracks/TrackEntry/Video/Colour/MasteringMetadata/PrimaryBChromaticityX" id="0x55D5" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55D5", New MKVItem("Track", "PrimaryBChromaticityX", "55D5", "Blue X chromaticity coordinate as defined by CIE 1931.", 6, "f", "False", "False"))
        '<element name="PrimaryBChromaticityY" path="\Segment/Tracks/TrackEntry/Video/Colour/MasteringMetadata/PrimaryBChromaticityY" id="0x55D6" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55D6", New MKVItem("Track", "PrimaryBChromaticityY", "55D6", "Blue Y chromaticity coordinate as defined by CIE 1931.", 6, "f", "False", "False"))
        '<element name="WhitePointChromaticityX" path="\Segment/Tracks/TrackEntry/Video/Colour/MasteringMetadata/WhitePointChromaticityX" id="0x55D7" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55D7", New MKVItem("Track", "WhitePointChromaticityX", "55D7", "White X chromaticity coordinate as defined by CIE 1931.", 6, "f", "False", "False"))
        '<element name="WhitePointChromaticityY" path="\Segment/Tracks/TrackEntry/Video/Colour/MasteringMetadata/WhitePointChromaticityY" id="0x55D8" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55D8", New MKVItem("Track", "WhitePointChromaticityY", "55D8", "White Y chromaticity coordinate as defined by CIE 1931.", 6, "f", "False", "False"))
        '<element name="LuminanceMax" path="\Segment/Tracks/TrackEntry/Video/Colour/MasteringMetadata/LuminanceMax" id="0x55D9" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55D9", New MKVItem("Track", "LuminanceMax", "55D9", "Maximum luminance. Represented in candelas per square meter (cd/m2).", 6, "f", "False", "False"))
        '<element name="LuminanceMin" path="\Segment/Tracks/TrackEntry/Video/Colour/MasteringMetadata/LuminanceMin" id="0x55DA" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("55DA", New MKVItem("Track", "LuminanceMin", "55DA", "Minimum luminance. Represented in candelas per square meter (cd/m2).", 6, "f", "False", "False"))
        '<element name="OldStereoMode" path="\Segment/Tracks/TrackEntry/Video/OldStereoMode" id="0x53B9" minOccurs="0" maxOccurs="1" range="0-3" default="" length="0+" maxver="0">
        MKVItems.Add("53B9", New MKVItem("Track", "OldStereoMode", "53B9", "DEPRECATED, DO NOT USE. Bogus StereoMode value used in old versions of libmatroska. (0: mono, 1: right eye, 2: left eye, 3: both eyes).", 4, "u", "False", "False"))
        '<element name="PixelWidth" path="\Segment/Tracks/TrackEntry/Video/PixelWidth" id="0xB0" minOccurs="1" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("B0", New MKVItem("Track", "PixelWidth", "B0", "Width of the encoded video frames in pixels.", 4, "u", "True", "False"))
        '<element name="PixelHeight" path="\Segment/Tracks/TrackEntry/Video/PixelHeight" id="0xBA" minOccurs="1" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("BA", New MKVItem("Track", "PixelHeight", "BA", "Height of the encoded video frames in pixels.", 4, "u", "True", "False"))
        '<element name="PixelCropBottom" path="\Segment/Tracks/TrackEntry/Video/PixelCropBottom" id="0x54AA" minOccurs="1" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("54AA", New MKVItem("Track", "PixelCropBottom", "54AA", "The number of video pixels to remove at the bottom of the image (for HDTV content).", 4, "u", "False", "False"))
        '<element name="PixelCropTop" path="\Segment/Tracks/TrackEntry/Video/PixelCropTop" id="0x54BB" minOccurs="1" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("54BB", New MKVItem("Track", "PixelCropTop", "54BB", "The number of video pixels to remove at the top of the image.", 4, "u", "False", "False"))
        '<element name="PixelCropLeft" path="\Segment/Tracks/TrackEntry/Video/PixelCropLeft" id="0x54CC" minOccurs="1" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("54CC", New MKVItem("Track", "PixelCropLeft", "54CC", "The number of video pixels to remove on the left of the image.", 4, "u", "False", "False"))
        '<element name="PixelCropRight" path="\Segment/Tracks/TrackEntry/Video/PixelCropRight" id="0x54DD" minOccurs="1" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("54DD", New MKVItem("Track", "PixelCropRight", "54DD", "The number of video pixels to remove on the right of the image.", 4, "u", "False", "False"))
        '<element name="DisplayWidth" path="\Segment/Tracks/TrackEntry/Video/DisplayWidth" id="0x54B0" minOccurs="1" maxOccurs="1" range="not 0" default="PixelWidth" length="0+" webm="1">
        MKVItems.Add("54B0", New MKVItem("Track", "DisplayWidth", "54B0", "Width of the video frames to display. The default value is only valid when DisplayUnit is 0.", 4, "u", "False", "False"))
        '<element name="DisplayHeight" path="\Segment/Tracks/TrackEntry/Video/DisplayHeight" id="0x54BA" minOccurs="1" maxOccurs="1" range="not 0" default="PixelHeight" length="0+" webm="1">
        MKVItems.Add("54BA", New MKVItem("Track", "DisplayHeight", "54BA", "Height of the video frames to display. The default value is only valid when DisplayUnit is 0.", 4, "u", "False", "False"))
        '<element name="DisplayUnit" path="\Segment/Tracks/TrackEntry/Video/DisplayUnit" id="0x54B2" minOccurs="1" maxOccurs="1" range="0-3" default="0" length="0+" webm="1">
        MKVItems.Add("54B2", New MKVItem("Track", "DisplayUnit", "54B2", "How DisplayWidth & DisplayHeight should be interpreted (0: pixels, 1: centimeters, 2: inches, 3: Display Aspect Ratio).", 4, "u", "False", "False"))
        '<element name="AspectRatioType" path="\Segment/Tracks/TrackEntry/Video/AspectRatioType" id="0x54B3" minOccurs="1" maxOccurs="1" range="0-2" default="0" length="0+" webm="1">
        MKVItems.Add("54B3", New MKVItem("Track", "AspectRatioType", "54B3", "Specify the possible modifications to the aspect ratio (0: free resizing, 1: keep aspect ratio, 2: fixed).", 4, "u", "False", "False"))
        '<element name="ColourSpace" path="\Segment/Tracks/TrackEntry/Video/ColourSpace" id="0x2EB524" minOccurs="0" maxOccurs="1" range="" default="" length="4" maxver="0">
        MKVItems.Add("2EB524", New MKVItem("Track", "ColourSpace", "2EB524", "Same value as in AVI (32 bits).", 4, "b", "False", "False"))
        '<element name="GammaValue" path="\Segment/Tracks/TrackEntry/Video/GammaValue" id="0x2FB523" minOccurs="0" maxOccurs="1" range="not 0" default="" length="4" maxver="0">
        MKVItems.Add("2FB523", New MKVItem("Track", "GammaValue", "2FB523", "Gamma Value.", 4, "f", "False", "False"))
        '<element name="FrameRate" path="\Segment/Tracks/TrackEntry/Video/FrameRate" id="0x2383E3" minOccurs="0" maxOccurs="1" range="not 0" default="" length="4" maxver="0">
        MKVItems.Add("2383E3", New MKVItem("Track", "FrameRate", "2383E3", "Number of frames per second. Informational only.", 4, "f", "False", "False"))
        '<element name="Audio" path="\Segment/Tracks/TrackEntry/Audio" id="0xE1" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("E1", New MKVItem("Track", "Audio", "E1", "Audio settings.", 3, "m", "False", "True"))
        '<element name="SamplingFrequency" path="\Segment/Tracks/TrackEntry/Audio/SamplingFrequency" id="0xB5" minOccurs="1" maxOccurs="1" range="not 0" default="8000.0" length="0+" webm="1">
        MKVItems.Add("B5", New MKVItem("Track", "SamplingFrequency", "B5", "Sampling frequency in Hz.", 4, "f", "False", "False"))
        '<element name="OutputSamplingFrequency" path="\Segment/Tracks/TrackEntry/Audio/OutputSamplingFrequency" id="0x78B5" minOccurs="0" maxOccurs="1" range="not 0" default="Sampling Frequency" length="0+">
        MKVItems.Add("78B5", New MKVItem("Track", "OutputSamplingFrequency", "78B5", "Real output sampling frequency in Hz (used for SBR techniques).", 4, "f", "False", "False"))
        '<element name="Channels" path="\Segment/Tracks/TrackEntry/Audio/Channels" id="0x9F" minOccurs="1" maxOccurs="1" range="not 0" default="1" length="0+" webm="1">
        MKVItems.Add("9F", New MKVItem("Track", "Channels", "9F", "Numbers of channels in the track.", 4, "u", "False", "False"))
        '<element name="ChannelPositions" path="\Segment/Tracks/TrackEntry/Audio/ChannelPositions" id="0x7D7B" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("7D7B", New MKVItem("Track", "ChannelPositions", "7D7B", "Table of horizontal angles for each successive channel, see appendix.", 4, "b", "False", "False"))
        '<element name="BitDepth" path="\Segment/Tracks/TrackEntry/Audio/BitDepth" id="0x6264" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("6264", New MKVItem("Track", "BitDepth", "6264", "Bits per sample, mostly used for PCM.", 4, "u", "False", "False"))

        '<element name="TrackOperation" path="\Segment/Tracks/TrackEntry/TrackOperation" id="0xE2" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("E2", New MKVItem("Track", "TrackOperation", "E2", "Operation that needs to be applied on tracks to create this virtual track. For more details look at the Specification Notes on the subject.", 3, "m", "False", "True"))
        '<element name="TrackCombinePlanes" path="\Segment/Tracks/TrackEntry/TrackOperation/TrackCombinePlanes" id="0xE3" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("E3", New MKVItem("Track", "TrackCombinePlanes", "E3", "Contains the list of all video plane tracks that need to be combined to create this 3D track", 4, "m", "False", "True"))
        '<element name="TrackPlane" path="\Segment/Tracks/TrackEntry/TrackOperation/TrackCombinePlanes/TrackPlane" id="0xE4" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("E4", New MKVItem("Track", "TrackPlane", "E4", "Contains a video plane track that need to be combined to create this 3D track", 5, "m", "True", "True"))
        '<element name="TrackPlaneUID" path="\Segment/Tracks/TrackEntry/TrackOperation/TrackCombinePlanes/TrackPlane/TrackPlaneUID" id="0xE5" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+">
        MKVItems.Add("E5", New MKVItem("Track", "TrackPlaneUID", "E5", "The trackUID number of the track representing the plane.", 6, "u", "True", "False"))
        '<element name="TrackPlaneType" path="\Segment/Tracks/TrackEntry/TrackOperation/TrackCombinePlanes/TrackPlane/TrackPlaneType" id="0xE6" minOccurs="0" maxOccurs="1" range="0-2" default="" length="0+">
        MKVItems.Add("E6", New MKVItem("Track", "TrackPlaneType", "E6", "The kind of plane this track corresponds to (0: left eye, 1: right eye, 2: background).", 6, "u", "True", "False"))
        '<element name="TrackJoinBlocks" path="\Segment/Tracks/TrackEntry/TrackOperation/TrackJoinBlocks" id="0xE9" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("E9", New MKVItem("Track", "TrackJoinBlocks", "E9", "Contains the list of all tracks whose Blocks need to be combined to create this virtual track", 4, "m", "False", "True"))
        '<element name="TrackJoinUID" path="\Segment/Tracks/TrackEntry/TrackOperation/TrackJoinBlocks/TrackJoinUID" id="0xED" minOccurs="0" maxOccurs="0" range="not 0" default="0" length="0+">
        MKVItems.Add("ED", New MKVItem("Track", "TrackJoinUID", "ED", "The trackUID number of a track whose blocks are used to create this virtual track.", 5, "u", "True", "False"))
        '<element name="TrickTrackUID" path="\Segment/Tracks/TrackEntry/TrickTrackUID" id="0xC0" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("C0", New MKVItem("Track", "TrickTrackUID", "C0", "         DivX trick track extenstions", 3, "u", "False", "False"))
        '<element name="TrickTrackSegmentUID" path="\Segment/Tracks/TrackEntry/TrickTrackSegmentUID" id="0xC1" minOccurs="0" maxOccurs="1" range="" default="SegmentUID" length="0+">
        MKVItems.Add("C1", New MKVItem("Track", "TrickTrackSegmentUID", "C1", "         DivX trick track extenstions", 3, "b", "False", "False"))
        '<element name="TrickTrackFlag" path="\Segment/Tracks/TrackEntry/TrickTrackFlag" id="0xC6" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("C6", New MKVItem("Track", "TrickTrackFlag", "C6", "         DivX trick track extenstions", 3, "u", "False", "False"))
        '<element name="TrickMasterTrackUID" path="\Segment/Tracks/TrackEntry/TrickMasterTrackUID" id="0xC7" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("C7", New MKVItem("Track", "TrickMasterTrackUID", "C7", "         DivX trick track extenstions", 3, "u", "False", "False"))
        '<element name="TrickMasterTrackSegmentUID" path="\Segment/Tracks/TrackEntry/TrickMasterTrackSegmentUID" id="0xC4" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("C4", New MKVItem("Track", "TrickMasterTrackSegmentUID", "C4", "         DivX trick track extenstions", 3, "b", "False", "False"))
        '<element name="ContentEncodings" path="\Segment/Tracks/TrackEntry/ContentEncodings" id="0x6D80" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("6D80", New MKVItem("Track", "ContentEncodings", "6D80", "Settings for several content encoding mechanisms like compression or encryption.", 3, "m", "False", "True"))
        '<element name="ContentEncoding" path="\Segment/Tracks/TrackEntry/ContentEncodings/ContentEncoding" id="0x6240" minOccurs="1" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("6240", New MKVItem("Track", "ContentEncoding", "6240", "Settings for one content encoding like compression or encryption.", 4, "m", "True", "True"))
        '<element name="ContentEncodingOrder" path="\Segment/Tracks/TrackEntry/ContentEncodings/ContentEncoding/ContentEncodingOrder" id="0x5031" minOccurs="1" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("5031", New MKVItem("Track", "ContentEncodingOrder", "5031", "Tells when this modification was used during encoding/muxing starting with 0 and counting upwards. The decoder/demuxer has to start with the highest order number it finds and work its way down. This value has to be unique over all ContentEncodingOrder elements in the segment.", 5, "u", "False", "False"))
        '<element name="ContentEncodingScope" path="\Segment/Tracks/TrackEntry/ContentEncodings/ContentEncoding/ContentEncodingScope" id="0x5032" minOccurs="1" maxOccurs="1" range="not 0" default="1" length="0+" webm="1">
        MKVItems.Add("5032", New MKVItem("Track", "ContentEncodingScope", "5032", "A bit field that describes which elements have been modified in this way. Values (big endian) can be OR'ed. Possible values: 1 - all frame contents, 2 - the track's private data, 4 - the next ContentEncoding (next ContentEncodingOrder. Either the data inside ContentCompression and/or ContentEncryption)", 5, "u", "False", "False"))
        '<element name="ContentEncodingType" path="\Segment/Tracks/TrackEntry/ContentEncodings/ContentEncoding/ContentEncodingType" id="0x5033" minOccurs="1" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("5033", New MKVItem("Track", "ContentEncodingType", "5033", "A value describing what kind of transformation has been done. Possible values: 0 - compression, 1 - encryption", 5, "u", "False", "False"))
        '<element name="ContentCompression" path="\Segment/Tracks/TrackEntry/ContentEncodings/ContentEncoding/ContentCompression" id="0x5034" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("5034", New MKVItem("Track", "ContentCompression", "5034", "Settings describing the compression used. Must be present if the value of ContentEncodingType is 0 and absent otherwise. Each block must be decompressable even if no previous block is available in order not to prevent seeking.", 5, "m", "False", "True"))
        '<element name="ContentCompAlgo" path="\Segment/Tracks/TrackEntry/ContentEncodings/ContentEncoding/ContentCompression/ContentCompAlgo" id="0x4254" minOccurs="1" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("4254", New MKVItem("Track", "ContentCompAlgo", "4254", "The compression algorithm used. Algorithms that have been specified so far are: 0 - zlib,1 - bzlib,2 - lzo1x 3 - Header Stripping", 6, "u", "False", "False"))
        '<element name="ContentCompSettings" path="\Segment/Tracks/TrackEntry/ContentEncodings/ContentEncoding/ContentCompression/ContentCompSettings" id="0x4255" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("4255", New MKVItem("Track", "ContentCompSettings", "4255", "Settings that might be needed by the decompressor. For Header Stripping (ContentCompAlgo=3), the bytes that were removed from the beggining of each frames of the track.", 6, "b", "False", "False"))
        '<element name="ContentEncryption" path="\Segment/Tracks/TrackEntry/ContentEncodings/ContentEncoding/ContentEncryption" id="0x5035" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("5035", New MKVItem("Track", "ContentEncryption", "5035", "Settings describing the encryption used. Must be present if the value of ContentEncodingType is 1 and absent otherwise.", 5, "m", "False", "True"))
        '<element name="ContentEncAlgo" path="\Segment/Tracks/TrackEntry/ContentEncodings/ContentEncoding/ContentEncryption/ContentEncAlgo" id="0x47E1" minOccurs="0" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("47E1", New MKVItem("Track", "ContentEncAlgo", "47E1", "The encryption algorithm used. The value '0' means that the contents have not been encrypted but only signed. Predefined values: 1 - DES, 2 - 3DES, 3 - Twofish, 4 - Blowfish, 5 - AES", 6, "u", "False", "False"))
        '<element name="ContentEncKeyID" path="\Segment/Tracks/TrackEntry/ContentEncodings/ContentEncoding/ContentEncryption/ContentEncKeyID" id="0x47E2" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("47E2", New MKVItem("Track", "ContentEncKeyID", "47E2", "For public key algorithms this is the ID of the public key the the data was encrypted with.", 6, "b", "False", "False"))
        '<element name="ContentSignature" path="\Segment/Tracks/TrackEntry/ContentEncodings/ContentEncoding/ContentEncryption/ContentSignature" id="0x47E3" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("47E3", New MKVItem("Track", "ContentSignature", "47E3", "A cryptographic signature of the contents.", 6, "b", "False", "False"))
        '<element name="ContentSigKeyID" path="\Segment/Tracks/TrackEntry/ContentEncodings/ContentEncoding/ContentEncryption/ContentSigKeyID" id="0x47E4" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("47E4", New MKVItem("Track", "ContentSigKeyID", "47E4", "This is the ID of the private key the data was signed with.", 6, "b", "False", "False"))
        '<element name="ContentSigAlgo" path="\Segment/Tracks/TrackEntry/ContentEncodings/ContentEncoding/ContentEncryption/ContentSigAlgo" id="0x47E5" minOccurs="0" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("47E5", New MKVItem("Track", "ContentSigAlgo", "47E5", "The algorithm used for the signature. A value of '0' means that the contents have not been signed but only encrypted. Predefined values: 1 - RSA", 6, "u", "False", "False"))
        '<element name="ContentSigHashAlgo" path="\Segment/Tracks/TrackEntry/ContentEncodings/ContentEncoding/ContentEncryption/ContentSigHashAlgo" id="0x47E6" minOccurs="0" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("47E6", New MKVItem("Track", "ContentSigHashAlgo", "47E6", "The hash algorithm used for the signature. A value of '0' means that the contents have not been signed but only encrypted. Predefined values: 1 - SHA1-160 2 - MD5", 6, "u", "False", "False"))

        '<element name="Cues" path="\Segment/Cues" id="0x1C53BB6B" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("1C53BB6B", New MKVItem("Cueing Data", "Cues", "1C53BB6B", "A top-level element to speed seeking access. All entries are local to the segment. Should be mandatory for non live streams.", 1, "m", "False", "True"))
        '<element name="CuePoint" path="\Segment/Cues/CuePoint" id="0xBB" minOccurs="1" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("BB", New MKVItem("Cueing Data", "CuePoint", "BB", "Contains all information relative to a seek point in the segment.", 2, "m", "True", "True"))
        '<element name="CueTime" path="\Segment/Cues/CuePoint/CueTime" id="0xB3" minOccurs="1" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("B3", New MKVItem("Cueing Data", "CueTime", "B3", "Absolute timestamp according to the segment time base.", 3, "u", "True", "False"))
        '<element name="CueTrackPositions" path="\Segment/Cues/CuePoint/CueTrackPositions" id="0xB7" minOccurs="1" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("B7", New MKVItem("Cueing Data", "CueTrackPositions", "B7", "Contain positions for different tracks corresponding to the timestamp.", 3, "m", "True", "True"))
        '<element name="CueTrack" path="\Segment/Cues/CuePoint/CueTrackPositions/CueTrack" id="0xF7" minOccurs="1" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("F7", New MKVItem("Cueing Data", "CueTrack", "F7", "The track for which a position is given.", 4, "u", "True", "False"))
        '<element name="CueClusterPosition" path="\Segment/Cues/CuePoint/CueTrackPositions/CueClusterPosition" id="0xF1" minOccurs="1" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("F1", New MKVItem("Cueing Data", "CueClusterPosition", "F1", "The position of the Cluster containing the required Block.", 4, "u", "True", "False"))
        '<element name="CueRelativePosition" path="\Segment/Cues/CuePoint/CueTrackPositions/CueRelativePosition" id="0xF0" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+">
        MKVItems.Add("F0", New MKVItem("Cueing Data", "CueRelativePosition", "F0", "The relative position of the referenced block inside the cluster with 0 being the first possible position for an element inside that cluster.", 4, "u", "False", "False"))
        '<element name="CueDuration" path="\Segment/Cues/CuePoint/CueTrackPositions/CueDuration" id="0xB2" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("B2", New MKVItem("Cueing Data", "CueDuration", "B2", "The duration of the block according to the segment time base. If missing the track's DefaultDuration does not apply and no duration information is available in terms of the cues.", 4, "u", "False", "False"))
        '<element name="CueBlockNumber" path="\Segment/Cues/CuePoint/CueTrackPositions/CueBlockNumber" id="0x5378" minOccurs="0" maxOccurs="1" range="not 0" default="1" length="0+" webm="1">
        MKVItems.Add("5378", New MKVItem("Cueing Data", "CueBlockNumber", "5378", "Number of the Block in the specified Cluster.", 4, "u", "False", "False"))
        '<element name="CueCodecState" path="\Segment/Cues/CuePoint/CueTrackPositions/CueCodecState" id="0xEA" minOccurs="0" maxOccurs="1" range="" default="0" length="0+">
        MKVItems.Add("EA", New MKVItem("Cueing Data", "CueCodecState", "EA", "The position of the Codec State corresponding to this Cue element. 0 means that the data is taken from the initial Track Entry.", 4, "u", "False", "False"))
        '<element name="CueReference" path="\Segment/Cues/CuePoint/CueTrackPositions/CueReference" id="0xDB" minOccurs="0" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("DB", New MKVItem("Cueing Data", "CueReference", "DB", "The Clusters containing the required referenced Blocks.", 4, "m", "False", "True"))
        '<element name="CueRefTime" path="\Segment/Cues/CuePoint/CueTrackPositions/CueReference/CueRefTime" id="0x96" minOccurs="1" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("96", New MKVItem("Cueing Data", "CueRefTime", "96", "Timestamp of the referenced Block.", 5, "u", "True", "False"))
        '<element name="CueRefCluster" path="\Segment/Cues/CuePoint/CueTrackPositions/CueReference/CueRefCluster" id="0x97" minOccurs="1" maxOccurs="1" range="" default="" length="0+" maxver="1">
        MKVItems.Add("97", New MKVItem("Cueing Data", "CueRefCluster", "97", "The Position of the Cluster containing the referenced Block.", 5, "u", "True", "False"))
        '<element name="CueRefNumber" path="\Segment/Cues/CuePoint/CueTrackPositions/CueReference/CueRefNumber" id="0x535F" minOccurs="0" maxOccurs="1" range="not 0" default="1" length="0+" webm="1">
        MKVItems.Add("535F", New MKVItem("Cueing Data", "CueRefNumber", "535F", "Number of the referenced Block of Track X in the specified Cluster.", 5, "u", "False", "False"))
        '<element name="CueRefCodecState" path="\Segment/Cues/CuePoint/CueTrackPositions/CueReference/CueRefCodecState" id="0xEB" minOccurs="0" maxOccurs="1" range="" default="0" length="0+">
        MKVItems.Add("EB", New MKVItem("Cueing Data", "CueRefCodecState", "EB", "The position of the Codec State corresponding to this referenced element. 0 means that the data is taken from the initial Track Entry.", 5, "u", "False", "False"))

        '<element name="Attachments" path="\Segment/Attachments" id="0x1941A469" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("1941A469", New MKVItem("Attachment", "Attachments", "1941A469", "Contain attached files.", 1, "m", "False", "True"))
        '<element name="AttachedFile" path="\Segment/Attachments/AttachedFile" id="0x61A7" minOccurs="1" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("61A7", New MKVItem("Attachment", "AttachedFile", "61A7", "An attached file.", 2, "m", "True", "True"))
        '<element name="FileDescription" path="\Segment/Attachments/AttachedFile/FileDescription" id="0x467E" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("467E", New MKVItem("Attachment", "FileDescription", "467E", "A human-friendly name for the attached file.", 3, "8", "False", "False"))
        '<element name="FileName" path="\Segment/Attachments/AttachedFile/FileName" id="0x466E" minOccurs="1" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("466E", New MKVItem("Attachment", "FileName", "466E", "Filename of the attached file.", 3, "8", "True", "False"))
        '<element name="FileMimeType" path="\Segment/Attachments/AttachedFile/FileMimeType" id="0x4660" minOccurs="1" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("4660", New MKVItem("Attachment", "FileMimeType", "4660", "MIME type of the file.", 3, "s", "True", "False"))
        '<element name="FileData" path="\Segment/Attachments/AttachedFile/FileData" id="0x465C" minOccurs="1" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("465C", New MKVItem("Attachment", "FileData", "465C", "The data of the file.", 3, "b", "True", "False"))
        '<element name="FileUID" path="\Segment/Attachments/AttachedFile/FileUID" id="0x46AE" minOccurs="1" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("46AE", New MKVItem("Attachment", "FileUID", "46AE", "Unique ID representing the file, as random as possible.", 3, "u", "True", "False"))
        '<element name="FileReferral" path="\Segment/Attachments/AttachedFile/FileReferral" id="0x4675" minOccurs="0" maxOccurs="1" range="" default="" length="0+" maxver="3">
        MKVItems.Add("4675", New MKVItem("Attachment", "FileReferral", "4675", "A binary value that a track/codec can refer to when the attachment is needed.", 3, "b", "False", "False"))
        '<element name="FileUsedStartTime" path="\Segment/Attachments/AttachedFile/FileUsedStartTime" id="0x4661" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+">
        MKVItems.Add("4661", New MKVItem("Attachment", "FileUsedStartTime", "4661", "         DivX font extension", 3, "u", "False", "False"))
        '<element name="FileUsedEndTime" path="\Segment/Attachments/AttachedFile/FileUsedEndTime" id="0x4662" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+">
        MKVItems.Add("4662", New MKVItem("Attachment", "FileUsedEndTime", "4662", "         DivX font extension", 3, "u", "False", "False"))

        '<element name="Chapters" path="\Segment/Chapters" id="0x1043A770" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("1043A770", New MKVItem("Chapters", "Chapters", "1043A770", "A system to define basic menus and partition data. For more detailed information, look at the Chapters Explanation.", 1, "m", "False", "True"))
        '<element name="EditionEntry" path="\Segment/Chapters/EditionEntry" id="0x45B9" minOccurs="1" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("45B9", New MKVItem("Chapters", "EditionEntry", "45B9", "Contains all information about a segment edition.", 2, "m", "True", "True"))
        '<element name="EditionUID" path="\Segment/Chapters/EditionEntry/EditionUID" id="0x45BC" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("45BC", New MKVItem("Chapters", "EditionUID", "45BC", "A unique ID to identify the edition. It's useful for tagging an edition.", 3, "u", "False", "False"))
        '<element name="EditionFlagHidden" path="\Segment/Chapters/EditionEntry/EditionFlagHidden" id="0x45BD" minOccurs="1" maxOccurs="1" range="0-1" default="0" length="1" webm="1">
        MKVItems.Add("45BD", New MKVItem("Chapters", "EditionFlagHidden", "45BD", "If an edition is hidden (1), it should not be available to the user interface (but still to Control Tracks; see flag notes). (1 bit)", 3, "u", "False", "False"))
        '<element name="EditionFlagDefault" path="\Segment/Chapters/EditionEntry/EditionFlagDefault" id="0x45DB" minOccurs="1" maxOccurs="1" range="0-1" default="0" length="1" webm="1">
        MKVItems.Add("45DB", New MKVItem("Chapters", "EditionFlagDefault", "45DB", "If a flag is set (1) the edition should be used as the default one. (1 bit)", 3, "u", "False", "False"))
        '<element name="EditionFlagOrdered" path="\Segment/Chapters/EditionEntry/EditionFlagOrdered" id="0x45DD" minOccurs="1" maxOccurs="1" range="0-1" default="0" length="1" webm="1">
        MKVItems.Add("45DD", New MKVItem("Chapters", "EditionFlagOrdered", "45DD", "Specify if the chapters can be defined multiple times and the order to play them is enforced. (1 bit)", 3, "u", "False", "False"))
        '<element name="ChapterAtom" path="\Segment/Chapters/EditionEntry/ChapterAtom" id="0xB6" minOccurs="1" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("B6", New MKVItem("Chapters", "ChapterAtom", "B6", "Contains the atom information to use as the chapter atom (apply to all tracks).", 3, "m", "True", "True"))
        '<element name="ChapterUID" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterUID" id="0x73C4" minOccurs="1" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("73C4", New MKVItem("Chapters", "ChapterUID", "73C4", "A unique ID to identify the Chapter.", 4, "u", "True", "False"))
        '<element name="ChapterStringUID" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterStringUID" id="0x5654" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("5654", New MKVItem("Chapters", "ChapterStringUID", "5654", "A unique string ID to identify the Chapter. Use for WebVTT cue identifier storage.", 4, "8", "False", "False"))
        '<element name="ChapterTimeStart" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterTimeStart" id="0x91" minOccurs="1" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("91", New MKVItem("Chapters", "ChapterTimeStart", "91", "Timestamp of the start of Chapter (not scaled).", 4, "u", "True", "False"))
        '<element name="ChapterTimeEnd" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterTimeEnd" id="0x92" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("92", New MKVItem("Chapters", "ChapterTimeEnd", "92", "Timestamp of the end of Chapter (timestamp excluded, not scaled).", 4, "u", "False", "False"))
        '<element name="ChapterFlagHidden" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterFlagHidden" id="0x98" minOccurs="1" maxOccurs="1" range="0-1" default="0" length="1" webm="1">
        MKVItems.Add("98", New MKVItem("Chapters", "ChapterFlagHidden", "98", "If a chapter is hidden (1), it should not be available to the user interface (but still to Control Tracks; see flag notes). (1 bit)", 4, "u", "False", "False"))
        '<element name="ChapterFlagEnabled" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterFlagEnabled" id="0x4598" minOccurs="1" maxOccurs="1" range="0-1" default="1" length="1">
        MKVItems.Add("4598", New MKVItem("Chapters", "ChapterFlagEnabled", "4598", "Specify wether the chapter is enabled. It can be enabled/disabled by a Control Track. When disabled, the movie should skip all the content between the TimeStart and TimeEnd of this chapter (see flag notes). (1 bit)", 4, "u", "False", "False"))
        '<element name="ChapterSegmentUID" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterSegmentUID" id="0x6E67" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+">
        MKVItems.Add("6E67", New MKVItem("Chapters", "ChapterSegmentUID", "6E67", "A segment to play in place of this chapter. Edition ChapterSegmentEditionUID should be used for this segment, otherwise no edition is used.", 4, "b", "False", "False"))
        '<element name="ChapterSegmentEditionUID" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterSegmentEditionUID" id="0x6EBC" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+">
        MKVItems.Add("6EBC", New MKVItem("Chapters", "ChapterSegmentEditionUID", "6EBC", "The EditionUID to play from the segment linked in ChapterSegmentUID.", 4, "u", "False", "False"))
        '<element name="ChapterPhysicalEquiv" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterPhysicalEquiv" id="0x63C3" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("63C3", New MKVItem("Chapters", "ChapterPhysicalEquiv", "63C3", "Specify the physical equivalent of this ChapterAtom like DVD (60) or SIDE (50), see complete list of values.", 4, "u", "False", "False"))
        '<element name="ChapterTrack" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterTrack" id="0x8F" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("8F", New MKVItem("Chapters", "ChapterTrack", "8F", "List of tracks on which the chapter applies. If this element is not present, all tracks apply", 4, "m", "False", "True"))
        '<element name="ChapterTrackNumber" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterTrack/ChapterTrackNumber" id="0x89" minOccurs="1" maxOccurs="0" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("89", New MKVItem("Chapters", "ChapterTrackNumber", "89", "UID of the Track to apply this chapter too. In the absense of a control track, choosing this chapter will select the listed Tracks and deselect unlisted tracks. Absense of this element indicates that the Chapter should be applied to any currently used Tracks.", 5, "u", "True", "False"))
        '<element name="ChapterDisplay" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterDisplay" id="0x80" minOccurs="0" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("80", New MKVItem("Chapters", "ChapterDisplay", "80", "Contains all possible strings to use for the chapter display.", 4, "m", "False", "True"))
        '<element name="ChapString" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterDisplay/ChapString" id="0x85" minOccurs="1" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("85", New MKVItem("Chapters", "ChapString", "85", "Contains the string to use as the chapter atom.", 5, "8", "True", "False"))
        '<element name="ChapLanguage" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterDisplay/ChapLanguage" id="0x437C" minOccurs="1" maxOccurs="0" range="not 0" default="eng" length="0+">
        MKVItems.Add("437C", New MKVItem("Chapters", "ChapLanguage", "437C", "The languages corresponding to the string, in the bibliographic ISO-639-2 form.", 5, "s", "False", "False"))
        '<element name="ChapCountry" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapterDisplay/ChapCountry" id="0x437E" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("437E", New MKVItem("Chapters", "ChapCountry", "437E", "The countries corresponding to the string, same 2 octets as in Internet domains.", 5, "s", "False", "False"))
        '<element name="ChapProcess" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapProcess" id="0x6944" minOccurs="0" maxOccurs="0" range="not 0" default="" length="0+">
        MKVItems.Add("6944", New MKVItem("Chapters", "ChapProcess", "6944", "Contains all the commands associated to the Atom.", 4, "m", "False", "True"))
        '<element name="ChapProcessCodecID" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapProcess/ChapProcessCodecID" id="0x6955" minOccurs="1" maxOccurs="1" range="not 0" default="0" length="0+">
        MKVItems.Add("6955", New MKVItem("Chapters", "ChapProcessCodecID", "6955", "Contains the type of the codec used for the processing. A value of 0 means native Matroska processing (to be defined), a value of 1 means the DVD command set is used. More codec IDs can be added later.", 5, "u", "False", "False"))
        '<element name="ChapProcessPrivate" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapProcess/ChapProcessPrivate" id="0x450D" minOccurs="0" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("450D", New MKVItem("Chapters", "ChapProcessPrivate", "450D", "Some optional data attached to the ChapProcessCodecID information. For ChapProcessCodecID = 1, it is the DVD level equivalent.", 5, "b", "False", "False"))
        '<element name="ChapProcessCommand" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapProcess/ChapProcessCommand" id="0x6911" minOccurs="0" maxOccurs="0" range="" default="" length="0+">
        MKVItems.Add("6911", New MKVItem("Chapters", "ChapProcessCommand", "6911", "Contains all the commands associated to the Atom.", 5, "m", "False", "True"))
        '<element name="ChapProcessTime" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapProcess/ChapProcessCommand/ChapProcessTime" id="0x6922" minOccurs="1" maxOccurs="1" range="0-2" default="" length="0+">
        MKVItems.Add("6922", New MKVItem("Chapters", "ChapProcessTime", "6922", "Defines when the process command should be handled (0: during the whole chapter, 1: before starting playback, 2: after playback of the chapter).", 6, "u", "True", "False"))
        '<element name="ChapProcessData" path="\Segment/Chapters/EditionEntry/ChapterAtom/ChapProcess/ChapProcessCommand/ChapProcessData" id="0x6933" minOccurs="1" maxOccurs="1" range="" default="" length="0+">
        MKVItems.Add("6933", New MKVItem("Chapters", "ChapProcessData", "6933", "Contains the command information. The data should be interpreted depending on the ChapProcessCodecID value. For ChapProcessCodecID = 1, the data correspond to the binary DVD cell pre/post commands.", 6, "b", "True", "False"))

        '<element name="Tags" path="\Segment/Tags" id="0x1254C367" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("1254C367", New MKVItem("Tagging", "Tags", "1254C367", "Element containing elements specific to Tracks/Chapters. A list of valid tags can be found here.", 1, "m", "False", "True"))
        '<element name="Tag" path="\Segment/Tags/Tag" id="0x7373" minOccurs="1" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("7373", New MKVItem("Tagging", "Tag", "7373", "Element containing elements specific to Tracks/Chapters.", 2, "m", "True", "True"))
        '<element name="Targets" path="\Segment/Tags/Tag/Targets" id="0x63C0" minOccurs="1" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("63C0", New MKVItem("Tagging", "Targets", "63C0", "Contain all UIDs where the specified meta data apply. It is empty to describe everything in the segment.", 3, "m", "True", "True"))
        '<element name="TargetTypeValue" path="\Segment/Tags/Tag/Targets/TargetTypeValue" id="0x68CA" minOccurs="0" maxOccurs="1" range="not 0" default="50" length="0+">
        MKVItems.Add("68CA", New MKVItem("Tagging", "TargetTypeValue", "68CA", "A number to indicate the logical level of the target (see TargetType).", 4, "u", "False", "False"))
        '<element name="TargetType" path="\Segment/Tags/Tag/Targets/TargetType" id="0x63CA" minOccurs="0" maxOccurs="1" range="not 0" default="" length="0+">
        MKVItems.Add("63CA", New MKVItem("Tagging", "TargetType", "63CA", "An informational string that can be used to display the logical level of the target like ALBUM, TRACK, MOVIE, CHAPTER, etc (see TargetType).", 4, "s", "False", "False"))
        '<element name="TagTrackUID" path="\Segment/Tags/Tag/Targets/TagTrackUID" id="0x63C5" minOccurs="0" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("63C5", New MKVItem("Tagging", "TagTrackUID", "63C5", "A unique ID to identify the Track(s) the tags belong to. If the value is 0 at this level, the tags apply to all tracks in the Segment.", 4, "u", "False", "False"))
        '<element name="TagEditionUID" path="\Segment/Tags/Tag/Targets/TagEditionUID" id="0x63C9" minOccurs="0" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("63C9", New MKVItem("Tagging", "TagEditionUID", "63C9", "A unique ID to identify the EditionEntry(s) the tags belong to. If the value is 0 at this level, the tags apply to all editions in the Segment.", 4, "u", "False", "False"))
        '<element name="TagChapterUID" path="\Segment/Tags/Tag/Targets/TagChapterUID" id="0x63C4" minOccurs="0" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("63C4", New MKVItem("Tagging", "TagChapterUID", "63C4", "A unique ID to identify the Chapter(s) the tags belong to. If the value is 0 at this level, the tags apply to all chapters in the Segment.", 4, "u", "False", "False"))
        '<element name="TagAttachmentUID" path="\Segment/Tags/Tag/Targets/TagAttachmentUID" id="0x63C6" minOccurs="0" maxOccurs="1" range="" default="0" length="0+" webm="1">
        MKVItems.Add("63C6", New MKVItem("Tagging", "TagAttachmentUID", "63C6", "A unique ID to identify the Attachment(s) the tags belong to. If the value is 0 at this level, the tags apply to all the attachments in the Segment.", 4, "u", "False", "False"))
        '<element name="SimpleTag" path="\Segment/Tags/Tag/SimpleTag" id="0x67C8" minOccurs="1" maxOccurs="0" range="" default="" length="0+" webm="1">
        MKVItems.Add("67C8", New MKVItem("Tagging", "SimpleTag", "67C8", "Contains general information about the target.", 3, "m", "True", "True"))
        '<element name="TagName" path="\Segment/Tags/Tag/SimpleTag/TagName" id="0x45A3" minOccurs="1" maxOccurs="1" range="not 0" default="" length="0+" webm="1">
        MKVItems.Add("45A3", New MKVItem("Tagging", "TagName", "45A3", "The name of the Tag that is going to be stored.", 4, "8", "True", "False"))
        '<element name="TagLanguage" path="\Segment/Tags/Tag/SimpleTag/TagLanguage" id="0x447A" minOccurs="0" maxOccurs="1" range="not 0" default="und" length="0+">
        MKVItems.Add("447A", New MKVItem("Tagging", "TagLanguage", "447A", "Specifies the language of the tag specified, in the Matroska languages form.", 4, "s", "False", "False"))
        '<element name="TagDefault" path="\Segment/Tags/Tag/SimpleTag/TagDefault" id="0x4484" minOccurs="1" maxOccurs="1" range="0-1" default="1" length="0+" webm="1">
        MKVItems.Add("4484", New MKVItem("Tagging", "TagDefault", "4484", "Indication to know if this is the default/original language to use for the given tag. (1 bit)", 4, "u", "False", "False"))
        '<element name="TagString" path="\Segment/Tags/Tag/SimpleTag/TagString" id="0x4487" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("4487", New MKVItem("Tagging", "TagString", "4487", "The value of the Tag.", 4, "8", "False", "False"))
        '<element name="TagBinary" path="\Segment/Tags/Tag/SimpleTag/TagBinary" id="0x4485" minOccurs="0" maxOccurs="1" range="" default="" length="0+" webm="1">
        MKVItems.Add("4485", New MKVItem("Tagging", "TagBinary", "4485", "The values of the Tag if it is binary. Note that this cannot be used in the same SimpleTag as TagString.", 4, "b", "False", "False"))

    End Sub

End Module
