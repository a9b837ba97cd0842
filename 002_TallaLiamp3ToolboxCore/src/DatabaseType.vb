''' <summary>
''' The two database kinds. RegistryOperations stores each one under its member name.
''' </summary>
Public Enum DatabaseType
    dbSQLServer
    dbAccess
End Enum
