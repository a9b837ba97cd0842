''' <summary>
''' Lets the user build a rename format string by appending placeholder tokens, each followed by a
''' space, or free custom text to textboxFormat. Before every append, the current text is pushed
''' onto an undo stack. Undo pops the stack to restore earlier text, and Clear empties both the box
''' and the stack. OK hands the text out through _sRename with an OK result only when it is not
''' blank. The stack is created in Load, so the button handlers depend on Load having run first.
''' </summary>
Public Class frmRegExGenerator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds snapshots of textboxFormat taken before each append; it stays Nothing until the form's
    ''' Load event creates it.
    ''' </summary>
    Private _stackTextBoxEntries As System.Collections.Stack
    ''' <summary>
    ''' Set once by the constructor and read in Load, where True enables the date button.
    ''' </summary>
    Dim _bIsScreenForRenameTo As Boolean
    ''' <summary>
    ''' Written only by OK when the text is not blank, so callers should read it only after an OK
    ''' result.
    ''' </summary>
    Public _sRename As String

#Region " Windows Form Designer generated code "

    Public Sub New(ByVal bIsScreenForRenameTo As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _bIsScreenForRenameTo = bIsScreenForRenameTo
    End Sub

#End Region

    Private Sub buttonTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonTitle.Click
        _stackTextBoxEntries.Push(textboxFormat.Text)
        textboxFormat.AppendText("%TITLE% ")
        buttonUndo.Enabled = True
    End Sub

    Private Sub buttonArtist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonArtist.Click
        _stackTextBoxEntries.Push(textboxFormat.Text)
        textboxFormat.AppendText("%ARTIST% ")
        buttonUndo.Enabled = True
    End Sub

    Private Sub buttonAlbum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonAlbum.Click
        _stackTextBoxEntries.Push(textboxFormat.Text)
        textboxFormat.AppendText("%ALBUM% ")
        buttonUndo.Enabled = True
    End Sub

    Private Sub buttonSeperatorDash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSeperatorDash.Click
        _stackTextBoxEntries.Push(textboxFormat.Text)
        textboxFormat.AppendText("%-% ")
        buttonUndo.Enabled = True
    End Sub

    Private Sub buttonCDNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCDNo.Click
        _stackTextBoxEntries.Push(textboxFormat.Text)
        textboxFormat.AppendText("%CDNO% ")
        buttonUndo.Enabled = True
    End Sub

    Private Sub buttonTrackNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonTrackNo.Click
        _stackTextBoxEntries.Push(textboxFormat.Text)
        textboxFormat.AppendText("%TRACKNO% ")
        buttonUndo.Enabled = True
    End Sub

    ''' <summary>
    ''' Custom text is appended exactly as typed, with no trailing space, and the source box is then
    ''' emptied. An empty custom entry still pushes a snapshot, so the next Undo restores identical
    ''' text.
    ''' </summary>
    Private Sub buttonCustomText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCustomText.Click
        _stackTextBoxEntries.Push(textboxFormat.Text) 'Push existing entries on the stack
        textboxFormat.AppendText(textboxCustomText.Text)
        textboxCustomText.ResetText()
        buttonUndo.Enabled = True
    End Sub

    Private Sub buttonParentDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonParentDirectory.Click
        _stackTextBoxEntries.Push(textboxFormat.Text)
        textboxFormat.AppendText("%PARENTDIR% ")
        buttonUndo.Enabled = True
    End Sub

    Private Sub buttonDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonDate.Click
        _stackTextBoxEntries.Push(textboxFormat.Text) 'Push existing entries on the stack
        textboxFormat.AppendText("%DATE% ")
        buttonUndo.Enabled = True
    End Sub

    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        ' Whitespace-only text counts as a cancel: for "   ", the result is Cancel and _sRename
        ' keeps its previous value.
        If textboxFormat.Text.Trim.Length > 0 Then
            _sRename = textboxFormat.Text
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        Me.Close()
    End Sub

    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmRegExGenerator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _stackTextBoxEntries = New Collections.Stack()
        If _bIsScreenForRenameTo Then
            buttonDate.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each pop returns the text as it was before the latest append. For example, after Title then
    ''' Artist, the first Undo gives "%TITLE% " and the second gives an empty box, which also
    ''' disables Undo.
    ''' </summary>
    Private Sub buttonUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonUndo.Click
        If _stackTextBoxEntries.Count > 0 Then
            ' The non-generic Stack returns Object, so the snapshot is converted back to String.
            Dim sNewEntry As String = Convert.ToString(_stackTextBoxEntries.Pop)
            textboxFormat.Text = sNewEntry

            If _stackTextBoxEntries.Count = 0 Then buttonUndo.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The stack is emptied along with the text, so a Clear itself cannot be undone.
    ''' </summary>
    Private Sub buttonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonClear.Click
        textboxFormat.ResetText()
        _stackTextBoxEntries.Clear()
        buttonUndo.Enabled = False
    End Sub

End Class
