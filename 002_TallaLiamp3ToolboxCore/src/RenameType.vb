''' <summary>
''' The two rename modes. CustomRenameType.DisplayString labels each one.
''' </summary>
Public Enum RenameType
    renameAbsolute
    renameAllPosibilites
End Enum
