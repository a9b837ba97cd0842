Partial Class frmPreviewUndo
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents buttonOK As System.Windows.Forms.Button
    Friend WithEvents progressRenaming As System.Windows.Forms.ProgressBar
    Friend WithEvents buttonCancel As System.Windows.Forms.Button
    Friend WithEvents columnhdrRenameTo As System.Windows.Forms.ColumnHeader
    Friend WithEvents listviewRename As System.Windows.Forms.ListView
    Friend WithEvents columnhdrRenameFrom As System.Windows.Forms.ColumnHeader
    Friend WithEvents checkboxCheckAll As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.listviewRename = New System.Windows.Forms.ListView
        Me.columnhdrRenameFrom = New System.Windows.Forms.ColumnHeader
        Me.columnhdrRenameTo = New System.Windows.Forms.ColumnHeader
        Me.buttonOK = New System.Windows.Forms.Button
        Me.buttonCancel = New System.Windows.Forms.Button
        Me.checkboxCheckAll = New System.Windows.Forms.CheckBox
        Me.progressRenaming = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'listviewRename
        '
        Me.listviewRename.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right
        Me.listviewRename.CheckBoxes = True
        Me.listviewRename.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnhdrRenameFrom, Me.columnhdrRenameTo})
        Me.listviewRename.FullRowSelect = True
        Me.listviewRename.GridLines = True
        Me.listviewRename.Location = New System.Drawing.Point(8, 8)
        Me.listviewRename.Name = "listviewRename"
        Me.listviewRename.Size = New System.Drawing.Size(526, 232)
        Me.listviewRename.TabIndex = 0
        Me.listviewRename.View = System.Windows.Forms.View.Details
        '
        'columnhdrRenameFrom
        '
        Me.columnhdrRenameFrom.Text = "Rename From"
        Me.columnhdrRenameFrom.Width = 250
        '
        'columnhdrRenameTo
        '
        Me.columnhdrRenameTo.Text = "Rename To"
        Me.columnhdrRenameTo.Width = 250
        '
        'buttonOK
        '
        Me.buttonOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.buttonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonOK.Location = New System.Drawing.Point(374, 248)
        Me.buttonOK.Name = "buttonOK"
        Me.buttonOK.TabIndex = 1
        Me.buttonOK.Text = "Ok"
        '
        'buttonCancel
        '
        Me.buttonCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCancel.Location = New System.Drawing.Point(459, 248)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.TabIndex = 2
        Me.buttonCancel.Text = "Cancel"
        '
        'checkboxCheckAll
        '
        Me.checkboxCheckAll.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.checkboxCheckAll.Appearance = System.Windows.Forms.Appearance.Button
        Me.checkboxCheckAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkboxCheckAll.Location = New System.Drawing.Point(8, 248)
        Me.checkboxCheckAll.Name = "checkboxCheckAll"
        Me.checkboxCheckAll.Size = New System.Drawing.Size(80, 24)
        Me.checkboxCheckAll.TabIndex = 3
        Me.checkboxCheckAll.Text = "Check All?"
        Me.checkboxCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'progressRenaming
        '
        Me.progressRenaming.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.progressRenaming.Location = New System.Drawing.Point(96, 252)
        Me.progressRenaming.Name = "progressRenaming"
        Me.progressRenaming.Size = New System.Drawing.Size(272, 16)
        Me.progressRenaming.Step = 1
        Me.progressRenaming.TabIndex = 4
        '
        'frmPreviewUndo
        '
        Me.AcceptButton = Me.buttonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.buttonCancel
        Me.ClientSize = New System.Drawing.Size(542, 278)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.progressRenaming, Me.checkboxCheckAll, Me.buttonCancel, Me.buttonOK, Me.listviewRename})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(400, 200)
        Me.Name = "frmPreviewUndo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmPreviewUndo"
        Me.ResumeLayout(False)

    End Sub

End Class
