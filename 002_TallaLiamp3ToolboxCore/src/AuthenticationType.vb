''' <summary>
''' The two login modes. RegistryOperations stores each one under its member name.
''' </summary>
Public Enum AuthenticationType
    authWindows
    authSQL
End Enum
