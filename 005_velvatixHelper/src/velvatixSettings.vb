' Reads the stored connection string once, when the class is first used, and splits it into
' server, host and database name in shared fields. The "C1PSM" value is preferred over "C1" and is
' decrypted before parsing. Any failure becomes a VariableNotFoundException, which reaches callers
' wrapped in a TypeInitializationException because it is thrown from a shared constructor.
Imports System.Text.RegularExpressions
Friend Class velvatixSettings
    'SPC connection strings and parts
    Friend Shared _ConStr As String = String.Empty
    Friend Shared _server As String = String.Empty
    Friend Shared _host As String = String.Empty
    Friend Shared _databaseName As String = String.Empty


    Shared Sub New()
        Try
            Using reg = My.Computer.Registry.CurrentUser.OpenSubKey("Software\SPC-Technology\Lanletec", False)
            Dim obConStr = reg.GetValue("C1PSM")
            If obConStr Is Nothing Then obConStr = reg.GetValue("C1")

            _ConStr = StrUtilities.DecryptBytes(obConStr)
            End Using
            _server = Regex.Match(_ConStr, "(?<=Data Source=|Server=)[^;,^\s]+", RegexOptions.IgnoreCase).Value
            ' Drops everything from the first backslash, so "Data Source=HOST\INST;Initial
            ' Catalog=Acc" gives server "HOST\INST", host "HOST" and database "Acc".
            _host = Regex.Replace(_server, "\\.*", String.Empty)
            _databaseName = Regex.Match(_ConStr, "(?<=Initial Catalog=|Database=)[^;,^\s]+", RegexOptions.IgnoreCase).Value
        Catch ex As Exception
            Throw New VariableNotFoundException("Connection String", Nothing)
        End Try
    End Sub
End Class
