Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports Csla
Imports Csla.Validation
Imports Csla.Data
Imports velvatix.Helper

Namespace PS

''' <summary>
''' Holds the role links of one DA as a CSLA child list. It is filled row by row from a reader
''' positioned on the link rows and saved through the parent's open connection.
''' </summary>
<Serializable()> _
Public Class DAOGs
    Inherits BusinessListBase(Of DAOGs, DAOG)

    Friend Shared Function NewDAOGs() As DAOGs
        Return New DAOGs
    End Function

    Friend Shared Function GetDAOGs(ByVal dr As SafeDataReader) As DAOGs
        Return New DAOGs(dr)
    End Function

    Private Sub New()
        MarkAsChild() ' used in Parent Collection 
    End Sub

    Private Sub New(ByVal dr As SafeDataReader)
        MarkAsChild() '' used in Parent Collection 
        Fetch(dr)
    End Sub

    Private Sub Fetch(ByVal dr As SafeDataReader)
        ' List-changed events are off while loading, so bound controls do not refresh once per
        ' row.
        RaiseListChangedEvents = False
        While dr.Read
            Add(DAOG.GetDAOG(dr))
        End While
        RaiseListChangedEvents = True
    End Sub

    Friend Sub Update(ByVal cn As SqlClient.SqlConnection, ByVal parent As DA)
        RaiseListChangedEvents = False
        '' update (thus deleting) any deleted child objects 
        For Each i As DAOG In DeletedList
            i.DeleteSelf(cn)
        Next
        '' clear the deleted object list
        DeletedList.Clear()
        '' insert or update all other objects 
        For Each i As DAOG In Me
            If i.IsNew Then
                ' New items take the parent's DagId inside Insert; existing items keep the DAG id
                ' they already hold.
                i.Insert(cn, parent)
            Else
                i.Update(cn, parent)
            End If
        Next
        RaiseListChangedEvents = True
    End Sub

End Class
End Namespace
