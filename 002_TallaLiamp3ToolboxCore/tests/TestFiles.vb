Imports Interop.ID3COM

''' <summary>
''' Folders and MP3 files that the tests write: MPEG 1 layer III frames at 128 kbit/s, 44.1 kHz,
''' joint stereo, with an ID3v1 tag of the values given.
''' </summary>
Public Module TestFiles

    Public Function NewFolder() As String
        ' The 32-digit GUID without hyphens gives each call a folder of its own.
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "mp3toolbox-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sFolder)
        Return sFolder
    End Function

    Public Function WriteMp3(ByVal sFolder As String, ByVal sName As String, Optional ByVal sArtist As String = Nothing, _
                             Optional ByVal sTitle As String = "", Optional ByVal sAlbum As String = "") As String
        Dim sFile As String = Path.Combine(sFolder, sName)
        ' Each of the twenty frames is 417 bytes, the value 144 × 128000 / 44100 rounds down to
        ' when no padding byte is added; apart from each frame's four-byte header, every byte
        ' stays zero.
        Dim abFrame(417 * 20 - 1) As Byte
        For i As Integer = 0 To abFrame.Length - 1 Step 417
            abFrame(i) = &HFF : abFrame(i + 1) = &HFB : abFrame(i + 2) = &H90 : abFrame(i + 3) = &H40
        Next
        File.WriteAllBytes(sFile, abFrame)
        ' An ID3v1 tag is written only when the artist is not Nothing, so callers can also make
        ' untagged files.
        If sArtist IsNot Nothing Then
            Dim oTag As ID3ComTag = New ID3ComTagClass
            oTag.Link(sFile)
            oTag.Artist = sArtist
            oTag.Title = sTitle
            oTag.Album = sAlbum
            oTag.SaveV1Tag()
        End If
        Return sFile
    End Function

    Public Function ReadTag(ByVal sFile As String) As ID3ComTag
        ' The tag is only linked to the file here; callers read its fields afterwards.
        Dim oTag As ID3ComTag = New ID3ComTagClass
        oTag.Link(sFile)
        Return oTag
    End Function

End Module
