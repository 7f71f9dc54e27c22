' Offers a second cached view of the permission slots, built from OPDictionary.Dictionary. GetOPDs
' keeps its own shared OPDs instance, separate from the one cached by OPDs. PopulateOPDs writes
' the characters of a data string straight into that instance without blanking it first.
' ContainsCode searches the cache by OPD Id, and InvalidateCache drops it so the next call fetches
' again.
Imports System.Data.SqlClient
Imports Csla
Imports Csla.Data

Namespace PS
'OPDs List 
<Serializable()> _
Public Class OPDs_readonly
    Inherits ReadOnlyListBase(Of OPDs_readonly, OPD)

#Region " Business Methods "
    Private Shared _list As OPDs

    ''' <summary>
    ''' Returns True for an empty list; otherwise it returns False at the first invalid item.
    ''' </summary>
    Friend Function isValid() As Boolean
        For Each panData As OPD In Me
            If Not panData.IsValid Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns True at the first dirty item, and False when no item is dirty or the list is empty.
    ''' </summary>
    Friend Function isDirty() As Boolean
        For Each panData As OPD In Me
            If panData.IsDirty Then
                Return True
            End If
        Next
        Return False
    End Function

#End Region

#Region " Data Access & Factory Methods "

    Private Sub New()
        ' require use of factory method 
    End Sub

    Public Shared Function GetOPDs() As OPDs
        If _list Is Nothing Then
            _list = DataPortal.Fetch(Of OPDs)(New FilterCriteria())
        End If

        Return _list
    End Function

    Public Shared Function PopulateOPDs(ByVal data As String) As OPDs
        Dim objList As OPDs = GetOPDs()

        Dim n As Integer
        ' Item n takes character n of data, so "YN" sets item 0 to "Y" and item 1 to "N". Items
        ' beyond the end of data keep their current Permission.
        For n = 0 To Math.Min(objList.Count - 1, data.Length - 1)
            objList.Item(n).Permission = data.Substring(n, 1)
        Next

        Return objList

    End Function

    '  <summary>
    '  Force the cache of lists to be re-loaded
    '  </summary>
    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub
    '  <summary>
    '  Allows a shared function to determine if an itemis already in the colleciton
    '  <remark>Since the item being searched must be of the same
    '  type as the primary key, the name of the primary key should be 
    '  referred to directly
    '  </remark>
    ' </summary>
    Public Shared Function ContainsCode(ByVal Code As String, _
                                        Optional ByRef RetInfo As OPD = Nothing) As Boolean
        Dim filteredList As Object = OPDs_readonly.GetFilteredOPDs
        ' ApplyFilter is reached through late binding, because the list is held as Object. The
        ' loop below still checks each Id for an exact match and hands the first one back through
        ' RetInfo.
        filteredList.ApplyFilter("Id", Code)
        For Each info As OPD In filteredList
            If info.Id = Code Then
                RetInfo = info
                Return True
            End If
        Next
        Return False
    End Function

    Private Shared Function GetFilteredOPDs() As Csla.FilteredBindingList(Of OPD)
        Dim list As New Csla.FilteredBindingList(Of OPD)(OPDs_readonly.GetOPDs)

        Return list

    End Function

    <Serializable()> _
    Private Class FilterCriteria
        Public Sub New()
        End Sub
    End Class

    <RunLocal()> _
    Protected Overrides Sub DataPortal_Fetch(ByVal criteria As Object)
        RaiseListChangedEvents = False
        ' Add is refused while the list is read-only, so the flag is lifted for the load and set
        ' back afterwards.
        IsReadOnly = False
        Using sr As New System.IO.StringReader(OPDictionary.Dictionary)
            ExecuteFetch(sr)
        End Using
        IsReadOnly = True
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

#End Region

End Class
End Namespace
