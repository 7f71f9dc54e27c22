Imports System.Data.SqlClient
Imports Csla.Data
Imports velvatix
Imports velvatix.Helper
Imports System.ComponentModel

Namespace PB
''' <summary>
''' Read-only snapshot of one stock record, without min/max levels, bin or historic shipment fields.
''' Only one snapshot is cached, and it is shared by the whole process.
''' </summary>
<Serializable()> Public Class IBDynamicInfo
    Inherits Csla.ReadOnlyBase(Of IBDynamicInfo)

#Region " Attributes & Parameters "

    ''' <summary>
    ''' Every instance reports the entity code and keys it was constructed and loaded with.
    ''' </summary>
    Private _DTB As String = String.Empty
    ' Primary Keys
    Private _itemCode As String = String.Empty
    Private _location As String = String.Empty
    ' Primary Attributes
    Private _physical As Decimal
    Private _onOrder As Decimal
    Private _allocated As Decimal
    Private _picked As Decimal
    Private _unapproved As Decimal
    Private _stCurrNo As Integer
    Private _stCurrDt As String
    Private _stdCost As Decimal
    Private _latCost As Decimal
    Private _aveCost As Decimal
#End Region
#Region " Business Properties and Methods "

    ''' <summary>Primary Key</summary>
    ''' Identity of the object
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property ItemCode() As String
        Get
            Return _itemCode
        End Get
    End Property

    ''' <summary>Primary Key</summary>
    ''' Identity of the object
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Location() As String
        Get
            Return _location
        End Get
    End Property

    ' Attributes list
    ''' <summary>On hand quantity (stocking in the bin)</summary>
    ''' Balance of movements of DGHR types at store. This is an accumulated property 
    ''' that can be changed thru transactions at the bin if the store type is B/C or thru PO/SO in case of normal store.
    Public ReadOnly Property Physical() As Decimal
        Get
            Return _physical
        End Get
        ' no set available
    End Property
    ''' <summary>PO promised qty from all vendors</summary>
    ''' Balance of movements of PQ types at store. This is an accumulated property 
    ''' which can be changed thru changing of outstanding quantity on PO or SO.
    Public ReadOnly Property OnOrder() As Decimal
        Get
            Return _onOrder
        End Get
        ' no set available
    End Property
    ''' <summary>Stored as qty issued from Pxxx for SO</summary>
    ''' This is an accummulated property. The store shows this quantity as red number if not enough in physical.
    Public ReadOnly Property Allocated() As Decimal
        Get
            Return _allocated
        End Get
        ' no set available
    End Property
    ''' <summary>Picked from shelf</summary>
    ''' An indicator of picking status of components
    Public ReadOnly Property Picked() As Decimal
        Get
            Return _picked
        End Get
    End Property
    ''' <summary>If negative -> ordered qty</summary>
    ''' Balance of movements of RW type
    Public ReadOnly Property Unapproved() As Decimal
        Get
            Return _unapproved
        End Get
    End Property
    Public ReadOnly Property Free() As Decimal
        Get
            ' Free stock = physical + unapproved − |allocated|, so allocated reduces free stock
            ' whatever its sign. Example: physical 10, unapproved −2 and allocated −3 give 5.
            Return _physical + _unapproved - Math.Abs(_allocated)
        End Get
    End Property

    ''' <summary>M_SERIAL of closing shipment</summary>
    ''' Reserved for implement costing layer analysis
    Public ReadOnly Property StCurrNo() As Integer
        Get
            Return _stCurrNo
        End Get
    End Property
    ''' <summary>Value of PO.SHIP_DATE of closing shipment</summary>
    ''' Reserved for implement costing layer analysis
    Public ReadOnly Property StCurrDt() As String
        Get
            Return _stCurrDt
        End Get
    End Property
    ''' <summary>Standard cost (user estimated cost = M_COST = standard cost, present final cost)</summary>
    Public ReadOnly Property StdCost() As Decimal
        Get
            Return _stdCost
        End Get
    End Property
    ''' <summary>Latest cost</summary>
    Public ReadOnly Property LatCost() As Decimal
        Get
            Return _latCost
        End Get
    End Property
    ''' <summary>Average cost</summary>
    Public ReadOnly Property AveCost() As Decimal
        Get
            Return _aveCost
        End Get
    End Property

#End Region
    ' Basic operations
    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}:{1}", _itemCode, _location)
    End Function
#Region " Business Logic "

    ' This part is not recognised by code generator, thererfore should not be modified
    ' during later modification. 
    Private Sub New()
        _physical = 0
        _onOrder = 0
        _allocated = 0
        _picked = 0
        _unapproved = 0
        _stCurrNo = 0
        _stCurrDt = String.Empty
        _stdCost = 0
        _latCost = 0
        _aveCost = 0
        ' Every construction, including BlankIBDynamicInfo, sets its own entity code to the
        ' current one.
        _DTB = Context.velvatixContext.CurrentBECode
    End Sub

#End Region
#Region " Movement Processing "

#End Region
#Region " Rules, Permission & Factory Methods "

