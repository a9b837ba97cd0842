''' <summary>
''' A dialog for editing three rule sets: an array of custom rename rules with its count, and two
''' ArrayLists of original and renamed file naming formats. The constructor stores the caller's data
''' in public fields, and Load copies that data into three list views. The add, edit and delete
''' handlers then change a field and its list view together, so that each row stays at the same
''' index as its backing slot or item. New values come from the child dialogs frmCustomRename and
''' frmRegExGenerator. OK and Cancel both close the form, and the caller reads the results back
''' through the public fields.
''' </summary>
Public Class frmRenameRules

    Public Sub New(ByVal customRename() As Core.CustomRenameType, ByVal iCustomRenameCount As Int32, ByVal alFormatOriginal As _
                        ArrayList, ByVal alFormatRename As ArrayList)
        MyBase.New()

        Me._customRenameTemp = customRename
        Me._iCustomRenameCount = iCustomRenameCount
        ' A Nothing list is replaced with an empty ArrayList, so Load, Add and RemoveAt never have
        ' to check for Nothing later on.
        If alFormatOriginal Is Nothing Then
            Me._alFormatOriginal = New ArrayList
        Else
            Me._alFormatOriginal = alFormatOriginal
        End If

        If alFormatRename Is Nothing Then
            Me._alFormatRename = New ArrayList
        Else
            Me._alFormatRename = alFormatRename
        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Slot i holds the rule shown in row i of listviewCustomRename. After the last rule is
    ''' deleted, the array keeps one empty slot, and _iCustomRenameCount is then the only sign that
    ''' no rules are left.
    ''' </summary>
    Public _customRenameTemp() As Core.CustomRenameType
    Public _alFormatOriginal As ArrayList
    Public _alFormatRename As ArrayList
    ''' <summary>
    ''' Counts rules by list view rows, not by array length, because an emptied array still has one
    ''' slot.
    ''' </summary>
    Public _iCustomRenameCount As Int32

    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        ' Records the row count for the caller. Changes already made to the fields stay in place,
        ' so only DialogResult tells this outcome apart from Cancel.
        Me._iCustomRenameCount = Me.listviewCustomRename.Items.Count.ToString
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCancel.Click
        ' Cancel records the count the same way as OK, because the fields already hold every add,
        ' edit and delete made in the dialog.
        Me._iCustomRenameCount = Me.listviewCustomRename.Items.Count.ToString
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmRenameRules_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'The following code is for Custom Rename List
        If Me._iCustomRenameCount = 0 Then
            ' With no rules there is nothing to select, so Edit and Delete start disabled until
            ' Add turns them back on.
            Me.buttonCustomRenameEdit.Enabled = False
            Me.buttonCustomRenameDelete.Enabled = False
        Else
            Dim customRename As Core.CustomRenameType
            ' The array has four elements (indexes 0 to 3). Columns are filled as source, target
            ' and type label, and the fourth element stays Nothing.
            Dim sTemp(3) As String
            ' Walks every array slot in order, so row i matches slot i, which the edit and delete
            ' handlers depend on.
            For Each customRename In Me._customRenameTemp
                sTemp(0) = customRename.RenameFrom
                sTemp(1) = customRename.RenameTo
                If customRename.RenameType = Core.RenameType.renameAbsolute Then
                    sTemp(2) = "(absolute rename)"
                ElseIf customRename.RenameType = Core.RenameType.renameAllPosibilites Then
                    sTemp(2) = "(all possibility rename)"
                End If
                ' The same sTemp array is reused on each pass, because ListViewItem builds its own
                ' subitems from the strings it is given.
                Dim lvwitem As New ListViewItem(sTemp)
                Me.listviewCustomRename.Items.Add(lvwitem)
            Next customRename
        End If

        'The following code is for Original File Naming Format
        If Me._alFormatOriginal.Count = 0 Then
            Me.buttonDeleteRenameFrom.Enabled = False

        Else
            Dim item As Object
            For Each item In Me._alFormatOriginal
                Me.listviewRenameFrom.Items.Add(item.ToString)
            Next item
        End If

        'The following code is for Renamed File Naming Format
        If Me._alFormatRename.Count = 0 Then
            Me.buttonDeleteRenameTo.Enabled = False
        Else
            Dim item As Object
            For Each item In Me._alFormatRename
                Me.listviewRenameTo.Items.Add(item.ToString)
            Next item
        End If

    End Sub

    Private Sub buttonCustomRenameEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCustomRenameEdit.Click
        Dim iIndex As Int32
        Dim sTemp(3) As String
        If Me.listviewCustomRename.SelectedIndices.Count > 0 Then
            ' Only the first selected row is used, and its index is also the index of its rule in
            ' _customRenameTemp.
            iIndex = Me.listviewCustomRename.SelectedIndices(0)
            ' The child dialog gets the current rule. On OK its result replaces the slot, and the
            ' row is rebuilt from that slot.
            Dim frm As New frmCustomRename(_customRenameTemp(iIndex))

            If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Me._customRenameTemp(iIndex) = frm.customRename
                sTemp(0) = Me._customRenameTemp(iIndex).RenameFrom
                sTemp(1) = Me._customRenameTemp(iIndex).RenameTo

                If Me._customRenameTemp(iIndex).RenameType = Core.RenameType.renameAbsolute Then
                    sTemp(2) = "(absolute rename)"
                ElseIf Me._customRenameTemp(iIndex).RenameType = Core.RenameType.renameAllPosibilites Then
                    sTemp(2) = "(all possibility rename)"
                End If

                Dim lvwitem As New ListViewItem(sTemp)
                ' Replaces the whole row at the same index, so the row order still matches the
                ' array.
                Me.listviewCustomRename.Items(iIndex) = lvwitem
            End If

        End If
    End Sub

    Private Sub buttonCustomRenameAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCustomRenameAdd.Click
        Dim iUpperBound As Int32
        Dim sTemp(3) As String
        If Me._customRenameTemp Is Nothing Then
            iUpperBound = 0
        Else
            ' The next rule belongs at the rule count. For example, rules in 0..2 give slot 3, and
            ' an emptied list (one slot holding Nothing) gives slot 0.
            iUpperBound = Me._iCustomRenameCount
        End If

        Dim customRename As New Core.CustomRenameType
        Dim frm As New frmCustomRename(customRename)
        If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            ' ReDim Preserve grows or trims the array so that its upper bound is the new slot,
            ' keeping the earlier rules. This runs only on OK, so cancelling the child dialog
            ' leaves the array as it was.
            ReDim Preserve Me._customRenameTemp(iUpperBound)
            customRename = frm.customRename
            Me._customRenameTemp(iUpperBound) = customRename

            sTemp(0) = Me._customRenameTemp(iUpperBound).RenameFrom
            sTemp(1) = Me._customRenameTemp(iUpperBound).RenameTo
            If Me._customRenameTemp(iUpperBound).RenameType = Core.RenameType.renameAbsolute Then
                sTemp(2) = "(absolute rename)"
            ElseIf Me._customRenameTemp(iUpperBound).RenameType = Core.RenameType.renameAllPosibilites Then
                sTemp(2) = "(all possibility rename)"
            End If

            Dim lvwitem As New ListViewItem(sTemp)
            Me.listviewCustomRename.Items.Add(lvwitem)
            ' The count comes from the rows, so it stays one below the array length after every
            ' add.
            Me._iCustomRenameCount = Me.listviewCustomRename.Items.Count.ToString
            Me.buttonCustomRenameEdit.Enabled = True
            Me.buttonCustomRenameDelete.Enabled = True

        End If
    End Sub

    Private Sub buttonCustomRenameDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCustomRenameDelete.Click
        Dim iIndex As Int32
        Dim iIndex2 As Int32 = 0
        Dim tmpArray() As Core.CustomRenameType
        If Me.listviewCustomRename.SelectedIndices.Count > 0 Then
            iIndex = Me.listviewCustomRename.SelectedIndices(0)

            ' Takes a full copy first, because ReDim without Preserve clears the array before the
            ' remaining rules are written back.
            Dim iUpperBound As Int32 = Me._customRenameTemp.GetUpperBound(0)
            ReDim tmpArray(iUpperBound)

            Me._customRenameTemp.CopyTo(tmpArray, 0)

            ' With more than one slot, the array shrinks by one and skips the deleted index. For
            ' example, with slots 0 to 2 and row 1 deleted, slot 0 stays at 0 and slot 2 moves to
            ' 1.
            If iUpperBound - 1 > -1 Then
                ReDim Me._customRenameTemp(iUpperBound - 1)
                Dim j As Integer
                For j = 0 To iUpperBound
                    If Not j = iIndex Then
                        Me._customRenameTemp(iIndex2) = tmpArray(j)
                        iIndex2 += 1
                    End If
                Next

            Else
                ' Deleting the only rule leaves a single empty slot. The count then drops to 0, so
                ' the next Add writes over slot 0.
                ReDim Me._customRenameTemp(0)
                Me.buttonCustomRenameEdit.Enabled = False
                Me.buttonCustomRenameDelete.Enabled = False
            End If
            ' The row is removed at the same index as the array slot, so the remaining rows and
            ' slots still line up.
            Me.listviewCustomRename.Items.RemoveAt(iIndex)
            Me._iCustomRenameCount = Me.listviewCustomRename.Items.Count.ToString


        End If
    End Sub

    Private Sub buttonAddRenameFrom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonAddRenameFrom.Click
        ' The flag passed here is False, while the renamed-format handler passes True. The
        ' dialog's result is read from _sRename.
        Dim frm As New frmRegExGenerator(False)
        If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Me.listviewRenameFrom.Items.Add(frm._sRename)
            ' The value is added to both the list view and the ArrayList, keeping their indexes
            ' aligned for the delete handler below.
            Me._alFormatOriginal.Add(frm._sRename)
            Me.buttonDeleteRenameFrom.Enabled = True
        End If
    End Sub

    Private Sub buttonDeleteRenameFrom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonDeleteRenameFrom.Click
        If Me.listviewRenameFrom.SelectedIndices.Count > 0 Then
            Dim iIndex As Int32 = Me.listviewRenameFrom.SelectedIndices(0)
            ' The item is removed at the same index from both the ArrayList and the list view,
            ' relying on their shared order.
            Me._alFormatOriginal.RemoveAt(iIndex)
            Me.listviewRenameFrom.Items.RemoveAt(iIndex)
            If Me._alFormatOriginal.Count = 0 Then
                Me.buttonDeleteRenameFrom.Enabled = False
            End If

        End If
    End Sub

    Private Sub buttonAddRenameTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonAddRenameTo.Click
        ' This works like the original-format Add, but passes True to the generator, and its
        ' result goes to _alFormatRename.
        Dim frm As New frmRegExGenerator(True)
        If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Me.listviewRenameTo.Items.Add(frm._sRename)
            Me._alFormatRename.Add(frm._sRename)
            Me.buttonDeleteRenameTo.Enabled = True
        End If
    End Sub

    Private Sub buttonDeleteRenameTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonDeleteRenameTo.Click
        If Me.listviewRenameTo.SelectedIndices.Count > 0 Then
            Dim iIndex As Int32 = Me.listviewRenameTo.SelectedIndices(0)
            Me._alFormatRename.RemoveAt(iIndex)
            Me.listviewRenameTo.Items.RemoveAt(iIndex)
            ' When the last format is removed, Delete is disabled until the next Add enables it
            ' again.
            If Me._alFormatRename.Count = 0 Then
                Me.buttonDeleteRenameTo.Enabled = False
            End If

        End If
    End Sub

End Class
