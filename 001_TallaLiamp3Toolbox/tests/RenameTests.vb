Imports TallaLia.mp3Toolbox.Library

''' <summary>
''' Renaming and tagging a folder, behind the licence check.
''' </summary>
Public Class RenameTests

    ''' <summary>
    ''' frmMain without its Load, which logs in to the licensing service.
    ''' </summary>
    Private Class MainBehindLicence
        Inherits frmMain

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        End Sub
    End Class

    Friend Shared Function NewMainForm(ByVal bPreview As Boolean) As frmMain
        Dim frm As New MainBehindLicence
        frm.RegistryInfo = New RegistryOperations
        frm.RegistryInfo.EnablePreview = bPreview
        frm.RegistryInfo.Logging = CheckState.Checked
        frm.FileNameOLD = New ArrayList : frm.FileNameNEW = New ArrayList
        frm.FileNameOLDUndo = New ArrayList : frm.FileNameNEWUndo = New ArrayList
        frm.ID3ArtistOLDUndo = New ArrayList : frm.ID3TitleOLDUndo = New ArrayList
        frm.ID3AlbumOLDUndo = New ArrayList : frm.ID3TrackNumberOLDUndo = New ArrayList
        Return frm
    End Function

    ''' <summary>
    ''' Walks the folder as buttonRename_Click does, on this thread.
    ''' </summary>
    Friend Shared Sub WalkFolder(ByVal frm As frmMain, ByVal sFolder As String)
        Dim walker As New DirectoryWalker(False, Nothing, AddressOf frm.ProcessAllFileInfo, AddressOf frm.OnRenameComplete, sFolder)
        walker.Walk()
    End Sub

    <Fact>
    Public Sub RenamesAndTagsAFolderAndWritesTheUndoFile()
        Dim sFolder As String = NewFolder()
        WriteMp3(sFolder, "01 - the beatles - let it be.mp3")
        WriteMp3(sFolder, "Untitled.mp3", "Pink Floyd", "Time", "The Dark Side Of The Moon")
        Environment.CurrentDirectory = sFolder
        Dim frm As frmMain = NewMainForm(False)

        WalkFolder(frm, sFolder)

        Dim asNames As String() = Directory.GetFiles(sFolder, "*.mp3").Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s).ToArray()
        Assert.Equal(New String() {"Pink Floyd - Time.mp3", "The Beatles - 01 - Let It Be.mp3"}, asNames)
        Dim oTag = ReadTag(Path.Combine(sFolder, "The Beatles - 01 - Let It Be.mp3"))
        Assert.Equal("The Beatles", oTag.Artist)
        Assert.Equal("Let It Be", oTag.Title)
        Assert.Contains("Files renamed        : 2", frm.listboxLog.Items.Cast(Of String))

        Dim sUndo As String = Directory.GetFiles(sFolder, "Rename Undo (*).undo").Single()
        Assert.Contains("Untitled.mp3", File.ReadAllText(sUndo))
    End Sub

End Class
