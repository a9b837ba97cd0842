<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegExGenerator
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.textboxFormat = New System.Windows.Forms.TextBox()
        Me.buttonOK = New System.Windows.Forms.Button()
        Me.buttonCancel = New System.Windows.Forms.Button()
        Me.groupFields = New System.Windows.Forms.GroupBox()
        Me.buttonSeperatorDash = New System.Windows.Forms.Button()
        Me.buttonTrackNo = New System.Windows.Forms.Button()
        Me.buttonCDNo = New System.Windows.Forms.Button()
        Me.buttonTitle = New System.Windows.Forms.Button()
        Me.buttonAlbum = New System.Windows.Forms.Button()
        Me.buttonArtist = New System.Windows.Forms.Button()
        Me.groupEditing = New System.Windows.Forms.GroupBox()
        Me.buttonUndo = New System.Windows.Forms.Button()
        Me.buttonClear = New System.Windows.Forms.Button()
        Me.buttonCustomText = New System.Windows.Forms.Button()
        Me.textboxCustomText = New System.Windows.Forms.TextBox()
        Me.buttonParentDirectory = New System.Windows.Forms.Button()
        Me.buttonDate = New System.Windows.Forms.Button()
        Me.groupFields.SuspendLayout()
        Me.groupEditing.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Location = New System.Drawing.Point(8, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Format:"
        '
        'textboxFormat
        '
        Me.textboxFormat.Location = New System.Drawing.Point(56, 8)
        Me.textboxFormat.Name = "textboxFormat"
        Me.textboxFormat.ReadOnly = True
        Me.textboxFormat.Size = New System.Drawing.Size(288, 20)
        Me.textboxFormat.TabIndex = 1
        Me.textboxFormat.Text = ""
        '
        'buttonOK
        '
        Me.buttonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonOK.Location = New System.Drawing.Point(184, 256)
        Me.buttonOK.Name = "buttonOK"
        Me.buttonOK.TabIndex = 2
        Me.buttonOK.Text = "OK"
        '
        'buttonCancel
        '
        Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCancel.Location = New System.Drawing.Point(269, 256)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.TabIndex = 3
        Me.buttonCancel.Text = "Cancel"
        '
        'groupFields
        '
        Me.groupFields.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonDate, Me.buttonParentDirectory, Me.textboxCustomText, Me.buttonCustomText, Me.buttonSeperatorDash, Me.buttonTrackNo, Me.buttonCDNo, Me.buttonTitle, Me.buttonAlbum, Me.buttonArtist})
        Me.groupFields.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupFields.Location = New System.Drawing.Point(8, 40)
        Me.groupFields.Name = "groupFields"
        Me.groupFields.Size = New System.Drawing.Size(336, 152)
        Me.groupFields.TabIndex = 4
        Me.groupFields.TabStop = False
        Me.groupFields.Text = "Fields"
        '
        'buttonSeperatorDash
        '
        Me.buttonSeperatorDash.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonSeperatorDash.Location = New System.Drawing.Point(224, 56)
        Me.buttonSeperatorDash.Name = "buttonSeperatorDash"
        Me.buttonSeperatorDash.Size = New System.Drawing.Size(96, 23)
        Me.buttonSeperatorDash.TabIndex = 11
        Me.buttonSeperatorDash.Text = "Seperator (-)"
        '
        'buttonTrackNo
        '
        Me.buttonTrackNo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonTrackNo.Location = New System.Drawing.Point(16, 56)
        Me.buttonTrackNo.Name = "buttonTrackNo"
        Me.buttonTrackNo.Size = New System.Drawing.Size(96, 23)
        Me.buttonTrackNo.TabIndex = 8
        Me.buttonTrackNo.Text = "Track Number"
        '
        'buttonCDNo
        '
        Me.buttonCDNo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCDNo.Location = New System.Drawing.Point(120, 56)
        Me.buttonCDNo.Name = "buttonCDNo"
        Me.buttonCDNo.Size = New System.Drawing.Size(96, 23)
        Me.buttonCDNo.TabIndex = 6
        Me.buttonCDNo.Text = "CD Number"
        '
        'buttonTitle
        '
        Me.buttonTitle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonTitle.Location = New System.Drawing.Point(224, 24)
        Me.buttonTitle.Name = "buttonTitle"
        Me.buttonTitle.Size = New System.Drawing.Size(96, 23)
        Me.buttonTitle.TabIndex = 3
        Me.buttonTitle.Text = "Title"
        '
        'buttonAlbum
        '
        Me.buttonAlbum.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonAlbum.Location = New System.Drawing.Point(120, 24)
        Me.buttonAlbum.Name = "buttonAlbum"
        Me.buttonAlbum.Size = New System.Drawing.Size(96, 23)
        Me.buttonAlbum.TabIndex = 2
        Me.buttonAlbum.Text = "Album"
        '
        'buttonArtist
        '
        Me.buttonArtist.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonArtist.Location = New System.Drawing.Point(16, 24)
        Me.buttonArtist.Name = "buttonArtist"
        Me.buttonArtist.Size = New System.Drawing.Size(96, 23)
        Me.buttonArtist.TabIndex = 0
        Me.buttonArtist.Text = "Artist"
        '
        'groupEditing
        '
        Me.groupEditing.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonUndo, Me.buttonClear})
        Me.groupEditing.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupEditing.Location = New System.Drawing.Point(8, 200)
        Me.groupEditing.Name = "groupEditing"
        Me.groupEditing.Size = New System.Drawing.Size(336, 48)
        Me.groupEditing.TabIndex = 5
        Me.groupEditing.TabStop = False
        '
        'buttonUndo
        '
        Me.buttonUndo.Enabled = False
        Me.buttonUndo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonUndo.Location = New System.Drawing.Point(176, 16)
        Me.buttonUndo.Name = "buttonUndo"
        Me.buttonUndo.Size = New System.Drawing.Size(88, 23)
        Me.buttonUndo.TabIndex = 1
        Me.buttonUndo.Text = "Undo Last"
        '
        'buttonClear
        '
        Me.buttonClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonClear.Location = New System.Drawing.Point(72, 16)
        Me.buttonClear.Name = "buttonClear"
        Me.buttonClear.Size = New System.Drawing.Size(88, 24)
        Me.buttonClear.TabIndex = 0
        Me.buttonClear.Text = "Clear Entries"
        '
        'buttonCustomText
        '
        Me.buttonCustomText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonCustomText.Location = New System.Drawing.Point(224, 120)
        Me.buttonCustomText.Name = "buttonCustomText"
        Me.buttonCustomText.Size = New System.Drawing.Size(96, 23)
        Me.buttonCustomText.TabIndex = 12
        Me.buttonCustomText.Text = "Custom Text"
        '
        'textboxCustomText
        '
        Me.textboxCustomText.Location = New System.Drawing.Point(16, 120)
        Me.textboxCustomText.Name = "textboxCustomText"
        Me.textboxCustomText.Size = New System.Drawing.Size(200, 20)
        Me.textboxCustomText.TabIndex = 13
        Me.textboxCustomText.Text = ""
        '
        'buttonParentDirectory
        '
        Me.buttonParentDirectory.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonParentDirectory.Location = New System.Drawing.Point(16, 88)
        Me.buttonParentDirectory.Name = "buttonParentDirectory"
        Me.buttonParentDirectory.Size = New System.Drawing.Size(96, 23)
        Me.buttonParentDirectory.TabIndex = 14
        Me.buttonParentDirectory.Text = "Parent Directory"
        '
        'buttonDate
        '
        Me.buttonDate.Enabled = False
        Me.buttonDate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonDate.Location = New System.Drawing.Point(120, 88)
        Me.buttonDate.Name = "buttonDate"
        Me.buttonDate.Size = New System.Drawing.Size(96, 23)
        Me.buttonDate.TabIndex = 15
        Me.buttonDate.Text = "Date"
        '
        'frmRegExGenerator
        '
        Me.AcceptButton = Me.buttonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.buttonCancel
        Me.ClientSize = New System.Drawing.Size(354, 288)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.groupEditing, Me.groupFields, Me.buttonCancel, Me.buttonOK, Me.textboxFormat, Me.Label1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegExGenerator"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rule Generator"
        Me.groupFields.ResumeLayout(False)
        Me.groupEditing.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents buttonClear As System.Windows.Forms.Button
    Friend WithEvents buttonCancel As System.Windows.Forms.Button
    Friend WithEvents buttonOK As System.Windows.Forms.Button
    Friend WithEvents buttonTrackNo As System.Windows.Forms.Button
    Friend WithEvents buttonTitle As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents buttonAlbum As System.Windows.Forms.Button
    Friend WithEvents buttonArtist As System.Windows.Forms.Button
    Friend WithEvents buttonCDNo As System.Windows.Forms.Button
    Friend WithEvents textboxFormat As System.Windows.Forms.TextBox
    Friend WithEvents buttonSeperatorDash As System.Windows.Forms.Button
    Friend WithEvents groupFields As System.Windows.Forms.GroupBox
    Friend WithEvents groupEditing As System.Windows.Forms.GroupBox
    Friend WithEvents buttonDate As System.Windows.Forms.Button
    Friend WithEvents buttonUndo As System.Windows.Forms.Button
    Friend WithEvents buttonCustomText As System.Windows.Forms.Button
    Friend WithEvents textboxCustomText As System.Windows.Forms.TextBox
    Friend WithEvents buttonParentDirectory As System.Windows.Forms.Button
End Class
