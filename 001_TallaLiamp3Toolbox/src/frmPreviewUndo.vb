' Shows a preview of file renames and, when confirmed, applies them to the checked rows. It can
' also restore earlier renames and ID3 tags. The owner must be a frmMain, which supplies the rows
' through parallel old/new name lists. In normal mode the form appends to the owner's undo lists.
' In undo mode (bUndoMode) it reads those lists by row index, so row order and list order must
' match. A shared trial counter on the owner limits how many renames can run.
Imports TallaLia.mp3Toolbox.Core
Imports System.IO
Public Class frmPreviewUndo

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' True while the check-all box sets every row, so ItemCheck does not clear the check-all box
    ''' during that loop.
    ''' </summary>
    Dim _bChecking As Boolean = False
    ''' <summary>
    ''' Chosen by the caller before the form is shown. It switches the OK action from renaming to
    ''' restoring.
    ''' </summary>
    Public bUndoMode As Boolean = False

    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOK.Click

        Dim frmParent As frmMain
        frmParent = CType(Me.Owner, frmMain)

        If Not listviewRename.CheckedItems Is Nothing Then
            progressRenaming.Minimum = 0
            progressRenaming.Maximum = listviewRename.CheckedItems.Count
        End If

        ' Stops outright once the owner's two counters together reach 200.
        If frmParent.renameCounter + frmParent.globalCounter >= 200 Then
            MessageBox.Show("You have reached to the TRIAL " & (200).ToString & " limit. Please purchase the software to continue.",
                "TRIAL Limit", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Rejects a batch that would go past the limit. For example, with renameCounter 50,
        ' globalCounter 100 and 60 checked rows, the total is 210, and the message reports 50
        ' remaining.
        If frmParent.globalCounter + frmParent.renameCounter + listviewRename.CheckedItems.Count > 200 Then
            MessageBox.Show("With these renames, you will be over the TRIAL " & (200).ToString _
                & " limit. You have a limit of " & (200 - frmParent.renameCounter - frmParent.globalCounter).ToString _
                & " renames remaining. Your selection contains " & listviewRename.CheckedItems.Count.ToString & " files.  Please adjust your selection.",
                "TRIAL Limit", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        Else
            ' The counter is set to this batch's size rather than added to.
            frmParent.renameCounter = listviewRename.CheckedItems.Count
        End If

        Dim actualItem As ListViewItem
        For Each actualItem In listviewRename.CheckedItems
            If Not bUndoMode Then
                Dim actualFileDirect As FileInfo = New FileInfo(actualItem.SubItems(0).Text)
                Dim actualFileRename As FileInfo = New FileInfo(actualItem.SubItems(1).Text)

                Dim renameThisFile As InnoTag = New InnoTag
                renameThisFile.fastRename(actualFileDirect, actualFileRename)

                ' Each file adds one entry to every undo list in the same order, so one index
                ' finds a file's old name, new path and old tags. The new path is built from the
                ' target directory and the name InnoTag reports, not from the preview text.
                frmParent.FileNameOLDUndo.Add(actualItem.SubItems(0).Text)
                frmParent.FileNameNEWUndo.Add(actualFileRename.Directory.ToString _
                    & "\" & renameThisFile.NEWFilename)

                frmParent.ID3AlbumOLDUndo.Add(renameThisFile.ID3Album)
                frmParent.ID3ArtistOLDUndo.Add(renameThisFile.ID3Artist)
                frmParent.ID3TitleOLDUndo.Add(renameThisFile.ID3SongName)
                frmParent.ID3TrackNumberOLDUndo.Add(renameThisFile.ID3TrackNo)
            Else
                'undo mode: rename back from NEW to OLD
                Dim actualFileDirect As FileInfo = New FileInfo(actualItem.SubItems(0).Text)
                Dim actualFileRename As FileInfo = New FileInfo(actualItem.SubItems(1).Text)
                frmParent.appendToLog("Undo: " & actualItem.SubItems(0).Text & " -> " & actualFileRename.Name, 1)

                Dim renameThisFile As InnoTag = New InnoTag
                ' The row index is used directly into the owner's undo lists. This depends on the
                ' rows having been loaded in the same order those lists were filled.
                renameThisFile.NEWArtist = frmParent.ID3ArtistOLDUndo.Item(actualItem.Index)
                renameThisFile.NEWAlbum = frmParent.ID3AlbumOLDUndo.Item(actualItem.Index)
                renameThisFile.NEWSongName = frmParent.ID3TitleOLDUndo.Item(actualItem.Index)
                renameThisFile.NEWTrackNo = frmParent.ID3TrackNumberOLDUndo.Item(actualItem.Index)

                ' Column 0 is the current file, and only the file name of column 1 is passed as
                ' the target to restore.
                renameThisFile.undoMode(actualFileDirect, actualFileRename.Name)
            End If
            ' Moves the bar one step per checked row, up to the maximum set from the checked
            ' count.
            progressRenaming.Increment(1)
            progressRenaming.Refresh()
        Next

        'return a value, indicate whether the user canceled
        If listviewRename.CheckedItems Is Nothing Then
            Me.DialogResult = DialogResult.Cancel
        Else
            Me.DialogResult = DialogResult.OK
        End If

        ''close
        Me.Close()
    End Sub

    Private Sub checkboxCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkboxCheckAll.Click
        _bChecking = True
        Dim actualItem As ListViewItem
        For Each actualItem In listviewRename.Items
            actualItem.Checked = checkboxCheckAll.Checked
        Next
        _bChecking = False

    End Sub

    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmPreviewUndo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'load the list view with files to be renamed and their new names
        Dim iCount As Integer = 0
        Dim frmParent As frmMain = CType(Me.Owner, frmMain)
        Dim actualItem As ListViewItem
        Dim actualFile As Object
        Dim arrString(2) As String
        listviewRename.BeginUpdate()
        'clear out all values
        listviewRename.Items.Clear()

        ' Rows pair FileNameOLD and FileNameNEW by position, so FileNameNEW needs at least as many
        ' entries as FileNameOLD.
        For Each actualFile In frmParent.FileNameOLD
            arrString(0) = frmParent.FileNameOLD(iCount)
            arrString(1) = frmParent.FileNameNEW(iCount)
            actualItem = New ListViewItem(arrString)
            listviewRename.Items.Add(actualItem)
            iCount += 1
        Next

        listviewRename.EndUpdate()

    End Sub

    Private Sub listviewRename_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles listviewRename.ItemCheck
        'uncheck the master button that actives mass events if single event takes place
        If Not _bChecking Then
            checkboxCheckAll.Checked = False
        End If
    End Sub
End Class
