Imports System.Data.SqlClient
Imports Csla
Imports Csla.Data
Imports velvatix.Helper

Namespace PB
''' <summary>
''' The items (IR) of the current business entity, read through velvatix_IRs_Select and cached
''' until InvalidateCache or until the business entity changes.
''' </summary>
<Serializable()> _
Public Class IRInfoList
    Inherits ReadOnlyListBase(Of IRInfoList, IRInfo)

    Private Shared _list As IRInfoList
    Private Shared _DTB As String = String.Empty

    Private Sub New()
        _DTB = Context.velvatixContext.CurrentBECode()
    End Sub

    Public Shared Function GetIRInfoList() As IRInfoList
        If _list Is Nothing OrElse _DTB <> Context.velvatixContext.CurrentBECode() Then
            _DTB = Context.velvatixContext.CurrentBECode()
            _list = DataPortal.Fetch(Of IRInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    ''' <summary>
    ''' An unknown code gives an empty info that carries the code, with every price and cost at 0.
    ''' </summary>
    Public Shared Function GetIRinfo(ByVal itemCode As String) As IRInfo
        Dim info As IRInfo = IRInfo.EmptyIRInfo(itemCode)
        ContainsCode(itemCode, info)
        Return info
    End Function

    Public Shared Function GetDescription(ByVal itemCode As String) As String
        Return GetIRinfo(itemCode).Description
    End Function

    Public Shared Function GetDescriptn(ByVal itemCode As String) As String
        Return GetIRinfo(itemCode).Descriptn
    End Function

    Public Shared Function ContainsCode(ByVal itemCode As String, Optional ByRef RetInfo As IRInfo = Nothing) As Boolean
        Dim code As String = StrUtilities.Nz(itemCode, String.Empty).Trim
        For Each info As IRInfo In GetIRInfoList()
            If info.ItemCode = code Then
                RetInfo = info
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Validation rule: the named property must hold a known item code.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        Dim value As String = CallByName(Target, e.PropertyName, CallType.Get)
        If ContainsCode(value) Then Return True
        e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("IR"), value)
        Return False
    End Function

    ''' <summary>
    ''' Validation rule: the named property is empty or holds a known item code.
    ''' </summary>
    Public Shared Function OptionalCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        Dim value As String = CallByName(Target, e.PropertyName, CallType.Get)
        If String.IsNullOrEmpty(value) Then Return True
        Return ContainsCode(Target, e)
    End Function

    <Serializable()> _
    Private Class FilterCriteria
    End Class

    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        RaiseListChangedEvents = False
        IsReadOnly = False
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_IRs_Select"
                cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                Using dr As New SafeDataReader(cm.ExecuteReader)
                    While dr.Read
                        Add(IRInfo.GetIRInfo(dr))
                    End While
                End Using
            End Using
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

End Class
End Namespace
