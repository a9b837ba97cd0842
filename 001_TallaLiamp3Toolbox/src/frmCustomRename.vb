''' <summary>
''' Edits one rename rule. On OK the edited rule, marked Modified, is in customRename.
''' </summary>
Public Class frmCustomRename

    Public customRename As Core.CustomRenameType

    Public Sub New(ByVal rule As Core.CustomRenameType)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        customRename = rule
        textboxRenameFrom.Text = rule.RenameFrom
        textboxRenameTo.Text = rule.RenameTo
        optAllPossibilityRename.Checked = (rule.RenameType = Core.RenameType.renameAllPosibilites)
        optAbsoluteRename.Checked = Not optAllPossibilityRename.Checked
    End Sub

    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        If textboxRenameFrom.Text.Length = 0 Then
            MessageBox.Show("The text to rename from must not be empty!", "Please fix!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        customRename.RenameFrom = textboxRenameFrom.Text
        customRename.RenameTo = textboxRenameTo.Text
        If optAllPossibilityRename.Checked Then
            customRename.RenameType = Core.RenameType.renameAllPosibilites
        Else
            customRename.RenameType = Core.RenameType.renameAbsolute
        End If
        customRename.Modified = True
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