#Region " Permission "
#End Region

    ''' <summary>Factory method: create New IBDynamicInfo in memory </summary>
    ''' <remarks></remarks>
    Public Shared Function BlankIBDynamicInfo() As Object
        Return New IBDynamicInfo()
    End Function

    ''' <summary>Factory method: load an Info.IB from the data source</summary>
    ''' <param name="itemCode">Primary key - item code</param>
    ''' <param name="location">Primary key - location</param>
    ''' <param name="AskServer">Renew the list if reaches the threshold</param>
    ''' <returns>Live/ Read-only Info.IB(itemCode, locationCode)</returns>
    ''' <remarks>Call DataPortal_Fetch(Criteria)</remarks>
    Public Shared Function GetIBDynamicInfo(ByVal itemCode As String, ByVal location As String, _
            Optional ByVal AskServer As Boolean = False) As IBDynamicInfo
        ' A missing key returns a blank snapshot with zero quantities. The cache is left as it is.
        If String.IsNullOrEmpty(itemCode) Or String.IsNullOrEmpty(location) Then Return BlankIBDynamicInfo()
        ' Forces a database read for this call.
        If AskServer Then _info = Nothing

        ' The cache is reused only when it exists, the business entity has not changed and both
        ' keys equal the cached ones. The cached keys are stored trimmed and compared exactly,
        ' including case.
        If _info Is Nothing OrElse _info._DTB <> Context.velvatixContext.CurrentBECode Then
            '' Pick up the recently changed object(s)
            '' Rewrite from the newest 
        Else
            '' Take the existing information set
            If _info._itemCode = itemCode AndAlso _info._location = location Then
                Return _info
            End If
            ' then enough to get infoset back to user
        End If

        ' The entity code is recorded by the constructor before the fetch, so the stored procedure
        ' and the next cache check use the same value.
        ' The result replaces the single cached snapshot. Alternating between two records
        ' therefore reads the database every time.
        _info = Csla.DataPortal.Fetch(Of IBDynamicInfo)(New Criteria(itemCode, location))
        Return _info
    End Function
    Shared Function GetIBDynamicInfo(ByVal line As CYTERIA.BO.PI.MLine, _
            Optional ByVal AskServer As Boolean = False) As IBDynamicInfo
        ' Nothing returns a blank snapshot, the same as an empty key.
        If line Is Nothing Then Return BlankIBDynamicInfo()
        Return GetIBDynamicInfo(line.ItemCode, line.Location, AskServer)
    End Function

    Private Shared _info As IBDynamicInfo = Nothing

    Public Shared Sub InvalidateCache()
        ' The next GetIBDynamicInfo call reads from the database.
        _info = Nothing
    End Sub
    ''' <summary>Retrieve read-only list of objects</summary>
    ''' <param name="criteria">Primary key value</param>
    ''' <remarks>Direct argument into SQL cmd object. Create SQL cmd object.
    ''' Direct argument into SQL cmd object. Execute SQL cmd object. Call method ExecuteFetch
    ''' </remarks>
    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub

    ''' <summary>Retrieve Obk.IB from Data source  </summary>
    ''' <param name="cn">Database connection</param>
    ''' <param name="criteria">Obj.IB's identifier class</param>
    ''' <remarks>Direct arguments of citeria into SQL cmd object. 
    ''' Create SQL cmd object and execute. Call method FetchObject
    ''' </remarks>
    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        Using cm As SqlCommand = cn.CreateCommand()
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_IBDynamic_Select"
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@ITEM_CODE", criteria.ItemCode)
            cm.Parameters.AddWithValue("@LOCATION", criteria.Location)
            Using dr As SafeDataReader = New SafeDataReader(cm.ExecuteReader)
                FetchObject(dr)
            End Using
        End Using
    End Sub
    ''' <summary>Call from method DataPortal_Fetch and FetchChildren</summary>
    ''' Row in SQL datareader.
    ''' <param name="dr">DataReader</param>
    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' When no row is returned, quantities and costs keep their zero defaults and the
        ' keys stay empty.
        If dr.Read Then
            ' Writes this instance's keys.
            _itemCode = dr.GetString("ITEM_CODE").Trim
            _location = dr.GetString("LOCATION").Trim

            _physical = dr.GetDecimal("PHYSICAL")
            _onOrder = dr.GetDecimal("ON_ORDER")
            _allocated = dr.GetDecimal("ALLOCATED")
            _picked = dr.GetDecimal("PICKED")
            _unapproved = dr.GetDecimal("UNAPPROVED")
            _stCurrNo = dr.GetInt32("ST_CURR_NO")
            _stCurrDt = dr.GetString("ST_CURR_DT").Trim
            _stdCost = dr.GetDecimal("STD_COST")
            _latCost = dr.GetDecimal("LAT_COST")
            _aveCost = dr.GetDecimal("AVE_COST")
        End If
    End Sub
    ''' <summary>Access to PK value</summary>
    ''' A criteria class of BO members
    <Serializable()> _
    Private Class Criteria
        Public ItemCode As String
        Public Location As String

        ''' <summary>Primary Key</summary>
        Public Sub New(ByVal itemCodeValue As String, ByVal locationValue As String)
            ItemCode = itemCodeValue
            Location = locationValue
        End Sub
    End Class

#End Region
End Class
End Namespace
