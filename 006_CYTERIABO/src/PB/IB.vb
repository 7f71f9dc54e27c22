Imports System.Data.SqlClient
Imports Csla.Data
Imports Csla.Validation
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports velvatix.Helper
Imports CYTERIA.BO.PI

Namespace PB
''' <summary>
''' One stock record per item code and location. Its identity is "itemCode:location", the same form
''' that NewBO, GetBO and Exists build or take apart.
''' </summary>
<Serializable()> Public Class IB
    Inherits Csla.BusinessBase(Of IB)
    Implements IGenPartObject
#Region " Attributes & Parameters "

    Private _DTB As String = Context.velvatixContext.CurrentBECode()
    ' Primary Keys
    Private _itemCode As String = String.Empty
    Private _location As String = String.Empty
    ''' <summary>
    ''' Intermediate data for obtaining business logic
    ''' </summary>
    ''' <remarks>Should clear after procedures on header completed.</remarks>
    Private _lookup As String = String.Empty
    ' Primary Attributes
    Friend _updated As SmartDate
    ''' <summary>
    ''' Physical, on order, allocated and picked are Friend so that movement code in this assembly
    ''' can accumulate them. Their public properties have no setters.
    ''' </summary>
    Friend _physical As Decimal
    Friend _onOrder As Decimal
    Friend _allocated As Decimal
    Friend _picked As Decimal
    Private _unapproved As Decimal
    Private _minType As String = String.Empty
    Private _minimum As Decimal
    Private _maxType As String = String.Empty
    Private _maximum As Decimal
    Private _pusage As Decimal
    Private _binName As String = String.Empty
    Private _stLastNo As Integer
    Private _stLastDt As Integer
    Private _stCurrNo As Integer
    Private _stCurrDt As String = String.Empty
    Private _stdCost As New SmartFloat(0D)
    Private _latCost As New SmartFloat(0D)
    Private _aveCost As New SmartFloat(0D)

