' Keeps the user's settings in fields and saves them to the current-user registry.
' SaveRegistryValues writes each value in the form that LoadRegistryValues reads back: enums and
' CheckState as member names, booleans as "True"/"False" text, the watched directories as one
' pipe-joined string, and the SQL password as hex ciphertext from StringEncryptionProvider. The
' field initializers act as defaults until a load succeeds. Callers change values through the
' properties, and nothing reaches the registry until SaveRegistryValues runs. A load stops at the
' first missing key or value, so fields read before that point keep their loaded values and the
' rest keep whatever they held.
Imports Microsoft.Win32
Imports System.Windows.Forms

''' <summary>
''' Holds all settings in fields. Load fills them from HKCU\SOFTWARE\TallaLia\mp3Toolbox and Save
''' writes them back to the same place.
''' </summary>
Public Class RegistryOperations
    ''' <summary>
    ''' Kept when a load fails before reaching DatabaseType, or when the stored text matches neither
    ''' member name.
    ''' </summary>
    Dim _dbSelectedDatabaseType As DatabaseType = DatabaseType.dbSQLServer
    Dim _sDatabasePath As String = ""
    Dim _sDatabaseName As String = ""
    Dim _authSelectedAuthenticationType As AuthenticationType = _
            AuthenticationType.authWindows
    Dim _sSQLUserID As String = ""
    ''' <summary>
    ''' Held here as plain text. Only the copy written to the registry is encrypted.
    ''' </summary>
    Dim _sSQLUserPassword As String = ""
    Dim _sSQLServerName As String = ""
    Dim _sSQLDirectory As String = ""
    Dim _sCustomRenamePath As String = ""
    Dim _bMP3Extension As Boolean = True
    Dim _bEnablePreview As Boolean = True
    Dim _bEnableUndo As Boolean = True
    Dim _bEnableRenameReadOnly As Boolean = False
    Dim _bEnableReadOnlyRemove As Boolean = False
    Dim _bEnableReadOnlyAdd As Boolean = False
    ''' <summary>
    ''' No initializer, so it starts as CheckState.Unchecked (enum value 0) until a load or a caller
    ''' sets it.
    ''' </summary>
    Dim _csLogging As CheckState
    ''' <summary>
    ''' Stays Nothing until a load finds a non-blank PathsToWatch value or a caller assigns
    ''' ServiceDirectories. SaveRegistryValues accepts Nothing here.
    ''' </summary>
    Dim _sDirectories() As String
    Dim _bPreferID3 As Boolean = True
    ''' <summary>
    ''' Stored and returned exactly as given. Nothing in this class checks the pattern.
    ''' </summary>
    Dim _sDateFormat As String = "MM.DD.YYYY"
    Dim _sEmailAddress As String = ""
    Dim _sSerialNumber As String = ""

    ''' <summary>
    ''' Opens SOFTWARE\TallaLia\mp3Toolbox and its two subkeys read-only, then copies each value
    ''' into its field. Every read calls ToString on GetValue. A missing value is Nothing, so that
    ''' call throws and the empty Catch ends the load at that point. A missing subkey is Nothing
    ''' too, so the next OpenSubKey or GetValue on it throws the same way.
    ''' </summary>
    Public Sub LoadRegistryValues()
        Dim CurrentUser As RegistryKey = Registry.CurrentUser
        Dim objSoftwareKey As RegistryKey
        Dim objTallaLiaKey, objmp3ToolboxKey, objDBRegistryKey, objServiceInfo As RegistryKey

        ' Opened before the Try, so an exception from this call reaches the caller instead of the
        ' empty Catch.
        objSoftwareKey = CurrentUser.OpenSubKey("SOFTWARE")
        Try
            objTallaLiaKey = objSoftwareKey.OpenSubKey("TallaLia")
            objmp3ToolboxKey = _
                    objTallaLiaKey.OpenSubKey("mp3Toolbox")
            Dim encEncryption As New StringEncryptionProvider
            ' The pipe must match the separator SaveRegistryValues places between directory
            ' entries.
            Dim sDelimiter(0) As Char
            sDelimiter(0) = "|"

            'Open the Database Information subkey
            objDBRegistryKey = _
                objmp3ToolboxKey.OpenSubKey("Database Information")

            'Load database type
            If objDBRegistryKey.GetValue("DatabaseType").ToString.CompareTo _
                    ("dbSQLServer") = 0 Then

                ' The stored text must equal the member name that Save writes via ToString.
                ' CompareTo is case-sensitive, so text such as "dbsqlserver" matches neither
                ' branch and the field keeps its current value.
                _dbSelectedDatabaseType = DatabaseType.dbSQLServer

            ElseIf objDBRegistryKey.GetValue("DatabaseType").ToString.CompareTo _
                    ("dbAccess") = 0 Then

                _dbSelectedDatabaseType = DatabaseType.dbAccess

            End If

            'Load database path
            _sDatabasePath = objDBRegistryKey.GetValue("DatabasePath").ToString

            'Load database name
            _sDatabaseName = objDBRegistryKey.GetValue("DatabaseName").ToString

            'Load authentication type
            If objDBRegistryKey.GetValue("AuthenticationType").ToString. _
                    CompareTo("authWindows") = 0 Then

                ' The same name matching as the database type. Unrecognised text leaves the
                ' current authentication type in place.
                _authSelectedAuthenticationType = AuthenticationType.authWindows

            ElseIf objDBRegistryKey.GetValue("AuthenticationType").ToString. _
                    CompareTo("authSQL") = 0 Then

                _authSelectedAuthenticationType = AuthenticationType.authSQL

            End If

            'load SQL User ID
            _sSQLUserID = objDBRegistryKey.GetValue("SQLUserID").ToString

            'load SQL user password
            Dim sEncryptedPassword As String = _
                CType(objDBRegistryKey.GetValue("SQLUserPassword"), String)

            'load SQL Sever Name
            _sSQLServerName = objDBRegistryKey.GetValue("SQLServerName").ToString

            'load SQL directory location
            _sSQLDirectory = objDBRegistryKey.GetValue("SQLDirectory").ToString

            'Open Service information subkey

            objServiceInfo = objmp3ToolboxKey.OpenSubKey("Service Information")
            ' The watched directories live under the Service Information subkey, not under
            ' Database Information.
            Dim sPaths As String = objServiceInfo.GetValue("PathsToWatch").ToString

            ' A blank value leaves _sDirectories as it was. It does not produce a one-element
            ' array holding an empty string.
            If sPaths.Trim.Length > 0 Then

                ' Save stores each entry with exactly one trailing backslash. For example,
                ' "C:\Music\|D:\Mp3\" splits back into {"C:\Music\", "D:\Mp3\"}.
                _sDirectories = sPaths.Split(sDelimiter)

            End If

            ' These values sit directly on the mp3Toolbox key rather than on a subkey.
            _sEmailAddress = objmp3ToolboxKey.GetValue("EmailAddress").ToString
            _sSerialNumber = objmp3ToolboxKey.GetValue("SerialNumber").ToString
            _sCustomRenamePath = _
                objmp3ToolboxKey.GetValue("CustomRenameTypePath").ToString

            _sDateFormat = objmp3ToolboxKey.GetValue("DateFormat").ToString

            ' Convert.ToBoolean accepts "True"/"False" in any letter case. Any other text throws
            ' FormatException, which the empty Catch swallows, so every later field keeps its old
            ' value.
            _bMP3Extension = Convert.ToBoolean _
                (objmp3ToolboxKey.GetValue("MP3Extension").ToString)

            _bEnablePreview = Convert.ToBoolean _
                (objmp3ToolboxKey.GetValue("EnablePreview").ToString)

            _bEnableUndo = Convert.ToBoolean _
                (objmp3ToolboxKey.GetValue("EnableUndo").ToString)

            _bEnableReadOnlyAdd = Convert.ToBoolean _
                (objmp3ToolboxKey.GetValue("EnableReadOnlyAdd").ToString)

            _bEnableReadOnlyRemove = Convert.ToBoolean _
                (objmp3ToolboxKey.GetValue("EnableReadOnlyRemove").ToString)

            ' The registry value is named EnableReadOnlyRename but the field is
            ' _bEnableRenameReadOnly. Save uses the same pairing, so renaming either name means
            ' changing both methods.
            _bEnableRenameReadOnly = Convert.ToBoolean _
                (objmp3ToolboxKey.GetValue("EnableReadOnlyRename").ToString)

            _bPreferID3 = Convert.ToBoolean _
                (objmp3ToolboxKey.GetValue("PreferID3").ToString)

            ' Matched against the CheckState member names that Save writes. Text matching none of
            ' the three leaves _csLogging unchanged.
            If objmp3ToolboxKey.GetValue("Logging").ToString.CompareTo("Checked") = 0 Then
                _csLogging = CheckState.Checked

            ElseIf objmp3ToolboxKey.GetValue("Logging").ToString.CompareTo("Unchecked") = 0 Then
                _csLogging = CheckState.Unchecked

            ElseIf objmp3ToolboxKey.GetValue("Logging").ToString.CompareTo("Indeterminate") = 0 Then
                _csLogging = CheckState.Indeterminate

            End If

            ' Runs after every other read, so a failure here leaves only the password unset. A
            ' missing SQLUserPassword value arrives as Nothing through CType, and DecryptString
            ' then throws on its Length. The passphrase and IV arguments must equal the ones
            ' passed to EncryptString in SaveRegistryValues for the original text to come back.
            _sSQLUserPassword = encEncryption.DecryptString(sEncryptedPassword, _
                    "<ENCRYPTION_PASSPHRASE>", _
                    "<ENCRYPTION_IV_PHRASE>")

        Catch

        Finally
            ' The keys opened before a failed read are closed too.
            For Each objKey As RegistryKey In New RegistryKey() {objServiceInfo, objDBRegistryKey, objmp3ToolboxKey, objTallaLiaKey, objSoftwareKey}
                ' The keys are closed child first. Entries that are Nothing are keys the load
                ' never reached.
                If Not objKey Is Nothing Then objKey.Close()
            Next
            CurrentUser.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Writes every field, using CreateSubKey so the first save builds the key tree that
    ''' LoadRegistryValues expects. There is no Try here, so any registry or encryption exception
    ''' reaches the caller.
    ''' </summary>
    Public Sub SaveRegistryValues()
        Dim CurrentUser As RegistryKey = Registry.CurrentUser
        ' CreateSubKey opens an existing key for writing or creates it if absent.
        Dim objSoftwareKey As RegistryKey = CurrentUser.CreateSubKey("SOFTWARE")
        Dim objTallaLiaKey As RegistryKey = objSoftwareKey.CreateSubKey("TallaLia")
        Dim objmp3ToolboxKey As RegistryKey = objTallaLiaKey.CreateSubKey("mp3Toolbox")
        Dim encEncryption As New StringEncryptionProvider
        Dim objDBRegistryKey As RegistryKey
        Dim objServiceInfoKey As RegistryKey

        ' Encrypted before anything is written. If SQLUserPassword was set to Nothing,
        ' UTF8.GetBytes throws and the registry stays unchanged. An empty password still encrypts
        ' to one padded 16-byte block, stored as 32 hex characters.
        Dim sEncryptedPassword As String = encEncryption.EncryptString( _
                _sSQLUserPassword, "<ENCRYPTION_PASSPHRASE>", _
                "<ENCRYPTION_IV_PHRASE>")

        objDBRegistryKey = objmp3ToolboxKey.CreateSubKey("Database Information")

        'write database information
        objDBRegistryKey.SetValue("DatabaseType", _dbSelectedDatabaseType.ToString)
        ' SetValue rejects Nothing, so a string property set to Nothing makes the save throw
        ' partway through, after the earlier values are already written.
        objDBRegistryKey.SetValue("DatabasePath", _sDatabasePath)
        objDBRegistryKey.SetValue("DatabaseName", _sDatabaseName)
        ' ToString gives "authWindows" or "authSQL", the exact texts that Load compares against.
        objDBRegistryKey.SetValue("AuthenticationType", _authSelectedAuthenticationType.ToString)
        objDBRegistryKey.SetValue("SQLUserID", _sSQLUserID)
        objDBRegistryKey.SetValue("SQLUserPassword", sEncryptedPassword)
        objDBRegistryKey.SetValue("SQLServerName", _sSQLServerName)
        objDBRegistryKey.SetValue("SQLDirectory", _sSQLDirectory)

        ' The watched directories go to this subkey, matching where Load reads PathsToWatch.
        objServiceInfoKey = objmp3ToolboxKey.CreateSubKey("Service Information")

        Dim sUserPaths As String
        Dim sRootChar(0) As Char
        sRootChar(0) = "\"

        If Not _sDirectories Is Nothing Then
            For Each str As String In _sDirectories
                ' Drops entries that are empty, blank, or only backslashes, such as "\\", which
                ' trims to nothing.
                If str.TrimEnd(sRootChar).Trim.Length > 0 Then
                    ' Each entry gets exactly one trailing backslash plus a pipe: both "C:\Music"
                    ' and "C:\Music\\" become "C:\Music\|". sUserPaths starts as Nothing, which &
                    ' treats as an empty string.
                    sUserPaths = sUserPaths & str.TrimEnd(sRootChar) & "\|"

                End If

            Next

        End If

        Dim sDelimiter(0) As Char
        sDelimiter(0) = "|"

        ' When no entry survives the filter, sUserPaths is still Nothing. It is stored as "",
        ' which Load treats as no directories.
        If sUserPaths Is Nothing = False Then
            If sUserPaths.Length > 0 Then
                ' Removes the final separator, so "C:\Music\|D:\Mp3\|" becomes
                ' "C:\Music\|D:\Mp3\". Every kept entry ends in a backslash, so no other pipe sits
                ' at the end.
                sUserPaths = sUserPaths.TrimEnd(sDelimiter)

            End If

        Else
            sUserPaths = ""

        End If

        objServiceInfoKey.SetValue("PathsToWatch", sUserPaths)
        objmp3ToolboxKey.SetValue("EmailAddress", _sEmailAddress)
        objmp3ToolboxKey.SetValue("SerialNumber", _sSerialNumber)


        'write renaming information
        objmp3ToolboxKey.SetValue("CustomRenameTypePath", _sCustomRenamePath)

        'write date format
        objmp3ToolboxKey.SetValue("DateFormat", _sDateFormat)

        ' Boolean.ToString writes "True"/"False", which Convert.ToBoolean reads back during a
        ' load.
        objmp3ToolboxKey.SetValue("MP3Extension", _bMP3Extension.ToString)
        objmp3ToolboxKey.SetValue("EnablePreview", _bEnablePreview.ToString)
        objmp3ToolboxKey.SetValue("EnableUndo", _bEnableUndo.ToString)
        objmp3ToolboxKey.SetValue("EnableReadOnlyAdd", _bEnableReadOnlyAdd.ToString)
        objmp3ToolboxKey.SetValue("EnableReadOnlyRemove", _bEnableReadOnlyRemove.ToString)
        ' The stored name differs from the field name; this must stay paired with the read in
        ' LoadRegistryValues.
        objmp3ToolboxKey.SetValue("EnableReadOnlyRename", _bEnableRenameReadOnly.ToString)
        objmp3ToolboxKey.SetValue("PreferID3", _bPreferID3.ToString)

        ' Writes "Checked", "Unchecked" or "Indeterminate", the three texts Load recognises.
        objmp3ToolboxKey.SetValue("Logging", _csLogging.ToString)

        ' Subkeys are closed before their parent keys, in the reverse order they were opened.
        objDBRegistryKey.Close()
        objServiceInfoKey.Close()
        objmp3ToolboxKey.Close()
        objTallaLiaKey.Close()
        objSoftwareKey.Close()
        CurrentUser.Close()

    End Sub

#Region "Properties"

    Public Property SelectedDatabaseType() As DatabaseType
        Get
            Return _dbSelectedDatabaseType

        End Get
        Set(ByVal Value As DatabaseType)
            _dbSelectedDatabaseType = Value

        End Set
    End Property

    Public Property DatabasePath() As String
        Get
            Return _sDatabasePath

        End Get
        Set(ByVal Value As String)
            _sDatabasePath = Value

        End Set
    End Property

    Public Property DatabaseName() As String
        Get
            Return _sDatabaseName

        End Get
        Set(ByVal Value As String)
            _sDatabaseName = Value

        End Set
    End Property

    Public Property SelectedAuthenticationType() As AuthenticationType
        Get
            Return _authSelectedAuthenticationType

        End Get
        Set(ByVal Value As AuthenticationType)
            _authSelectedAuthenticationType = Value

        End Set
    End Property

    Public Property SQLUserID() As String
        Get
            Return _sSQLUserID

        End Get
        Set(ByVal Value As String)
            _sSQLUserID = Value

        End Set
    End Property

    ''' <summary>
    ''' Get and set work on plain text. Encryption happens only inside SaveRegistryValues, so
    ''' reading this after a failed decrypt returns the previous value.
    ''' </summary>
    Public Property SQLUserPassword() As String
        Get
            Return _sSQLUserPassword

        End Get
        Set(ByVal Value As String)
            _sSQLUserPassword = Value

        End Set
    End Property

    Public Property SQLServerName() As String
        Get
            Return _sSQLServerName

        End Get
        Set(ByVal Value As String)
            _sSQLServerName = Value

        End Set
    End Property

    Public Property SQLDirectory() As String
        Get
            Return _sSQLDirectory

        End Get
        Set(ByVal Value As String)
            _sSQLDirectory = Value

        End Set
    End Property

    Public Property CustomRenameTypePath() As String
        Get
            Return _sCustomRenamePath

        End Get
        Set(ByVal Value As String)
            _sCustomRenamePath = Value

        End Set
    End Property

    Public Property MP3Extension() As Boolean
        Get
            Return _bMP3Extension

        End Get
        Set(ByVal Value As Boolean)
            _bMP3Extension = Value

        End Set
    End Property

    ''' <summary>
    ''' Only the three CheckState member names survive a save and load round trip.
    ''' </summary>
    Public Property Logging() As CheckState
        Get
            Return _csLogging

        End Get
        Set(ByVal Value As CheckState)
            _csLogging = Value

        End Set
    End Property

    ''' <summary>
    ''' Returns the stored array itself, so changing its elements changes what the next save writes.
    ''' Blank entries are dropped on save.
    ''' </summary>
    Public Property ServiceDirectories() As String()
        Get
            Return _sDirectories

        End Get

        Set(ByVal Value As String())
            _sDirectories = Value

        End Set

    End Property

    Public Property EnablePreview() As Boolean
        Get
            Return _bEnablePreview

        End Get

        Set(ByVal Value As Boolean)
            _bEnablePreview = Value

        End Set

    End Property

    Public Property EnableUndo() As Boolean
        Get
            Return _bEnableUndo

        End Get

        Set(ByVal Value As Boolean)
            _bEnableUndo = Value

        End Set

    End Property

    Public Property EnableRenameReadOnly() As Boolean
        Get
            Return _bEnableRenameReadOnly

        End Get

        Set(ByVal Value As Boolean)
            _bEnableRenameReadOnly = Value

        End Set

    End Property

    Public Property EnableReadOnlyRemove() As Boolean
        Get
            Return _bEnableReadOnlyRemove

        End Get

        Set(ByVal Value As Boolean)
            _bEnableReadOnlyRemove = Value

        End Set

    End Property

    Public Property EnableReadOnlyAdd() As Boolean
        Get
            Return _bEnableReadOnlyAdd

        End Get

        Set(ByVal Value As Boolean)
            _bEnableReadOnlyAdd = Value

        End Set

    End Property

    Public Property PreferID3() As Boolean
        Get
            Return _bPreferID3

        End Get

        Set(ByVal Value As Boolean)
            _bPreferID3 = Value

        End Set

    End Property

    Public Property DateFormat() As String
        Get
            Return _sDateFormat

        End Get

        Set(ByVal Value As String)
            _sDateFormat = Value

        End Set

    End Property

    Public Property EmailAddress() As String
        Get
            Return _sEmailAddress

        End Get

        Set(ByVal Value As String)
            _sEmailAddress = Value

        End Set

    End Property

    Public Property SerialNumber() As String
        Get
            Return _sSerialNumber

        End Get

        Set(ByVal Value As String)
            _sSerialNumber = Value

        End Set

    End Property

#End Region

End Class
