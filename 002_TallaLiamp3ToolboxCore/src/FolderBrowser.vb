''' <summary>
''' Asks the user for a folder, in a dialog owned by the window whose handle it is given.
''' </summary>
Public Class FolderBrowser
    ''' <summary>
    ''' Where the dialog starts; the values are the shell's CSIDL numbers, which
    ''' Environment.SpecialFolder shares.
    ''' </summary>
    Public Enum START_LOCATION
        CSIDL_DESKTOP = 0
    End Enum

    Private _hOwner As IntPtr
    Private _sTitle As String = ""
    Private _bNewUI As Boolean = False
    Private _bShowStatus As Boolean = False

    Public Sub New(ByVal ownerHandle As IntPtr)
        _hOwner = ownerHandle
    End Sub

    Public Property Title() As String
        Get
            Return _sTitle
        End Get
        Set(ByVal Value As String)
            _sTitle = Value
        End Set
    End Property

    ''' <summary>
    ''' The newer dialog style, which offers a button to make a new folder.
    ''' </summary>
    Public Property NewUI() As Boolean
        Get
            Return _bNewUI
        End Get
        Set(ByVal Value As Boolean)
            _bNewUI = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept for callers; the dialog has no status line.
    ''' </summary>
    Public Property ShowStatus() As Boolean
        Get
            Return _bShowStatus
        End Get
        Set(ByVal Value As Boolean)
            _bShowStatus = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the chosen folder, or "" when the dialog is cancelled.
    ''' </summary>
    Public Function Browse(ByVal location As START_LOCATION) As String
        Using dlgFolder As New FolderBrowserDialog
            dlgFolder.Description = _sTitle
            dlgFolder.ShowNewFolderButton = _bNewUI
            dlgFolder.RootFolder = CType(location, Environment.SpecialFolder)
            If dlgFolder.ShowDialog(Control.FromHandle(_hOwner)) = DialogResult.OK Then
                Return dlgFolder.SelectedPath
            End If
        End Using
        Return ""
    End Function
End Class
