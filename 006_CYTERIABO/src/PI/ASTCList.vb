' Holds the ASTC rows of one parent and handles their loading and saving. Fetch adds one row per
' remaining reader record with list-change events switched off. Update sends deletes for removed
' rows first, then inserts new rows and updates the rest, all on the caller's connection.
Imports System.Data.SqlClient
Imports Csla


Namespace PI
<Serializable()> _
Public Class ASTCList
    Inherits BusinessListBase(Of ASTCList, ASTC)


    Friend Shared Function NewASTCList() As ASTCList
        Return New ASTCList
    End Function

    Friend Shared Function GetASTCList(ByVal dr As Data.SafeDataReader) As ASTCList
        Return New ASTCList(dr)
    End Function

    Private Sub New()
        MarkAsChild()
    End Sub

    Private Sub New(ByVal dr As Data.SafeDataReader)
        MarkAsChild()
        Fetch(dr)
    End Sub

    Private Sub Fetch(ByVal dr As Data.SafeDataReader)
        RaiseListChangedEvents = False
        While dr.Read
            Add(ASTC.GetASTC(dr))
        End While
        RaiseListChangedEvents = True
    End Sub

    Friend Sub Update(ByVal cn As SqlConnection, ByVal parent As AST)
        RaiseListChangedEvents = False

        For Each obj As ASTC In DeletedList
            obj.DeleteSelf(cn, parent)
        Next
        ' Cleared after the deletes so that a later save does not send them again.
        DeletedList.Clear()

        For Each obj As ASTC In Me
            If obj.IsNew Then
                obj.Insert(cn, parent)
            Else
                obj.Update(cn, parent)
            End If
        Next
        RaiseListChangedEvents = True
    End Sub

End Class
End Namespace
