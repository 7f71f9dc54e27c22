' Loads the permission slots into one shared cached list, with one OPD per "row" element of the
' XML in OPDictionary.Dictionary. GetOPDs fetches that list on first use and blanks every
' Permission on each call. PopulateOPDs then fills that same shared list from a data string, so
' callers that must keep the values copy the result.
Option Strict On
Option Explicit On

Imports Csla
Imports Csla.Validation
Imports Csla.Data
Imports velvatix.Helper

Namespace PS
<Serializable()> _
Public Class OPDs
    Inherits BusinessListBase(Of OPDs, OPD)

    Private Shared _list As OPDs = Nothing
    Public Shared Function GetOPDs() As OPDs
        If _list Is Nothing Then
            _list = DataPortal.Fetch(Of OPDs)(New FilterCriteria)
        End If

        For Each rObj As OPD In _list
            rObj.Permission = " "
        Next

        Return _list
    End Function

    Public Shared Function PopulateOPDs(ByVal data As String) As OPDs
        Dim lStart As Integer = TableSchema.FieldStart(OP.RES_SchemaOP, "_data")
        Dim objList As OPDs = GetOPDs()

        Dim n As Integer
        ' Character n+lStart-1 feeds item n. With a start of 1, the data "YN" gives item 0 "Y" and
        ' item 1 "N". Items the loop does not reach keep the blank set by GetOPDs.
        For n = 0 To Math.Min(objList.Count - 1, data.Length - 2)
            objList.Item(n).Permission = data.Substring(n + lStart - 1, 1)
        Next

        Return objList

    End Function

    <RunLocal()> _
    Protected Overrides Sub DataPortal_Fetch(ByVal criteria As Object)

        ' No ListChanged event fires for each row added during the load; events are switched back
        ' on afterwards.
        RaiseListChangedEvents = False

        Using sr As New System.IO.StringReader(OPDictionary.Dictionary)
            ExecuteFetch(sr)
        End Using

        RaiseListChangedEvents = True
    End Sub

    Private Sub ExecuteFetch(ByVal sr As System.IO.StringReader)
        Using dr As New System.Xml.XmlTextReader(sr)
            While dr.Read
                If (dr.NodeType = Xml.XmlNodeType.Element And dr.Name = "row") Then
                    Dim newPD As OPD = OPD.GetOPD(dr)
                    Me.Add(newPD)
                End If
            End While
        End Using
    End Sub
#Region " Criteria "

    <Serializable()> _
    Private Class FilterCriteria
        Public Sub New()

        End Sub

    End Class

#End Region

    Private Sub OPDs_RemovingItem(ByVal sender As Object, ByVal e As Core.RemovingItemEventArgs) Handles Me.RemovingItem
        ' Any removal attempt throws, so items cannot be taken out of the list.
        Throw New Exception("Can not delete Permission")
    End Sub
End Class
End Namespace
