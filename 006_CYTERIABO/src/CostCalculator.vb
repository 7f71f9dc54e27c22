' Computes a moving average cost for one item by combining its stored balance with the totals of
' the lines being edited. CalculateNewAVE builds a CostCalculator for the item code and runs it
' through the CSLA data portal, where DataPortal_Execute reads the stored quantity and average
' cost. It then blends those values with the parent lines' subtotal.
Imports Csla
Imports Csla.Data
Imports System.Data
Imports System.Data.SqlClient
Imports CYTERIA.BO.PI
Imports velvatix.Helper
<Serializable()> _
Public Class CostCalculator
    Inherits CommandBase

    ''' <summary>
    ''' Business-entity code captured in the constructor, so the caller's context value travels with
    ''' the serialized command to wherever DataPortal_Execute runs.
    ''' </summary>
    Private _DTB As String = String.Empty
    Private _itemCode As String = String.Empty
    Private _physical As Decimal = 0
    Private _aveCost As Decimal = 0
    ''' <summary>Calculate new average cost for one line after update</summary>

    Public Shared Function CalculateNewAVE(ByVal line As PI.MLine, ByVal lineParent As PI.MLines) As Decimal
        If lineParent Is Nothing Or line Is Nothing Then
            Throw New Exception("Calculate AVE error in IBDynamicInfo")
        End If
        Dim iBal As CostCalculator = GetAll_IB_of_Item(line.ItemCode)
        Dim newOtherValue As Decimal = 0
        Dim newOtherQty As Decimal = 0
        lineParent.SubTotal(line.ItemCode, newOtherQty, newOtherValue)
        Dim value_of_CurrentIB As Decimal = iBal._physical * iBal._aveCost
        ' Example: a stored 10 units at 5 gives 50; if SubTotal leaves quantity 4 and value 28,
        ' the result is (28 + 50) / (4 + 10) = 5.5714. When the combined quantity is zero the
        ' division is skipped and the line's own Cost1 is returned.
        If newOtherQty + iBal._physical = 0 Then
            Return line.Cost1
        Else
            Return (newOtherValue + value_of_CurrentIB) / (newOtherQty + iBal._physical)
        End If

    End Function

    Private Sub New(ByVal ItemCode As String)
        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
        _itemCode = ItemCode
    End Sub

    Private Shared Function GetAll_IB_of_Item(ByVal ItemCode As String) As CostCalculator
        Return Csla.DataPortal.Execute(Of CostCalculator)(New CostCalculator(ItemCode))
    End Function

    Protected Overrides Sub DataPortal_Execute()
        Using cn As SqlConnection = New SqlConnection(Database.LanletecConnection)
            cn.Open()
            Using cmd As SqlCommand = cn.CreateCommand
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = "velvatix_CostCalculator_Select"
                cmd.Parameters.AddWithValue("@SUN_DB", _DTB)
                cmd.Parameters.AddWithValue("@ITEM_CODE", _itemCode)
                Using dr As SafeDataReader = New SafeDataReader(cmd.ExecuteReader())
                    FetchObject(dr)
                End Using
            End Using
        End Using
    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' With no row, _physical and _aveCost stay 0, so the stored balance adds nothing to the
        ' average.
        If dr.Read Then
            _itemCode = dr.GetString("ITEM_CODE").Trim
            _physical = dr.GetDecimal("TOTAL_QTY")
            _aveCost = dr.GetDecimal("AVE_COST")
        End If
    End Sub
End Class
