Imports System.Text.RegularExpressions
Imports Csla
Imports Csla.Data
Imports Csla.Validation

Imports velvatix.Helper
Imports velvatix.BO

Namespace PB
''' <summary>
''' Read-only snapshot of one item's balances, stock-take counters and costs at one location. It is
''' filled from one reader row, and keyed and ordered by item code plus location. Its shared
''' routines rebuild the stored physical quantity and average cost from movement rows.
''' </summary>
<Serializable()> _
Public Class IBInfo
    Inherits ReadOnlyBase(Of IBInfo)
    Implements IInfo
    Implements IComparable

#Region " Property Declerations "
    'Fields
    Private _itemCode As String = String.Empty
    Private _location As String = String.Empty
    Private _lookup As String = String.Empty
    ''' <summary>
    ''' The date is set from text in FetchObject and read back only through Updated, which formats
    ''' it as yyyy-MM-dd.
    ''' </summary>
    Private _updated As velvatix.Helper.SmartDate = New velvatix.Helper.SmartDate()
    Private _physical As Decimal = 0
    Private _onOrder As Decimal = 0
    Private _allocated As Decimal = 0
    Private _picked As Decimal = 0
    Private _unapproved As Decimal = 0
    Private _minType As String = String.Empty
    Private _minimum As Decimal = 0
    Private _maxType As String = String.Empty
    Private _maximum As Decimal = 0
    Private _pusage As Decimal = 0
    Private _binName As String = String.Empty
    Private _stLastNo As Int32 = 0
    Private _stLastDt As Int32 = 0
    Private _stCurrNo As Int32 = 0
    Private _stCurrDt As String = String.Empty
    Private _stdCost As Decimal = 0
    Private _latCost As Decimal = 0
    Private _aveCost As Decimal = 0

    'Join fields
    Friend _descriptn As String = String.Empty
    ''' <summary>
    ''' These two are not read from the item-balance row. IBInfoList.GetIBInfoList fills _descriptn
    ''' from IRInfoList after loading, and _longDescriptn stays empty here.
    ''' </summary>
    Friend _longDescriptn As String = String.Empty
#End Region

#Region " Property Accessors "

    '=========================================================================
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property ItemCode() As String
        Get
            Return _itemCode
        End Get
    End Property

    ''' <summary>
    ''' IInfo.Code exposes only the item code, not the location. Filters built on Code, such as the
    ''' range in IBInfoList.TransferOut, therefore select every location of an item.
    ''' </summary>
    Public ReadOnly Property Code() As String Implements IInfo.Code
        Get
            Return _itemCode
        End Get
    End Property

    '=========================================================================
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Location() As String
        Get
            Return _location
        End Get
    End Property

    Public ReadOnly Property Updated() As String
        Get
            Return _updated.ToString("yyyy-MM-dd")
        End Get
    End Property

    Public ReadOnly Property Physical() As Decimal
        Get
            Return _physical
        End Get
    End Property

    Public ReadOnly Property OnOrder() As Decimal
        Get
            Return _onOrder
        End Get
    End Property

    Public ReadOnly Property Allocated() As Decimal
        Get
            Return _allocated
        End Get
    End Property

    Public ReadOnly Property Picked() As Decimal
        Get
            Return _picked
        End Get
    End Property

    Public ReadOnly Property Unapproved() As Decimal
        Get
            Return _unapproved
        End Get
    End Property

    Public ReadOnly Property MinType() As String
        Get
            Return _minType
        End Get
    End Property

    Public ReadOnly Property Minimum() As Decimal
        Get
            Return _minimum
        End Get
    End Property

    Public ReadOnly Property MaxType() As String
        Get
            Return _maxType
        End Get
    End Property

    Public ReadOnly Property Free() As Decimal
        Get
            ' Picked and OnOrder are ignored, and allocation always reduces the result whatever
            ' its sign. Example: physical 10, unapproved 2, allocated -3 gives 10 + 2 - 3 = 9.
            Return _physical + _unapproved - Math.Abs(_allocated)
        End Get
    End Property

    Public ReadOnly Property Maximum() As Decimal
        Get
            Return _maximum
        End Get
    End Property

    Public ReadOnly Property Pusage() As Decimal
        Get
            Return _pusage
        End Get
    End Property

    Public ReadOnly Property BinName() As String
        Get
            Return _binName
        End Get
    End Property

    '=========================================================================
    '0 (zeroth) property
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
        Get
            Return _lookup
        End Get
    End Property

    ' 1 (first) property
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Description() As String Implements IInfo.Description
        Get
            Return _descriptn
        End Get
    End Property

    Public ReadOnly Property LongDescriptn() As String
        Get
            Return _longDescriptn
        End Get
    End Property

    Public ReadOnly Property StLastNo() As Int32
        Get
            Return _stLastNo
        End Get
    End Property

    Public ReadOnly Property StLastDt() As Int32
        Get
            Return _stLastDt
        End Get
    End Property

    Public ReadOnly Property StCurrNo() As Int32
        Get
            Return _stCurrNo
        End Get
    End Property

    Public ReadOnly Property StCurrDt() As String
        Get
            Return _stCurrDt
        End Get
    End Property

    Public ReadOnly Property StdCost() As Decimal
        Get
            Return _stdCost
        End Get
    End Property

    Public ReadOnly Property LatCost() As Decimal
        Get
            Return _latCost
        End Get
    End Property

    Public ReadOnly Property AveCost() As Decimal
        Get
            Return _aveCost
        End Get
    End Property

#End Region

#Region " Methods "


    Protected Overrides Function GetIdValue() As Object

        ' The "item:location" form is the key that IBInfoList compares against ToString in
        ' ContainsCode and GetPhysicalQtyByKey, and that CompareTo splits apart. Example: item
        ' "A100" at "WH1" gives "A100:WH1".
        Return String.Format("{0}:{1}", _itemCode, _location)

    End Function

    '=========================================================================
    Public Overloads Function CompareTo(ByVal ID As Object) As Integer Implements System.IComparable.CompareTo

        ' The first match is the text before the first colon, because the lookbehind branch cannot
        ' match at position 0. The next match is the text after that colon. Example: "A100:WH1"
        ' gives "A100" and then "WH1". With no colon, sLoc is empty. A Nothing ID throws on
        ' ToString.
        Dim sID As String = Regex.Match(ID.ToString, "(?<=[\:])[^\:]*|^[^\:]*").ToString
        Dim sLoc As String = Regex.Match(ID.ToString, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString

        ' Item code decides first and location breaks ties. Both use Visual Basic string
        ' comparison, so the order follows the project's Option Compare setting.
        If _itemCode < sID Then
            Return -1
        ElseIf _itemCode > sID Then
            Return 1
        Else
            If _location < sLoc Then
                Return -1
            ElseIf _location > sLoc Then
                Return 1
            Else
                Return 0
            End If
        End If

    End Function

    Public Sub InvalidateCache() Implements IInfo.InvalidateCache

        ' Clears the shared list cache, and through it the IR description cache. The next
        ' IBInfoList.GetIBInfoList call rebuilds every IBInfo.
        IBInfoList.InvalidateCache()

    End Sub

#End Region

#Region " Factory Methods "

    Friend Shared Function GetIBInfo(ByVal dr As SafeDataReader) As IBInfo

        Return New IBInfo(dr)

    End Function

    Friend Shared Function EmptyIBInfo() As IBInfo

        ' IBInfoList.GetIBInfo returns this blank instance when a key is not found, so callers get
        ' empty fields rather than Nothing.
        Return New IBInfo

    End Function

    Private Sub New(ByVal dr As SafeDataReader)
        Fetch(dr)
    End Sub

    Private Sub New()
        ' prevent direct creation
    End Sub

    Private Sub Fetch(ByVal dr As SafeDataReader)
        FetchObject(dr)
    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' String columns are trimmed and numeric columns are taken as read. Key fields lose
        ' padding, so "A100 " and "A100" build the same GetIdValue key.
        _itemCode = dr.GetString("ITEM_CODE").Trim
        _location = dr.GetString("LOCATION").Trim
        _lookup = dr.GetString("LOOKUP").Trim
        _updated.Text = dr.GetString("UPDATED").Trim
        _physical = dr.GetDecimal("PHYSICAL")
        _onOrder = dr.GetDecimal("ON_ORDER")
        _allocated = dr.GetDecimal("ALLOCATED")
        _picked = dr.GetDecimal("PICKED")
        _unapproved = dr.GetDecimal("UNAPPROVED")
        _minType = dr.GetString("MIN_TYPE").Trim
        _minimum = dr.GetDecimal("MINIMUM")
        _maxType = dr.GetString("MAX_TYPE").Trim
        _maximum = dr.GetDecimal("MAXIMUM")
        _pusage = dr.GetDecimal("PUSAGE")
        _binName = dr.GetString("BIN_NAME").Trim
        ' ST_LAST_DT is read as an integer, while ST_CURR_DT is kept as trimmed text.
        _stLastNo = dr.GetInt32("ST_LAST_NO")
        _stLastDt = dr.GetInt32("ST_LAST_DT")
        _stCurrNo = dr.GetInt32("ST_CURR_NO")
        _stCurrDt = dr.GetString("ST_CURR_DT").Trim
        _stdCost = dr.GetDecimal("STD_COST")
        _latCost = dr.GetDecimal("LAT_COST")
        _aveCost = dr.GetDecimal("AVE_COST")

    End Sub

    '=========================================================================
    Public Shared Sub ReCalculateIBs(ByVal tracer As System.Text.StringBuilder)
        ' A Nothing tracer is replaced by a local builder. The parameter is ByVal, so the caller
        ' then sees no trace.
        If tracer Is Nothing Then tracer = New System.Text.StringBuilder

        ' The text nodes of the XElement are joined by Value into one SQL string. The movement
        ' table name ends with the current business-entity code, and the item filter quotes that
        ' same code by doubling its apostrophes.
        Dim oX As XElement = New XElement("Script")
        ' Only pairs with a physical or order update flag and a non-blank location are selected.
        ' GROUP BY makes each item/location pair appear once.
        oX.Add("SELECT ITEM_CODE, LOCATION FROM SMMFMOV")
        oX.Add(velvatix.Helper.Context.velvatixContext.CurrentBECode)
        oX.Add("
                                  WHERE (UPDTE_PHYS = 'Y' OR UPDTE_ORDR = 'Y') AND NOT LOCATION = ''
                                    AND ITEM_CODE IN
                                    (SELECT ITEM_CODE FROM SSRFITM WHERE SUN_DB='")
        oX.Add(Replace(velvatix.Helper.Context.velvatixContext.CurrentBECode, "'", "''"))
        oX.Add("')
                                  GROUP BY ITEM_CODE, LOCATION  
                          ")
        Dim sCom As String = oX.Value.Trim

        ' Patch this problem. ADO conn not able to extract from specified DTB.
        Dim dt As DataTable = velvatix.BO.SQLCommander.Extract(sCom, "")
        ' Each pair is handled in its own Try. A failing pair is traced and logged, and the loop
        ' goes on with the rest.
        For Each dr As DataRow In dt.Rows
            Dim itemCode As String = StrUtilities.DNz(dr("ITEM_CODE"), String.Empty).Trim
            Dim location As String = StrUtilities.DNz(dr("LOCATION"), String.Empty).Trim
            Try
                Dim oqty As Decimal = Update_On_Order_Bal(itemCode, location)
                tracer.AppendFormat("Update on-order balance for {0} @ {1} = {2}", itemCode, location, oqty)
                tracer.AppendLine()
                ' The physical balance is stored before the average cost. Both routines load and
                ' save the same IB record, and the average-cost step reads it back with GetIB.
                Dim pqty As Decimal = Update_PhysicalQty_Bal(itemCode, location)
                Update_IB_AVE_Value(itemCode, location)
                tracer.AppendFormat("Update Physical balance for {0} @ {1} = {2}", itemCode, location, pqty)
                tracer.AppendLine()
            Catch ex As Exception
                tracer.AppendFormat("->Error processing {0} @ {1}.", itemCode, location)
                tracer.AppendLine(ex.Message)
                TextLogger.Log(ex)
            End Try
        Next
        ' The cache is cleared once, after all pairs are done, so the next list read reflects
        ' every saved IB.
        IBInfoList.InvalidateCache()

    End Sub

    '=========================================================================
    Public Shared Function Update_On_Order_Bal(ByVal pItemCode As String, ByVal pLocation As String) As Decimal
        Return 0
    End Function

    '=========================================================================
    Public Shared Function Update_PhysicalQty_Bal(ByVal pItemCode As String, ByVal pLocation As String) As Decimal
        ' Only movements flagged UPDTE_PHYS = 'Y' count toward the physical quantity. Example:
        ' flagged movements of +10 and -3 give 7, which is rounded with RoundBV.
        Try
            Dim oX As XElement = New XElement("Script")
            oX.Add("
              SELECT SUM(QUANTITY) FROM SMMFMOV")
            oX.Add(velvatix.Helper.Context.velvatixContext.CurrentBECode)
            oX.Add(" 
                WHERE ITEM_CODE ='")
            oX.Add(Replace(pItemCode, "'", "''"))
            oX.Add("' AND LOCATION = '")
            oX.Add(Replace(pLocation, "'", "''"))
            oX.Add("' AND UPDTE_PHYS = 'Y' 
                           ")
            Dim sCom As String = oX.Value

            ' Quotes in item and location are doubled before the scalar query runs.
            Dim pqtyOnMov As Decimal = velvatix.BO.SQLCommander.GetScalarDecimal(sCom, "")
            pqtyOnMov = pqtyOnMov.RoundBV

            ' An existing record is saved only when its stored physical quantity differs, so
            ' unchanged records are not rewritten.
            If IB.Exists(pItemCode, pLocation, True) Then
                Dim oIB As IB = IB.GetIB(pItemCode, pLocation)
                If oIB.Physical <> pqtyOnMov Then
                    ' The field is written directly rather than through a property, so IamDirty is
                    ' called to make Save persist it.
                    oIB._physical = pqtyOnMov
                    oIB.IamDirty()
                    oIB.Save()
                End If
            Else
                ' A missing balance record is created with the computed quantity, even when that
                ' quantity is 0.
                Dim oIB As IB = IB.NewIB(pItemCode, pLocation)
                oIB._physical = pqtyOnMov
                oIB.Save()
            End If

            Return pqtyOnMov
        Catch ex As Exception
            ' After logging, the function ends without a Return, so the caller receives Decimal's
            ' default of 0.
            TextLogger.Log("Update On Physical Balance for item {0}@{1} failed.", pItemCode, pLocation)
            TextLogger.Log(ex)
        End Try
    End Function

    '=========================================================================
    Public Shared Sub Update_IB_AVE_Value(ByVal pItemCode As String, ByVal pLocation As String)
        ' Unlike the physical update, this sums every movement for the pair, whatever its flags,
        ' for both value and quantity.
        Try
            Dim oX As XElement = New XElement("Script")
            oX.Add("
              SELECT SUM({VALUE}) AS M_VALUE, SUM(QUANTITY) AS QTY FROM SMMFMOV")
            oX.Add(velvatix.Helper.Context.velvatixContext.CurrentBECode)
            oX.Add(" 
              WHERE ITEM_CODE ='")
            oX.Add(Replace(pItemCode, "'", "''"))
            oX.Add("' AND LOCATION='")
            oX.Add(Replace(pLocation, "'", "''"))
            oX.Add("'
                           ")
            Dim sCom As String = oX.Value.Trim

            ' Determine which value field to be used.
            Dim mvInfo As PI.MVInfo = PI.MVInfo.GetMVInfo
            ' The first of Value1, Value2 and Value3 that matches "LAT|C1" picks the column. They
            ' map to STD_VALUE, LAT_VALUE and AVE_VALUE respectively. Example: if only Value2
            ' matches, LAT_VALUE is summed.
            If mvInfo.Value1.MatchesRegExp("LAT|C1", False) Then
                sCom = sCom.Replace("{VALUE}", "[STD_VALUE]")
            ElseIf mvInfo.Value2.MatchesRegExp("LAT|C1", False) Then
                sCom = sCom.Replace("{VALUE}", "[LAT_VALUE]")
            ElseIf mvInfo.Value3.MatchesRegExp("LAT|C1", False) Then
                sCom = sCom.Replace("{VALUE}", "[AVE_VALUE]")
            Else
                ' If no value slot matches, the stored average cost is left untouched.
                Exit Sub
            End If

            Dim dr As DataTable = velvatix.BO.SQLCommander.Extract(sCom, "")
            Dim aveCostAmt As Decimal
            ' An aggregate query normally returns one row. If no row comes back, the average cost
            ' becomes 0.
            If dr.Rows.Count = 0 Then
                aveCostAmt = 0
            Else
                Dim pVal As Decimal = CDec(StrUtilities.DNz(dr.Rows(0)("M_VALUE"), 0).ToString).RoundBV
                Dim pqty As Decimal = CDec(StrUtilities.DNz(dr.Rows(0)("QTY"), 0).ToString).RoundBV
                ' A net quantity of 0 leaves the stored average cost as it was, rather than
                ' setting it to 0.
                If pqty = 0 Then
                    ' avoid being divided by zero.
                    Exit Sub
                End If
                ' Example: summed value 150 over quantity 12 gives 12.5. The absolute value keeps
                ' a negative total positive.
                aveCostAmt = Math.Abs(pVal / pqty).RoundBV
            End If

            Dim oIB As IB = IB.GetIB(pItemCode, pLocation)
            oIB.AveCost = aveCostAmt

            ' Save runs only when assigning AveCost marked the record dirty, so an unchanged cost
            ' causes no write.
            If oIB.IsDirty Then
                oIB.Save()
            End If

        Catch ex As Exception
            TextLogger.Log("Update average cost for item {0}@{1} failed.", pItemCode, pLocation)
            TextLogger.Log(ex)
        End Try

    End Sub

#End Region

End Class
End Namespace
