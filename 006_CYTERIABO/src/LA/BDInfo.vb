' Holds a read-only snapshot of one budget code row, used as an item of BDInfoList for lookups and
' sorting. FetchBDInfo builds each item from a table row with BD's ClassSchema, so both classes
' read the packed columns with one slot layout. Instances are created only through the shared
' factories because the constructor is private.
Imports Csla
Imports velvatix.Helper
Imports velvatix.BO
Imports velvatix.Security
Imports velvatix

Namespace LA

<Serializable()> _
Public Class BDInfo : Inherits ReadOnlyBase(Of BDInfo) : Implements IInfo, IComparable
    Private _budgetCode As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _dag As String = String.Empty
    Private _updated As String = String.Empty
    ''' <summary>
    ''' These are shared, so every instance sees the same values.
    ''' </summary>
    Private Shared _budgetTable As DataTable = Nothing
    Private Shared _DTB As String = String.Empty

    Public ReadOnly Property Code() As String Implements IInfo.Code
        Get
            Return _budgetCode
        End Get
    End Property
    Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
        Get
            Return _dag
        End Get
    End Property
    Public ReadOnly Property Description() As String Implements IInfo.Description
        Get
            Return _descriptn
        End Get
    End Property
    Public ReadOnly Property Dag() As String
        Get
            Return _dag
        End Get
    End Property

    Public ReadOnly Property Updated() As String
        Get
            Return _updated
        End Get
    End Property
    Protected Overrides Function GetIdValue() As Object
        Return _budgetCode
    End Function
    ''' <summary>
    ''' The argument is compared through its ToString text, which lets a plain code string be
    ''' compared with an item.
    ''' </summary>
    Public Function CompareTo(ByVal ID As Object) As Integer Implements System.IComparable.CompareTo
        Dim id0 As String = ID.ToString

        If _budgetCode < id0 Then Return -1
        If _budgetCode > id0 Then Return 1
        Return 0
    End Function
    Public Sub InvalidateCache() Implements IInfo.InvalidateCache
        ' Clears the shared table and then the list cache, so the next list read reloads its data.
        _budgetTable = Nothing
        BDInfoList.InvalidateCache()
    End Sub
    Private Sub New()
        ' Every construction overwrites the shared entity code with the current one.
        _DTB = Context.velvatixContext.CurrentBECode
    End Sub

    Public Overloads Shared Function EmptyBDInfo(Optional ByVal BudgetCode As String = "") As BDInfo
        Return New BDInfo() With {._budgetCode = Nz(BudgetCode, String.Empty)}
    End Function

    Friend Overloads Shared Function FetchBDInfo(ByVal dr As SSRFMSC) As BDInfo
        Dim data As String
        Dim bo As New BDInfo()
        With bo
            data = dr.SUN_DATA
            ._budgetCode = ClassSchema(Of BD).GetSubData("_budgetCode", dr.KEY_FIELDS).TrimEnd
            ._descriptn = ClassSchema(Of BD).GetSubData("_descriptn", data).TrimEnd
            ._dag = ClassSchema(Of BD).GetSubData("_dag", data).TrimEnd
            ' Unlike the other fields, the updated text is trimmed at both ends.
            ._updated = ClassSchema(Of BD).GetSubData("_updated", dr.UPDATED).Trim
        End With
        Return bo
    End Function

End Class
End Namespace
