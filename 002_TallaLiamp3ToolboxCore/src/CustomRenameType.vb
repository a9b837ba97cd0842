''' <summary>
''' Holds one rename rule: the text to rename from, the text to rename to, the RenameType that
''' decides how it is applied, and a Modified flag. Only callers change the flag; no property here
''' sets it. DisplayString builds a one-line label of the form "from ==&gt; to (absolute rename)".
''' The suffix is chosen by whichever of the two RenameType values is set.
''' </summary>
Public Class CustomRenameType
	Dim _sRenameFrom As String
	Dim _sRenameTo As String
	Dim _rtRenameType As RenameType
	Dim _bModified As Boolean = False

	Public Property RenameFrom() As String
		Get
			Return _sRenameFrom
		End Get
		Set(ByVal Value As String)
			_sRenameFrom = Value
		End Set
	End Property

	Public Property RenameTo() As String
		Get
			Return _sRenameTo
		End Get
		Set(ByVal Value As String)
			_sRenameTo = Value
		End Set
	End Property

	Public Property RenameType() As RenameType
		Get
			Return _rtRenameType
		End Get
		Set(ByVal Value As RenameType)
			_rtRenameType = Value
		End Set
	End Property

	Public ReadOnly Property DisplayString() As String
		Get
			If _rtRenameType = Core.RenameType.renameAbsolute Then
				Return _sRenameFrom & " ==> " & _sRenameTo & " (absolute rename)"

			ElseIf _rtRenameType = Core.RenameType.renameAllPosibilites Then
				Return _sRenameFrom & " ==> " & _sRenameTo & " (all possibility rename)"

			End If

		End Get

	End Property

	Public Property Modified() As Boolean
		Get
			Return _bModified
		End Get
		Set(ByVal Value As Boolean)
			_bModified = Value
		End Set
	End Property

End Class
