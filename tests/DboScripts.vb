' Installs database objects from the program's own DBO.xml for the tests of the parts below
' 006_CYTERIABO, whose DBO class installs them in the program.
Imports System.Data.SqlClient
Imports velvatix.Helper
Imports velvatix.BO

Friend Module DboScripts

    Friend Sub Install(ByVal ParamArray names() As String)
        Dim dbos As XElement = XElement.Load(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(SqlServerFixture).Assembly.Location), "..", "..", "..", "006_CYTERIABO", "src", "DBO.xml"))
        Using cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)
            cn.Open()
            For Each name As String In names
                Using cm As New SqlCommand("SELECT COUNT(*) FROM sysobjects WHERE name = @name", cn)
                    cm.Parameters.AddWithValue("@name", name)
                    If CInt(cm.ExecuteScalar()) > 0 Then Continue For
                End Using
                SQLCommander.RunInsertUpdate(dbos.Descendants("DBO").Single(Function(d) d.@name = name).<Install>.Value, "")
            Next
        End Using
    End Sub

End Module
