Imports System.Text.RegularExpressions
Imports Interop.ID3COM
Imports System
Imports System.IO
Imports System.Collections

''' <summary>
''' Works on one MP3 file: it parses the name and the tags, merges them, proposes a new name, and
''' writes tags and name. rename relies on the values init fills; undoMode and fastRename set their
''' own.
''' </summary>
Public Class InnoTag
    ''' <DOC>
    ''' File name Consists of
    ''' 1) Tracks
    ''' 2) Examples
    ''' a)1/1/01 Title/1/01 Artist - Title/1/01 Artist - Album - Title/1/01. Title/1/01 - Artist - Title
    ''' b)Album - 1/1/01 - Title/Album - 01 - Artist - Title
    ''' </DOC>
    ''' 
    ''' Filename Structure
    ''' - Artist
    ''' - CD No. / Volume No.
    ''' - New Album
    ''' - TrackNo
    ''' - Songname
    ''' - ( Live Info )

    Private Enum NameScheme
        ''' <summary>
        ''' Chosen in commonRenaming; UserRule overrides all other schemes.
        ''' </summary>
        Standard = 0
        Volume = 1
        Album = 2
        MultiSetCD = 3
        Theme = 4
        Soundtrack = 5
        Live = 6
        OnlyTrackNo = 7
        UserRule = 8
    End Enum

    ''' <summary>
    ''' Skip leaves read-only files untouched, Remove leaves the flag off, DontChange sets it again
    ''' after renaming, and AlwaysAdd sets it on every file handled.
    ''' </summary>
    Private Enum ReadOnlyMode
        AlwaysAdd = 1
        Skip = 2
        Remove = 3
        DontChange = 4
    End Enum

    ''' <summary>
    ''' Set in init from the tags present; rename writes the v2 tag only for id3v2 and id3vboth.
    ''' </summary>
    Private Enum TagInformation
        id3v1 = 1
        id3v2 = 2
        id3vboth = 3
    End Enum

#Region " Private Settings "
    ''' <summary>
    ''' Indices 1 and 2 are refilled with the "UNKNOWN" markers on every FormatId3Tag_Core call.
    ''' </summary>
    Private RemoveWhat(2) As String
    ''' <summary>
    ''' Read from settings; it decides ties in intelliEngine and allows the album name scheme.
    ''' </summary>
    Private _bPreferID3 As Boolean = True
    Private _customRenameTemp() As CustomRenameType

    ''' <summary>
    ''' _alFormatOriginal holds user patterns for reading names (see generateRegEx) and
    ''' _alFormatRename user templates for building them. Neither is Nothing after the main
    ''' constructor.
    ''' </summary>
    Public _alFormatOriginal As ArrayList
    Public _alFormatRename As ArrayList
#End Region

#Region " Fixed Path data, safed throughout the program "
    ''' <summary>
    ''' Contains the fullpath and the full filename, extension etc...
    ''' </summary>
    ''' <remarks>e:\mp3files\Alestorm - Shake your ass to the ground.mp3</remarks>
    Private _FullFileName As String = ""
    ''' <summary>
    ''' contains the full path of the folder of the file w/o the filename
    ''' </summary>
    ''' <remarks>e:\mp3files</remarks>
    Private _FullFilePath As String = ""
    ''' <summary>
    ''' contains the extension of the fullpath
    ''' </summary>
    ''' <remarks>.mp3</remarks>
    Private _FullFileExtension As String = ""
    ''' <summary>
    ''' contains the new filename, w/o path w/o extension
    ''' </summary>
    ''' <remarks>Alestorm - Shake your ass to the ground</remarks>
    Private _NewFileName As String = ""
    ''' <summary>
    ''' Either you update the Tags by either the ID3 and the FN, or just by the FN
    ''' </summary>
    Private _bUpdateTagbyFilename As Boolean = False
    Private _bUpdateTagbyID3 As Boolean = False
#End Region

#Region " File Name TEXT regeneration "
    'FN - File Name
    'ID3 - stored in the ID3 tags
    'NEW - contains the text that the user send to be updated
    'O - contains the original/previous TextValues
    Private _Artist As String = ""
    Private _SongName As String = ""
    Private _TrackNo As String = ""
    Private _CDNo As String = ""
    Private _VOLNo As String = ""
    Private _Album As String = ""
    Private _FilenameText As String = "" 'Ordinary File Name Text
    Private _FormattedFilenameText As String = ""
    Private _isLive As String = ""
#End Region

#Region " File New Tags "
    ''' <summary>
    ''' NEW values are the merged result written to the tags and used for the new name. FN values
    ''' come from the file name, ID3 values from the tags. The unprefixed fields above are scratch
    ''' space for regExParser.
    ''' </summary>
    Private _NEWArtist As String = ""
    Private _NEWSongName As String = ""
    Private _NEWTrackNo As String = ""
    Private _NEWCDNo As String = ""
    Private _NEWVOLNo As String = ""
    Private _NEWFilenametext As String = ""
    Private _NEWFormattedFilenametext As String = ""
    Private _NEWisLive As String = ""
    Private _NEWAlbum As String = ""
#End Region

#Region " ID3 tags "
    Private _ID3Artist As String = ""
    Private _ID3SongName As String = ""
    Private _ID3TrackNo As String = ""
    Private _ID3CDNo As String = ""
    Private _ID3VOLNo As String = ""
    Private _ID3Filenametext As String = ""
    Private _ID3FormattedFilenametext As String = ""
    Private _ID3newFilenametext As String = ""
    Private _ID3isLive As String = ""
    Private _ID3Album As String = ""
#End Region

#Region " File Name Tags "
    Private _FNArtist As String = ""
    Private _FNSongName As String = ""
    Private _FNTrackNo As String = ""
    Private _FNCDNo As String = ""
    Private _FNVOLNo As String = ""
    Private _FNFilenametext As String = ""
    Private _FNFormattedFilenametext As String = ""
    Private _FNnewFilenametext As String = ""
    Private _FNisLive As String = ""
    Private _FNAlbum As String = ""
    Private _FNextraData As String = ""

#End Region

#Region " old data "
    ''' <summary>
    ''' Raw trimmed tag values as read, returned by the ID3 properties.
    ''' </summary>
    Private _oArtist As String = ""
    Private _oSongName As String = ""
    Private _oTrackNo As String = ""
    Private _oAlbum As String = ""
#End Region