#End Region
#Region " Business Properties and Methods "
    ''' <summary>Primary Key</summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property ItemCode() As String
        Get
            CanReadProperty("ItemCode", True)
            Return _itemCode
        End Get
    End Property
    ''' <summary>Primary Key</summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Location() As String
        Get
            CanReadProperty("Location", True)
            Return _location
        End Get
    End Property
    ''' <summary>Intermediate data for obtaining business logic</summary>
    ''' Should clear after procedures on header completed.
    Public Property Lookup() As String
        Get
            CanReadProperty("Lookup", True)
            Return _lookup
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Lookup", True)
            ' Nothing is stored as an empty string, so once set through here the field and the
            ' @LOOKUP parameter never hold Nothing.
            If value Is Nothing Then value = String.Empty
            ' PropertyHasChanged runs only on a real change, so assigning the same value leaves
            ' the object clean.
            If Not String.Equals(_lookup, value) Then
                _lookup = value
                PropertyHasChanged("Lookup")
            End If
        End Set
    End Property
    ' Primary Attributes list
    ''' <summary>Date of last movement on stock record</summary>
    ''' Updated only by movement.
    Public ReadOnly Property Updated() As String
        Get
            CanReadProperty("Updated", True)
            Return _updated.Text
        End Get
        ' no set available
    End Property
    ''' <summary>On hand quantity (stock in the bin) = physical quantity</summary>
    ''' Balance of movements of D/G/H/R types at store. 
    ''' This is an accumulated property that can be changed thru transactions
    ''' at the bin if the store type is B/C or thru PO/SO in case of normal store.
    Public ReadOnly Property Physical() As Decimal
        Get
            CanReadProperty("Physical", True)
            Return _physical
        End Get
        ' no set available
    End Property
    ''' <summary>PO promised qty from all vendors</summary>
    ''' Balance of movements of P/Q types at store.
    ''' This is an accumulated property which can be changed thru 
    ''' changing of outstanding quantity on PO or SO.
    Public ReadOnly Property OnOrder() As Decimal
        Get
            CanReadProperty("OnOrder", True)
            Return _onOrder
        End Get
        ' no set available
    End Property
    ''' <summary>Stored as qty issued from Pxxx for SO</summary>
    ''' This is an accummulated property. 
    ''' The store shows this quantity as red number if not enough in physical.
    Public ReadOnly Property Allocated() As Decimal
        Get
            CanReadProperty("Allocated", True)
            Return _allocated
        End Get
        ' no set available
    End Property
    ''' <summary>Picked from shelf</summary>
    ''' An indicator of picking status of components
    Public ReadOnly Property Picked() As Decimal
        Get
            CanReadProperty("Picked", True)
            Return _picked
        End Get
        ' no set available
    End Property
    ''' <summary>Minimum quantity</summary>
    Public Property Minimum() As Decimal
        Get
            CanReadProperty("Minimum", True)
            Return _minimum
        End Get
        Set(ByVal value As Decimal)
            CanWriteProperty("Minimum", True)
            If Not _minimum.Equals(value) Then
                _minimum = value
                PropertyHasChanged("Minimum")
            End If
        End Set
    End Property
    ''' <summary>Maximum quantity</summary>
    Public Property Maximum() As Decimal
        Get
            CanReadProperty("Maximum", True)
            Return _maximum
        End Get
        Set(ByVal value As Decimal)
            CanWriteProperty("Maximum", True)
            If Not _maximum.Equals(value) Then
                _maximum = value
                PropertyHasChanged("Maximum")
            End If
        End Set
    End Property
    ''' <summary>Default bin</summary>
    Public Property BinName() As String
        Get
            CanReadProperty("BinName", True)
            Return _binName
        End Get
        Set(ByVal value As String)
            CanWriteProperty("BinName", True)
            ' Nothing becomes an empty string before the comparison, so clearing a bin that is
            ' already empty does not mark the object dirty.
            If value Is Nothing Then value = String.Empty
            If Not String.Equals(_binName, value) Then
                _binName = value
                PropertyHasChanged("BinName")
            End If
        End Set
    End Property
    ''' <summary>M_SERIAL of opening shipment</summary>
    ''' Reserved for implement costing layer analysis
    Public Property StLastNo() As Integer
        Get
            CanReadProperty("StLastNo", True)
            Return _stLastNo
        End Get
        Set(ByVal value As Integer)
            CanWriteProperty("StLastNo", True)
            If Not _stLastNo.Equals(value) Then
                _stLastNo = value
                PropertyHasChanged("StLastNo")
            End If
        End Set
    End Property
    ''' <summary>Value of PV.SHIP_DATE of opening shipment</summary>
    ''' Reserved for implement costing layer analysis
    Public Property StLastDt() As Integer
        Get
            CanReadProperty("StLastDt", True)
            Return _stLastDt
        End Get
        Set(ByVal value As Integer)
            CanWriteProperty("StLastDt", True)
            If Not _stLastDt.Equals(value) Then
                _stLastDt = value
                PropertyHasChanged("StLastDt")
            End If
        End Set
    End Property
    ''' <summary>M_SERIAL of closing shipment</summary>
    ''' Reserved for implement costing layer analysis
    Public Property StCurrNo() As Integer
        Get
            CanReadProperty("StCurrNo", True)
            Return _stCurrNo
        End Get
        Set(ByVal value As Integer)
            CanWriteProperty("StCurrNo", True)
            If Not _stCurrNo.Equals(value) Then
                _stCurrNo = value
                PropertyHasChanged("StCurrNo")
            End If
        End Set
    End Property
    ''' <summary>Value of PV.SHIP_DATE of closing shipment</summary>
    ''' Reserved for implement costing layer analysis
    Public Property StCurrDt() As String
        Get
            CanReadProperty("StCurrDt", True)
            Return _stCurrDt
        End Get
        Set(ByVal value As String)
            CanWriteProperty("StCurrDt", True)
            If value Is Nothing Then value = String.Empty
            If Not String.Equals(_stCurrDt, value) Then
                _stCurrDt = value
                PropertyHasChanged("StCurrDt")
            End If
        End Set
    End Property
    ''' <summary>Standard cost (user estimated cost = M_COST = standard cost, present final cost)</summary>
    Public Property StdCost() As Decimal
        Get
            CanReadProperty("StdCost", True)
            Return _stdCost.Float.ToBusinessAmountStr
        End Get
        Set(ByVal value As Decimal)
            CanWriteProperty("StdCost", True)
            If Not _stdCost.Equals(value) Then
                _stdCost.Text = value
                PropertyHasChanged("StdCost")
            End If
        End Set
    End Property
    ''' <summary>Latest cost (>0 if last PO established)</summary>
    Public Property LatCost() As String
        Get
            CanReadProperty("LatCost", True)
            Return _latCost.Float.ToBusinessAmountStr
        End Get
        Set(ByVal value As String)
            CanWriteProperty("LatCost", True)
            If Not _latCost.Equals(value) Then
                _latCost.Text = value
                PropertyHasChanged("LatCost")
            End If
        End Set
    End Property
    ''' <summary>Average cost (on-balance average cost)</summary>
    Public Property AveCost() As Decimal
        Get
            CanReadProperty("AveCost", True)
            Return _aveCost.Float.ToBusinessAmountStr
        End Get
        Set(ByVal value As Decimal)
            CanWriteProperty("AveCost", True)
            If Not _aveCost.Equals(value) Then
                _aveCost.Text = value
                PropertyHasChanged("AveCost")
            End If
        End Set
    End Property

#End Region
    ' Basic operations
    Protected Overrides Function GetIdValue() As Object
        ' Key format is "itemCode:location". NewBO and GetBO split this form back into its parts,
        ' so neither part may contain a colon.
        Return String.Format("{0}:{1}", _itemCode, _location)
    End Function
    Public Sub IamDirty()
        ' Lets a caller force a save. Save throws when the object is not dirty, and this marks it
        ' dirty without changing any field.
        Me.MarkDirty()
    End Sub

#Region " Movement Processing "
    ''' <summary>Accummulate movement date into IB.</summary>
    ''' <param name="line">Movement line</param>
    ''' <remarks>Called from MasterLines.UpdateHeaderDateFromLine.
    ''' Applicable to normal categories also.
    ''' </remarks>
    Friend Sub AccummulateMovement(ByVal line As CYTERIA.BO.PI.MLine)
        ' process _physical
        If line.MvmntTypeInfo.PhBalance Then
            ' Physical and on order move in opposite directions by the same quantity. Example: a
            ' line of 5 whose type sets both flags raises Physical by 5 and lowers OnOrder by 5.
            _physical += line.SQuantity
        End If

        ' process _onOrder
        If line.MvmntTypeInfo.OrderBalance Then
            ' A type with only OrderBalance set changes OnOrder alone. With neither flag set, the
            ' line changes nothing here.
            _onOrder -= line.SQuantity
        End If
    End Sub

