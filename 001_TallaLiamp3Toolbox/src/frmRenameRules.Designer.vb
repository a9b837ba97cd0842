Partial Class frmRenameRules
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

    Friend WithEvents buttonOK As System.Windows.Forms.Button
    Friend WithEvents buttonCancel As System.Windows.Forms.Button
    Friend WithEvents buttonDeleteRenameTo As System.Windows.Forms.Button
    Friend WithEvents buttonAddRenameTo As System.Windows.Forms.Button
    Friend WithEvents listviewRenameFrom As System.Windows.Forms.ListView
    Friend WithEvents tabFileNamingTo As System.Windows.Forms.TabPage
    Friend WithEvents buttonDeleteRenameFrom As System.Windows.Forms.Button
    Friend WithEvents tabCustomRenameRules As System.Windows.Forms.TabPage
    Friend WithEvents buttonCustomRenameEdit As System.Windows.Forms.Button
    Friend WithEvents buttonCustomRenameAdd As System.Windows.Forms.Button
    Friend WithEvents tabFileNamingFrom As System.Windows.Forms.TabPage
    Friend WithEvents buttonCustomRenameDelete As System.Windows.Forms.Button
    Friend WithEvents listviewCustomRename As System.Windows.Forms.ListView
    Friend WithEvents columnhdrFrom As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnhdrTo As System.Windows.Forms.ColumnHeader
    Friend WithEvents buttonAddRenameFrom As System.Windows.Forms.Button
    Friend WithEvents columnhdrRenameFrom As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnhdrType As System.Windows.Forms.ColumnHeader
    Friend WithEvents listviewRenameTo As System.Windows.Forms.ListView
    Friend WithEvents columnhdrRenameTo As System.Windows.Forms.ColumnHeader
    Friend WithEvents tabRenameRules As System.Windows.Forms.TabControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tabRenameRules = New System.Windows.Forms.TabControl()
        Me.tabCustomRenameRules = New System.Windows.Forms.TabPage()
        Me.listviewCustomRename = New System.Windows.Forms.ListView()
        Me.columnhdrFrom = New System.Windows.Forms.ColumnHeader()
        Me.columnhdrTo = New System.Windows.Forms.ColumnHeader()
        Me.columnhdrType = New System.Windows.Forms.ColumnHeader()
        Me.buttonCustomRenameDelete = New System.Windows.Forms.Button()
        Me.buttonCustomRenameEdit = New System.Windows.Forms.Button()
        Me.buttonCustomRenameAdd = New System.Windows.Forms.Button()
        Me.tabFileNamingFrom = New System.Windows.Forms.TabPage()
        Me.buttonDeleteRenameFrom = New System.Windows.Forms.Button()
        Me.buttonAddRenameFrom = New System.Windows.Forms.Button()
        Me.listviewRenameFrom = New System.Windows.Forms.ListView()
        Me.columnhdrRenameFrom = New System.Windows.Forms.ColumnHeader()
        Me.tabFileNamingTo = New System.Windows.Forms.TabPage()
        Me.buttonDeleteRenameTo = New System.Windows.Forms.Button()
        Me.buttonAddRenameTo = New System.Windows.Forms.Button()
        Me.listviewRenameTo = New System.Windows.Forms.ListView()
        Me.columnhdrRenameTo = New System.Windows.Forms.ColumnHeader()
        Me.buttonOK = New System.Windows.Forms.Button()
        Me.buttonCancel = New System.Windows.Forms.Button()
        Me.tabRenameRules.SuspendLayout()
        Me.tabCustomRenameRules.SuspendLayout()
        Me.tabFileNamingFrom.SuspendLayout()
        Me.tabFileNamingTo.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabRenameRules
        '
        Me.tabRenameRules.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabCustomRenameRules, Me.tabFileNamingFrom, Me.tabFileNamingTo})
        Me.tabRenameRules.HotTrack = True
        Me.tabRenameRules.Location = New System.Drawing.Point(8, 8)
        Me.tabRenameRules.Name = "tabRenameRules"
        Me.tabRenameRules.SelectedIndex = 0
        Me.tabRenameRules.Size = New System.Drawing.Size(424, 304)
        Me.tabRenameRules.TabIndex = 0
        '
        'tabCustomRenameRules
        '
        Me.tabCustomRenameRules.Controls.AddRange(New System.Windows.Forms.Control() {Me.listviewCustomRename, Me.buttonCustomRenameDelete, Me.buttonCustomRenameEdit, Me.buttonCustomRenameAdd})
        Me.tabCustomRenameRules.Location = New System.Drawing.Point(4, 22)
        Me.tabCustomRenameRules.Name = "tabCustomRenameRules"
        Me.tabCustomRenameRules.Size = New System.Drawing.Size(416, 278)
        Me.tabCustomRenameRules.TabIndex = 1
        Me.tabCustomRenameRules.Text = "String Replacement"
        '
        'listviewCustomRename
        '
        Me.listviewCustomRename.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnhdrFrom, Me.columnhdrTo, Me.columnhdrType})
        Me.listviewCustomRename.FullRowSelect = True
        Me.listviewCustomRename.Location = New System.Drawing.Point(8, 8)
        Me.listviewCustomRename.MultiSelect = False
        Me.listviewCustomRename.Name = "listviewCustomRename"
        Me.listviewCustomRename.Size = New System.Drawing.Size(400, 232)
        Me.listviewCustomRename.TabIndex = 4
        Me.listviewCustomRename.View = System.Windows.Forms.View.Details
        '
        'columnhdrFrom
        '
        Me.columnhdrFrom.Text = "Rename From"
        Me.columnhdrFrom.Width = 120
        '
        'columnhdrTo
        '
        Me.columnhdrTo.Text = "Rename To"
        Me.columnhdrTo.Width = 120
        '
        'columnhdrType
        '
        Me.columnhdrType.Text = "Rename Type"
        Me.columnhdrType.Width = 120
        '
        'buttonCustomRenameDelete
        '
        Me.buttonCustomRenameDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCustomRenameDelete.Location = New System.Drawing.Point(184, 248)
        Me.buttonCustomRenameDelete.Name = "buttonCustomRenameDelete"
        Me.buttonCustomRenameDelete.TabIndex = 3
        Me.buttonCustomRenameDelete.Text = "Delete"
        '
        'buttonCustomRenameEdit
        '
        Me.buttonCustomRenameEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCustomRenameEdit.Location = New System.Drawing.Point(96, 248)
        Me.buttonCustomRenameEdit.Name = "buttonCustomRenameEdit"
        Me.buttonCustomRenameEdit.TabIndex = 2
        Me.buttonCustomRenameEdit.Text = "Edit"
        '
        'buttonCustomRenameAdd
        '
        Me.buttonCustomRenameAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCustomRenameAdd.Location = New System.Drawing.Point(8, 248)
        Me.buttonCustomRenameAdd.Name = "buttonCustomRenameAdd"
        Me.buttonCustomRenameAdd.TabIndex = 1
        Me.buttonCustomRenameAdd.Text = "Add"
        '
        'tabFileNamingFrom
        '
        Me.tabFileNamingFrom.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonDeleteRenameFrom, Me.buttonAddRenameFrom, Me.listviewRenameFrom})
        Me.tabFileNamingFrom.Location = New System.Drawing.Point(4, 22)
        Me.tabFileNamingFrom.Name = "tabFileNamingFrom"
        Me.tabFileNamingFrom.Size = New System.Drawing.Size(416, 278)
        Me.tabFileNamingFrom.TabIndex = 2
        Me.tabFileNamingFrom.Text = "Current File Naming"
        '
        'buttonDeleteRenameFrom
        '
        Me.buttonDeleteRenameFrom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonDeleteRenameFrom.Location = New System.Drawing.Point(96, 248)
        Me.buttonDeleteRenameFrom.Name = "buttonDeleteRenameFrom"
        Me.buttonDeleteRenameFrom.TabIndex = 3
        Me.buttonDeleteRenameFrom.Text = "Delete"
        '
        'buttonAddRenameFrom
        '
        Me.buttonAddRenameFrom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonAddRenameFrom.Location = New System.Drawing.Point(8, 248)
        Me.buttonAddRenameFrom.Name = "buttonAddRenameFrom"
        Me.buttonAddRenameFrom.TabIndex = 1
        Me.buttonAddRenameFrom.Text = "Add"
        '
        'listviewRenameFrom
        '
        Me.listviewRenameFrom.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnhdrRenameFrom})
        Me.listviewRenameFrom.FullRowSelect = True
        Me.listviewRenameFrom.Location = New System.Drawing.Point(8, 8)
        Me.listviewRenameFrom.MultiSelect = False
        Me.listviewRenameFrom.Name = "listviewRenameFrom"
        Me.listviewRenameFrom.Size = New System.Drawing.Size(400, 232)
        Me.listviewRenameFrom.TabIndex = 0
        Me.listviewRenameFrom.View = System.Windows.Forms.View.Details
        '
        'columnhdrRenameFrom
        '
        Me.columnhdrRenameFrom.Text = "Original File Naming Format"
        Me.columnhdrRenameFrom.Width = 384
        '
        'tabFileNamingTo
        '
        Me.tabFileNamingTo.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonDeleteRenameTo, Me.buttonAddRenameTo, Me.listviewRenameTo})
        Me.tabFileNamingTo.Location = New System.Drawing.Point(4, 22)
        Me.tabFileNamingTo.Name = "tabFileNamingTo"
        Me.tabFileNamingTo.Size = New System.Drawing.Size(416, 278)
        Me.tabFileNamingTo.TabIndex = 3
        Me.tabFileNamingTo.Text = "Desired File Naming"
        '
        'buttonDeleteRenameTo
        '
        Me.buttonDeleteRenameTo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonDeleteRenameTo.Location = New System.Drawing.Point(96, 248)
        Me.buttonDeleteRenameTo.Name = "buttonDeleteRenameTo"
        Me.buttonDeleteRenameTo.TabIndex = 3
        Me.buttonDeleteRenameTo.Text = "Delete"
        '
        'buttonAddRenameTo
        '
        Me.buttonAddRenameTo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonAddRenameTo.Location = New System.Drawing.Point(8, 248)
        Me.buttonAddRenameTo.Name = "buttonAddRenameTo"
        Me.buttonAddRenameTo.TabIndex = 2
        Me.buttonAddRenameTo.Text = "Add"
        '
        'listviewRenameTo
        '
        Me.listviewRenameTo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnhdrRenameTo})
        Me.listviewRenameTo.FullRowSelect = True
        Me.listviewRenameTo.Location = New System.Drawing.Point(8, 8)
        Me.listviewRenameTo.MultiSelect = False
        Me.listviewRenameTo.Name = "listviewRenameTo"
        Me.listviewRenameTo.Size = New System.Drawing.Size(400, 232)
        Me.listviewRenameTo.TabIndex = 1
        Me.listviewRenameTo.View = System.Windows.Forms.View.Details
        '
        'columnhdrRenameTo
        '
        Me.columnhdrRenameTo.Text = "Desired File Renaming Format"
        Me.columnhdrRenameTo.Width = 384
        '
        'buttonOK
        '
        Me.buttonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonOK.Location = New System.Drawing.Point(272, 320)
        Me.buttonOK.Name = "buttonOK"
        Me.buttonOK.TabIndex = 1
        Me.buttonOK.Text = "OK"
        '
        'buttonCancel
        '
        Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCancel.Location = New System.Drawing.Point(357, 320)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.TabIndex = 3
        Me.buttonCancel.Text = "Cancel"
        '
        'frmRenameRules
        '
        Me.AcceptButton = Me.buttonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.buttonCancel
        Me.ClientSize = New System.Drawing.Size(440, 350)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonCancel, Me.buttonOK, Me.tabRenameRules})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmRenameRules"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rename Rules"
        Me.tabRenameRules.ResumeLayout(False)
        Me.tabCustomRenameRules.ResumeLayout(False)
        Me.tabFileNamingFrom.ResumeLayout(False)
        Me.tabFileNamingTo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