#Region " Parent Directory "
    Private _ParentDir As String = "" 'contains the Parent directory of the file
    ''' <summary>
    ''' Set when the parent folder name stands in for the artist.
    ''' </summary>
    Private _bUseParentDir As Boolean = False
#End Region

    Private _TagMode As TagInformation
    Public _regAllValuesTemp As RegistryOperations
    ''' <summary>
    ''' Linked to the file in the constructor; undoMode and fastRename link it again to their own
    ''' file.
    ''' </summary>
    Private id3Tag As ID3ComTag = New ID3ComTagClass
    '---------------------------------

    Private _coreComment As String = "Renamed By www.tagrenamer.example"
    Private readonlyStat As ReadOnlyMode = ReadOnlyMode.Skip
    Private _bWasReadOnly As Boolean = False
    Private _bFileWasRenamed As Boolean = False
    Private _bFileWasTagged As Boolean = False
    ''' <summary>
    ''' 1 is YYYY.MM.DD, 2 YYYY.DD.MM, 3 MM.DD.YYYY and 4 DD.MM.YYYY.
    ''' </summary>
    Private _dateFormat As Byte = 1

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets up one file: settings, read-only handling, paths, the tag link and the raw file name.
    ''' Missing lists or settings are replaced by empty ones. When the file is read-only and
    ''' readonlyStat is Skip, it returns before any path is stored, so init later returns False.
    ''' </summary>
    Public Sub New(ByVal fiFile As FileInfo, ByVal customRename() As CustomRenameType, ByVal alFormatOriginal As ArrayList, ByVal alFormatRename As ArrayList, ByVal regAllValues As RegistryOperations)
        _customRenameTemp = customRename 'passes the whole customname rules... gotta parse them
        'Added 21/04/04
        Dim mp3HeaderTemp As New Library.MP3Header
        If regAllValues Is Nothing Then
            _regAllValuesTemp = New RegistryOperations
        Else
            _regAllValuesTemp = regAllValues
        End If

        'Set the Format Properties
        If Not alFormatOriginal Is Nothing Then
            _alFormatOriginal = alFormatOriginal
        Else
            _alFormatOriginal = New ArrayList
        End If

        If Not alFormatRename Is Nothing Then
            _alFormatRename = alFormatRename
        Else
            _alFormatRename = New ArrayList
        End If
        '\ end

        'Added 29/04/2006
        _bPreferID3 = _regAllValuesTemp.PreferID3

        'Added 09/06/2006
        If Not _regAllValuesTemp.DateFormat Is Nothing Then
            ' An unrecognised format leaves _dateFormat at 1 (YYYY.MM.DD).
            Select Case _regAllValuesTemp.DateFormat
                Case "YYYY.MM.DD"
                    _dateFormat = 1
                Case "YYYY.DD.MM"
                    _dateFormat = 2
                Case "MM.DD.YYYY"
                    _dateFormat = 3
                Case "DD.MM.YYYY"
                    _dateFormat = 4
            End Select
        End If

        ' Later settings win: AlwaysAdd over Remove over DontChange.
        If _regAllValuesTemp.EnableRenameReadOnly Then readonlyStat = ReadOnlyMode.DontChange
        If _regAllValuesTemp.EnableReadOnlyRemove Then readonlyStat = ReadOnlyMode.Remove
        If _regAllValuesTemp.EnableReadOnlyAdd Then readonlyStat = ReadOnlyMode.AlwaysAdd

        'checks for the read only bit
        If (fiFile.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            ' The flag is cleared so tags can be written and the file renamed; _bWasReadOnly lets
            ' DontChange set it again afterwards.
            _bWasReadOnly = True
            If readonlyStat = ReadOnlyMode.Skip Then
                Exit Sub
            Else
                fiFile.Attributes = fiFile.Attributes And Not FileAttributes.ReadOnly
            End If
        End If

        ' The folder name is cleaned like a tag, since it may stand in for a missing artist. A
        ' one-character name is doubled.
        _ParentDir = FormatId3Tag(fiFile.Directory.Name)
        If _ParentDir.Length = 1 Then _ParentDir &= _ParentDir

        'Retrieves ID3 Info of the File itself
        mp3HeaderTemp.ReadMP3Information(fiFile.FullName, False)

        'Gets the fullfilename
        _FullFileName = fiFile.FullName
        _FullFilePath = fiFile.DirectoryName
        _FullFileExtension = fiFile.Extension
        id3Tag.Link(_FullFileName)

        'Gets filename of the file
        _FilenameText = mp3HeaderTemp.strFileName
        ' Doubled apostrophes in the file name are reduced to one.
        _FilenameText = _FilenameText.Replace("''", "'")
    End Sub

#Region " Renaming Algorithms "

    ''' <summary>
    ''' Picks a naming scheme from the merged NEW values and builds _NewFileName without extension.
    ''' Later checks override earlier ones: live beats CD, CD beats volume, and volume beats the
    ''' album scheme. A usable user rule overrides all of them.
    ''' </summary>
    Private Sub commonRenaming()
        'Based on the information that we have - it chooses which one is best suited
        'and then renames it that way - using regular expressions (mov in the background

        Dim NameSchemeVar As NameScheme
        NameSchemeVar = NameScheme.Standard
        ' The album scheme needs both the prefer-ID3 setting and a track number.
        If _bPreferID3 AndAlso _NEWTrackNo <> "" Then NameSchemeVar = NameScheme.Album
        'options are: standard, volume, album, multiset CD or Theme, soundtrack
        If Not _NEWVOLNo = "" And Not _NEWTrackNo = "" Then NameSchemeVar = NameScheme.Volume
        If Not _NEWCDNo = "" And Not _NEWTrackNo = "" Then NameSchemeVar = NameScheme.MultiSetCD


        If _NEWisLive <> "" Then NameSchemeVar = NameScheme.Live


        'Per now it just renames by ArtistName - SongName - AppliesOnly if _NEWSongName is empty 
        'and we have only one item available (TrackNo)

        'This is now depending on the value above. Obviously...
        Dim i As Byte
        Dim bRules As Byte
        Dim iValue As Short
        Dim MatchVariable As Match
        Dim bytTemp, j As Byte
        Dim s, regReturn(), regHold() As String
        Dim strTempLine As String
        Dim regex As Regex
        Dim dd As Object

        If Not _alFormatRename Is Nothing Then
            If _alFormatRename.Count > 0 Then
                strTempLine = ""
                iValue = 0
                bytTemp = 0

                bRules = 0

                s = ""
                ReDim regReturn(6)

                regReturn(1) = "ARTIST"
                regReturn(2) = "ALBUM"
                regReturn(3) = "TITLE"
                regReturn(4) = "CDNO"
                regReturn(5) = "TRACKNO"
                regReturn(6) = "DATE"
                bRules = 0
                ' A rule is scored by how many of the six tokens it contains, found by substring
                ' in the upper-cased rule. It drops out as soon as it names a token whose NEW
                ' value is empty. The highest score so far is kept in s.
                For Each dd In _alFormatRename
                    strTempLine = dd.ToString()

                    bytTemp = 0

                    'Loop for all the Formated choices
                    For i = 1 To UBound(regReturn)
                        If strTempLine.ToUpper.IndexOf(regReturn(i)) > -1 Then 'Found it !!

                            'If the tag replace field is empty then skip this complete rule
                            If i = 1 Then
                                If _NEWArtist = "" Then
                                    'None continue
                                    bytTemp = 0
                                    Exit For
                                End If
                            End If


                            If i = 2 Then
                                If _NEWAlbum = "" Then
                                    'None continue
                                    bytTemp = 0
                                    Exit For
                                End If
                            End If

                            If i = 3 Then
                                If _NEWSongName = "" Then
                                    'None continue
                                    bytTemp = 0
                                    Exit For
                                End If
                            End If

                            If i = 4 Then
                                If _NEWCDNo = "" Then
                                    'None continue
                                    bytTemp = 0
                                    Exit For
                                End If
                            End If

                            If i = 5 Then
                                If _NEWTrackNo = "" Then
                                    'None continue
                                    bytTemp = 0
                                    Exit For
                                End If
                            End If

                            If i = 6 Then
                                If _NEWisLive = "" Then
                                    'None continue
                                    bytTemp = 0
                                    Exit For
                                End If
                            End If

                            bytTemp += 1
                        End If
                    Next
                    If bytTemp > iValue Then
                        iValue = bytTemp
                        s = dd.ToString.Trim
                    End If
                    If s <> "" And bytTemp > 0 Then
                        NameSchemeVar = NameScheme.UserRule
                    End If
                Next
            End If
        End If

        ' Examples: Standard gives "Artist - Title", Album "Artist - 05 - Title", Volume "Artist
        ' (VOL02) - 05 - Title", MultiSetCD "Artist (CD01) - 05 - Title", and Live "Artist - Live
        ' @ Place (2004.06.15)".
        If NameSchemeVar = NameScheme.Standard Then _NewFileName = _NEWArtist & " - " & _NEWSongName
        If NameSchemeVar = NameScheme.Album Then _NewFileName = _NEWArtist & " - " & _NEWTrackNo & " - " & _NEWSongName
        If NameSchemeVar = NameScheme.Volume Then _NewFileName = _NEWArtist & " (VOL" & _NEWVOLNo & ")" & " - " & _NEWTrackNo & " - " & _NEWSongName

        If NameSchemeVar = NameScheme.MultiSetCD Then _NewFileName = _NEWArtist & " (CD" & _NEWCDNo & ")" & " - " & _NEWTrackNo & " - " & _NEWSongName
        If NameSchemeVar = NameScheme.Live Then _NewFileName = _NEWArtist & " - Live @ " & _NEWSongName & " " & _NEWisLive


        If NameSchemeVar = NameScheme.UserRule Then
            ReDim regHold(7)

            regHold(1) = "ARTIST"
            regHold(2) = "ALBUM"
            regHold(3) = "TITLE"
            regHold(4) = "CDNO"
            regHold(5) = "TRACKNO"
            regHold(6) = "PARENTDIR"
            regHold(7) = "DATE"

            j = 0

            For j = 1 To UBound(regHold)

                ' Tokens are matched here as written in upper case, e.g. %ARTIST%. %PARENTDIR%
                ' takes the parent folder name and %DATE% the live info.
                regex = New Regex("[%]" & regHold(j) & "[%]")
                MatchVariable = regex.Match(s)
                If MatchVariable.Success Then
                    Select Case j
                        Case 1
                            s = regex.Replace(s, _NEWArtist)
                        Case 2
                            s = regex.Replace(s, _NEWAlbum)
                        Case 3
                            s = regex.Replace(s, _NEWSongName)
                        Case 4
                            s = regex.Replace(s, _NEWCDNo)
                        Case 5
                            s = regex.Replace(s, _NEWTrackNo)
                        Case 6
                            s = regex.Replace(s, _ParentDir)
                        Case 7
                            s = regex.Replace(s, _NEWisLive)
                    End Select
                End If
            Next

            'Further naming
            'Artist - Album - Songname
            'if one of the tags is empty - then we eliminate the dash - should actually use the parts that are not empty

            'this should be a loop!!
            regex = New Regex("[%]-[%]")
            ' A "%-%" left in the rule text becomes a plain dash.
            MatchVariable = regex.Match(s)
            If MatchVariable.Success Then
                s = regex.Replace(s, "-")
            End If

            _NewFileName = s

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Fills all NEW values and the proposed name. It returns False only when the file name is
    ''' empty, which is also the case when the constructor stopped on a skipped read-only file. The
    ''' file name is parsed first into the FN values. When tags exist, "Artist - Album - Title" is
    ''' built from them and run through the same parser into the ID3 values. newTagAllocation then
    ''' merges the two.
    ''' </summary>
    Public Function init() As Boolean

        'replaces the title test with non invalid id3 characters
        'returns false if the filename is empty
        Dim regReturn As String = ""

        If _FilenameText = "" Then Return False
        formatFilename()
        parseFilename()
        moveToFNTag()
        ' The parser fills CD, album and live fields only when it finds them, so the work fields
        ' are cleared after each parse. Otherwise the tag parse would inherit values from the file
        ' name parse.
        cleanUpglobals()
        If id3Tag.HasV1Tag Or id3Tag.HasV2Tag = True Then
            If id3Tag.HasV1Tag And Not id3Tag.HasV2Tag Then
                _TagMode = TagInformation.id3v1
            ElseIf Not id3Tag.HasV1Tag And id3Tag.HasV2Tag Then
                _TagMode = TagInformation.id3v2
            Else
                _TagMode = TagInformation.id3vboth
            End If
            ' A tag track of 5 becomes "05"; 0, meaning no track, becomes empty.
            _TrackNo = id3Tag.Track.ToString
            _TrackNo = String.Format("{0:0#}", Val(_TrackNo))
            If Val(_TrackNo) = 0 Then _TrackNo = ""
            _oTrackNo = id3Tag.Track.ToString.Trim
            regReturn = ""
            If Not id3Tag.Artist Is Nothing Then
                _oArtist = id3Tag.Artist.ToString.Trim
                ' preceedingDash keeps only the part before a dash at index 5 or later, so a tag
                ' value containing " - " adds no extra field. A missing artist, or one that cleans
                ' up to nothing, becomes the "Artist" placeholder, which regExParser reads as
                ' "Unknown"; FormatId3Tag would strip "Unknown" itself and leave the album first.
                If FormatId3Tag(id3Tag.Artist.ToString) <> "" Then regReturn = preceedingDash(FormatId3Tag(id3Tag.Artist.ToString)) Else regReturn = "Artist"
            Else
                regReturn = "Artist"
            End If
            If Not id3Tag.Album Is Nothing Then
                _oAlbum = id3Tag.Album.ToString.Trim
                ' The separator is added even for an empty album. FormatId3Tag below collapses the
                ' resulting "- -" and cuts a trailing dash.
                If Not regReturn = "" Then regReturn &= " - "
                If Not id3Tag.Album.ToString = "" Then regReturn &= preceedingDash(FormatId3Tag(id3Tag.Album.ToString))
            End If
            If Not id3Tag.Title Is Nothing Then
                _oSongName = id3Tag.Title.ToString.Trim
                If regReturn <> "" Then regReturn &= " - "
                If id3Tag.Title.ToString <> "" Then regReturn &= preceedingDash(FormatId3Tag(id3Tag.Title.ToString))
            End If
            regReturn = FormatId3Tag(regReturn)
            ' The placeholder alone, from a tag with no artist, album or title, is no title.
            If regReturn = "Artist" Then regReturn = ""
            'Parses the filename
            regExParser(regReturn)
            moveToID3Tag()
            cleanUpglobals()
            _bUpdateTagbyID3 = True
        Else
            ' Without any tag, the file is tagged from its name alone.
            _bUpdateTagbyFilename = True
            _bFileWasTagged = True
        End If

        'Max 255 characters is the limit of a filename on a normal file system
        newTagAllocation()
        commonRenaming()

        ' _FilenameText still carries the extension, so the extension is added to the new name for
        ' this comparison.
        If _NewFileName.Trim & _FullFileExtension = _FilenameText.Trim Then
            'skipping, no renaming or tagging required
        Else
            _bFileWasRenamed = True
        End If

        Return True

    End Function

    ''' <summary>
    ''' Get returns the raw tag value read from the file, while Set writes the parsed value that
    ''' newTagAllocation merges. ID3SongName, ID3Album and ID3TrackNo work the same way.
    ''' </summary>
    Public Property ID3Artist() As String
        Get
            Return _oArtist
        End Get
        Set(ByVal Value As String)
            _ID3Artist = Value
        End Set
    End Property

    Public ReadOnly Property FNArtist() As String
        Get
            Return _FNArtist
        End Get
    End Property

    Public Property NEWArtist() As String
        Get
            Return _NEWArtist
        End Get
        Set(ByVal Value As String)
            _NEWArtist = Value
        End Set
    End Property

    Public Property ID3SongName() As String
        Get
            Return _oSongName
        End Get
        Set(ByVal Value As String)
            _ID3SongName = Value
        End Set
    End Property

    Public ReadOnly Property FNSongName() As String
        Get
            Return _FNSongName
        End Get
    End Property

    Public Property NEWSongName() As String
        Get
            Return _NEWSongName
        End Get
        Set(ByVal Value As String)
            _NEWSongName = Value
        End Set
    End Property

    Public Property ID3Album() As String
        Get
            Return _oAlbum
        End Get
        Set(ByVal Value As String)
            _ID3Album = Value
        End Set
    End Property

    Public ReadOnly Property FNAlbum() As String
        Get
            Return _FNAlbum
        End Get
    End Property

    Public Property NEWAlbum() As String
        Get
            Return _NEWAlbum
        End Get
        Set(ByVal Value As String)
            _NEWAlbum = Value
        End Set
    End Property

    Public ReadOnly Property FNTrackNo() As String
        Get
            Return _FNTrackNo
        End Get
    End Property

    Public Property ID3TrackNo() As String
        Get
            Return _oTrackNo
        End Get
        Set(ByVal Value As String)
            _ID3TrackNo = Value
        End Set
    End Property

    Public Property NEWTrackNo() As String
        Get
            Return _NEWTrackNo
        End Get
        Set(ByVal Value As String)
            _NEWTrackNo = Value
        End Set
    End Property

    Public Property CDNo() As String
        Get
            Return _CDNo
        End Get
        Set(ByVal Value As String)
            _CDNo = Value
        End Set
    End Property

    Public Property VOLNo() As String
        Get
            Return _VOLNo
        End Get
        Set(ByVal Value As String)
            _VOLNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Get adds the original extension; Set expects a name without it.
    ''' </summary>
    Public Property NEWFilename() As String
        Get
            Return _NewFileName & _FullFileExtension
        End Get
        Set(ByVal Value As String)
            _NewFileName = Value
        End Set
    End Property

    Public Property OldFilename() As String
        Get
            Return _FilenameText
        End Get
        Set(ByVal Value As String)
            _FilenameText = Value
        End Set
    End Property

    Public ReadOnly Property wasRenamed() As Boolean
        Get
            Return _bFileWasRenamed
        End Get
    End Property

    Public ReadOnly Property wasTagged() As Boolean
        Get
            Return _bFileWasTagged
        End Get
    End Property

