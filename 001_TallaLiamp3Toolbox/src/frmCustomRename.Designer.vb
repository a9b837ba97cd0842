Partial Class frmCustomRename
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.labelRenameFrom = New System.Windows.Forms.Label
        Me.textboxRenameFrom = New System.Windows.Forms.TextBox
        Me.labelRenameTo = New System.Windows.Forms.Label
        Me.textboxRenameTo = New System.Windows.Forms.TextBox
        Me.optAbsoluteRename = New System.Windows.Forms.RadioButton
        Me.optAllPossibilityRename = New System.Windows.Forms.RadioButton
        Me.buttonOK = New System.Windows.Forms.Button
        Me.buttonCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'labelRenameFrom
        '
        Me.labelRenameFrom.Location = New System.Drawing.Point(8, 16)
        Me.labelRenameFrom.Name = "labelRenameFrom"
        Me.labelRenameFrom.Size = New System.Drawing.Size(88, 20)
        Me.labelRenameFrom.TabIndex = 0
        Me.labelRenameFrom.Text = "Rename From:"
        '
        'textboxRenameFrom
        '
        Me.textboxRenameFrom.Location = New System.Drawing.Point(104, 16)
        Me.textboxRenameFrom.Name = "textboxRenameFrom"
        Me.textboxRenameFrom.Size = New System.Drawing.Size(232, 20)
        Me.textboxRenameFrom.TabIndex = 1
        '
        'labelRenameTo
        '
        Me.labelRenameTo.Location = New System.Drawing.Point(8, 48)
        Me.labelRenameTo.Name = "labelRenameTo"
        Me.labelRenameTo.Size = New System.Drawing.Size(88, 20)
        Me.labelRenameTo.TabIndex = 2
        Me.labelRenameTo.Text = "Rename To:"
        '
        'textboxRenameTo
        '
        Me.textboxRenameTo.Location = New System.Drawing.Point(104, 48)
        Me.textboxRenameTo.Name = "textboxRenameTo"
        Me.textboxRenameTo.Size = New System.Drawing.Size(232, 20)
        Me.textboxRenameTo.TabIndex = 3
        '
        'optAbsoluteRename
        '
        Me.optAbsoluteRename.Location = New System.Drawing.Point(104, 80)
        Me.optAbsoluteRename.Name = "optAbsoluteRename"
        Me.optAbsoluteRename.Size = New System.Drawing.Size(232, 20)
        Me.optAbsoluteRename.TabIndex = 4
        Me.optAbsoluteRename.Text = "Absolute rename"
        '
        'optAllPossibilityRename
        '
        Me.optAllPossibilityRename.Location = New System.Drawing.Point(104, 104)
        Me.optAllPossibilityRename.Name = "optAllPossibilityRename"
        Me.optAllPossibilityRename.Size = New System.Drawing.Size(232, 20)
        Me.optAllPossibilityRename.TabIndex = 5
        Me.optAllPossibilityRename.Text = "All possibility rename"
        '
        'buttonOK
        '
        Me.buttonOK.Location = New System.Drawing.Point(176, 136)
        Me.buttonOK.Name = "buttonOK"
        Me.buttonOK.Size = New System.Drawing.Size(75, 23)
        Me.buttonOK.TabIndex = 6
        Me.buttonOK.Text = "OK"
        '
        'buttonCancel
        '
        Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonCancel.Location = New System.Drawing.Point(261, 136)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.Size = New System.Drawing.Size(75, 23)
        Me.buttonCancel.TabIndex = 7
        Me.buttonCancel.Text = "Cancel"
        '
        'frmCustomRename
        '
        Me.AcceptButton = Me.buttonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.buttonCancel
        Me.ClientSize = New System.Drawing.Size(344, 168)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonCancel, Me.buttonOK, Me.optAllPossibilityRename, Me.optAbsoluteRename, Me.textboxRenameTo, Me.labelRenameTo, Me.textboxRenameFrom, Me.labelRenameFrom})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomRename"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Custom Rename"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    Friend WithEvents labelRenameFrom As System.Windows.Forms.Label
    Friend WithEvents textboxRenameFrom As System.Windows.Forms.TextBox
    Friend WithEvents labelRenameTo As System.Windows.Forms.Label
    Friend WithEvents textboxRenameTo As System.Windows.Forms.TextBox
    Friend WithEvents optAbsoluteRename As System.Windows.Forms.RadioButton
    Friend WithEvents optAllPossibilityRename As System.Windows.Forms.RadioButton
    Friend WithEvents buttonOK As System.Windows.Forms.Button
    Friend WithEvents buttonCancel As System.Windows.Forms.Button
End Class