#End Region
#Region " Rules, Permission & Factory Methods "

    Private Sub AddSharedCommonRules()
        ' Both keys must be non-empty and must appear in the item and location info lists.
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "ItemCode")
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Location")
        ValidationRules.AddRule(AddressOf IRInfoList.ContainsCode, "ItemCode")
        ValidationRules.AddRule(AddressOf LOInfoList.ContainsCode, "Location")
    End Sub

    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub

    ''' <summary>
    ''' No per-property authorization rules are added. Access is tested through the shared Can
    ''' functions, which check permission keys built from the full type name.
    ''' </summary>
    Protected Overrides Sub AddAuthorizationRules()
    End Sub

    'Basic permissions
    Public Shared Function CanGetObject() As Boolean
        Return velvatix.Security.Permission.isPermited(GetType(IB).ToString)
    End Function

    Public Shared Function CanAddObject() As Boolean
        ' Permission key is the full type name with ".CREATE" appended. Amend, Delete and Reset
        ' follow the same pattern with their upper-cased names.
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(IB).ToString, "Create".ToUpper))
    End Function

    Public Shared Function CanEditObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(IB).ToString, "Amend".ToUpper))
    End Function

    Public Shared Function CanDeleteObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(IB).ToString, "Delete".ToUpper))
    End Function

    ''' <summary>Permit Undo Edit operation (GoBack)</summary>
    ''' <returns>True if permitted</returns>
    Public Shared Function CanReset() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(IB).ToString, "Reset".ToUpper))
    End Function

    ''' <summary>Factory method: create New IB in memory</summary>
    ''' <remarks></remarks>
    Public Shared Function BlankIB() As Object
        Dim obj As New IB
        ' Marked clean and old, so the object is not treated as new. Save throws NOTDIRTY until a
        ' property changes or IamDirty is called, and a save then goes through DataPortal_Update,
        ' not DataPortal_Insert.
        obj.MarkClean()
        obj.MarkOld()
        Return obj
    End Function

    ''' <summary>Factory method ghost: add new Obj.IB to a BizListBase using the returning Command of Action</summary>
    ''' <param name="itemCode">Item code</param>
    ''' <param name="location">Location</param>
    ''' <returns>New Child/ New Obj.IB(itemCode, locationCode)</returns>
    ''' <remarks>In caller, use "addNew" method of BizListBase</remarks>
    Public Shared Function NewIB(ByVal itemCode As String, ByVal location As String) As IB
        ' calls DataPortal.Create(New Criteria(itemCode, location))
        Return Csla.DataPortal.Create(Of IB)(New Criteria(itemCode, location))
    End Function

    Public Shared Function NewBO(ByVal ID As String) As IB
        ' The pattern matches the text before the first colon, or the text right after a colon.
        ' Example: "ABC:WH1" gives "ABC" here and "WH1" from NextMatch below. "ABC" alone gives an
        ' empty location, and "A:B:C" gives "B" and drops "C".
        Dim itemCode As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
        Dim location As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
        Return NewIB(itemCode, location)
    End Function

    ''' <summary>Factory method: load an Obj.IB from the data source</summary>
    ''' <param name="itemCode">Primary key - item code</param>
    ''' <param name="location">Primary key - location</param>
    ''' <returns>Live/ Edit Obj.IB(itemCode, locationCode)</returns>
    ''' <remarks>Call DataPortal_Fetch(Criteria)</remarks>
    Public Shared Function GetIB(ByVal itemCode As String, ByVal location As String) As IB
        ' calls DataPortal.Fetch(New Criteria(itemCode, locationCode))
        Return Csla.DataPortal.Fetch(Of IB)(New Criteria(itemCode, location))
    End Function

    Public Shared Function GetBO(ByVal ID As String) As IB
        ' Same split as NewBO.
        Dim itemCode As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
        Dim location As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
        Return GetIB(itemCode, location)
    End Function

    ''' <summary>Delete an Obj.IB from Data Source</summary>
    ''' Not Command action on Browsing list.
    ''' <param name="itemCode">Primary key - item code</param>
    ''' <param name="location">Primary key - location</param>
    ''' <remarks>Call DataPortal_Delete(Criteria)</remarks>
    Public Shared Sub DeleteIB(ByVal itemCode As String, ByVal location As String)
        ' calls DataPortal.Delete(Criteria)
        Csla.DataPortal.Delete(New Criteria(itemCode, location))
    End Sub

    ''' <summary>Save contents of Obj.IB to the data source</summary>
    ''' <remarks>Call DataPortal_Insert or DataPortal_Update.
    ''' Some extra action for IB
    ''' </remarks>
    Public Overloads Overrides Function Save() As IB
        ' Object must be dirty or contains some edited data to save
        If Not Me.IsDirty Then
            ' A clean object is not silently skipped, so callers must check IsDirty first or
            ' expect this exception.
            Throw New Csla.Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        End If
        ' Object must pass validation rule
        If Not Me.IsSavable Then
            Throw New Csla.Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), _
                    SatResourceProxy.ResStr("IB")))
        End If

        ' Commits any open BeginEdit level so that the saved state includes pending edits.
        ApplyEdit()
        Return MyBase.Save()
    End Function
    ''' <summary>Create new Obj.IB from source in memory</summary>
    ''' <param name="itemCode">Primary key - item code</param>
    ''' <param name="location">Primary key - location</param>
    ''' <returns>New Obj.IB as Child</returns>
    ''' Not immediately update to data source, need to call Save()
    Public Function CloneIB(ByVal itemCode As String, ByVal location As String) As IB
        ' The copy keeps every quantity and cost of this record; only the keys are replaced.
        Dim clone As IB = MyBase.Clone
        clone._itemCode = itemCode
        clone._location = location
        ' MarkNew routes the next Save to DataPortal_Insert.
        clone.MarkNew()
        ' show the framework that this is a new item
        clone.ValidationRules.CheckRules()
        Return clone
    End Function