#Region " File Tag Regeneration "

    ''' <summary>
    ''' Cuts the text after the last dot and cleans the rest with FormatId3Tag. The search stops at
    ''' index 1, so a leading dot is not taken as the extension. A name with no dot leaves
    ''' _FormattedFilenameText as it was.
    ''' </summary>
    Private Sub formatFilename()
        Dim I As Integer
        'removes the extension from the filename if existant
        For I = _FilenameText.Length - 1 To 1 Step -1
            If _FilenameText.Substring(I, 1) = "." Then
                _FormattedFilenameText = _FilenameText.Substring(0, I)
                Exit For
            End If
        Next
        If _FilenameText <> "" Then
            'Removes the characters that are not allowed in ID3 titles ...
            _FormattedFilenameText = FormatId3Tag(_FormattedFilenameText)
        Else
            _FormattedFilenameText = ""
        End If
    End Sub

    ''' <summary>
    ''' Resets artist, title, track and volume only; CD, album and live fields are cleared by
    ''' cleanUpglobals.
    ''' </summary>
    Private Sub parseFilename()
        _Artist = ""
        _SongName = ""
        _TrackNo = ""
        _VOLNo = ""

        _TrackNo = ""
        If _FormattedFilenameText <> "" Then
            regExParser(_FormattedFilenameText)
        End If
    End Sub

    ''' <summary>
    ''' Repeats the cleanup until the text stops changing, because one pass can create new matches
    ''' for another. For example, removing a bracket can leave "- -" for the next pass to collapse.
    ''' </summary>
    Public Function FormatId3Tag(ByVal Desc As String) As String
        'Recursive function to format the description completely
        Dim tempDesc As String
        tempDesc = FormatId3Tag_Core(Desc)
        While Desc <> tempDesc
            Desc = tempDesc
            tempDesc = FormatId3Tag_Core(Desc)
        End While
        Return Desc
    End Function

    ''' <summary>
    ''' One cleanup pass. It strips unwanted characters, web addresses, "Unknown" markers, stray
    ''' brackets and "#" labels. It also spaces dashes and ampersands, swaps "Surname, Firstname -
    ''' ..." and applies proper case. Empty input returns empty.
    ''' </summary>
    Public Function FormatId3Tag_Core(ByVal Desc As String) As String
        Dim URLMatch As Match
        Dim URLEXP As Regex
        Dim I, N As Integer
        Dim S As String = "" 'tempString
        Dim tmpStr As String
        Dim amountBrackets As Integer
        Dim amountEndBrackets As Integer

        If Desc = "" Then
            Return ""
        End If

        'Replaces file name keywords if any, chnage the keywords if any
        RemoveWhat(1) = "UNKNOWN ARTIST"
        RemoveWhat(2) = "UNKNOWN"

        'Changes null characters to spaces
        tmpStr = Trim(Desc)
        ' Null characters, as used to pad fixed-length ID3v1 fields, become spaces and are
        ' squeezed out below.
        For I = 1 To tmpStr.Length
            If Asc(Mid(tmpStr, I, 1)) = 0 Then Mid(tmpStr, I, 1) = " "
        Next

        'the filename cannot have the following characters:
        'Since------lets---do------it-----in----regex---:-)
        '   " - \ ? > < | etc...
        'We just simply remove it - nobody wants to see it in their 
        'ID3 tag

        tmpStr = tmpStr.Replace("\", "")
        tmpStr = tmpStr.Replace("?", "")
        tmpStr = tmpStr.Replace("<", "")
        tmpStr = tmpStr.Replace(">", "")
        tmpStr = tmpStr.Replace("|", "")
        tmpStr = tmpStr.Replace("""", "")
        tmpStr = tmpStr.Replace("´", "'")

        While tmpStr <> tmpStr.Replace("  ", " ")
            tmpStr = tmpStr.Replace("  ", " ")
        End While

        While tmpStr <> tmpStr.Replace("--", "-")
            tmpStr = tmpStr.Replace("--", "-")
        End While

        ' The longer "UNKNOWN ARTIST" is tried before "UNKNOWN" so it is removed whole. Each pass
        ' removes only the first occurrence of each, ignoring case.
        For I = 1 To UBound(RemoveWhat)
            N = InStr(1, UCase(tmpStr), RemoveWhat(I), CompareMethod.Binary)
            If N > 0 Then tmpStr = Mid$(tmpStr, 1, N - 1) & Mid$(tmpStr, N + RemoveWhat(I).Length)
        Next

        'removes the http://www.whatever.com
        'and the www.whatever.com
        'and the whatever.com/asdf/asdf/asdf.html
        'and the [blah] whatever.com
        'and the whatever.com
        'the url can start with with an open parenthesis, but it will end with an open parenthesis
        'if the www is included or if the http:// is included then the only way to assume 
        'if the url contains a parenthesis is if there is a www. or and http:// in front
        'example:
        '   Rising (by whatever.com)
        'Since we are not sure if there is any kind of set of character before the whatever.com i'm simplifying
        ' the search criteria

        URLEXP = New Regex("[(]?(http://)?(www|[a-zA-Z0-9.]*)?([.]|_)([a-zA-Z0-9/-]*)([.]|_)(COM|NET|TO|LY)\b([/][a-zA-Z0-9/]*([.]html|[.]htm)?)?[)]?", RegexOptions.IgnoreCase)
        URLMatch = URLEXP.Match(tmpStr)
        If URLMatch.Success = True Then tmpStr = URLEXP.Replace(tmpStr, "").Trim

        tmpStr = tmpStr.Replace("/", "")
        tmpStr = tmpStr.Replace(":", "")

        'This just converts the filename of 
        'Title-something to Title - Something
        'any song with something like that ...
        N = tmpStr.IndexOf("-")
        ' Puts a space on both sides of each dash, so "Title-Something" becomes "Title -
        ' Something". The field patterns split on " - ", and the name swap below relies on the
        ' space before the dash.
        While N <> -1
            'Checks for the character after - (next)
            If N + 1 < tmpStr.Length AndAlso tmpStr.Substring(N + 1, 1) <> " " Then
                tmpStr = tmpStr.Substring(0, N + 1) & " " & tmpStr.Substring(N + 1)
            End If

            'Checks for the character before - (next)
            If N - 1 >= 0 AndAlso tmpStr.Substring(N - 1, 1) <> " " Then
                tmpStr = tmpStr.Substring(0, N) & " " & tmpStr.Substring(N)
            End If

            N = tmpStr.IndexOf("-", N + 1)
        End While

        'Same as the previous one, now its with the & char, and seems to make sense
        N = tmpStr.IndexOf("&")
        ' The same spacing is applied for "&", so "Rock&Roll" becomes "Rock & Roll".
        While N <> -1
            'Checks for the character after - (next)
            If N + 1 < tmpStr.Length AndAlso tmpStr.Substring(N + 1, 1) <> " " Then
                tmpStr = tmpStr.Substring(0, N + 1) & " " & tmpStr.Substring(N + 1)
            End If

            'Checks for the character before - (next)
            If N - 1 >= 0 AndAlso tmpStr.Substring(N - 1, 1) <> " " Then
                tmpStr = tmpStr.Substring(0, N) & " " & tmpStr.Substring(N)
            End If

            N = tmpStr.IndexOf("&", N + 1)
        End While

        N = tmpStr.IndexOf("-")
        While N <> -1
            'Checks for the character after - (next)
            If N + 1 < tmpStr.Length AndAlso tmpStr.Substring(N + 1, 1) <> " " Then
                tmpStr = tmpStr.Substring(0, N + 1) & " " & tmpStr.Substring(N + 1)
            End If

            'Checks for the character before - (next)
            If N - 1 > 0 AndAlso tmpStr.Substring(N - 1, 1) <> " " Then
                tmpStr = tmpStr.Substring(0, N) & " " & tmpStr.Substring(N)
            End If

            N = tmpStr.IndexOf("-", N + 1)
        End While


        'Cleans the next characters from here
        While tmpStr <> ""
            ' Trailing ".", "-" and "(" are cut off one by one; the remaining spaces are trimmed
            ' later.
            S = tmpStr.Substring(tmpStr.Length - 1, 1)
            'Searches fot the three character
            If S <> "." And S <> "-" And S <> "(" Then Exit While
            'removes till there's only the ID3 relevant Info
            tmpStr = tmpStr.Substring(0, tmpStr.Length - 1)
        End While

        'If the first character has an opening bracket wait for the first space
        If (tmpStr <> "" AndAlso tmpStr.Substring(0, 1) = "(") Then
            ' A leading bracketed group such as "(01) Title" is dropped up to its ")". Without a
            ' ")", IndexOf gives -1 and the text stays whole.
            N = tmpStr.IndexOf(")")
            tmpStr = tmpStr.Substring(N + 1)
            tmpStr = tmpStr.Trim
        End If

        tmpStr = tmpStr.Replace("_", " ")
        While tmpStr <> tmpStr.Replace("%20", " ")
            tmpStr = tmpStr.Replace("%20", " ")
        End While
        While tmpStr <> tmpStr.Replace("!s", "")
            tmpStr = tmpStr.Replace("!s", "")
        End While

        While tmpStr <> tmpStr.Replace(" '", "'")
            tmpStr = tmpStr.Replace(" '", "'")
        End While

        While tmpStr <> tmpStr.Replace("' ", "'")
            tmpStr = tmpStr.Replace("' ", "'")
        End While

        While tmpStr <> tmpStr.Replace(" .", ".")
            tmpStr = tmpStr.Replace(" .", ".")
        End While

        'all exclamations filtered per previous cases basses me...
        tmpStr = tmpStr.Replace("!", "")

        ' Square brackets become round ones, so the bracket handling below and the field patterns
        ' treat both alike.
        tmpStr = tmpStr.Replace("[", "(")
        tmpStr = tmpStr.Replace("]", ")")
        'We here reduce now all brackets and open brackets that are not properly set
        'Opening Brackets should always have a closing one...
        amountBrackets = 0
        amountEndBrackets = 0
        Do While amountBrackets > -1
            If (amountBrackets + 1) >= tmpStr.Length Then Exit Do
            amountBrackets = tmpStr.IndexOf("(", amountBrackets + 1)
            If amountBrackets > -1 Then
                'Start searching for the same amount of ending brackets, start with 1
                amountEndBrackets = tmpStr.IndexOf(")", amountEndBrackets + 1)
                If amountEndBrackets = -1 Then tmpStr = tmpStr.Substring(0, amountBrackets) & tmpStr.Substring(amountBrackets + 1)
            End If
        Loop
        If amountEndBrackets > -1 Then amountEndBrackets += 1
        Do While amountEndBrackets > -1
            If amountEndBrackets >= tmpStr.Length Then Exit Do
            amountEndBrackets = tmpStr.IndexOf(")", amountEndBrackets)
            If amountEndBrackets > -1 Then tmpStr = tmpStr.Substring(0, amountEndBrackets) & tmpStr.Substring(amountEndBrackets + 1)
        Loop

        'removes tracks
        Dim regextracks As Regex
        Dim matchtracks As Match
        'Cleanup tracks
        regextracks = New Regex("#(\d?)[a-zA-Z]+")

        ' "#" labels such as "#a" or "#2b" are removed; a "#" followed only by digits stays.
        matchtracks = regextracks.Match(tmpStr)
        If matchtracks.Success Then tmpStr = regextracks.Replace(tmpStr, "")

        tmpStr = Trim(tmpStr)
        'Now we gonna clean -- seriously  murphies law - laws of the market
        'esoteric titles - whatever....
        While tmpStr <> "" AndAlso tmpStr.Substring(0, 1) = "-"
            tmpStr = tmpStr.Substring(1)
        End While
        While tmpStr <> tmpStr.Replace("- -", "-")
            tmpStr = tmpStr.Replace("- -", "-")
        End While

        tmpStr = Trim(tmpStr)

        'Cleans the filenames with the standard format of - artist surname, firstname.mp3

        N = tmpStr.IndexOf(",")
        ' "Doe, John - Song" becomes "John Doe - Song". This applies only when the first comma
        ' comes before the first dash and no second comma lies between them.
        If N > -1 Then
            Dim nn As Integer
            Dim nnn As Integer
            nn = tmpStr.IndexOf("-")
            nnn = tmpStr.IndexOf(",", N + 1)
            If N < nn And (nnn = -1 Or nnn > nn) Then tmpStr = Trim(RTrim(tmpStr.Substring(N + 1, nn - N - 2)) + " " + Trim(tmpStr.Substring(0, N)) + tmpStr.Substring(nn - 1))
        End If

        tmpStr = Trim(tmpStr)
        tmpStr = StrConv(tmpStr, VbStrConv.ProperCase)
        'Capitalize first letter after ( if exists, this case should always catch one of the 2 aboves. :-)
        N = 0
        ' Upper-cases the first letter after each "(" from the second character on, so "(live)"
        ' becomes "(Live)".
        Do While N + 1 < tmpStr.Length
            N = tmpStr.IndexOf("(", N + 1)
            If N = -1 Then Exit Do
            If N + 1 < tmpStr.Length Then tmpStr = tmpStr.Substring(0, N + 1) & tmpStr.Substring(N + 1, 1).ToUpper & tmpStr.Substring(N + 2)
        Loop
        Return tmpStr

    End Function

    ''' <summary>
    ''' The parser writes into the shared work fields (_Artist and so on); these methods copy them
    ''' into the FN, NEW or ID3 set.
    ''' </summary>
    Private Sub moveToFNTag()
        _FNArtist = _Artist
        _FNSongName = _SongName
        _FNTrackNo = _TrackNo
        _FNCDNo = _CDNo
        _FNVOLNo = _VOLNo
        _FNFormattedFilenametext = _FormattedFilenameText
        _FNisLive = _isLive
        _FNAlbum = _Album
    End Sub

    Private Sub moveToNEWTag()
        _NEWArtist = _Artist
        _NEWSongName = _SongName
        _NEWTrackNo = _TrackNo
        _NEWCDNo = _CDNo
        _NEWVOLNo = _VOLNo
        _NEWFormattedFilenametext = _FormattedFilenameText
        _NEWisLive = _isLive
        _NEWAlbum = _Album
    End Sub

    Private Sub moveToID3Tag()
        _ID3Artist = _Artist
        _ID3SongName = _SongName
        _ID3TrackNo = _TrackNo
        _ID3CDNo = _CDNo
        _ID3VOLNo = _VOLNo
        _ID3FormattedFilenametext = _FormattedFilenameText
        _ID3isLive = _isLive
        _ID3Album = _Album
    End Sub

    Private Sub moveFNToNEWTag()
        _NEWArtist = _FNArtist
        _NEWSongName = _FNSongName
        _NEWTrackNo = _FNTrackNo
        _NEWCDNo = _FNCDNo
        _NEWVOLNo = _FNVOLNo
        _NEWFilenametext = _FNFilenametext
        _NEWFormattedFilenametext = _FNFormattedFilenametext
        _NEWisLive = _FNisLive
        _NEWAlbum = _FNAlbum
    End Sub

    Private Sub cleanUpglobals()
        _Artist = ""
        _SongName = ""
        _TrackNo = ""
        _CDNo = ""
        _VOLNo = ""
        _FormattedFilenameText = ""
        _isLive = ""
        _Album = ""
    End Sub

    ''' <summary>
    ''' Applies the user's rename rules in order, each to the result of the previous one, and
    ''' returns the input unchanged when there are none. RenameFrom is used as a regular-expression
    ''' pattern between word boundaries. renameAllPosibilites ignores case and renameAbsolute does
    ''' not, so a rule "feat" to "ft" changes "Feat" only under the first. The first Nothing entry
    ''' ends the list.
    ''' </summary>
    Private Function applyUserRules(ByVal NewTag As String) As String
        'this function applies to the regEx tags the custom rules
        'for renaming set by the user
        If _customRenameTemp Is Nothing Then Return NewTag
        If _customRenameTemp.Length > 0 Then


            Dim regReturn As String = ""
            Dim MatchRename As Match
            Dim customR As CustomRenameType
            Dim s, regtext As String
            Dim regChck As Regex
            Dim bytValue As Byte
            'Applies for all the renaming options
            regChck = New Regex("")
            bytValue = 0
            For Each customR In _customRenameTemp
                bytValue += 1
                If customR Is Nothing Then Exit For

                If customR.RenameType = RenameType.renameAllPosibilites Then
                    'Replace all posibilites
                    regReturn = customR.RenameFrom
                    s = "(\b" & regReturn & "\b)"
                    regChck = New Regex(s, RegexOptions.IgnoreCase)
                    MatchRename = regChck.Match(NewTag)
                    If MatchRename.Success Then
                        NewTag = regChck.Replace(NewTag, customR.RenameTo)
                    End If

                End If


                If customR.RenameType = RenameType.renameAbsolute Then
                    'Findig an Absolute perfect match
                    'Replace all posibilites
                    regReturn = customR.RenameFrom
                    regtext = "(\b" & regReturn & "\b)"
                    regChck = New Regex(regtext)
                    MatchRename = regChck.Match(NewTag)
                    If MatchRename.Success Then
                        NewTag = regChck.Replace(NewTag, customR.RenameTo)
                    End If
                End If
            Next
        End If
        Return NewTag
    End Function

    ''' <summary>
    ''' Merges the FN and ID3 values into the NEW values. Text fields go through intelliEngine when
    ''' both sides are present, then through applyUserRules. Number fields take the tag value when
    ''' it has one. Without tags, the file name values are used as they are.
    ''' </summary>
    Private Sub newTagAllocation()
        Dim MatchVariable As Match

        'Name like Artist - SongName

        If _bUpdateTagbyID3 = True Then

            'id3 artist
            If _ID3Artist = "" Then
                If _FNArtist <> "" Then _NEWArtist = _FNArtist
            Else
                'here we got both tag names...
                _NEWArtist = intelliEngine(_ID3Artist, _FNArtist)
            End If
            _NEWArtist = applyUserRules(_NEWArtist)
            'id3 title
            If _ID3SongName = "" Then
                If _FNSongName <> "" Then _NEWSongName = _FNSongName
            Else
                'here we got both tag names...
                _NEWSongName = intelliEngine(_ID3SongName, _FNSongName)
            End If
            _NEWSongName = applyUserRules(_NEWSongName)
            ' When artist and title come out equal, the tag title is used if it differs from the
            ' artist. If they still match, the file name title is used, or the file name artist
            ' when the file name title is that same text.
            If _NEWArtist.ToUpper = _NEWSongName.ToUpper Then
                'Compares the songname with the artist in the NEWTag Selected by the program
                If _ID3SongName.ToUpper <> _NEWArtist.ToUpper Then
                    'then Newid3Artist.ToUpper is the most acurate option
                    _NEWSongName = _ID3SongName
                End If
            End If
            If _NEWSongName.ToUpper = _NEWArtist.ToUpper Then
                If _NEWSongName.ToUpper = _FNSongName.ToUpper Then
                    _NEWSongName = _FNArtist
                Else
                    _NEWSongName = _FNSongName
                End If
            Else


                Dim regex As Regex
                regex = New Regex("((^" & _NEWArtist & "\s)|(\s" & _NEWArtist & "\s))|(\s" & _NEWArtist & "$)", RegexOptions.IgnoreCase)
                MatchVariable = regex.Match(_NEWSongName)
                If MatchVariable.Success = True Then
                    _NEWSongName = regex.Replace(_NEWSongName, "")
                End If

            End If
            Dim regexFeat As Regex
            Dim MatchSearchFeat As Match
            regexFeat = New Regex("\b(ft|feat|featuring|ft)\b[.]?(?<feat>[^-()]*)(\s?(and)?)", RegexOptions.IgnoreCase)

            ' If the artist carries a "ft"/"feat" credit, the same credit is removed from the
            ' title. "A ft B" with "Song ft B" keeps "Song", as "A (ft B)" with "Song (ft B)" does.
            MatchSearchFeat = regexFeat.Match(_NEWArtist)
            If MatchSearchFeat.Success = True Then
                regexFeat = New Regex("[(]?\b(ft|feat|featuring|ft)\b[.]?\s*" & MatchSearchFeat.Groups("feat").Value.Trim() & "[)]?\s*(\s?(and|[,]\s)?)", RegexOptions.IgnoreCase)

                MatchSearchFeat = regexFeat.Match(_NEWSongName)
                If MatchSearchFeat.Success = True Then
                    _NEWSongName = regexFeat.Replace(_NEWSongName, "").Trim
                End If
            End If
            'id3 album
            If _ID3Album = "" Then
                If _FNAlbum <> "" Then
                    _NEWAlbum = _FNAlbum
                Else
                    _NEWAlbum = ""
                End If
            Else
                'here we got both tag names...
                _NEWAlbum = intelliEngine(_ID3Album, _FNAlbum)
            End If
            _NEWAlbum = applyUserRules(_NEWAlbum)
            'Title No.
            If _ID3TrackNo = "" Then
                If _FNTrackNo <> "" Then _NEWTrackNo = _FNTrackNo
            Else
                _NEWTrackNo = _ID3TrackNo
            End If
            'VOL No.
            If _ID3VOLNo = "" Then
                If _FNVOLNo <> "" Then _NEWVOLNo = _FNVOLNo
            Else
                _NEWVOLNo = _ID3VOLNo
            End If

            'CD No. 
            If _ID3CDNo = "" Then
                If _FNCDNo <> "" Then _NEWCDNo = _FNCDNo
            Else
                _NEWCDNo = _ID3CDNo
            End If
            'IsLive
            If _ID3isLive = "" Then
                If _FNisLive <> "" Then
                    _NEWisLive = _FNisLive
                Else
                    _NEWisLive = ""
                End If
            Else
                ' Of two live values the longer wins, so "(2004.06.15) Part 2" beats
                ' "(2004.06.15)".
                If _ID3isLive.Length > _FNisLive.Length Then
                    _NEWisLive = _ID3isLive
                Else
                    _NEWisLive = _FNisLive
                End If
            End If
            'Title name generally is empty do not search for data

            'untouched, since there is no more Info available
        Else
            moveFNToNEWTag()
        End If
        ' An artist still empty or "Unknown" is replaced by the parent folder name, unless a live
        ' date was found.
        If (_NEWArtist.ToUpper = "UNKNOWN" Or _NEWArtist = "") And _NEWisLive = "" Then
            _NEWArtist = _ParentDir
            _bUseParentDir = True
        End If
    End Sub

    ''' <summary>
    ''' Chooses between tag text and file name text; an empty or "Unknown" side yields the other.
    ''' Otherwise each is searched for inside the other by intelliCut, and the longer match wins. An
    ''' "Unknown" match yields the other one. Equal lengths go to TagB when ID3 is preferred and to
    ''' TagA otherwise. With no match either way, the preferred source is returned.
    ''' </summary>
    Private Function intelliEngine(ByVal IDText As String, ByVal FNText As String) As String
        'takes the filename text, the formatted name and (somehow) decides what is the best option
        'based on what gets cut/removed from the names
        'first one stands as reference
        'artist length is definitely important to consider:
        'for example - Sasha -> Digweed - the other one goes Sasha & Digweed

        'Internal logic: one of the two strings always goes as reference.
        'the creation of the compare string will determine which one is better idd
        Dim TempVar As String = ""
        Dim TagA As String = ""
        Dim TagB As String = ""
        Dim ReturnVar As String
        'When one of the two is empty return the other one, full stop.
        IDText = IDText.Trim
        FNText = FNText.Trim

        If IDText = "" Or IDText.ToUpper = "UNKNOWN" Then 'Automatically picks the FilenameText
            Return FNText
        End If
        If FNText = "" Or FNText.ToUpper = "UNKNOWN" Then 'Automatically picks the ID3FormatedText since filename text is empty
            Return IDText
        End If



        'Different Approach - Instead of seeing what string we remove from the other one, we see what
        'string we can add.... if we can compare the portions on a lower level then we can automagically
        'add the missing pieces and match who is the boss in terms of extension.... right?
        If _bPreferID3 Then
            'Set the TempVar to the strings that has a bigger chance of being currect
            TempVar = IDText
        Else
            TempVar = FNText
        End If

        'Compares
        TagA = intelliCut(IDText, FNText)
        TagB = intelliCut(FNText, IDText)

        If TagA = "" And TagB = "" Then
            'if everything went wrong and there is no match
            If _bPreferID3 Then
                Return IDText
            Else
                Return FNText
            End If
        End If

        If TagA.ToUpper = "UNKNOWN" Or TagB.ToUpper = "UNKNOWN" Then
            If TagA.ToUpper = "UNKNOWN" Then
                TempVar = TagB 'If tag A is unknpwn then TagB is here for sure ...
            Else
                TempVar = TagA
            End If
        Else
            If TagA.Length = TagB.Length Then
                'Hum...... difficult to decide
                If _bPreferID3 Then TempVar = TagB Else TempVar = TagA
            Else
                If TagA.Length > TagB.Length Then TempVar = TagA Else TempVar = TagB
            End If
        End If

        ReturnVar = TempVar
        Return ReturnVar
    End Function

    ''' <summary>
    ''' Searches for lookfor inside baseText and returns the match with at most one adjacent word on
    ''' each side. "(", ")" and "." in lookfor are escaped so they match literally. A match whose
    ''' trailing word is "ft", "feat" or "and" is discarded, so a half of a duo credit is not taken
    ''' for the full name. An exact match, ignoring case, returns baseText.
    ''' </summary>
    Private Function intelliCut(ByVal baseText As String, ByVal lookfor As String) As String
        ' Looks for the longest compare , then uses this as missing part on the string longest added
        ' example - Sasha - Digweed
        '         - Sasha & Digweed
        '                 |----------- pick this
        Dim regularEx As String = ""
        Dim returnValue As String = ""
        Dim baseRegEx As Regex
        baseRegEx = New Regex("")
        'We should iterate everytime by the shortest possibility, removing each other ...

        'first looks for the long substring... if it does not take it then repeats with the shorter one
        'when both are equal, filenametext always go first :-)

        'Modifies the brackets with the modifiers so we can look for the full parenthesis
        lookfor = lookfor.Replace("(", "\(")
        lookfor = lookfor.Replace(")", "\)")
        lookfor = lookfor.Replace(".", "\.")
        'Need to remove parenthesis
        regularEx = "((\w|')*(\s?))" & lookfor & "(?<extraseq>(\s?)((\w|')*))"

        baseRegEx = New Regex(regularEx, RegexOptions.IgnoreCase)
        Dim twoMatch As System.Text.RegularExpressions.Match = baseRegEx.Match(baseText)
        If twoMatch.Success Then
            Dim extraSeq As String = twoMatch.Groups("extraseq").Value.ToUpper
            'Allows the possibility to check if the last part is not valid to the word, to escape and look for another similar pattern
            If Not (extraSeq = " FT" Or extraSeq = " FT." Or extraSeq = " FEAT" Or extraSeq = " FEAT." Or extraSeq = " AND") Then
                'if the previous character is a number or a blank space
                returnValue = twoMatch.ToString
            End If
        End If
        If baseText.ToUpper = lookfor.ToUpper Then returnValue = baseText

        Return returnValue

    End Function

    Private Sub regExParser(ByVal NewTag As String)
        'receives as input NewTag and tries to find the instances that fit into the filtered arrays
        'This action replaces the older RegEExCreate from later versions.

        'Four groups of Expressions are defined in the code for handling.
        'the ones with multiple tags should be at the top
        'single tag should be at the bottom, and if there are no multiples then the singlet goes form those of the bottom


        Dim MatchVariable As Match
        Dim ArrST() As String 'String Array used for date preparse tests per expression
        Dim Pos As Byte
        Dim letterFound As Byte
        Dim i As Byte
        Dim iValue As Short
        Dim iValue2 As String
        Dim strValue As String
        Dim strtempTracks As String 'added 14/03/04
        Dim strCDno As String
        Dim strcontrolchar As String
        Dim strParent As String
        Dim strpartnumber As String
        Dim regChck As Regex
        Dim tempStringHolder As String = ""
        Dim regBuild(10) As String
        'added 21/04/04
        Dim strDATE As String 'Determines the regular expression for a DATE tag
        Dim pattern As String = ""

        'Changes in logic for file the program parsing
        ' Parses for the wholetags that can be found in the filename
        iValue = 0
        iValue2 = NewTag
        letterFound = 0


        'Loads predefined arrays with custom filtering loaded by the user
        ' add all the fomat arrays
        strcontrolchar = ""
        strtempTracks = ""
        strCDno = ""
        strParent = ""
        strValue = ""
        strpartnumber = ""

        'here is the arig logic i wanted to place based on said logic.....
        'seek each regEx for an instance and identify if more than one instance fullfills the condition.
        'Fill up the variables below with the adequate values. 
        'Handles all the complex instances on a block type code
        'Fixes the issue with #garbage track resumes thoughts etc..
        regBuild(1) = "(?<title>([^-(]|[(].*[)])*)"
        regBuild(2) = "(?<artist>([^-(]|[(].*[)])*)\s[-]\s(?<title>([^-(]|[(].*[)])*)"
        regBuild(3) = "(?<artist>([^-(]|[(].*[)])*)\s[-]\s(?<album>([^-(]|[(].*[)])*)\s[-]\s(?<title>([^-(]|[(].*[)])*)"
        regBuild(4) = "(?<artist>([^-(]|[(].*[)])*)\s[-]\s(?<trackno>\d{1,2})\s[-]\s(?<title>([^-(]|[(].*[)])*)"
        regBuild(5) = "(?<artist>([^-(]|[(].*[)])*)\s[-]\s(?<album>([^-(]|[(].*[)])*)\s[-]\s(?<trackno>\d{2})\s[-]\s(?<title>([^-(]|[(].*[)])*)"
        regBuild(6) = "(?<album>([^-(]|[(].*[)])*)[(](?<trackno>\d{2})[)](?<artist>([^-(]|[(].*[)])*)\s[-]\s(?<title>([^-(]|[(].*[)])*)"
        '------------------------ nice work!
        regBuild(7) = "(?<artist>([^-(]|[(].*[)])*)([@]\s|(\s[-]\sLive\s))(?<album>([^-(]|[(].*[)])*)"

        ' Patterns 7 to 10 cover live sets. 7 is "Artist @ Place" or "Artist - Live Place", 8
        ' "Artist Live at Place", 9 "Artist - Album - Live at Title", 10 "Album - Artist - Live".
        regBuild(8) = "(?<artist>([^-(]|[(].*[)])*)((\s[-]\s|\s)(Live\s([@]|at|on|mix)\s))(?<album>([^-(]|[(].*[)])*)"
        regBuild(9) = "(?<artist>([^-(]|[(].*[)])*)\s[-]\s(?<album>([^-(]|[(].*[)])*)\s[-]\s((Live\s([@]|at|on|mix)\s))(?<title>([^-(]|[(].*[)])*)"
        regBuild(10) = "(?<album>([^-(]|[(].*[)])*)\s[-]\s(?<artist>([^-(]|[(].*[)])+)((\s[-]\s)?Live\s)(((-\s)cable\s)?)" 'live to take out, twice live ok...
        i = 0
        If Not _alFormatOriginal Is Nothing Then
            If _alFormatOriginal.Count > 0 Then
                i = regBuild.GetUpperBound(0) + 1
                ReDim Preserve regBuild(regBuild.GetUpperBound(0) + _alFormatOriginal.Count)
                For Each dd As Object In _alFormatOriginal
                    ' // transforms the numbers available in the regExpression into the regEx regExpression
                    ' // Var X1 = Var X1.Replace(VarA,constant / VarB)

                    regBuild(i) = generateRegEx(dd.ToString)
                    i += 1
                Next
                i = 0
            End If
        End If
        '/ end of regex building
        'Pos defines the position in the array to which the regEx has a match
        'initializes variables
        Pos = 0

        'Line Allows multiple copy of Same track/cdno/volno
        'And a# name


        'First Go to Live expression
        'Determines if the expression has an instance and if it is multirule fullfiller
        'Set up what the current parse line would look like
        regChck = New Regex("")
        MatchVariable = regChck.Match(NewTag)

        'Determines if the tag has letter marks
        'Should determine before anything else what the letter is and should delete if from the NewTag
        'Then searches for the #letternames, if any terminates

        'changed the AGain
        '(\s[a-zA-Z]\s[-]\s)
        strDATE = "((\s[-]\s)(?<gletter1>[a-zA-Z])(\s[-]\s))|(([-]\s|^)(?<gletter2>[a-zA-Z])(\s[-]\s))"
        regChck = New Regex(strDATE)
        ' A lone letter between dashes is folded into its neighbours with "*", so the " - "
        ' patterns below do not take it as a field of its own. For example, "Artist - B - Title"
        ' becomes "Artist*B*Title". Each pass replaces one occurrence, and the loop runs until
        ' none is left.
        Do
            MatchVariable = regChck.Match(NewTag)
            If MatchVariable.Success Then
                If MatchVariable.Groups("gletter1").Value.Trim() <> "" Then
                    letterFound = 1
                    strcontrolchar = MatchVariable.Groups("gletter1").Value.Trim()
                    NewTag = regChck.Replace(NewTag, "*" & strcontrolchar & "*", 1).Trim
                End If
                If MatchVariable.Groups("gletter2").Value.Trim() <> "" Then
                    letterFound = 1
                    strcontrolchar = MatchVariable.Groups("gletter2").Value.Trim()
                    NewTag = regChck.Replace(NewTag, " " & strcontrolchar & "*", 1).Trim
                End If
            End If
        Loop Until MatchVariable.Success = False


        ' A "*" already in the text sets the marker too, so the "*" to "-" restoration still runs
        ' after the fields are split.
        If strcontrolchar = "" And NewTag.IndexOf("*") >= 0 Then strcontrolchar = "X"

        'Searches for CD No.
        strDATE = "[(]?\s*\b(CD)\s*(?<cdno>\d{1,2})\b\s*[)]?"
        regChck = New Regex(strDATE, RegexOptions.IgnoreCase)
        MatchVariable = regChck.Match(NewTag)
        If MatchVariable.Success Then
            _CDNo = MatchVariable.Groups("cdno").Value.Trim()
            _CDNo = String.Format("{0:0#}", Val(_CDNo))
            NewTag = regChck.Replace(NewTag, " ").Trim
        End If

        'If we are looking for another track number , when the Tagged track no is empty sure we are ...
        'then we do not need to fill the TAG, just the fileName
        'Searches for tracks
        'changes for IT
        ' Used IF the value NewTag = " " There is no need to do any parsing, nor process it
        'Handle instances where there is two tracks one with SPACE,No.,No and the other the a#.880630
        'This fix partially handles these cases
        strDATE = "(Track)(|\s|No|No[.])\s*(?<trackno>(\d{1,2}))"
        regChck = New Regex(strDATE, RegexOptions.IgnoreCase)
        MatchVariable = regChck.Match(NewTag)

        If MatchVariable.Success = True Then
            _TrackNo = MatchVariable.Groups("trackno").Value.Trim()
            _TrackNo = String.Format("{0:0#}", Val(_TrackNo))
            NewTag = regChck.Replace(NewTag, "").Trim
        End If

        'Searches and formats the VOL. no
        strDATE = "(\s*(\s|[(])(VOL)\s*(?<volno>\d{1,2})(\s|[)])\s*)"
        regChck = New Regex(strDATE, RegexOptions.IgnoreCase)
        MatchVariable = regChck.Match(NewTag)

        If MatchVariable.Success Then
            _VOLNo = MatchVariable.Groups("volno").Value.Trim()
            _VOLNo = String.Format("{0:0#}", Val(_VOLNo))
            NewTag = regChck.Replace(NewTag, " ").Trim
        End If

        'Searches for the part no
        strDATE = "(\s*[(]?(Part)\s*(?<partno>\d{1,2})[)]?\s*)"
        regChck = New Regex(strDATE, RegexOptions.IgnoreCase)
        MatchVariable = regChck.Match(NewTag)

        If MatchVariable.Success Then
            strpartnumber = MatchVariable.Groups("partno").Value.Trim()
            NewTag = regChck.Replace(NewTag, "").Trim
        End If

        'Handles above cases
        strDATE = "(\s-\s|\s)((?<cdno>\d{1,2})[.](?<trackno>(\d{2}|x{2})))(?![.]\d)"
        regChck = New Regex(strDATE)
        MatchVariable = regChck.Match(NewTag)

        If (MatchVariable.Success) Then
            _CDNo = MatchVariable.Groups("cdno").Value.Trim()
            _TrackNo = MatchVariable.Groups("trackno").Value.Trim()
            _TrackNo = String.Format("{0:0#}", Val(_TrackNo))
            NewTag = regChck.Replace(NewTag, "").Trim
        End If

        'Process the Time + Track handle the tracks that have times which are not the date
        'Added, removed null chars from search so the reg replace works ok 20/06/05

        'For Track numbers - this implies that if it has a tracknumber it uses it
        'for naming not the remaining numbers. Is that really ok????
        'what if there is no artist name and the program takes only the track - time??? 
        'adds only for track no ok, but why only for trackNo ... this is also important for the
        ' songname ... the time should go with the songname isnt it???
        strDATE = "\s*(?<timefrom>\d{4})\s[-]\s(?<timeto>\d{4})(h|H)\s*"
        'ENDES HERE TIME Matchings
        '20/06/2005

        Dim strTime As String = ""
        regChck = New Regex(strDATE)
        MatchVariable = regChck.Match(NewTag)

        If MatchVariable.Success Then
            strTime = MatchVariable.Groups("timefrom").Value.Trim() & "-" & MatchVariable.Groups("timeto").Value.Trim() & "h"
            NewTag = regChck.Replace(NewTag, "").Trim
        End If

        'Searches for any dates in the file name part. Added 20/05/2005 PHASE A
        ' added all date instances
        ' used auto date recognition

        ReDim ArrST(10)
        ArrST(1) = "\b[(]?(?<dateinfo>(?<part1>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))(\s*-\s*)(?<part2>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))(\s*-\s*)(?<part3>\d{4}))\s*[)]?"
        ArrST(2) = "\b[(]?(?<dateinfo>(?<part1>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))(\s)(?<part2>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))(\s)(?<part3>\d{4}))\s*[)]?"
        ArrST(3) = "\b[(]?(?<dateinfo>(?<part1>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))([.])(?<part2>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))([.])(?<part3>\d{4}))\s*[)]?"
        ArrST(4) = "\b[(]?(?<dateinfo>(?<part3>\d{4})(\s*-\s*)(?<part2>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))(\s*-\s*)(?<part1>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec))))\s*[)]?"
        ArrST(5) = "\b[(]?(?<dateinfo>(?<part3>\d{4})(\s)(?<part2>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))(\s)(?<part1>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec))))\s*[)]?"
        ArrST(6) = "\b[(]?(?<dateinfo>(?<part3>\d{4})([.])(?<part2>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))([.])(?<part1>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec))))\s*[)]?"
        ArrST(7) = "\b[(]?(?<dateinfo>(?<part1>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))(\s*-\s*)(?<part2>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))(\s*-\s*)(?<part3>\d{2}))\s*[)]?"
        ArrST(8) = "\b[(]?(?<dateinfo>(?<part1>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))(\s)(?<part2>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))(\s)(?<part3>\d{2}))\s*[)]?"
        ArrST(9) = "\b[(]?(?<dateinfo>(?<part1>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))([.])(?<part2>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))([.])(?<part3>\d{2}))\s*[)]?"
        'Text ()
        ArrST(10) = "\b[(]?(?<dateinfo>(?<part1>(\d{1,2}|x{2}|(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec)))(?<part2>(Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec))(?<part3>\d{2}))\s*[)]?"

        Dim strYear As String, strMonth As String, strDay As String
        Dim date3 As Date
        ' The first date pattern that matches wins, so the four-digit-year forms (1 to 6) are
        ' tried before the two-digit ones (7 to 10). Otherwise pattern 9 would read "12.05.2004"
        ' as "12.05.20".
        For i = 1 To ArrST.GetLength(0) - 1
            'Generates the daxe here
            regChck = New Regex(ArrST(i), RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant)
            MatchVariable = regChck.Match(NewTag)
            If MatchVariable.Success Then
                ' part1 goes to strYear, part2 to strMonth, and part3, the year-length field, to
                ' strDay. The branches below move them into place. monthToInt turns "jun" into 6
                ' and "xx" into 0, and passes digits through.
                strYear = monthToInt(MatchVariable.Groups("part1").Value.Trim.ToLower)
                strMonth = monthToInt(MatchVariable.Groups("part2").Value.Trim.ToLower)
                strDay = monthToInt(MatchVariable.Groups("part3").Value.Trim.ToLower)
                ' A zero from "xx" becomes the placeholder "xx" again, now as text.
                If strYear <> 0 Then strYear = String.Format("{0:0#}", Val(strYear)) Else strYear = "xx"
                If strMonth <> 0 Then strMonth = String.Format("{0:0#}", Val(strMonth)) Else strMonth = "xx"


                ' Only a two-digit part3 is expanded: under 32 it becomes 20xx, otherwise 19xx, so
                ' "98" gives "1998" and "04" gives "2004". If part3 is under 32 and "20" plus it
                ' lies after the current year, part3 and part1 swap first.
                If strDay.Length <= 2 Then
                    strDay = String.Format("{0:0#}", Val(strDay))
                    'les suppose que es un dia de menos de 32 svp....
                    If strDay < 32 And "20" & strDay > Year(Now) Then
                        tempStringHolder = strDay
                        strDay = strYear
                        strYear = tempStringHolder
                    End If
                    'Substract & change the format MM.YY.DD or YY.MM.DD ....
                    If strDay <> "xx" And Val(strDay) < 32 Then strDay = "20" & strDay Else If strDay = "xx" Then strDay = "xxxx" Else strDay = "19" & strDay
                End If

                ' With day and month both known, a real Date is built. A middle field over 12 must
                ' be the day, so "12.25.2004" becomes 25 December 2004 and "15.06.1998" becomes 15
                ' June 1998. A triple that is no calendar date, such as 31.02.2004, is not taken
                ' as a date and stays in the name.
                If Val(strYear) > 0 And Val(strMonth) > 0 Then
                    Try
                        If strMonth > 12 Then
                            date3 = New Date(strDay, strYear, strMonth)
                        Else
                            date3 = New Date(strDay, strMonth, strYear)
                        End If
                    Catch ex As ArgumentOutOfRangeException
                        Exit For
                    End Try

                    _isLive = formatDate(date3)
                Else
                    ' With an "xx" part, the text is assembled by hand in the chosen format, and a
                    ' middle field over 12 is moved to the end position. For example, "xx.06.2004"
                    ' in format 1 gives "2004.06.xx".
                    If strMonth <> "xx" And Val(strMonth) > 12 Then
                        tempStringHolder = strMonth
                        strMonth = strYear
                        strYear = tempStringHolder
                    End If

                    'Added 09/06/2006
                    Select Case _dateFormat
                        Case 1 'Y.M.D
                            _isLive = strDay & "." & strMonth & "." & strYear
                        Case 2 'Y.D.M
                            _isLive = strDay & "." & strYear & "." & strMonth
                        Case 3 'M.D.Y
                            _isLive = strMonth & "." & strYear & "." & strDay
                        Case 4 'D.M.Y
                            _isLive = strYear & "." & strMonth & "." & strDay
                    End Select
                End If

                ' The date is replaced by "-" so the text on either side stays separated for the
                ' field patterns.
                NewTag = regChck.Replace(NewTag, "-")
                Exit For
            End If
        Next i

        ' added at 29/05/02 for Track instances. solved naming in all cases
        '<TrackNo>.<naming>.mp3 etc...
        _isLive = _isLive.Trim
        ' A number of up to three characters before the first dash is a leading track number, as
        ' in "07 - Artist - Title". It is used only when no track was found yet. A dash at index 0
        ' gives an empty prefix whose value is 0, so nothing is taken.
        iValue = NewTag.IndexOf("-")
        'organizes if we have a tracknumber or no. and if it is initialized to ""
        'Added IF the NewTag.IndexOf("-") = 0 then program gets an error since no track number is present
        If ((iValue) > -1 And (iValue <= 3)) Then
            If (Val(NewTag.Substring(0, iValue).Trim) > 0) And (_TrackNo = "") Then
                _TrackNo = Val(NewTag.Substring(0, iValue))
                _TrackNo = String.Format("{0:0#}", Val(_TrackNo))
                NewTag = NewTag.Substring(iValue).Trim
            End If
        End If
        'Internal to avoid generalized regular expressions removing the letter mentions
        NewTag = FormatId3Tag(NewTag)
        'Added in order to get rid off the tracks that do not start by '-' character
        If _isLive <> "" Then
            ' When a live date is present, a one- or two-character number before the first space
            ' is also taken as the track, as in "3 Artist @ Place".
            iValue = NewTag.IndexOf(" ")
            If ((iValue) > 0 And (iValue <= 2)) Then
                If (Val(NewTag.Substring(0, iValue).Trim) > 0) And (_TrackNo = "") Then
                    _TrackNo = Val(NewTag.Substring(0, iValue).Trim)
                    _TrackNo = String.Format("{0:0#}", Val(_TrackNo))
                    NewTag = NewTag.Substring(iValue).Trim
                End If
            End If
        End If
        'Finishes the re-Creation of the NewTAG getting rid of the name tag


        ' ****************************************************************
        For i = 1 To regBuild.GetLength(0) - 1
            regChck = New Regex(regBuild(i), RegexOptions.IgnoreCase)
            MatchVariable = regChck.Match(NewTag)
            If MatchVariable.Success Then

                'Added 28/10/05
                'Added to avoid the problems with Artist - Album - Live @ WhereEver...
                'If an Artist had a song like this ... bleh ...
                Select Case i
                    ' Pattern 10 ("Album - Artist - Live") only counts when a live date was found
                    ' first, so a title that merely contains "Live" is not reread as a live set.
                    Case 10
                        If _isLive <> "" Then Pos = i
                    Case Else
                        Pos = i
                End Select
            End If
        Next i

        If Pos > 0 Then


            strtempTracks = ""
            'Extracts the Artist Name and other values into local variables
            regChck = New Regex(regBuild(Pos), RegexOptions.IgnoreCase)
            MatchVariable = regChck.Match(NewTag)
            'If we have the extension isLive then in the name of the file appears the feature
            If _isLive <> "" And strTime <> "" Then
                _isLive = _isLive & " " & strTime
            End If
            _Artist = MatchVariable.Groups("artist").Value.Trim()
            _SongName = MatchVariable.Groups("title").Value.Trim()
            _Album = MatchVariable.Groups("album").Value.Trim()
            ' A literal "Artist" placeholder in the name counts as no artist.
            If _Artist.ToUpper = "ARTIST" Then _Artist = "Unknown"
            ' The parentdir group exists only in user formats built by generateRegEx, so built-in
            ' patterns leave _ParentDir as it is.
            strParent = MatchVariable.Groups("parentdir").Value.Trim()
            If strParent <> "" Then _ParentDir = strParent
            'Cleans up invalid characters
            If strcontrolchar <> "" Then
                ' Turns the "*" markers from the letter step back into dashes inside each field.
                _Artist = _Artist.Replace("*", "-")
            End If
            If strcontrolchar <> "" Then
                _Album = _Album.Replace("*", "-")
            End If
            If strcontrolchar <> "" Then
                _SongName = _SongName.Replace("*", "-")
            End If
            ' A track or CD number found before this step takes precedence over one from the
            ' pattern; the cdno group only exists in user formats.
            If _TrackNo = "" And Not MatchVariable.Groups("trackno").Value.Trim() = "" Then
                _TrackNo = MatchVariable.Groups("trackno").Value.Trim()
                _TrackNo = String.Format("{0:0#}", Val(_TrackNo))
            End If
            If _CDNo = "" And Not MatchVariable.Groups("cdno").Value.Trim = "" Then
                _CDNo = MatchVariable.Groups("cdno").Value.Trim()
            End If

            'Adds the SongName to the Album in case we do not have a songname
            If _SongName = "" Then _SongName = _Album

            'This is to solve a silly problem 
            If _Album = "" And Not _isLive = "" Then _Album = _SongName

            tempStringHolder = ""
            'Find all the extra data and removes the terms () and creates all the extras 
            Dim bExtraData As Match
            ' Bracketed groups made of word characters, spaces and apostrophes are cut out of the
            ' title and put back at the end. For example, "Song (Live) Edit" becomes "Song Edit
            ' (Live)".
            Dim bExtraExp As String = "\s*[(](?<extraSongData>[\w|\s|']*)[)]"
            Dim bExtraRegex As Regex
            bExtraRegex = New Regex(bExtraExp, RegexOptions.IgnoreCase)
            Do
                bExtraData = bExtraRegex.Match(_SongName)
                If bExtraData.Success Then
                    If tempStringHolder <> "" Then
                        tempStringHolder &= ", "
                    End If
                    tempStringHolder &= bExtraData.Groups("extraSongData").Value.Trim()
                    _SongName = bExtraRegex.Replace(_SongName, "", 1)
                End If
            Loop Until bExtraData.Success = False
            If tempStringHolder <> "" Then
                If _SongName <> "" Then
                    _SongName = _SongName & " (" & tempStringHolder & ")"
                Else
                    _SongName = tempStringHolder
                End If
            End If

            ' This flags the parent folder as the artist source when only a track number was
            ' found.
            If _TrackNo <> "" And _Artist = "" And _Album = "" Then
                _bUseParentDir = True
            End If
            If _Artist = "" Then
                _Artist = "Unknown"
            End If

            ' Live info is wrapped in brackets here, e.g. "(2004.06.15)", with " Part 2" after it
            ' when a part number was found. Later steps use it as is.
            If _isLive.Length > 0 Then
                _isLive = "(" & _isLive.Trim & ")"
            End If

            If strpartnumber <> "" Then
                _isLive = _isLive & " Part " & strpartnumber
                _isLive = _isLive.Trim
            End If

            'Modifies the bug based on if the artist name is and . or keyword special to regexp the regchck Must be changed otherwise false matches

            regChck = New Regex("((^" & _Artist & "\s)|(\s" & _Artist & "\s))|(\s" & _Artist & "$)", RegexOptions.IgnoreCase)
            MatchVariable = regChck.Match(_SongName)
            If MatchVariable.Success = True Then
                _SongName = regChck.Replace(_SongName, "")
            End If


            'Jan 2006 added sorry moments later modified
            'We have Artist - ## - Songname for Live regex
            'And we have a definition of this pattern of artist - #title.extension for regular ones
            'Move around the album for the songname, it looks nicer and it seems logical
            'Naming as the track should not be used together with the artist name
            ' if they switch the album for the songname....WOW
            If (_SongName = "" Or _Artist.ToUpper = _SongName.ToUpper) And Not _Album = "" Then
                _SongName = _Album
                _Album = ""
            End If

            'Finds instance of FT. or similar in the parsed artist name and removes it from the title
            'Jan 2007 Added to solve issues with artist A - something ft B

            Dim bfeat As Match
            Dim bfeatExp As String
            Dim bfeatRegex As Regex
            bfeatExp = "\b(ft|feat|featuring|ft)\b[.]?(?<feat>[^-()]*)(\s?(and)?)"
            bfeatRegex = New Regex(bfeatExp, RegexOptions.IgnoreCase)
            bfeat = bfeatRegex.Match(_Artist)
            If bfeat.Success = True Then
                bfeatExp = "[(]?\b(ft|feat|featuring|ft)\b[.]?\s*" & bfeat.Groups("feat").Value.Trim() & "[)]?\s*(\s?(and|[,]\s)?)"
                bfeatRegex = New Regex(bfeatExp, RegexOptions.IgnoreCase)
                bfeat = bfeatRegex.Match(_SongName)
                If bfeat.Success = True Then
                    _SongName = bfeatRegex.Replace(_SongName, "").Trim
                End If
            End If

            'We take the track number as the new track name if and only if
            'All artist, album and song name are empty....
            '\ Track No. and empty strings for artist name..
            If _Artist = "Unknown" And _Album = "" And _SongName = "" And Not _TrackNo = "" Then
                _SongName = "Track " & _TrackNo
            End If

            ' <track no>.<filename>.mp3...
            ' added to check it as na artist name only has title, no 001, 002 no nothing
            If _SongName.Length <= 3 And Val(_SongName) = 0 And Not Regex.IsMatch(_SongName, "\p{L}") Then _SongName = _Album : _Album = ""
        End If
    End Sub

    'Formats the date
    Private Function formatDate(ByVal dateForm As Date) As String
        ' _dateFormat is only ever 1 to 4, so one case always applies. 15 June 1998 gives
        ' "1998.06.15" in format 1 and "15.06.1998" in format 4.
        Select Case _dateFormat
            Case 1
                Return Format(dateForm, "yyyy.MM.dd")
            Case 2
                Return Format(dateForm, "yyyy.dd.MM")
            Case 3
                Return Format(dateForm, "MM.dd.yyyy")
            Case 4
                Return Format(dateForm, "dd.MM.yyyy")
        End Select
    End Function

    'Heavy optimization needed
    'Removes the Artist - Album division (if any) from the string - returns NewTag of No division pattern is found
    Private Function preceedingDash(ByVal NewTag As String) As String
        ' Keeps only the text before the first dash when that dash is at index 5 or later. "Artist
        ' - Remix" gives "Artist", while "A-ha" and "Jay-Z" stay whole.
        Dim iValue As Short
        iValue = NewTag.IndexOf("-")
        If (iValue) >= 5 Then Return NewTag.Substring(0, iValue).Trim
        Return NewTag
    End Function

    ''' <summary>
    ''' Maps "jan" to "dec" onto 1 to 12 and "xx" onto 0. Any other text, which the date patterns
    ''' limit to digits, is converted to a number.
    ''' </summary>
    Private Function monthToInt(ByVal txt As String) As Short
        'Add 7 March 04
        Dim ArrayMonths(12) As String
        Dim i As Byte

        ArrayMonths(1) = "JAN"
        ArrayMonths(2) = "FEB"
        ArrayMonths(3) = "MAR"
        ArrayMonths(4) = "APR"
        ArrayMonths(5) = "MAY"
        ArrayMonths(6) = "JUN"
        ArrayMonths(7) = "JUL"
        ArrayMonths(8) = "AUG"
        ArrayMonths(9) = "SEP"
        ArrayMonths(10) = "OCT"
        ArrayMonths(11) = "NOV"
        ArrayMonths(12) = "DEC"
        ' Handles XX
        If txt.ToUpper = "XX" Then Return 0

        For i = 1 To 12
            If txt.ToUpper = ArrayMonths(i) Then Return i.ToString
        Next i
        Return txt
    End Function

    ''' <summary>
    ''' Turns a user format such as "%artist%%-%%title%" into a pattern with named groups. Tokens
    ''' match case-insensitively, "%-%" becomes a spaced dash, cdno and trackno take exactly two
    ''' digits, and unknown tokens are dropped. Text outside tokens is copied into the pattern as it
    ''' is, but whitespace right after a token is lost to the Trim.
    ''' </summary>
    Private Function generateRegEx(ByVal text As String) As String
        Dim MatchingCriteria(7) As String
        Dim I As Byte
        Dim iPos As Integer
        Dim strReplace(7) As String
        Dim strReturn As String = ""


        'Whatever is at strReplace is the return of the matching criteria defined in the method
        MatchingCriteria(1) = "artist"
        strReplace(1) = "(?<artist>[\w|\s|'|\.|\*]*)"
        MatchingCriteria(2) = "album"
        strReplace(2) = "(?<album>[\w|\s|'|\.|,|\*]*)"
        MatchingCriteria(3) = "title"
        strReplace(3) = "(?<title>[\w|\s|'|\.|\*]*)"
        MatchingCriteria(4) = "cdno"
        strReplace(4) = "(?<cdno>\d{2})"
        MatchingCriteria(5) = "trackno"
        strReplace(5) = "(?<trackno>\d{2})"
        MatchingCriteria(6) = "-"
        strReplace(6) = "(\s[-]\s)"
        MatchingCriteria(7) = "parentdir"
        strReplace(7) = "(?<parentdir>[\w|\s|'|\.|\*]*)"
        Dim regReturn As String
        regReturn = text
        Dim strtemp As String = ""
        strtemp = regReturn
        strReturn = ""
        Dim blnFound As Boolean
        Do
            strtemp = strtemp.Trim
            If strtemp = "" Then Exit Do
            If strtemp.Substring(0, 1) = "%" Then
                iPos = strtemp.IndexOf("%", 1)
                ' An opening "%" without a closing one ends the conversion and drops the rest of
                ' the format.
                If iPos > 0 Then
                    'MatchingDone
                    blnFound = False
                    For i = 1 To UBound(MatchingCriteria)
                        If MatchingCriteria(i).ToUpper = strtemp.Substring(1, iPos - 1).ToUpper Then
                            'Match Found
                            strReturn &= strReplace(i)
                            strtemp = strtemp.Substring(iPos + 1)
                            blnFound = True
                            Exit For
                        End If
                    Next
                    If blnFound = False Then strtemp = strtemp.Substring(iPos + 1)
                Else
                    'Means the % is the last label
                    strtemp = ""
                    Exit Do
                End If
            Else
                'No % sign found at first character
                iPos = strtemp.IndexOf("%")
                If iPos > -1 Then
                    'appends the string until the % sign istelf
                    strReturn &= strtemp.Substring(0, iPos)
                    'changes the string to load only the % sign of the letter
                    strtemp = strtemp.Substring(iPos)
                Else
                    'there is not % label - last value, add and terminate
                    strReturn &= strtemp
                    strtemp = ""
                    Exit Do
                End If
            End If
        Loop
        Return strReturn
    End Function

    ''' <summary>
    ''' Writes the NEW values to the ID3v1 tag, or strips that tag when artist, album and title are
    ''' all empty. Then it renames fromfile to toFile, which here already includes the extension.
    ''' </summary>
    Public Function undoMode(ByVal fromfile As FileInfo, ByVal toFile As String)
        'Added to call for rename function on the id3 tags
        'renames the file name based in the NEW says
        Dim i As Byte

        'Loads the fullfilename into the mp3Header
        _FullFileName = fromfile.FullName
        _FullFilePath = fromfile.DirectoryName
        _FullFileExtension = fromfile.Extension
        id3Tag.Link(_FullFileName)

        If _NEWArtist.Trim = "" And _NEWAlbum.Trim = "" And _NEWSongName.Trim = "" Then
            id3Tag.StripV1Tag()
        Else
            'savings the ID3 tags for both the new tags
            id3Tag.Artist = _NEWArtist.Trim
            id3Tag.Title = _NEWSongName.Trim
            id3Tag.Album = _NEWAlbum.Trim
            ' "0" is prefixed so an empty track becomes 0 and "07" becomes 7. A value over 255
            ' makes Convert.ToByte throw.
            id3Tag.Track = Convert.ToByte("0" & _NEWTrackNo.Trim)
            id3Tag.Comment = _coreComment
            id3Tag.SaveV1Tag()
        End If

        _NewFileName = toFile
        Dim strFName As String
        strFName = _NewFileName
        ' An existing file with the target name gets a "(n) " prefix with the first free n, as in
        ' "(1) Song.mp3". The check ignores case and is skipped when the target is the file
        ' itself, so a rename that only changes case goes through.
        If (_FullFilePath & "\" & strFName).ToUpper <> _FullFileName.ToUpper And Dir(_FullFilePath & "\" & strFName) <> "" Then
            i = 1
            Do While Dir(_FullFilePath & "\" & "(" & i.ToString() & ") " & strFName) <> ""
                i += 1
            Loop

            _NewFileName = "(" & i.ToString() & ") " & strFName
        End If
        File.Move(_FullFileName, _FullFilePath & "\" & _NewFileName)

        ' AlwaysAdd sets the read-only flag after renaming, and DontChange sets it again only on
        ' files that had it. Remove leaves it cleared, as the constructor did.
        If readonlyStat = ReadOnlyMode.AlwaysAdd Then
            File.SetAttributes(_FullFilePath & "\" & _NewFileName, File.GetAttributes(_FullFilePath & "\" & _NewFileName) Or FileAttributes.ReadOnly)
        Else
            If readonlyStat = ReadOnlyMode.DontChange Then
                If _bWasReadOnly = True Then
                    File.SetAttributes(_FullFilePath & "\" & _NewFileName, File.GetAttributes(_FullFilePath & "\" & _NewFileName) Or FileAttributes.ReadOnly)
                End If
            End If
        End If


    End Function

    ''' <summary>
    ''' Writes the NEW values into the tags and renames the file to _NewFileName plus the original
    ''' extension. It returns False when there is no file name. The live info is appended to the
    ''' title here.
    ''' </summary>
    Public Function rename() As Boolean
        Dim i As Byte
        If _FilenameText = "" Then Return False
        If _NEWisLive.Trim <> "" Then
            _NEWSongName = _NEWSongName & " " & _NEWisLive
        End If

        'Saves the ID3 tag to the inline variable
        id3Tag.Artist = _NEWArtist
        id3Tag.Title = _NEWSongName
        id3Tag.Album = _NEWAlbum
        id3Tag.Comment = _coreComment
        id3Tag.SaveV1Tag()
        ' The v1 tag is always written; v2 only when the file already had one.
        If _TagMode = TagInformation.id3v2 Or _TagMode = TagInformation.id3vboth Then id3Tag.SaveV2Tag()

        'Renaming section added
        'Since we changed the Filename to the Filename w/o extension, we add it here
        If _NewFileName.Trim & _FullFileExtension <> _FilenameText.Trim Then
            _bFileWasRenamed = True
            ' 245 characters leave room for a "(n) " prefix and the extension: 4 + 245 + 4 for
            ' ".mp3" is 253, under 255.
            If _NewFileName.Length > 245 Then
                _NewFileName = _NewFileName.Substring(0, 245)
            End If

            Dim strFName As String
            strFName = _NewFileName
            ' Same collision rule as in undoMode, with the extension added to every candidate
            ' name.
            If (_FullFilePath & "\" & strFName & _FullFileExtension).ToUpper <> _FullFileName.ToUpper And Dir(_FullFilePath & "\" & strFName & _FullFileExtension) <> "" Then
                i = 1
                Do While Dir(_FullFilePath & "\" & "(" & i.ToString() & ") " & strFName & _FullFileExtension) <> ""
                    i += 1
                Loop

                _NewFileName = "(" & i.ToString() & ") " & strFName
            End If
            File.Move(_FullFileName, _FullFilePath & "\" & _NewFileName & _FullFileExtension)
        End If

        If readonlyStat = ReadOnlyMode.AlwaysAdd Then
            File.SetAttributes(_FullFilePath & "\" & _NewFileName & _FullFileExtension, File.GetAttributes(_FullFilePath & "\" & _NewFileName & _FullFileExtension) Or FileAttributes.ReadOnly)
        Else
            If readonlyStat = ReadOnlyMode.DontChange Then
                If _bWasReadOnly = True Then
                    File.SetAttributes(_FullFilePath & "\" & _NewFileName & _FullFileExtension, File.GetAttributes(_FullFilePath & "\" & _NewFileName & _FullFileExtension) Or FileAttributes.ReadOnly)
                End If
            End If
        End If


        Return True
    End Function

    ''' <summary>
    ''' Takes toFile's name as the new name, parses it into the NEW values, writes the tags and
    ''' renames fromFile. The album is kept from the existing tag when the name yields none.
    ''' </summary>
    Public Function fastRename(ByVal fromFile As FileInfo, ByVal toFile As FileInfo) As Boolean
        'Added to call for rename function on the id3 tags
        'renames the file name based in the NEW says

        Dim i As Integer
        Dim strAlbum As String = ""
        'Loads the fullfilename into the mp3Header
        _FullFileName = fromFile.FullName
        _FullFilePath = fromFile.DirectoryName
        _FullFileExtension = fromFile.Extension
        id3Tag.Link(_FullFileName)

        'sorry, i just believe that it is practical to put the parsing logic
        'also uphere, and save the new Filename over the old

        'Parses the Information
        'Gets the filename
        _FilenameText = toFile.Name
        For i = _FilenameText.Length - 1 To 1 Step -1
            If _FilenameText.Substring(i, 1) = "." Then
                _FilenameText = _FilenameText.Substring(0, i)
                Exit For
            End If
        Next
        ' Unlike formatFilename, the name is not cleaned by FormatId3Tag before parsing.
        _FormattedFilenameText = _FilenameText
        'Writes the new fileName

        'Gets the Info for processing the data
        'Album
        If Not id3Tag.Album Is Nothing Then _oAlbum = id3Tag.Album.ToString.Trim
        'Artist
        If Not id3Tag.Artist Is Nothing Then _oArtist = id3Tag.Artist.ToString.Trim

        _oTrackNo = id3Tag.Track.ToString.Trim
        'Title Name
        If Not id3Tag.Title Is Nothing Then _oSongName = id3Tag.Title.ToString.Trim

        'Sets the comment to something driven by the software
        id3Tag.Comment = _coreComment

        'Parses the information for the filename
        parseFilename()
        moveToNEWTag()
        _NewFileName = _FilenameText

        If _NEWisLive <> "" Then
            _NEWSongName = _NEWSongName & " " & _NEWisLive
        End If

        'Saves the ID3 tag to the inline variable
        id3Tag.Artist = _NEWArtist
        id3Tag.Title = _NEWSongName
        If _NEWAlbum <> "" Then
            id3Tag.Album = _NEWAlbum
        Else
            'enter that album to safe mode
            strAlbum = FormatId3Tag(id3Tag.Album)
            ' An album that cleans up to nothing is written as a single space.
            If strAlbum = "" Then
                id3Tag.Album = " "
            Else
                id3Tag.Album = strAlbum
            End If
        End If
        id3Tag.Comment = _coreComment
        ' A file with a v2 tag is treated as having both, so both are saved.
        If id3Tag.HasV2Tag Then _TagMode = TagInformation.id3vboth
        ' A file without any tag counts as tagged, since one is written now.
        If id3Tag.HasV1Tag = False And id3Tag.HasV2Tag = False Then _bFileWasTagged = True

        id3Tag.SaveV1Tag()
        If id3Tag.HasV2Tag Then
            id3Tag.SaveV2Tag()
        End If

        'Renaming section added
        'Since we changed the Filename to the Filename w/o extension, we add it here
        If _NewFileName.Trim & _FullFileExtension <> fromFile.Name.Trim Then
            _bFileWasRenamed = True
            If _NewFileName.Length > 245 Then
                _NewFileName = _NewFileName.Substring(0, 245)
            End If

            Dim strFName As String
            strFName = _NewFileName
            If (_FullFilePath & "\" & strFName & _FullFileExtension).ToUpper <> _FullFileName.ToUpper And Dir(_FullFilePath & "\" & strFName & _FullFileExtension) <> "" Then
                i = 1
                Do While Dir(_FullFilePath & "\" & "(" & i.ToString() & ") " & strFName & _FullFileExtension) <> ""
                    i += 1
                Loop

                _NewFileName = "(" & i.ToString() & ") " & strFName
            End If
            File.Move(_FullFileName, _FullFilePath & "\" & _NewFileName & _FullFileExtension)
        End If

        If readonlyStat = ReadOnlyMode.AlwaysAdd Then
            File.SetAttributes(_FullFilePath & "\" & _NewFileName & _FullFileExtension, File.GetAttributes(_FullFilePath & "\" & _NewFileName & _FullFileExtension) Or FileAttributes.ReadOnly)
        Else
            If readonlyStat = ReadOnlyMode.DontChange Then
                If _bWasReadOnly = True Then
                    File.SetAttributes(_FullFilePath & "\" & _NewFileName & _FullFileExtension, File.GetAttributes(_FullFilePath & "\" & _NewFileName & _FullFileExtension) Or FileAttributes.ReadOnly)
                End If
            End If
        End If


        Return True
    End Function
#End Region

End Class
