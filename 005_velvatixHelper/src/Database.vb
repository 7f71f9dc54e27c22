''' <summary>
''' The program's database: the connection string and the database name that velvatixSettings
''' reads from the registry.
''' </summary>
Public Module Database
    Public Function LanletecConnection() As String
        Return velvatixSettings._ConStr
    End Function

    Public Function DefaultDB() As String
        Return velvatixSettings._databaseName
    End Function
End Module
