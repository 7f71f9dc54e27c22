' Builds T-SQL text without running it: UpdateQDLayout returns an UPDATE that sets one query
' definition's layout, scoped to the current BE code.
Imports velvatix.Helper

Public Class ScriptFactory


    Public Class Layouts
        Public Shared Function UpdateQDLayout(ByVal QDID As String, ByVal layout As String) As String
            ' Null arguments become empty, and single quotes are doubled (O'K becomes O''K) so
            ' each value stays inside its quoted literal.
            Dim rt = <script>
                             <![CDATA[
UPDATE [dbo].[velvatix_QD] SET [LAYOUT] = N']]><%= If(layout, String.Empty).Replace("'", "''") %><![CDATA[' WHERE [QD_ID] = ']]><%= If(QDID, String.Empty).Replace("'", "''") %><![CDATA['  AND [DTB] = ']]><%= velvatix.Helper.Context.velvatixContext.CurrentBECode %><![CDATA['
 ]]>
                         </script>.Value
            Return rt
        End Function

    End Class



End Class
