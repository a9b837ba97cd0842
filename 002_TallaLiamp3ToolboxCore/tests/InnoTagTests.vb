''' <summary>
''' The rules of InnoTag that the rename jobs rest on: the clean-up of names and tags, the naming
''' schemes, the choice between tag and name, the user rules, the read-only modes and the name
''' taken when the target exists.
''' </summary>
Public Class InnoTagTests

    ''' <summary>
    ''' The new name InnoTag proposes for a file in a folder named "Various".
    ''' </summary>
    Private Shared Function Proposed(ByVal sName As String, Optional ByVal reg As RegistryOperations = Nothing, _
                                     Optional ByVal sArtist As String = Nothing, Optional ByVal sTitle As String = "", _
                                     Optional ByVal sAlbum As String = "", Optional ByVal rules() As CustomRenameType = Nothing, _
                                     Optional ByVal sFormats() As String = Nothing) As String
        ' The folder is named "Various" because the tests expect that name to be used when nothing
        ' else supplies an artist, as with an "x.mp3" whose tag artist is blank, or with the
        ' %PARENTDIR% format.
        Dim sFolder As String = Path.Combine(NewFolder(), "Various")
        Directory.CreateDirectory(sFolder)
        ' Leaving sArtist as Nothing writes no ID3 tag at all, so the file name alone drives the
        ' result; an empty string writes a tag whose artist is blank.
        Dim sFile As String = WriteMp3(sFolder, sName, sArtist, sTitle, sAlbum)
        Dim alFormats As ArrayList = If(sFormats Is Nothing, Nothing, New ArrayList(sFormats))
        Dim itTag As New InnoTag(New FileInfo(sFile), rules, Nothing, alFormats, reg)
        ' The Boolean that init returns is ignored here because only the proposed name is wanted,
        ' unlike in RenameReadOnly; NEWFilename is read after init has run.
        itTag.init()
        Return itTag.NEWFilename
    End Function

    ''' <summary>
    ''' These cases expect the clean-up to remove site names and an "unknown artist" placeholder,
    ''' turn joined or doubled dashes and underscores into " - ", turn "Last, First" round, change
    ''' square brackets to round ones and capitalise each word.
    ''' </summary>
    <Theory>
    <InlineData("www.mp3site.com - artist - title", "Artist - Title")>
    <InlineData("ARTIST - TITLE (www.site.net)", "Artist - Title")>
    <InlineData("unknown artist - track 5", "Track 5")>
    <InlineData("artist-title", "Artist - Title")>
    <InlineData("artist_-_title", "Artist - Title")>
    <InlineData("artist -- title", "Artist - Title")>
    <InlineData("Lennon, John - Imagine", "John Lennon - Imagine")>
    <InlineData("Artist - Title [Remix]", "Artist - Title (Remix)")>
    Public Sub FormatId3TagCleansUp(ByVal sText As String, ByVal sExpected As String)
        Assert.Equal(sExpected, New InnoTag().FormatId3Tag(sText))
    End Sub

    ''' <summary>
    ''' These cases expect a leading track number to move behind the artist and "vol 2" and "cd1" to
    ''' become two-digit tags. A live date in either order comes out month first, while "31 02
    ''' 2004", which is no date, stays as text.
    ''' </summary>
    <Theory>
    <InlineData("the beatles - let it be.mp3", "The Beatles - Let It Be.mp3")>
    <InlineData("05 - queen - innuendo.mp3", "Queen - 05 - Innuendo.mp3")>
    <InlineData("queen - innuendo - 05 - bijou.mp3", "Queen - 05 - Bijou.mp3")>
    <InlineData("moby vol 2 - 05 - porcelain.mp3", "Moby (VOL02) - 05 - Porcelain.mp3")>
    <InlineData("moby cd1 - 05 - porcelain.mp3", "Moby (CD01) - 05 - Porcelain.mp3")>
    <InlineData("sasha live at fabric 15 06 2004.mp3", "Sasha - Live @ Fabric (06.15.2004).mp3")>
    <InlineData("sasha live at fabric 15.06.2004.mp3", "Sasha - Live @ Fabric (06.15.2004).mp3")>
    <InlineData("sasha live at fabric 2004.06.05.mp3", "Sasha - Live @ Fabric (06.05.2004).mp3")>
    <InlineData("queen - bijou 31 02 2004.mp3", "Queen - Bijou 31 02 2004.mp3")>
    <InlineData("queen - bijou (live) (remix).mp3", "Queen - Bijou (Live, Remix).mp3")>
    <InlineData("queen - sun.mp3", "Queen - Sun.mp3")>
    Public Sub NamesFollowTheirScheme(ByVal sName As String, ByVal sExpected As String)
        Assert.Equal(sExpected, Proposed(sName))
    End Sub

    <Theory>
    <InlineData("YYYY.MM.DD", "Sasha - Live @ Fabric (2004.06.15).mp3")>
    <InlineData("YYYY.DD.MM", "Sasha - Live @ Fabric (2004.15.06).mp3")>
    <InlineData("MM.DD.YYYY", "Sasha - Live @ Fabric (06.15.2004).mp3")>
    <InlineData("DD.MM.YYYY", "Sasha - Live @ Fabric (15.06.2004).mp3")>
    Public Sub ALiveDateFollowsTheDateFormat(ByVal sFormat As String, ByVal sExpected As String)
        Dim reg As New RegistryOperations With {.DateFormat = sFormat}
        ' The date 15-06-2004 is read as day 15 and month 06, and each format only reorders those
        ' parts, so DD.MM.YYYY gives 15.06.2004.
        Assert.Equal(sExpected, Proposed("sasha - live @ fabric 15-06-2004.mp3", reg))
    End Sub

    ' A format that names a field the file lacks (here the album) is passed over, even when it
    ' names more fields than the next.
    <Theory>
    <InlineData("%TRACKNO% %-% %TITLE% (%ARTIST%)", "05 - Innuendo (Queen).mp3")>
    <InlineData("%PARENTDIR% %-% %TITLE%", "Various - Innuendo.mp3")>
    <InlineData("%ALBUM% %-% %TITLE%", "Queen - 05 - Innuendo.mp3")>
    <InlineData("%ARTIST% %-% %ALBUM% %-% %TITLE%|%TITLE%", "Innuendo.mp3")>
    Public Sub AUserFormatBuildsTheName(ByVal sFormats As String, ByVal sExpected As String)
        ' No tag is written, so track, artist and title come from the file name. With "%ALBUM% %-%
        ' %TITLE%" alone, the default scheme gives "Queen - 05 - Innuendo"; in the last case the
        ' %TITLE% format, which needs no album, is used.
        Assert.Equal(sExpected, Proposed("05 - queen - innuendo.mp3", sFormats:=sFormats.Split("|"c)))
    End Sub

    <Fact>
    Public Sub TheTagOrTheNameFillsWhatTheOtherLacks()
        ' Track 01 comes from "track01", and the artist and title come from the tag; a blank tag
        ' artist is taken from the file name, and when neither gives one the parent folder's name
        ' is used.
        Assert.Equal("Queen - 01 - Bijou.mp3", Proposed("track01.mp3", sArtist:="Queen", sTitle:="Bijou", sAlbum:="Innuendo"))
        Assert.Equal("Queen - Bijou.mp3", Proposed("queen - bijou.mp3", sArtist:="", sTitle:="Bijou"))
        Assert.Equal("Various - Bijou.mp3", Proposed("x.mp3", sArtist:="", sTitle:="Bijou", sAlbum:="Innuendo"))
    End Sub

    <Fact>
    Public Sub AFeaturedCreditOfTheArtistLeavesTheTitle()
        ' A "(feat. Gwen)" found in both artist and title stays with the artist, capitalised, and
        ' is dropped from the title.
        Assert.Equal("Moby (Feat. Gwen) - South Side.mp3", Proposed("x.mp3", sArtist:="Moby (feat. Gwen)", sTitle:="South Side (feat. Gwen)"))
        Assert.Equal("Taylor Swift - Afterglow.mp3", Proposed("x.mp3", sArtist:="Taylor Swift", sTitle:="Afterglow"))
    End Sub

    <Fact>
    Public Sub AbsoluteRulesKeepCaseAndAllPossibilityRulesIgnoreIt()
        Dim absolute As New CustomRenameType With {.RenameFrom = "feat", .RenameTo = "ft", .RenameType = RenameType.renameAbsolute}
        Dim allPossibilities As New CustomRenameType With {.RenameFrom = "feat", .RenameTo = "ft", .RenameType = RenameType.renameAllPosibilites}
        ' The absolute rule matches "feat" only in that exact case, so "Feat" is left alone; the
        ' all-possibilities rule matches it regardless of case.
        Assert.Equal("Moby Feat Gwen - South Side.mp3", Proposed("x.mp3", sArtist:="Moby Feat Gwen", sTitle:="South Side", rules:={absolute}))
        Assert.Equal("Moby ft Gwen - South Side.mp3", Proposed("x.mp3", sArtist:="Moby Feat Gwen", sTitle:="South Side", rules:={allPossibilities}))
    End Sub

    ''' <summary>
    ''' Renames a read-only "the beatles - let it be.mp3" with these settings; returns whether it
    ''' was renamed and whether the result is read-only.
    ''' </summary>
    Private Shared Function RenameReadOnly(ByVal reg As RegistryOperations) As Boolean()
        Dim sFolder As String = NewFolder()
        Dim sFile As String = WriteMp3(sFolder, "the beatles - let it be.mp3")
        File.SetAttributes(sFile, FileAttributes.ReadOnly)
        Dim itTag As New InnoTag(New FileInfo(sFile), Nothing, Nothing, Nothing, reg)
        ' rename is only tried when init succeeds, and the Single call below also checks that
        ' exactly one file is left in the folder.
        If itTag.init() Then itTag.rename()
        Dim sFinal As String = Directory.GetFiles(sFolder).Single()
        Return {Path.GetFileName(sFinal) <> "the beatles - let it be.mp3", File.GetAttributes(sFinal).HasFlag(FileAttributes.ReadOnly)}
    End Function

    <Fact>
    Public Sub ReadOnlyFilesFollowTheirSettings()
        ' By default a read-only file is not renamed. EnableRenameReadOnly renames it and keeps
        ' the flag, EnableReadOnlyRemove renames it and clears the flag, and adding
        ' EnableReadOnlyAdd sets the flag again.
        Assert.Equal({False, True}, RenameReadOnly(New RegistryOperations))
        Assert.Equal({True, True}, RenameReadOnly(New RegistryOperations With {.EnableRenameReadOnly = True}))
        Assert.Equal({True, False}, RenameReadOnly(New RegistryOperations With {.EnableReadOnlyRemove = True}))
        Assert.Equal({True, True}, RenameReadOnly(New RegistryOperations With {.EnableReadOnlyRemove = True, .EnableReadOnlyAdd = True}))
    End Sub

    <Fact>
    Public Sub AnExistingTargetGetsANumberedName()
        Dim sFolder As String = NewFolder()
        ' The plain target and its "(1)" copy both exist, so the next free name is "(2) The
        ' Beatles - Let It Be.mp3".
        WriteMp3(sFolder, "The Beatles - Let It Be.mp3")
        WriteMp3(sFolder, "(1) The Beatles - Let It Be.mp3")
        Dim itTag As New InnoTag(New FileInfo(WriteMp3(sFolder, "the_beatles-let_it_be.mp3")), Nothing, Nothing, Nothing, Nothing)
        itTag.init()
        itTag.rename()
        Assert.True(File.Exists(Path.Combine(sFolder, "(2) The Beatles - Let It Be.mp3")))
    End Sub

End Class
