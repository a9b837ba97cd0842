' Runs the main window of an MP3 toolbox that does two long jobs, cataloging and renaming. Each
' job starts from a button handler that builds a DirectoryWalker with a per-file callback and a
' completion callback, then queues its Walk on the thread pool. Cataloging reads each file's MP3
' header and ID3 tag into an MP3Database opened from the registry settings. Renaming hands each
' file to InnoTag and either collects old and new names for a preview, or renames at once while
' recording the earlier names and tags in six parallel undo lists. Both jobs share the start tick,
' the log list box and the same menus, which stay disabled until the completion callback enables
' them again. Rename rules are loaded from XML when the form loads and saved when it closes, and a
' web service login and per-user counter bound the trial renames.
Imports TallaLia.mp3Toolbox.Library
Imports TallaLia.mp3Toolbox.Core
Imports TallaLia.mp3Toolbox.mp3ToolboxWS
Imports Interop.ID3COM

Imports System.Net
Imports System.Threading

Imports System.IO
Imports System.Xml

Public Class frmMain

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	''' <summary>
	''' Created anew in buttonCatalog_Click from the chosen database type; InsertFileIntoDatabase
	''' adds rows to it and OnCatalogComplete calls UpdateDB on it.
	''' </summary>
	Private _dbMP3Database As MP3Database
	''' <summary>
	''' Files added in the current catalog run; shown in labelAddedActual and set back to zero by
	''' OnCatalogComplete.
	''' </summary>
	Private _iFileAddedCount As Integer = 0
	''' <summary>
	''' Ticks taken when either job starts; the catalog and rename elapsed-time labels both measure
	''' from this one value.
	''' </summary>
	Private _lTimerStart As Long = 0
	Private _lTimerEnd As Long = 0
	''' <summary>
	''' Rule count written as NumElements when saving; it comes from the XML file or from the rename
	''' rules dialog, together with _customRename.
	''' </summary>
	Private _iCustomRenameCount As Integer = 0

	' Trial Version variables
	Private _iLoginID As Integer = 0
	''' <summary>
	''' Sent with the login request in frmMain_Load and exposed through ProductID.
	''' </summary>
	Private _sProductID As String = "TBX-010-FRE"
	Private _sProductVersion As String = "Free"
	''' <summary>
	''' Settings loaded from the registry in frmMain_Load and saved in frmMain_Closing; the whole
	''' object is replaced when the options dialog returns OK.
	''' </summary>
	Private _regAllSuperID3 As RegistryOperations
	''' <summary>
	''' Renames already counted by the web service for this user, fetched after login; added to the
	''' session total in every trial check.
	''' </summary>
	Private _iFreeVersionCounter As Integer = 0
	''' <summary>
	''' Renames counted in this session through renameCounter; sent with the logout call.
	''' </summary>
	Private _totalRenames As Integer = 0

	''' <summary>
	''' String replacement rules handed to InnoTag for each file. Loading a file with zero rules
	''' leaves a one-slot array holding Nothing.
	''' </summary>
	Private _customRename() As CustomRenameType
	''' <summary>
	''' Filled from the FormatOriginal and FormatRename sections of the rules file and passed to
	''' InnoTag along with the rules.
	''' </summary>
	Private _alFormatOriginal As ArrayList
	Private _alFormatRename As ArrayList
	''' <summary>
	''' In preview mode the first list receives full old paths and the second full new paths, one
	''' entry per file, in walk order.
	''' </summary>
	Private _alPreviewList1, _alPreviewList2 As ArrayList
	''' <summary>
	''' Undo lists kept index-aligned: 1 old path, 2 new path, 3 artist, 4 title, 5 album, 6 track
	''' number. SaveXMLUndo reads entry i from all six, so none may be shorter than the first.
	''' </summary>
	Private _alUndoList1, _alUndoList2 As ArrayList
	Private _alUndoList3, _alUndoList4 As ArrayList
	Private _alUndoList5, _alUndoList6 As ArrayList

	''' <summary>
	''' Trial rename limit. The remaining count is this minus renameCounter minus globalCounter, so
	''' 200 - 30 - 150 leaves 20.
	''' </summary>
	Public Const intRenameLimit As Integer = 200

	''' <summary>
	''' The single-threaded apartment is needed by Windows Forms dialogs and by the ID3 COM objects
	''' used on this thread.
	''' </summary>
	<STAThread()> Public Shared Sub Main()
		Application.Run(New frmMain())
	End Sub

	Public ReadOnly Property globalCounter() As Integer
		Get
			Return _iFreeVersionCounter
		End Get
	End Property

	''' <summary>
	''' The setter adds rather than assigns: a positive value is added to the session total, while
	''' zero or a negative value adds one. Writing 25 to a total of 30 gives 55, and every write
	''' refreshes the trial label.
	''' </summary>
	Public Property renameCounter() As Integer
		Set(ByVal Value As Integer)
			If Value > 0 Then
				_totalRenames = _totalRenames + Value
			Else
				_totalRenames = _totalRenames + 1
			End If
			updateTrialLabel()
		End Set
		Get
			Return _totalRenames
		End Get
	End Property

	''' <summary>
	''' With renameCounter 30 and globalCounter 150 the label reads TRIAL VERSION: 20 renames left.
	''' </summary>
	Private Sub updateTrialLabel()
		lblTrialInfo.Visible = True
		lblTrialInfo.Text = "TRIAL VERSION: " & Convert.ToString((intRenameLimit - renameCounter - globalCounter)) & " renames left"
	End Sub

	Public ReadOnly Property ProductID() As String
		Get
			Return _sProductID
		End Get
	End Property

	''' <summary>
	''' These properties expose the preview and undo lists to other forms; a setter replaces the
	''' list object, so a caller still holding the old reference no longer sees new entries.
	''' </summary>
	Public Property FileNameOLD() As ArrayList
		Set(ByVal Value As ArrayList)
			_alPreviewList1 = Value
		End Set
		Get
			Return _alPreviewList1
		End Get
	End Property

	Public Property FileNameNEW() As ArrayList
		Set(ByVal Value As ArrayList)
			_alPreviewList2 = Value
		End Set
		Get
			Return _alPreviewList2
		End Get
	End Property

	Public Property FileNameOLDUndo() As ArrayList
		Set(ByVal Value As ArrayList)
			_alUndoList1 = Value
		End Set
		Get
			Return _alUndoList1
		End Get
	End Property

	Public Property FileNameNEWUndo() As ArrayList
		Set(ByVal Value As ArrayList)
			_alUndoList2 = Value
		End Set
		Get
			Return _alUndoList2
		End Get
	End Property

	Public Property ID3ArtistOLDUndo() As ArrayList
		Set(ByVal Value As ArrayList)
			_alUndoList3 = Value
		End Set
		Get
			Return _alUndoList3
		End Get
	End Property

	Public Property ID3TitleOLDUndo() As ArrayList
		Set(ByVal Value As ArrayList)
			_alUndoList4 = Value
		End Set
		Get
			Return _alUndoList4
		End Get
	End Property

	Public Property ID3AlbumOLDUndo() As ArrayList
		Set(ByVal Value As ArrayList)
			_alUndoList5 = Value
		End Set
		Get
			Return _alUndoList5
		End Get
	End Property

	Public Property ID3TrackNumberOLDUndo() As ArrayList
		Set(ByVal Value As ArrayList)
			_alUndoList6 = Value
		End Set
		Get
			Return _alUndoList6
		End Get
	End Property

	''' <summary>
	''' Replacing this object changes the settings used by every later job and by the close handler.
	''' </summary>
	Public Property RegistryInfo() As RegistryOperations
		Set(ByVal Value As RegistryOperations)
			_regAllSuperID3 = Value
		End Set
		Get
			Return _regAllSuperID3
		End Get
	End Property

	''' <summary>
	''' Logging is a three-state check box: Checked shows only level 2 messages, Indeterminate only
	''' level 1 messages, and Unchecked shows none. Error messages elsewhere in this form are logged
	''' for both Checked and Indeterminate.
	''' </summary>
	Public Sub appendToLog(ByVal text As String, ByVal level As Byte)
		If _regAllSuperID3.Logging = CheckState.Checked And level = 2 Then
			listboxLog.Items.Add(text)
		End If
		If _regAllSuperID3.Logging = CheckState.Indeterminate And level = 1 Then
			listboxLog.Items.Add(text)
		End If
	End Sub

	''' <summary>
	''' Per-file callback for the catalog walk. It updates the progress labels and reads the MP3
	''' header; when that succeeds it adds one database row with the header values, the tag's
	''' artist, title and genre, and the folder path. Artist and title fall back to unknown when the
	''' tag leaves them empty. Any failure while adding sets bCancel, which goes back to the walker
	''' by reference.
	''' </summary>
	Public Sub InsertFileIntoDatabase(ByVal fiFile As System.IO.FileInfo, ByVal iLevel As Int32, ByRef bCancel As Boolean)
		Dim bmp3Header As Boolean
		Dim asArtist As String = "unknown"
		Dim asPath As String
		Dim asTitle As String = "unknown"

		Dim mp3header As New MP3Header
		Dim oTag As ID3ComTag = New ID3ComTagClass

		' VolumeInfo gets the parent folder as a URI ending in a backslash; its volume type
		' decides below which path is stored.
		Dim vDirInfo As New VolumeInfo(New Uri(Directory.GetParent(fiFile.FullName).FullName & "\"))

		labelCurrentSongNumberCatalogActual.Text = progressTotalCatalog.Value.ToString
		labelCurrentSongNumberCatalogActual.Refresh()
		' Strips the directory and its separator: for C:\Music\a.mp3 the directory C:\Music has
		' length 8, so nine characters go and a.mp3 remains.
		labelCurrentFilenameCatalogActual.Text = fiFile.FullName.Remove(0, fiFile.DirectoryName.Length + 1)
		labelCurrentFilenameCatalogActual.Refresh()
		_lTimerEnd = DateTime.Now.Ticks()
		' The format gives at least one integer digit and three decimals, so 90 seconds shows as
		' 1.500 minutes.
		labelElapsedCatalogTimeActual.Text = String.Format("{0:###0.000}", TimeSpan.FromTicks(_lTimerEnd - _lTimerStart).TotalMinutes) + " minutes"
		labelElapsedCatalogTimeActual.Refresh()

		oTag.Link(fiFile.FullName)
		' Returns False for a file the header reader rejects, which may depend on the configured
		' extension. Such a file adds no row but still advances the progress bar below.
		bmp3Header = mp3header.ReadMP3Information(fiFile.FullName, _regAllSuperID3.MP3Extension)

		If bmp3Header = True Then
			Try
				If oTag.Artist <> "" Then
					asArtist = oTag.Artist
				End If

				If oTag.Title <> "" Then
					asTitle = oTag.Title
				End If

				' Local folders are stored as their full path with a trailing backslash, UNC
				' shares as the path VolumeInfo reports.
				If vDirInfo.VolumeType = VolumeTypes.Local Then
					asPath = Directory.GetParent(fiFile.FullName).FullName & "\"
				ElseIf vDirInfo.VolumeType = VolumeTypes.UNC Then
					asPath = vDirInfo.UncPath
				End If
				' The file size is narrowed to Int32 here; Convert.ToInt32 throws
				' OverflowException for sizes above Int32.MaxValue, which lands in the general
				' catch.
				_dbMP3Database.AddRow(mp3header.strFileName, Convert.ToInt32(mp3header.lngFileSize), _
					mp3header.intBitRate, mp3header.intFrequency, mp3header.strMode, mp3header.strLengthFormatted, _
					mp3header.intLength, asArtist, asTitle, oTag.Genre, asPath)
				_iFileAddedCount = _iFileAddedCount + 1
				labelAddedActual.Text = _iFileAddedCount.ToString
				labelAddedActual.Refresh()

				If _regAllSuperID3.Logging = CheckState.Checked Then
					listboxLog.Items.Add("Added to catalog: " & fiFile.FullName)
				End If
			Catch ex As MP3DatabaseException
				If _regAllSuperID3.Logging <> CheckState.Unchecked Then
					listboxLog.Items.Add("Did not add to catalog: " & fiFile.FullName)
					listboxLog.Items.Add(ex.Message)
				End If
				bCancel = True
			Catch ex2 As Exception
				MessageBox.Show("Error Message: " & ex2.Message, "An Error Occurred", MessageBoxButtons.OK, MessageBoxIcon.Error)
				If _regAllSuperID3.Logging <> CheckState.Unchecked Then
					listboxLog.Items.Add("Did not add to catalog: " & fiFile.FullName)
					listboxLog.Items.Add("Error message: " & ex2.Message)
				End If
				bCancel = True
			End Try
		End If

		' Steps once for every visited file, matching the Maximum that buttonCatalog_Click set
		' from NumberOfFiles.
		progressTotalCatalog.PerformStep()
		progressTotalCatalog.Refresh()
		labelNumberSongsToAddActual.Refresh()
	End Sub

	''' <summary>
	''' Per-file callback for the rename walk. A readable MP3 is handed to InnoTag with the current
	''' rules and formats, and the renamed and tagged counters kept in label text are parsed and
	''' raised. In preview mode only the old and new names are collected. Otherwise the old name and
	''' four tag values are recorded, the file is renamed and the new name recorded, so the six undo
	''' lists grow in step.
	''' </summary>
	Public Sub ProcessAllFileInfo(ByVal fiFile As System.IO.FileInfo, ByVal iLevel As Int32, ByRef bCancel As Boolean)
		Dim bmp3Header As Boolean
		Dim mp3header As New MP3Header

		bmp3Header = mp3header.ReadMP3Information(fiFile.FullName, _regAllSuperID3.MP3Extension)
		_lTimerEnd = DateTime.Now.Ticks()
		labelElapsedRenameTimeActual.Text = String.Format("{0:###0.000}", TimeSpan.FromTicks(_lTimerEnd - _lTimerStart).TotalMinutes) & " minutes"
		labelElapsedRenameTimeActual.Refresh()
		labelCurrentSongNumberActual.Text = progressTotalRename.Value.ToString
		labelCurrentSongNumberActual.Refresh()
		labelCurrentFilenameActual.Text = fiFile.Name

		If bmp3Header = True Then
			Dim itTag As InnoTag = New InnoTag(fiFile, _customRename, _alFormatOriginal, _alFormatRename, _regAllSuperID3)

			' A failed init is only logged; the checks that follow still run on the same InnoTag.
			If itTag.init() = False Then
				If _regAllSuperID3.Logging = CheckState.Checked Or _regAllSuperID3.Logging = CheckState.Indeterminate Then
					listboxLog.Items.Add("File was skipped: " & fiFile.Name)
				End If
			End If

			If itTag.wasRenamed Then
				' An empty label counts as zero, so the first hit writes 1. The text is parsed as
				' Int16, so a count above 32767 throws OverflowException.
				If labelRenamedActual.Text.Trim.Length = 0 Then
					labelRenamedActual.Text = "1"
				Else
					labelRenamedActual.Text = Convert.ToString(Convert.ToInt16(labelRenamedActual.Text) + 1)
				End If
			End If
			If itTag.wasTagged Then
				If labelAddedID3Actual.Text.Trim.Length = 0 Then
					labelAddedID3Actual.Text = "1"
				Else
					labelAddedID3Actual.Text = Convert.ToString(Convert.ToInt16(labelAddedID3Actual.Text) + 1)
				End If
			End If

			' Preview builds full paths from the directory and the names InnoTag reports, without
			' touching the file.
			If _regAllSuperID3.EnablePreview Then
				_alPreviewList1.Add(fiFile.DirectoryName & "\" & itTag.OldFilename)
				_alPreviewList2.Add(fiFile.DirectoryName & "\" & itTag.NEWFilename)
			Else
				' The old name and tag values are captured before rename() so an undo file can
				' restore them; the new name is read afterwards, once InnoTag has applied it.
				_alUndoList1.Add(fiFile.DirectoryName & "\" & itTag.OldFilename)
				_alUndoList3.Add(itTag.ID3Artist)
				_alUndoList4.Add(itTag.ID3SongName)
				_alUndoList5.Add(itTag.ID3Album)
				_alUndoList6.Add(itTag.ID3TrackNo)
				itTag.rename()
				_alUndoList2.Add(fiFile.DirectoryName & "\" & itTag.NEWFilename)
			End If
		End If

		progressTotalRename.PerformStep()
	End Sub

	''' <summary>
	''' Completion callback for the rename walk, also called directly when the trial check stops a
	''' run. It logs a summary. In preview mode it shows the preview dialog and, on OK with undo
	''' enabled, saves an undo file; without preview it saves the undo file at once when undo is
	''' enabled. Last, it clears the rename labels and enables every control that buttonRename_Click
	''' disabled.
	''' </summary>
	Public Sub OnRenameComplete()
		_lTimerEnd = DateTime.Now.Ticks()
		labelElapsedRenameTimeActual.Text = String.Format("{0:###0.000}", TimeSpan.FromTicks(_lTimerEnd - _lTimerStart).TotalMinutes) & " minutes"
		If _regAllSuperID3.Logging = CheckState.Checked Then
			listboxLog.Items.Add("Elapsed rename time   : " & labelElapsedRenameTimeActual.Text)
			listboxLog.Items.Add("Total Number of Songs : " & labelNumberSongsToRenameActual.Text)
			If _regAllSuperID3.EnablePreview Then
				listboxLog.Items.Add("Files to be tagged   : " & labelAddedID3Actual.Text)
				listboxLog.Items.Add("Files to be renamed  : " & labelRenamedActual.Text)
			Else
				listboxLog.Items.Add("Files tagged         : " & labelAddedID3Actual.Text)
				listboxLog.Items.Add("Files renamed        : " & labelRenamedActual.Text)
			End If
		End If

		If _regAllSuperID3.EnablePreview Then

			Dim preview As New frmPreviewUndo
			preview.Text = "Preview Mode"

			If preview.ShowDialog(Me) = DialogResult.OK Then
				If _regAllSuperID3.EnableUndo = True Then
					' Builds a name of the form Rename Undo (year.month.day time).undo. Month and
					' day are not zero-padded, and colons in the long time string become dots
					' because Windows file names cannot contain colons. The bare name is saved
					' relative to the current directory.
					Dim sDate(6) As String
					Dim sFilename As String
					sDate(0) = DateTime.Now.Year.ToString
					sDate(1) = "."
					sDate(2) = DateTime.Now.Month.ToString
					sDate(3) = "."
					sDate(4) = DateTime.Now.Day.ToString
					sDate(5) = " "
					sDate(6) = DateTime.Now.ToLongTimeString.Replace(":", ".")
					sFilename = String.Concat(sDate)
					sFilename = "Rename Undo (" & sFilename.Trim & ").undo"
					SaveXMLUndo(sFilename)
				End If
			End If

		Else
			' Same name scheme as the preview branch.
			If _regAllSuperID3.EnableUndo = True Then
				Dim sDate(6) As String
				Dim sFilename As String
				sDate(0) = DateTime.Now.Year.ToString
				sDate(1) = "."
				sDate(2) = DateTime.Now.Month.ToString
				sDate(3) = "."
				sDate(4) = DateTime.Now.Day.ToString
				sDate(5) = " "
				sDate(6) = DateTime.Now.ToLongTimeString.Replace(":", ".")
				sFilename = String.Concat(sDate)
				sFilename = "Rename Undo (" & sFilename.Trim & ").undo"
				SaveXMLUndo(sFilename)
			End If
		End If

		' Clearing the labels here leaves the next run to start from the 0 that buttonRename_Click
		' writes.
		progressTotalRename.Value = 0
		labelNumberSongsToRenameActual.Text = ""
		labelCurrentSongNumberActual.Text = ""
		labelCurrentFilenameActual.Text = ""
		labelRenamedActual.Text = ""
		labelAddedID3Actual.Text = ""
		labelElapsedRenameTimeActual.Text = ""

		menuFileOpenUndo.Enabled = True
		menuFileSaveLog.Enabled = True
		menuToolsOptions.Enabled = True
		menuToolsRenaming.Enabled = True

		buttonSourceDirectoryRename.Enabled = True
		buttonRename.Enabled = True
		checkboxRecurseRename.Enabled = True
		textboxSourceRenameDirectory.Enabled = True

	End Sub

	''' <summary>
	''' Completion callback for the catalog walk. UpdateDB writes the collected rows; if it throws
	''' MP3DatabaseException, the label resets and summary are skipped and only the message is
	''' logged, but the controls are enabled either way. labelAddedActual keeps the final count for
	''' the summary while the internal counter goes back to zero.
	''' </summary>
	Public Sub OnCatalogComplete()

		Try
			_dbMP3Database.UpdateDB()

			labelCurrentSongNumberCatalogActual.Text = ""
			labelCurrentFilenameCatalogActual.Text = ""
			_iFileAddedCount = 0
			progressTotalCatalog.Value = 0
			_lTimerEnd = DateTime.Now.Ticks()
			labelElapsedCatalogTimeActual.Text = String.Format("{0:###0.000}", TimeSpan.FromTicks(_lTimerEnd - _lTimerStart).TotalMinutes) & " minutes"

			If _regAllSuperID3.Logging = CheckState.Checked Then
				listboxLog.Items.Add("Elapsed cataloging time: " & labelElapsedCatalogTimeActual.Text)
				listboxLog.Items.Add("Files cataloged: " & labelAddedActual.Text)
			End If

		Catch ex As MP3DatabaseException
			If _regAllSuperID3.Logging <> CheckState.Unchecked Then
				listboxLog.Items.Add(ex.Message)
			End If
		End Try

		menuFileOpenUndo.Enabled = True
		menuFileSaveLog.Enabled = True
		menuToolsOptions.Enabled = True
		menuToolsRenaming.Enabled = True

		buttonSourceDirectoryCatalog.Enabled = True
		buttonCatalog.Enabled = True
		checkboxRecurseCatalog.Enabled = True
		textboxSourceCatalogDirectory.Enabled = True
	End Sub

	''' <summary>
	''' Reads the rules file with a forward-only reader, so elements must appear in exactly the
	''' order and count shown above. Each NumElements value fixes how many RenameType or Formatting
	''' elements follow, and ReadStartElement throws on any other name. A missing file leaves the
	''' current rules unchanged. Any error shows a message box, and fields already replaced by then
	''' keep their new values.
	''' </summary>
	Private Sub LoadXMLRenameOptions(ByVal sFilename As String)

		'<xml>
		'	<StringReplacement>
		'		<NumElements>10</NumElements>
		'			<RenameType>
		'				<Type>FileName</Type>
		'				<From>Track</From>
		'				<To>Song</To>
		'			</RenameType>
		'			abcdef...
		'	</StringReplacement>
		'	<FormatOriginal>
		'		<NumElements>3</NumElements>
		'		<Formatting>xxxABC.mp3</Formatting>
		'		<Formatting>xxxDEF.mp3</Formatting>
		'		<Formatting>xxxGHI.mp3</Formatting>
		'	</FormatOriginal>
		'	<FormatRename>
		'		<NumElements>3</NumElements>
		'		<Formatting>xxx-lmnop.mp3</Formatting>
		'		<Formatting>xxx-qrstu.mp3</Formatting>
		'		<Formatting>xxx-vwxyz.mp3</Formatting>
		'	</FormatRename>
		'</xml>

		Dim xtrReader As XmlTextReader = Nothing
		Try
			If File.Exists(sFilename) Then
				Dim i, iTemp As Int32
				Dim sTemp As String
				xtrReader = New XmlTextReader(sFilename)
				' With no resolver the reader fetches no external DTDs or entities.
				xtrReader.XmlResolver = Nothing

				' <xml>
				xtrReader.ReadStartElement("xml")
				' <StringReplacement>
				xtrReader.ReadStartElement("StringReplacement")
				' <NumElements>
				xtrReader.ReadStartElement("NumElements")
				' Convert.ToInt32 throws FormatException on non-numeric text, which ends the load
				' through the catch.
				iTemp = Convert.ToInt32(xtrReader.ReadString())
				_iCustomRenameCount = iTemp

				If iTemp > 0 Then
					' A count of 3 gives indices 0 to 2, one slot per RenameType element read
					' below.
					ReDim _customRename(iTemp - 1)
					xtrReader.ReadEndElement()

					For i = 0 To iTemp - 1
						_customRename(i) = New CustomRenameType
						' <RenameType>
						xtrReader.ReadStartElement("RenameType")
						' <Type>
						xtrReader.ReadStartElement("Type")
						sTemp = xtrReader.ReadString()
						' A Type text matching neither enum name leaves that rule's RenameType at
						' its default.
						If sTemp = RenameType.renameAbsolute.ToString Then
							_customRename(i).RenameType = RenameType.renameAbsolute
						ElseIf sTemp = RenameType.renameAllPosibilites.ToString Then
							_customRename(i).RenameType = RenameType.renameAllPosibilites
						End If
						' </Type>
						xtrReader.ReadEndElement()
						' <From>
						xtrReader.ReadStartElement("From")
						_customRename(i).RenameFrom = xtrReader.ReadString()
						' </From>
						xtrReader.ReadEndElement()
						' <To>
						xtrReader.ReadStartElement("To")
						_customRename(i).RenameTo = xtrReader.ReadString()
						' </To>
						xtrReader.ReadEndElement()
						' </RenameType>
						xtrReader.ReadEndElement()
					Next
				Else
					' Zero rules still give a one-element array whose slot is Nothing, so the
					' array is not Nothing after a load. With the count at 0 the saver writes no
					' rules.
					ReDim _customRename(0)
					xtrReader.ReadEndElement()
				End If

				' </StringReplacement>
				xtrReader.ReadEndElement()
				' <FormatOriginal>
				xtrReader.ReadStartElement("FormatOriginal")
				' <NumElements>
				xtrReader.ReadStartElement("NumElements")
				iTemp = Convert.ToInt32(xtrReader.ReadString())

				If iTemp > 0 Then
					' A fresh list replaces the old one in both branches, so loaded entries never
					' add to earlier ones.
					_alFormatOriginal = New ArrayList
					xtrReader.ReadEndElement()

					For i = 0 To iTemp - 1
						' <Formatting>
						xtrReader.ReadStartElement("Formatting")
						_alFormatOriginal.Add(xtrReader.ReadString())
						' </Formatting>
						xtrReader.ReadEndElement()
					Next
				Else
					_alFormatOriginal = New ArrayList
					xtrReader.ReadEndElement()
				End If

				' </FormatOriginal>
				xtrReader.ReadEndElement()
				' <FormatRename>
				xtrReader.ReadStartElement("FormatRename")
				' <NumElements>
				xtrReader.ReadStartElement("NumElements")
				iTemp = Convert.ToInt32(xtrReader.ReadString())

				If iTemp > 0 Then
					_alFormatRename = New ArrayList
					xtrReader.ReadEndElement()

					For i = 0 To iTemp - 1
						' <Formatting>
						xtrReader.ReadStartElement("Formatting")
						_alFormatRename.Add(xtrReader.ReadString())
						' </Formatting>
						xtrReader.ReadEndElement()
					Next
				Else
					_alFormatRename = New ArrayList
					xtrReader.ReadEndElement()
				End If

				' </FormatRename>
				xtrReader.ReadEndElement()
				' </xml>
				xtrReader.ReadEndElement()
				xtrReader.Close()
			End If
		Catch ex As Exception
			If Not xtrReader Is Nothing Then xtrReader.Close()
			MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' Writes the rules in the layout LoadXMLRenameOptions reads, with NumElements before the
	''' entries of each section. A Nothing array or list becomes a section with NumElements 0, so
	''' all three sections are always present. The loader expects exactly NumElements RenameType
	''' elements, so _iCustomRenameCount has to equal the number of non-Nothing entries in
	''' _customRename. Errors are shown in a message box.
	''' </summary>
	Private Sub SaveXMLRenameOptions(ByVal sFilename As String)

		Try
			Dim xelTempNode3 As XmlNode
			Dim xelRoot As XmlElement
			Dim xeElement1, xeElement2, xeElement3, xeElement4 As XmlNode
			Dim xdDoc As XmlDocument = New XmlDocument
			xdDoc.LoadXml("<xml></xml>")
			xelRoot = xdDoc.DocumentElement

			If Not _customRename Is Nothing Then
				' StringReplacement
				xeElement3 = xdDoc.CreateNode(XmlNodeType.Element, "StringReplacement", "")
				xelTempNode3 = xdDoc.CreateNode(XmlNodeType.Element, "NumElements", "")
				xelTempNode3.InnerText = Convert.ToString(_iCustomRenameCount)
				xeElement3.AppendChild(xelTempNode3)

				' With a count of zero only NumElements is written, even if the array holds
				' entries.
				If _iCustomRenameCount > 0 Then

					Dim itTemp As TallaLia.mp3Toolbox.Core.CustomRenameType
					For Each itTemp In _customRename
						' RenameType
						If Not itTemp Is Nothing Then
							xeElement1 = xdDoc.CreateNode(XmlNodeType.Element, "RenameType", "")
							xeElement2 = xdDoc.CreateNode(XmlNodeType.Element, "Type", "")
							xeElement2.InnerText = itTemp.RenameType.ToString
							xelTempNode3 = xdDoc.CreateNode(XmlNodeType.Element, "From", "")
							xelTempNode3.InnerText = itTemp.RenameFrom
							xeElement4 = xdDoc.CreateNode(XmlNodeType.Element, "To", "")
							xeElement4.InnerText = itTemp.RenameTo
							xeElement1.AppendChild(xeElement2)
							xeElement1.AppendChild(xelTempNode3)
							xeElement1.AppendChild(xeElement4)
							xeElement3.AppendChild(xeElement1)
						End If
					Next

				End If
				xelRoot.AppendChild(xeElement3)
			Else
				xeElement3 = xdDoc.CreateNode(XmlNodeType.Element, "StringReplacement", "")
				xelTempNode3 = xdDoc.CreateNode(XmlNodeType.Element, "NumElements", "")
				xelTempNode3.InnerText = Convert.ToString(0)
				xeElement3.AppendChild(xelTempNode3)
				xelRoot.AppendChild(xeElement3)
			End If

			If Not _alFormatOriginal Is Nothing Then
				' FormatOriginal
				xeElement3 = xdDoc.CreateNode(XmlNodeType.Element, "FormatOriginal", "")
				xelTempNode3 = xdDoc.CreateNode(XmlNodeType.Element, "NumElements", "")
				xelTempNode3.InnerText = Convert.ToString(_alFormatOriginal.Count)
				xeElement3.AppendChild(xelTempNode3)

				For Each anything As Object In _alFormatOriginal
					xeElement2 = xdDoc.CreateNode(XmlNodeType.Element, "Formatting", "")
					' Entries are written with ToString; the loader reads them back as strings.
					xeElement2.InnerText = anything.ToString()
					xeElement3.AppendChild(xeElement2)
				Next

				xelRoot.AppendChild(xeElement3)
			Else
				xeElement3 = xdDoc.CreateNode(XmlNodeType.Element, "FormatOriginal", "")
				xelTempNode3 = xdDoc.CreateNode(XmlNodeType.Element, "NumElements", "")
				xelTempNode3.InnerText = Convert.ToString(0)
				xeElement3.AppendChild(xelTempNode3)
				xelRoot.AppendChild(xeElement3)
			End If

			If Not _alFormatRename Is Nothing Then
				' FormatRename
				xeElement3 = xdDoc.CreateNode(XmlNodeType.Element, "FormatRename", "")
				xelTempNode3 = xdDoc.CreateNode(XmlNodeType.Element, "NumElements", "")
				xelTempNode3.InnerText = Convert.ToString(_alFormatRename.Count)
				xeElement3.AppendChild(xelTempNode3)

				For Each anything As Object In _alFormatRename
					xeElement2 = xdDoc.CreateNode(XmlNodeType.Element, "Formatting", "")
					xeElement2.InnerText = anything.ToString()
					xeElement3.AppendChild(xeElement2)
				Next

				xelRoot.AppendChild(xeElement3)
			Else
				xeElement3 = xdDoc.CreateNode(XmlNodeType.Element, "FormatRename", "")
				xelTempNode3 = xdDoc.CreateNode(XmlNodeType.Element, "NumElements", "")
				xelTempNode3.InnerText = Convert.ToString(0)
				xeElement3.AppendChild(xelTempNode3)
				xelRoot.AppendChild(xeElement3)
			End If

			xdDoc.Save(sFilename)
		Catch ex As Exception
			MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

	End Sub

	''' <summary>
	''' Reads an undo file in the layout SaveXMLUndo writes. Entries are appended, so callers reset
	''' the lists first. Each Song's From goes to the second preview list and its To to the first,
	''' so the renamed path is treated as the old name and the original path as the new one; the
	''' four ID3 values go to undo lists 3 to 6. The reader is closed in Finally whether or not
	''' reading succeeds.
	''' </summary>
	Private Sub LoadXMLUndo(ByVal sFilename As String)

		'<xml>
		'	<RenameUndo>
		'		<NumElements>x</NumElements>
		'			<Filename>
		'				<From>xxx</From>
		'				<To>yyy</To>
		'			</Filename>
		'		<ID3>
		'			<Artist>aaa</Artist>
		'			<Title>bbb</Title>
		'			<Album>ccc</Album>
		'			<TrackNumber>ddd</TrackNumber>
		'		</ID3>
		'	</RenameUndo>
		'</xml>

		Dim xtrReader As XmlTextReader = Nothing
		Try
			Dim i, iTemp As Int32
			xtrReader = New XmlTextReader(sFilename)
			xtrReader.XmlResolver = Nothing

			' <xml>
			xtrReader.ReadStartElement("xml")
			' <RenameUndo>
			xtrReader.ReadStartElement("RenameUndo")
			' <NumElements>
			xtrReader.ReadStartElement("NumElements")
			iTemp = Convert.ToInt32(xtrReader.ReadString())

			' With NumElements 0 only the end tags are consumed and every list stays empty.
			If iTemp > 0 Then
				xtrReader.ReadEndElement()

				For i = 0 To iTemp - 1
					'----------------------------------------------------
					' <Song>
					xtrReader.ReadStartElement("Song")
					' <Filename>
					xtrReader.ReadStartElement("Filename")

					' <From>
					xtrReader.ReadStartElement("From")
					_alPreviewList2.Add(xtrReader.ReadString())
					' </From>
					xtrReader.ReadEndElement()
					' <To>
					xtrReader.ReadStartElement("To")
					_alPreviewList1.Add(xtrReader.ReadString())
					' </To>
					xtrReader.ReadEndElement()

					' </Filename>
					xtrReader.ReadEndElement()

					' <ID3>
					xtrReader.ReadStartElement("ID3")
					' <Artist>
					xtrReader.ReadStartElement("Artist")
					_alUndoList3.Add(xtrReader.ReadString())
					' </Artist>
					xtrReader.ReadEndElement()
					' <Title>
					xtrReader.ReadStartElement("Title")
					_alUndoList4.Add(xtrReader.ReadString())
					' </Title>
					xtrReader.ReadEndElement()
					' <Album>
					xtrReader.ReadStartElement("Album")
					_alUndoList5.Add(xtrReader.ReadString())
					' </Album>
					xtrReader.ReadEndElement()
					' <TrackNumber>
					xtrReader.ReadStartElement("TrackNumber")
					_alUndoList6.Add(xtrReader.ReadString())
					' </TrackNumber>
					xtrReader.ReadEndElement()
					' </ID3>
					xtrReader.ReadEndElement()

					' </Song>
					xtrReader.ReadEndElement()
					'----------------------------------------------------
				Next
			Else
				xtrReader.ReadEndElement()
			End If

			' </RenameUndo>
			xtrReader.ReadEndElement()
		Catch ex As Exception
			MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Finally
			If Not xtrReader Is Nothing Then xtrReader.Close()
		End Try
	End Sub

	''' <summary>
	''' Writes one Song element for each entry of the first undo list. The counter i reads the same
	''' index from all six lists, so Song 3 pairs the third old path with the third new path and the
	''' third set of tag values; this only holds when the lists are filled in step, as
	''' ProcessAllFileInfo fills them.
	''' </summary>
	Private Sub SaveXMLUndo(ByVal sFilename As String)

		Try
			Dim xelRoot As XmlElement
			Dim i As Integer = 0
			Dim xelTemp, xelTemp2, xelTemp3, xelTemp4, xelTemp5, xelTemp6, xelReturn As XmlNode

			Dim xdDoc As XmlDocument = New XmlDocument()

			' Create <xml></xml>
			xdDoc.LoadXml("<xml></xml>")
			xelRoot = xdDoc.DocumentElement

			' NumElements is the count of the first list, which is also the number of Song
			' elements written, as LoadXMLUndo expects.
			If Not _alUndoList1 Is Nothing And Not _alUndoList2 Is Nothing Then
				xelReturn = xdDoc.CreateNode(XmlNodeType.Element, "RenameUndo", "") '  <RenameUndo></RenameUndo>

				xelTemp = xdDoc.CreateNode(XmlNodeType.Element, "NumElements", "") ' <NumElements></NumElements>
				xelTemp.InnerText = _alUndoList1.Count.ToString  'Add _alUndoList1.Count
				xelReturn.AppendChild(xelTemp) '  <RenameUndo><NumElements>x</NumElements>

				'----------------------------------------------------
				For Each scanfiles As Object In _alUndoList1
					xelTemp = xdDoc.CreateNode(XmlNodeType.Element, "Song", "") ' <Song></Song>

					xelTemp2 = xdDoc.CreateNode(XmlNodeType.Element, "Filename", "") ' <Filename></Filename>
					xelTemp3 = xdDoc.CreateNode(XmlNodeType.Element, "From", "") ' <From></From>
					xelTemp3.InnerText = _alUndoList1(i).ToString ' <From>_alUndoList1(i)</From>
					xelTemp4 = xdDoc.CreateNode(XmlNodeType.Element, "To", "") ' <To></To>
					xelTemp4.InnerText = _alUndoList2(i).ToString ' <To>_alUndoList2(i)</To>
					xelTemp2.AppendChild(xelTemp3) ' <Filename><From>String</From>
					xelTemp2.AppendChild(xelTemp4) ' <Filename><From>String</From><To>String</To>
					xelTemp.AppendChild(xelTemp2) ' <Song><Filename><From>String</From><To>String</To>

					xelTemp2 = xdDoc.CreateNode(XmlNodeType.Element, "ID3", "") ' <ID3></ID3>
					xelTemp3 = xdDoc.CreateNode(XmlNodeType.Element, "Artist", "") ' <Artist></Artist>
					xelTemp3.InnerText = _alUndoList3(i).ToString ' <Artist>_alUndoList3(i)</Artist>
					xelTemp4 = xdDoc.CreateNode(XmlNodeType.Element, "Title", "") ' <Title></Title>
					xelTemp4.InnerText = _alUndoList4(i).ToString ' <Title>_alUndoList4(i)</Title>
					xelTemp5 = xdDoc.CreateNode(XmlNodeType.Element, "Album", "") ' <Album></Album>
					xelTemp5.InnerText = _alUndoList5(i).ToString ' <Album>_alUndoList5(i)</Album>
					xelTemp6 = xdDoc.CreateNode(XmlNodeType.Element, "TrackNumber", "") ' <TrackNumber></TrackNumber>
					xelTemp6.InnerText = _alUndoList6(i).ToString ' <TrackNumber>_alUndoList6(i)</TrackNumber>
					xelTemp2.AppendChild(xelTemp3) ' <ID3><Artist>String</Artist>
					xelTemp2.AppendChild(xelTemp4) ' <ID3><Artist>String</Artist><Title>String</Title>
					xelTemp2.AppendChild(xelTemp5) ' <ID3><Artist>String</Artist><Title>String</Title><Album>String</Album>
					xelTemp2.AppendChild(xelTemp6) ' <ID3><Artist>String</Artist><Title>String</Title><Album>String</Album><TrackNumber>String</TrackNumber>
					xelTemp.AppendChild(xelTemp2) ' <Song><Filename>...</Filename><ID3>...</ID3>

					xelReturn.AppendChild(xelTemp)
					i = i + 1
				Next
				'----------------------------------------------------
			End If

			xelRoot.AppendChild(xelReturn) ' <xml><RenameUndo><NumElements>x</NumElements><Song><Filename><From>String</From><To>String</To></Filename><ID3><Artist>String</Artist><Title>String</Title><Album>String</Album><TrackNumber>String</TrackNumber></ID3></Song></RenameUndo></xml>
			xdDoc.Save(sFilename) ' Save file

		Catch ex As Exception
			MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

	End Sub

	''' <summary>
	''' The dialog works on the current settings; the edited copy is taken over only on OK, so
	''' Cancel keeps the earlier values.
	''' </summary>
	Private Sub menuToolsOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuToolsOptions.Click
		Dim frmOptions As New frmOptions(_regAllSuperID3)

		If frmOptions.ShowDialog(Me) = DialogResult.OK Then
			' Get the subform's data
			_regAllSuperID3 = frmOptions._regAllValuesTemp
		End If

	End Sub

	''' <summary>
	''' Close raises frmMain_Closing, which logs out and saves the rules and registry settings
	''' before the application exits.
	''' </summary>
	Private Sub menuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFileExit.Click
		Me.Close()
		Application.Exit()
	End Sub

	''' <summary>
	''' The dialog starts at the desktop, and the folder it returns replaces the textbox text.
	''' </summary>
	Private Sub buttonSourceDirectoryRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSourceDirectoryRename.Click
		Dim ffolderBrowser As FolderBrowser = New FolderBrowser(Handle)

		ffolderBrowser.Title = "Browse for directory..."
		ffolderBrowser.NewUI = False
		ffolderBrowser.ShowStatus = False

		textboxSourceRenameDirectory.Text = ffolderBrowser.Browse(FolderBrowser.START_LOCATION.CSIDL_DESKTOP)

	End Sub

	Private Sub buttonSourceDirectoryCatalog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSourceDirectoryCatalog.Click
		Dim ffolderBrowser As FolderBrowser = New FolderBrowser(Handle)

		ffolderBrowser.Title = "Browse for directory..."
		ffolderBrowser.NewUI = False
		ffolderBrowser.ShowStatus = False

		textboxSourceCatalogDirectory.Text = ffolderBrowser.Browse(FolderBrowser.START_LOCATION.CSIDL_DESKTOP)
	End Sub

	''' <summary>
	''' Starts a catalog run: it counts the files for the progress bar, opens the database from the
	''' saved settings, disables the inputs and queues the walk. For Access the connection string
	''' joins the stored path and file name. For SQL Server it targets the MusicCatalog database
	''' with Windows or SQL login. When the name or server is blank the string stays Nothing, and
	''' the database constructor receives it as is.
	''' </summary>
	Private Sub buttonCatalog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCatalog.Click
		If textboxSourceCatalogDirectory.Text.Trim.Length > 0 Then
			Dim walkerStarter As DirectoryWalker
			Dim mp3Exceptions As MP3DatabaseException
			Dim strConnectionString As String

			walkerStarter = New DirectoryWalker(checkboxRecurseCatalog.Checked, Nothing, New DirectoryWalker.ProcessFileCallback(AddressOf InsertFileIntoDatabase), New DirectoryWalker.ProcessOnComplete(AddressOf OnCatalogComplete), textboxSourceCatalogDirectory.Text)

			_lTimerStart = DateTime.Now.Ticks()
			progressTotalCatalog.Value = 0
			' NumberOfFiles walks the folder once just to size the progress bar; the queued walk
			' visits it again.
			progressTotalCatalog.Maximum = walkerStarter.NumberOfFiles(textboxSourceCatalogDirectory.Text)
			labelNumberSongsToAddActual.Text = progressTotalCatalog.Maximum.ToString
			labelNumberSongsToAddActual.Refresh()

			Try
				If _regAllSuperID3.SelectedDatabaseType = DatabaseType.dbAccess Then
					If _regAllSuperID3.DatabaseName.Trim.Length > 0 Then
						strConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
							"Data Source=" & _regAllSuperID3.DatabasePath & _regAllSuperID3.DatabaseName & ";"
					End If
					_dbMP3Database = New MP3Database(strConnectionString, MP3DatabaseType.Access)
				ElseIf _regAllSuperID3.SelectedDatabaseType = DatabaseType.dbSQLServer Then
					If _regAllSuperID3.SQLServerName.Trim.Length > 0 Then
						If _regAllSuperID3.SelectedAuthenticationType = AuthenticationType.authWindows Then
							strConnectionString = "Data Source=" & _regAllSuperID3.SQLServerName & ";Initial Catalog=MusicCatalog;" & _
								"Integrated Security=SSPI;"
						ElseIf _regAllSuperID3.SelectedAuthenticationType = AuthenticationType.authSQL Then
							Dim asString(6) As String
							asString(0) = "Data Source="
							asString(1) = _regAllSuperID3.SQLServerName
							asString(2) = ";Initial Catalog=MusicCatalog;User ID="
							asString(3) = _regAllSuperID3.SQLUserID
							asString(4) = ";Password="
							asString(5) = _regAllSuperID3.SQLUserPassword
							asString(6) = ";"

							strConnectionString = String.Concat(asString)
						End If
					End If
					_dbMP3Database = New MP3Database(strConnectionString, MP3DatabaseType.SqlServer)
				End If

				' The walk is queued only after the database object was created, so a constructor
				' exception leaves the controls enabled and nothing is walked. OnCatalogComplete
				' re-enables the controls disabled here, which are disabled before the walk is queued.
				menuFileOpenUndo.Enabled = False
				menuFileSaveLog.Enabled = False
				menuToolsOptions.Enabled = False
				menuToolsRenaming.Enabled = False
				buttonSourceDirectoryCatalog.Enabled = False
				buttonCatalog.Enabled = False
				checkboxRecurseCatalog.Enabled = False
				textboxSourceCatalogDirectory.Enabled = False
				ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf walkerStarter.Walk))

			Catch mp3Exceptions
				' These texts must match the messages MP3Database raises exactly, or the general
				' database message is shown.
				If mp3Exceptions.Message.Equals("Database is corrupt!") Then
					MessageBox.Show(mp3Exceptions.Message & System.Environment.NewLine & "Please recreate your database under Tools|Options, Database Options tab.", "Create Database!", MessageBoxButtons.OK, MessageBoxIcon.Error)
				ElseIf mp3Exceptions.Message.Equals("Connection string is empty!") Then
					MessageBox.Show(mp3Exceptions.Message & System.Environment.NewLine & "Please setup your database under Tools|Options, Database Options tab.", "Setup Database!", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Else
					MessageBox.Show(mp3Exceptions.Message, "Database Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
				End If
				If _regAllSuperID3.Logging <> CheckState.Unchecked Then
					listboxLog.Items.Add(mp3Exceptions.Message)
				End If
			End Try
		Else
			MessageBox.Show("No source directory was specified!", "Please fix!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End If
	End Sub

	''' <summary>
	''' Loads the settings and the rules, then logs in. With a stored email and serial it logs in
	''' straight away: -2 and -1 each show their own message, and any negative id closes the form.
	''' Without them the registration dialog runs and supplies the login id. After a successful
	''' login the service's free-version counter is fetched for the trial checks.
	''' </summary>
	Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim innowsWebService As TallaLiaWebServices = New TallaLiaWebServices
		innowsWebService.Credentials = New NetworkCredential("<service-user>", "<service-password>")
		_regAllSuperID3 = New RegistryOperations
		_regAllSuperID3.LoadRegistryValues()
		' With no stored path, a default next to the executable is set and nothing is loaded. The
		' rules are saved there on closing, also when the login below closes the form.
		If _regAllSuperID3.CustomRenameTypePath.Trim = "" Then
			_regAllSuperID3.CustomRenameTypePath = Application.StartupPath & "\" & "CustomRename.xml"
		Else
			LoadXMLRenameOptions(_regAllSuperID3.CustomRenameTypePath)
		End If

		If _regAllSuperID3.EmailAddress.Trim.Length > 0 And _regAllSuperID3.SerialNumber.Trim.Length > 0 Then
			_iLoginID = innowsWebService.UserLogin(_regAllSuperID3.EmailAddress, _regAllSuperID3.SerialNumber, _sProductID)
			If _iLoginID < 0 Then
				If _iLoginID = -2 Then
					MessageBox.Show("Somone is currently logged in with the same user information!" & _
					Environment.NewLine & "If this is an error, please contact support@vendor.example." & _
					Environment.NewLine & "Otherwise, please have the user exit the program instance that is running.", _
					"Login Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
				ElseIf _iLoginID = -1 Then
					MessageBox.Show("An error occurred while trying to login. Please try again later." & _
					Environment.NewLine & "If this the error continues, please contact support@vendor.example.", _
					"Login Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
				End If
				Me.Close()
				Application.Exit()
			Else
				_iFreeVersionCounter = innowsWebService.UserFreeVersionCounter(_regAllSuperID3.EmailAddress, _regAllSuperID3.SerialNumber)
				updateTrialLabel()
			End If
		Else
			Dim formWebService As frmWebService = New frmWebService(False)
			If formWebService.ShowDialog(Me) = DialogResult.Cancel Then
				MessageBox.Show("Registration is required!", "Registration Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Me.Close()
				Application.Exit()
			End If
			_iLoginID = formWebService.LoginID
			_iFreeVersionCounter = innowsWebService.UserFreeVersionCounter(_regAllSuperID3.EmailAddress, _regAllSuperID3.SerialNumber)
		End If

	End Sub

	''' <summary>
	''' Logs out only when a login succeeded, sending this session's rename total; the form is
	''' hidden first, before the service call runs. The rules and registry values are saved on every
	''' close, including after a failed login.
	''' </summary>
	Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		If _iLoginID >= 0 Then
			Me.Visible = False
			' UserLogout

			Dim inno_WS As TallaLiaWebServices = New TallaLiaWebServices
			inno_WS.Credentials = New NetworkCredential("<service-user>", "<service-password>")
			inno_WS.UserLogout(_regAllSuperID3.EmailAddress, _regAllSuperID3.SerialNumber, Convert.ToUInt32(_totalRenames), _iLoginID)
		End If

		SaveXMLRenameOptions(_regAllSuperID3.CustomRenameTypePath)
		_regAllSuperID3.SaveRegistryValues()
	End Sub

	''' <summary>
	''' Starts a rename run. Fresh lists are created so this run's preview and undo data start
	''' empty, and a file count sizes the progress bar. Outside preview mode the trial limit is
	''' checked before anything is renamed; preview runs are not counted against the trial.
	''' </summary>
	Private Sub buttonRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonRename.Click
		If textboxSourceRenameDirectory.Text.Trim.Length > 0 Then
			Dim walkerRename As DirectoryWalker
			Dim asMessage As String()

			walkerRename = New DirectoryWalker(checkboxRecurseRename.Checked, Nothing, New DirectoryWalker.ProcessFileCallback(AddressOf ProcessAllFileInfo), New DirectoryWalker.ProcessOnComplete(AddressOf OnRenameComplete), textboxSourceRenameDirectory.Text)

			_alPreviewList1 = New ArrayList
			_alPreviewList2 = New ArrayList
			_alUndoList1 = New ArrayList
			_alUndoList2 = New ArrayList
			_alUndoList3 = New ArrayList
			_alUndoList4 = New ArrayList
			_alUndoList5 = New ArrayList
			_alUndoList6 = New ArrayList
			progressTotalRename.Value = 0
			progressTotalRename.Maximum = walkerRename.NumberOfFiles(textboxSourceRenameDirectory.Text)
			textboxSourceRenameDirectory.Enabled = False

			Dim iFileCount As Integer
			iFileCount = walkerRename.NumberOfFiles(textboxSourceRenameDirectory.Text)
			labelNumberSongsToRenameActual.Text = iFileCount.ToString
			_lTimerStart = DateTime.Now.Ticks

			If _regAllSuperID3.EnablePreview = False Then
				' With 150 counted by the service and 30 this session, 25 more files would reach
				' 205 and be refused with 20 remaining, while 20 files would reach exactly 200 and
				' be allowed.
				If globalCounter + renameCounter >= intRenameLimit Then
					MessageBox.Show("You have reached to the TRIAL " & intRenameLimit.ToString & " limit. Please purchase the software to continue.", "TRIAL Limit", MessageBoxButtons.OK, MessageBoxIcon.Warning)
					' OnRenameComplete resets the labels and enables the textbox disabled above,
					' even though no walk ran.
					OnRenameComplete()
					Exit Sub
				ElseIf globalCounter + renameCounter + iFileCount > intRenameLimit Then
					asMessage = New String() {"With these renames, you will be over the TRIAL ", intRenameLimit.ToString, " limit. You have a limit of ", (intRenameLimit - renameCounter - globalCounter).ToString, " renames remaining. Your selection contains ", iFileCount.ToString, " files."}
					MessageBox.Show(String.Concat(asMessage), "TRIAL Limit", MessageBoxButtons.OK, MessageBoxIcon.Warning)
					OnRenameComplete()
					Exit Sub
				End If
				' The whole selection is counted before the walk, whether or not each file is
				' later renamed.
				renameCounter = iFileCount
			End If

			' Seeding the counters with 0 gives ProcessAllFileInfo numeric text to parse.
			labelAddedID3Actual.Text = "0"
			labelRenamedActual.Text = "0"

			If _regAllSuperID3.Logging = CheckState.Checked Then
				If _regAllSuperID3.EnablePreview Then
					listboxLog.Items.Add("Preview Mode is ENABLED.")
				Else
					listboxLog.Items.Add("Preview Mode is DISABLED.")
				End If
			End If

			menuFileOpenUndo.Enabled = False
			menuFileSaveLog.Enabled = False
			menuToolsOptions.Enabled = False
			menuToolsRenaming.Enabled = False

			buttonSourceDirectoryRename.Enabled = False
			buttonRename.Enabled = False
			checkboxRecurseRename.Enabled = False
			textboxSourceRenameDirectory.Enabled = False
			' Queued last, so a walk that ends at once cannot re-enable the controls before
			' they are disabled.
			ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf walkerRename.Walk))
		Else
			MessageBox.Show("No source directory was specified!", "Please fix!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End If
	End Sub

#Region "Menu Options"


	Private Sub menuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuHelpAbout.Click
		Dim frmAbout As frmAbout = New frmAbout

		frmAbout.ShowDialog(Me)
	End Sub

	''' <summary>
	''' The rules dialog receives the current rules and formats; on OK all four are taken back
	''' together, so the count stays in line with the array.
	''' </summary>
	Private Sub menuToolsRenaming_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuToolsRenaming.Click
		Dim frmRenameTool As frmRenameRules = New frmRenameRules(_customRename, _iCustomRenameCount, _alFormatOriginal, _alFormatRename)

		If frmRenameTool.ShowDialog(Me) = DialogResult.OK Then
			_customRename = frmRenameTool._customRenameTemp
			_iCustomRenameCount = frmRenameTool._iCustomRenameCount
			_alFormatOriginal = frmRenameTool._alFormatOriginal
			_alFormatRename = frmRenameTool._alFormatRename
		End If
	End Sub

	''' <summary>
	''' Opens an undo file. The lists are reset so LoadXMLUndo appends to empty lists, and the
	''' undo-mode dialog then works through the list properties. On OK they are emptied again, so
	''' the entries just applied are not kept.
	''' </summary>
	Private Sub menuFileOpenUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFileOpenUndo.Click
		If openfiledialogOpenUndo.ShowDialog(Me) = DialogResult.OK Then
			_alUndoList1 = New ArrayList
			_alUndoList2 = New ArrayList
			_alUndoList3 = New ArrayList
			_alUndoList4 = New ArrayList
			_alUndoList5 = New ArrayList
			_alUndoList6 = New ArrayList

			_alPreviewList1 = New ArrayList
			_alPreviewList2 = New ArrayList

			LoadXMLUndo(openfiledialogOpenUndo.FileName)

			Dim frmAlteredFilename As frmPreviewUndo = New frmPreviewUndo

			frmAlteredFilename.Text = "Undo Mode"
			frmAlteredFilename.bUndoMode = True

			If frmAlteredFilename.ShowDialog(Me) = DialogResult.OK Then
				_alUndoList1 = New ArrayList
				_alUndoList2 = New ArrayList
				_alUndoList3 = New ArrayList
				_alUndoList4 = New ArrayList
				_alUndoList5 = New ArrayList
				_alUndoList6 = New ArrayList

				_alPreviewList1 = New ArrayList
				_alPreviewList2 = New ArrayList

			End If
		End If
	End Sub

	''' <summary>
	''' True selects a bug report and False a suggestion in the same reporting form.
	''' </summary>
	Private Sub menuHelpReportBug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuHelpReportBug.Click
		Dim report As New frmReporting(True)
		report.ShowDialog(Me)
	End Sub

	Private Sub menuHelpProvideSuggestion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuHelpProvideSuggestion.Click
		Dim suggest As New frmReporting(False)
		suggest.ShowDialog(Me)
	End Sub

	''' <summary>
	''' File.Create overwrites an existing file. Each log item is written on its own line with
	''' ToString, and the writer is closed before the stream it wraps.
	''' </summary>
	Private Sub menuFileSaveLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFileSaveLog.Click
		If savefiledialogLog.ShowDialog(Me) = DialogResult.OK Then
			Dim swWriter As StreamWriter
			Dim fsStream As FileStream
			fsStream = File.Create(savefiledialogLog.FileName)
			swWriter = New StreamWriter(fsStream)

			For Each objItem As Object In listboxLog.Items
				swWriter.WriteLine(objItem.ToString)
			Next

			swWriter.Close()
			fsStream.Close()
		End If
	End Sub

#End Region

End Class
