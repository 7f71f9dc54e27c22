' Loads and caches a read-only settings object holding three named cost aliases and a purchasing
' cost, taken from the SSRFMSC row of type "MVV" whose keys equal the current BE code. GetMVInfo
' keeps one shared instance and fetches again through the CSLA DataPortal when none is cached or
' the current BE code has changed. InvalidateCache forces the next call to fetch again. Contains
' and GetValueOfIALineByCostAlias match an alias against Value1 to Value3. The latter returns the
' matching SValue of an IA line, or falls back to built-in aliases resolved through item lookups.
Imports Csla
Imports Csla.Data

Namespace PI
<Serializable()> Public Class MVInfo
    Inherits ReadOnlyBase(Of MVInfo)
    Private Const STR_MVV As String = "MVV"


    ''' <summary>
    ''' This one shared code is used in three places: as the cache key in GetMVInfo, as the filter
    ''' in DataPortal_Fetch and as the object id.
    ''' </summary>
    Private Shared _DTB As String = String.Empty


    Private Shared _mv As MVInfo = Nothing


    Private _value1Name As String = String.Empty
    Private _value1 As String = String.Empty
    Private _value2Name As String = String.Empty
    Private _value2 As String = String.Empty
    Private _value3Name As String = String.Empty
    Private _value3 As String = String.Empty
    Private _purchasingCost As String = String.Empty

    Public ReadOnly Property Value1Name() As String
        Get
            ' Only the name properties pass through VNI2UniCode. The alias values are returned as
            ' stored, trimmed.
            Return velvatix.Helper.StrUtilities.VNI2UniCode(_value1Name)
        End Get
    End Property

    Public ReadOnly Property Value1() As String
        Get
            Return _value1
        End Get
    End Property

    Public ReadOnly Property Value2Name() As String
        Get
            Return velvatix.Helper.StrUtilities.VNI2UniCode(_value2Name)
        End Get
    End Property

    Public ReadOnly Property Value2() As String
        Get
            Return _value2
        End Get
    End Property

    Public ReadOnly Property Value3Name() As String
        Get
            Return velvatix.Helper.StrUtilities.VNI2UniCode(_value3Name)
        End Get
    End Property

    Public ReadOnly Property Value3() As String
        Get
            Return _value3
        End Get
    End Property

    Public ReadOnly Property PurchasingCost() As String
        Get
            Return _purchasingCost
        End Get
    End Property


    Protected Overrides Function GetIdValue() As Object
        Return _DTB
    End Function

    Friend Shared Function Contains(ByVal CostAlias As String) As Boolean
        ' An empty CostAlias is not rejected here, so it matches whenever any of the three values
        ' is empty, which is their state when no row was loaded.
        If GetMVInfo.Value1 = CostAlias Then
            Return True
        ElseIf GetMVInfo.Value2 = CostAlias Then
            Return True
        ElseIf GetMVInfo.Value3 = CostAlias Then
            Return True
        Else
            Return False
        End If
    End Function

    Friend Shared Function GetValueOfIALineByCostAlias(ByVal CostAlias As String, ByVal IAline As IA) As Decimal
        If IAline Is Nothing OrElse String.IsNullOrEmpty(CostAlias) Then
            Return 0
        End If
        ' Configured aliases take precedence over the built-in ones, so if Value1 is "STD" the
        ' line's SValue1 is returned, not the item's standard cost.
        If GetMVInfo.Value1 = CostAlias Then
            Return IAline.SValue1
        ElseIf GetMVInfo.Value2 = CostAlias Then
            Return IAline.SValue2
        ElseIf GetMVInfo.Value3 = CostAlias Then
            Return IAline.SValue3
        End If
        ' "LAT" and "C1" both give the latest cost for the item at the line's location, "AVE"
        ' gives the average cost and "STD" gives the item's standard cost. Any other alias gives
        ' 0.
        Select Case CostAlias
            Case "LAT", "C1"
                Return BO.PB.IBDynamicInfo.GetIBDynamicInfo(IAline.ItemCode, IAline.Location, False).LatCost()
            Case "STD"
                Return BO.PB.IRInfoList.GetIRinfo(IAline.ItemCode).StdCost
            Case "AVE"
                Return BO.PB.IBDynamicInfo.GetIBDynamicInfo(IAline.ItemCode, IAline.Location, False).AveCost()
            Case Else
                Return 0
        End Select
    End Function
    Private Sub New()
        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode()
    End Sub

    Friend Shared Function GetMVInfo() As MVInfo
        ' For example, if the object was cached for BE code "X" and the context now gives "Y",
        ' _DTB becomes "Y" before the fetch, because DataPortal_Fetch filters on _DTB.
        If _mv Is Nothing Or _DTB <> velvatix.Helper.Context.velvatixContext.CurrentBECode() Then
            _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode()
            _mv = DataPortal.Fetch(Of MVInfo)(New Criteria)
        End If
        Return _mv
    End Function

    Public Shared Sub InvalidateCache()
        _mv = Nothing
    End Sub

#Region " Data Access "
    ''' <summary>
    ''' Has no fields. It only routes DataPortal.Fetch to the DataPortal_Fetch overload below, and
    ''' the key is read from _DTB.
    ''' </summary>
    <Serializable()> Private Class Criteria

    End Class

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using ctx As ContextManager(Of REF_DATADataContext) = ContextManager(Of REF_DATADataContext).GetDataContext
            ' Reads only the first matching row because of Exit For. If nothing matches, every
            ' field stays String.Empty. Each field is cut out of SUN_DATA by name through
            ' ClassSchema(Of MV) and then trimmed.
            Dim r = From rf In ctx.DataContext.SSRFMSCs Where rf.SUN_DB = _DTB And rf.KEY_FIELDS = _DTB And rf.SUN_TB = STR_MVV
            For Each th In r
                _value1Name = ClassSchema(Of MV).GetSubData("_value1Name", th.SUN_DATA).Trim
                _value1 = ClassSchema(Of MV).GetSubData("_value1", th.SUN_DATA).Trim
                _value2Name = ClassSchema(Of MV).GetSubData("_value2Name", th.SUN_DATA).Trim
                _value2 = ClassSchema(Of MV).GetSubData("_value2", th.SUN_DATA).Trim
                _value3Name = ClassSchema(Of MV).GetSubData("_value3Name", th.SUN_DATA).Trim
                _value3 = ClassSchema(Of MV).GetSubData("_value3", th.SUN_DATA).Trim
                _purchasingCost = ClassSchema(Of MV).GetSubData("_purchasingCost", th.SUN_DATA).Trim
                Exit For
            Next
        End Using
    End Sub

#End Region

End Class
End Namespace