#End Region
#Region " Data Access Methods "

    ''' <summary>Load default values for the business object</summary>
    ''' <param name="criteria">Primary key</param>
    ''' <remarks></remarks>
    <Csla.RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)
        ' No database access here. Quantities and costs stay at 0 until they are edited.
        _itemCode = criteria.ItemCode
        _location = criteria.Location

        ' omit the line below to leave all fields with their default field value
        ValidationRules.CheckRules()
    End Sub

    ''' <summary>Retrieve business object from database using primary key value</summary>
    ''' <param name="criteria">Primary key value</param>
    ''' <remarks>Direct arguments into Critia object, call ExecuteFetch(cn, Criteria)</remarks>
    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub

    ''' <summary>Fetch Obj.IB from data source  </summary>
    ''' <param name="cn">Database connection</param>
    ''' <param name="criteria">Primary key (itemCode, locationCode)</param>
    ''' <remarks>Direct criteria arguments into SQL cmd object. Create and execute SQL cmd object.
    ''' Call FetchObject(datareader)
    ''' </remarks>
    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        Using cm As SqlCommand = cn.CreateCommand()
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_IB_Select"
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@ITEM_CODE", criteria.ItemCode)
            cm.Parameters.AddWithValue("@LOCATION", criteria.Location)

            Using dr As SafeDataReader = New SafeDataReader(cm.ExecuteReader)
                FetchObject(dr)
                ' Rules run even when no row was read, so a missing record shows up as broken key
                ' rules rather than as an exception.
                ValidationRules.CheckRules()
            End Using
        End Using
    End Sub
    ''' <summary>Load business object</summary>
    ''' <param name="dr">Data read from data source</param>
    ''' <remarks></remarks>
    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' When no row is returned, all fields keep their defaults and the object is still
        ' returned.
        If dr.Read Then
            ' Trimmed so that trailing spaces in the stored value do not become part of the keys
            ' or of GetIdValue.
            _itemCode = dr.GetString("ITEM_CODE").Trim
            _location = dr.GetString("LOCATION").Trim
            _lookup = dr.GetString("LOOKUP").Trim
            _updated.Text = dr.GetString("UPDATED")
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
            _stLastNo = dr.GetInt32("ST_LAST_NO")
            _stLastDt = dr.GetInt32("ST_LAST_DT")
            _stCurrNo = dr.GetInt32("ST_CURR_NO")
            _stCurrDt = dr.GetString("ST_CURR_DT").Trim
            _stdCost.Float = dr.GetDecimal("STD_COST")
            _latCost.Float = dr.GetDecimal("LAT_COST")
            _aveCost.Float = dr.GetDecimal("AVE_COST")

        End If
    End Sub

    ''' <summary>Insert business object to data source</summary>
    ''' <remarks> Direct argument to SQL cmd object, call ExecuteInsert(cn)
    ''' </remarks>
    Protected Overrides Sub DataPortal_Insert()
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
        End Using
    End Sub

    ''' <summary>Create object in the data source  </summary>
    ''' <param name="cn">Database connection</param>
    ''' <remarks>Create SQL cmd object, direct arguments. 
    ''' Call AddInsertParameters(SQL cmd object)
    ''' </remarks>
    Private Sub ExecuteInsert(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand()
            cm.CommandType = CommandType.StoredProcedure
            ' Insert and update call the same procedure with the same parameters. The two paths
            ' differ only in which data portal method reaches here.
            cm.CommandText = "velvatix_IB_InsertUpdate"
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>Parameters of add-on record</summary>
    ''' <remarks>Direct arguments of the object properties
    ''' </remarks>
    Private Sub AddInsertParameters(ByVal cm As SqlCommand)
        cm.Parameters.AddWithValue("@ITEM_CODE", _itemCode)
        cm.Parameters.AddWithValue("@LOCATION", _location)
        cm.Parameters.AddWithValue("@LOOKUP", _lookup)
        ' except updated date, addin checking whether it in use
        cm.Parameters.AddWithValue("@UPDATED", Date.Today.ToSunDate)
        cm.Parameters.AddWithValue("@PHYSICAL", _physical)
        cm.Parameters.AddWithValue("@ON_ORDER", _onOrder)
        cm.Parameters.AddWithValue("@ALLOCATED", _allocated)
        cm.Parameters.AddWithValue("@PICKED", _picked)
        cm.Parameters.AddWithValue("@UNAPPROVED", _unapproved)
        cm.Parameters.AddWithValue("@MIN_TYPE", _minType)
        cm.Parameters.AddWithValue("@MINIMUM", _minimum)
        cm.Parameters.AddWithValue("@MAX_TYPE", _maxType)
        cm.Parameters.AddWithValue("@MAXIMUM", _maximum)
        cm.Parameters.AddWithValue("@PUSAGE", _pusage)
        cm.Parameters.AddWithValue("@BIN_NAME", _binName)
        cm.Parameters.AddWithValue("@ST_LAST_NO", _stLastNo)
        cm.Parameters.AddWithValue("@ST_LAST_DT", _stLastDt)
        cm.Parameters.AddWithValue("@ST_CURR_NO", _stCurrNo)
        cm.Parameters.AddWithValue("@ST_CURR_DT", _stCurrDt)
        ' Costs are sent as their numeric Float value, not as the formatted text the properties
        ' return.
        cm.Parameters.AddWithValue("@STD_COST", _stdCost.Float)
        cm.Parameters.AddWithValue("@LAT_COST", _latCost.Float)
        cm.Parameters.AddWithValue("@AVE_COST", _aveCost.Float)
    End Sub

    Protected Overrides Sub DataPortal_Update()
        ' Using not as long as connection's goint to be open
        Dim cn As New SqlConnection(Database.LanletecConnection)
        Try
            cn.Open()
            ' A clean object does not call the procedure.
            If MyBase.IsDirty Then
                ExecuteUpdate(cn)
            End If
        Finally
            ' Disposed in Finally so the connection is closed even when the update throws.
            If Not cn Is Nothing Then cn.Dispose()
        End Try
    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand()
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_IB_InsertUpdate"
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Call DataPortal_Delete(Criteria)</summary>
    ''' Not used
    Protected Overrides Sub DataPortal_DeleteSelf()
        ' Deletes by the keys this object currently holds.
        DataPortal_Delete(New Criteria(_itemCode, _location))
    End Sub

    ''' <summary>Remove business object from database</summary>
    ''' <param name="criteria">Primary key</param>
    ''' <remarks>Direct criteria arguments into SQL cmd object. 
    ''' Create and execute SQL cmd object. Call method ExecuteDelete(cn, Criteria)
    ''' </remarks>
    Private Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using
    End Sub

    ''' <summary>Delete object in the data source  </summary>
    ''' Direct arguments of citeria of Obj.IB to SQL cmd object
    ''' <param name="cn">Database connection</param>
    ''' <param name="criteria">Obj.IB's identifiers class</param>
    ''' <remarks></remarks>
    Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        Using cm As SqlCommand = cn.CreateCommand()
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_IB_Delete"
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@ITEM_CODE", criteria.ItemCode)
            cm.Parameters.AddWithValue("@LOCATION", criteria.Location)
            cm.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>Verify if the object already exists</summary>
    ''' <param name="itemCode">Item code</param>
    ''' <param name="location">location</param>
    ''' <param name="Refresh">Renew the list if reaches the threshold</param>
    ''' <returns></returns>
    Public Shared Function Exists(ByVal itemCode As String, ByVal location As String, _
            Optional ByVal Refresh As Boolean = False) As Boolean
        ' Drops the cached info list first so the lookup sees records added since the list was
        ' loaded.
        If Refresh Then IBInfoList.InvalidateCache()
        ' Builds the same "itemCode:location" key as GetIdValue.
        Dim ID As String = String.Format("{0}:{1}", itemCode, location)
        Return IBInfoList.ContainsCode(ID)
    End Function

    Public Shared Function Exists(ByVal ID As String) As Boolean
        Dim arg As String = ID
        ' ID must already be in "itemCode:location" form; it is neither split nor trimmed here.
        Return IBInfoList.ContainsCode(arg)
    End Function

    Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        Return Action.CommandOf(shortcut)
    End Function

    Private Function getBusinessObject(ByVal id As String) As Object Implements IGenPartObject.getBO
        Return GetBO(id)
    End Function

    Public Function myCommands() As String() Implements IGenPartObject.myCommands
        Dim commands As List(Of String) = Action.StandardReferenceCommands.ToList
        ' "|" and "Reset" are appended after the standard reference commands.
        commands.Add("|")
        commands.Add("Reset")
        Return commands.ToArray
    End Function

    Public Function myFullName() As String Implements IGenPartObject.myFullName
        Return GetType(IB).ToString
    End Function

    Public Function myName() As String Implements IGenPartObject.myName
        ' Last segment of the full type name.
        Return GetType(IB).ToString.Leaf
    End Function

    Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
        Return IBInfoList.GetIBInfoList
    End Function

    ''' <summary>Criteria class of IB</summary>
    <Serializable()> Private Class Criteria
        Public ItemCode As String
        Public Location As String

        ''' <summary>Primary Key</summary>
        ''' <param name="itemCodeValue"></param>
        ''' <param name="locationValue"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal itemCodeValue As String, ByVal locationValue As String)
            ItemCode = itemCodeValue
            Location = locationValue
        End Sub
    End Class

#End Region
End Class
End Namespace
