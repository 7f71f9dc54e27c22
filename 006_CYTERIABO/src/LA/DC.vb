' Editable CSLA business object for one currency conversion row, identified by a code, a
' conversion date, a from-account and a to-account. The factory methods (NewDC/NewBO, GetDC/GetBO,
' DeleteDC) pass a private Criteria through Csla.DataPortal to the DataPortal_* handlers. Those
' handlers open a SQL connection and call the velvatix_DC_Select, velvatix_DC_InsertUpdate or
' velvatix_DC_Delete stored procedures, tagged with the CurrentBECode value held in _DTB.
' GetIdValue joins the four key parts with colons, and NewBO, GetBO and Exists split or build that
' same layout. Save checks that the object is dirty and valid, clears DCInfoList's cache, and then
' lets the base save do the insert or update.
Namespace LA

    ''' <summary>
    ''' Declare the DC business object class.
    ''' inherits from Csla.BusinessBase(Of T )
    ''' implements ICloneable and Clone()(via BusinessBase)
    ''' manage the object's state if it is New or Old (via BusinessBase)
    ''' manage broken rules associated with the object (via BusinessBase)
    ''' manage authorization rules (Add, Amend, Delete, Get) associated with the object (via BusinessBase)
    ''' </summary>
    ''' 
    <Serializable()> _
    Public Class DC
        Inherits Csla.BusinessBase(Of DC)
        'Implements unique object identifier
        Implements velvatix.Helper.IGenPartObject

#Region " Business Properties"

        Private _DTB As String = velvatix.Helper.Context.velvatixContext.CurrentBECode
        Private _code As String = String.Empty
        ''' <summary>
        ''' The key date is exposed and compared through Text, while every SQL parameter uses
        ''' DBValue. DataPortal_Create assigns it from the Criteria; FetchObject and CloneDC set it
        ''' through Text.
        ''' </summary>
        Private _convDate As velvatix.Helper.SmartDate
        Private _fromAcct As String = String.Empty
        Private _toAcct As String = String.Empty
        Private _lookup As String = String.Empty
        Private _updated As velvatix.Helper.SmartDate
        Private _name As String = String.Empty
        Private _operator As String = String.Empty
        Private _rate As Decimal
        Private _decPlaces As String = String.Empty
        Private _netAcctReal As String = String.Empty
        Private _lossAcctReal As String = String.Empty
        Private _gainAcctReal As String = String.Empty
        Private _euroRate As Decimal

        ''' <summary>
        ''' The four key properties are read-only and marked by DataObjectField(True, False) as
        ''' primary-key, non-identity fields for data binding. They change only through creation,
        ''' fetch or CloneDC.
        ''' </summary>
        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property Code() As String
            Get
                Return _code
            End Get

        End Property

        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property ConvDate() As String
            Get
                Return _convDate.Text
            End Get

        End Property

        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property FromAcct() As String
            Get
                Return _fromAcct
            End Get

        End Property

        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property ToAcct() As String
            Get
                Return _toAcct
            End Get

        End Property

        Public Property Lookup() As String
            Get
                Return _lookup
            End Get

            Set(ByVal Value As String)
                ' Nothing is normalized to an empty string, so Equals never receives Nothing and
                ' the field stays non-null. PropertyHasChanged runs only on a real change, so
                ' assigning the current value neither marks the object dirty nor re-runs the rules
                ' for the property. The other string setters follow the same pattern.
                If Value Is Nothing Then Value = String.Empty
                If Not _lookup.Equals(Value) Then
                    _lookup = Value
                    PropertyHasChanged("Lookup")
                End If

            End Set

        End Property

        Public Property Updated() As String
            Get
                Return _updated.Text
            End Get

            Set(ByVal Value As String)
                If Value Is Nothing Then Value = String.Empty
                If Not _updated.Text.Equals(Value) Then
                    _updated.Text = Value
                    PropertyHasChanged("Updated")
                End If

            End Set

        End Property

        Public Property Name() As String
            Get
                Return _name
            End Get

            Set(ByVal Value As String)
                If Value Is Nothing Then Value = String.Empty
                If Not _name.Equals(Value) Then
                    _name = Value
                    PropertyHasChanged("Name")
                End If

            End Set

        End Property

        Public Property [Operator]() As String
            Get
                Return _operator
            End Get

            Set(ByVal Value As String)
                If Value Is Nothing Then Value = String.Empty
                If Not _operator.Equals(Value) Then
                    _operator = Value
                    PropertyHasChanged("Operator")
                End If

            End Set

        End Property

        Public Property Rate() As Decimal
            Get
                Return _rate
            End Get

            Set(ByVal Value As Decimal)
                ' Decimal setters need no null handling. Decimal.Equals ignores scale, so changing
                ' 1.0 to 1.00 counts as no change and does not mark the object dirty.
                If Not _rate.Equals(Value) Then
                    _rate = Value
                    PropertyHasChanged("Rate")
                End If

            End Set

        End Property

        Public Property DecPlaces() As String
            Get
                Return _decPlaces
            End Get

            Set(ByVal Value As String)
                If Value Is Nothing Then Value = String.Empty
                If Not _decPlaces.Equals(Value) Then
                    _decPlaces = Value
                    PropertyHasChanged("DecPlaces")
                End If

            End Set

        End Property

        Public Property NetAcctReal() As String
            Get
                Return _netAcctReal
            End Get

            Set(ByVal Value As String)
                If Value Is Nothing Then Value = String.Empty
                If Not _netAcctReal.Equals(Value) Then
                    _netAcctReal = Value
                    PropertyHasChanged("NetAcctReal")
                End If

            End Set

        End Property

        Public Property LossAcctReal() As String
            Get
                Return _lossAcctReal
            End Get

            Set(ByVal Value As String)
                If Value Is Nothing Then Value = String.Empty
                If Not _lossAcctReal.Equals(Value) Then
                    _lossAcctReal = Value
                    PropertyHasChanged("LossAcctReal")
                End If

            End Set

        End Property

        Public Property GainAcctReal() As String
            Get
                Return _gainAcctReal
            End Get

            Set(ByVal Value As String)
                If Value Is Nothing Then Value = String.Empty
                If Not _gainAcctReal.Equals(Value) Then
                    _gainAcctReal = Value
                    PropertyHasChanged("GainAcctReal")
                End If

            End Set

        End Property

        Public Property EuroRate() As Decimal
            Get
                Return _euroRate
            End Get

            Set(ByVal Value As Decimal)
                If Not _euroRate.Equals(Value) Then
                    _euroRate = Value
                    PropertyHasChanged("EuroRate")
                End If

            End Set

        End Property

#End Region 'Business Properties

#Region " Validation Rules"

        Protected Overrides Function GetIdValue() As Object

            ' Example: code C, date text D and accounts F and T give "C:D:F:T". NewBO, GetBO and
            ' DCInfo.CompareTo parse this layout and Exists builds it, so a colon inside any part
            ' would shift the later fields.
            Return String.Format("{0}:{1}:{2}:{3}", _code, _convDate.Text, _fromAcct, _toAcct)

        End Function

        ''' <summary>
        ''' Left empty; permission checks are done by the shared Can* functions below.
        ''' </summary>
        Protected Overrides Sub AddAuthorizationRules()
        End Sub

        Public Shared Function CanGetObject() As Boolean
            ' Read permission uses the bare type name. The other three checks append an
            ' upper-cased action, so CanEditObject asks for the type name followed by ".AMEND".
            Return velvatix.Security.Permission.isPermited(GetType(DC).ToString)
        End Function

        Public Shared Function CanAddObject() As Boolean
            Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(DC).ToString, "Create".ToUpper))
        End Function

        Public Shared Function CanEditObject() As Boolean
            Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(DC).ToString, "Amend".ToUpper))
        End Function

        Public Shared Function CanDeleteObject() As Boolean
            Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(DC).ToString, "Delete".ToUpper))
        End Function

        ''' <summary>
        ''' This is an instance rule, so it is bound to this object's Code rather than shared across
        ''' the type.
        ''' </summary>
        Private Sub AddCustomRules()
            'This eliminates the need to hit the database every time to verify if the code is duplicated.
            'Duplicate codes are detected on the client by querying in-memory list of codes.
            ValidationRules.AddInstanceRule(AddressOf CNInfoList.ContainsCode, "Code")
        End Sub

        Private Sub AddSharedCustomRules()
        End Sub

        ''' <summary>
        ''' Instance-level custom rules are registered first, then the base registration runs.
        ''' </summary>
        Protected Overrides Sub AddInstanceBusinessRules()
            AddCustomRules()
            MyBase.AddBusinessRules()
        End Sub

        Private Sub AddSharedCommonRules()

            'Code cannot be null, maxlength=5
            ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "Code")
            ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                New Csla.Validation.CommonRules.MaxLengthRuleArgs("Code", 5))

            'Name maxlength=30
            ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                New Csla.Validation.CommonRules.MaxLengthRuleArgs("Name", 30))

            'Operator cannot be null, and must be a single asterisk, comma or slash
            ValidationRules.AddRule(AddressOf CSLA.Validation.CommonRules.StringRequired, "Operator")
            ' A comma also satisfies this pattern, but DCInfo's conversion functions act only on
            ' "*" and "/" and return 0 for anything else.
            ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, _
                                    New Csla.Validation.CommonRules.RegExRuleArgs("Operator", "^[\*,\/]$"))

        End Sub

        ''' <summary>
        ''' Registration order: the common string rules, then the shared custom rules (currently
        ''' none), then the base.
        ''' </summary>
        Protected Overrides Sub AddBusinessRules()
            AddSharedCommonRules()
            AddSharedCustomRules()
            MyBase.AddBusinessRules()
        End Sub

#End Region 'Validation&BusinessRules

#Region " Create"

        ''' <summary>
        ''' Constructs the object directly and bypasses DataPortal_Create. The key fields keep their
        ''' defaults and no rules are checked.
        ''' </summary>
        Public Shared Function BlankDC() As DC
            Return New DC()

        End Function

        Public Shared Function NewDC( _
            ByVal code As String, _
            ByVal convDate As String, _
            ByVal fromAcct As String, _
            ByVal toAcct As String) _
            As DC

            ' DataPortal_Create is marked RunLocal, so this only copies the key from the Criteria
            ' and checks rules, without touching the database.
            Return Csla.DataPortal.Create(Of DC)( _
                New Criteria(code, convDate, fromAcct, toAcct))

        End Function
        Public Shared Function NewBO(ByVal ID As String) As DC

            ' The pattern matches the run before the first colon or any run after a colon, so
            ' successive NextMatch calls give the first to fourth fields. Example: "C:D:F:T" gives
            ' C, D, F and T, and "C::F:T" gives an empty date because the empty run after the
            ' second colon still matches. Each line re-runs the match from the start of ID.
            Dim code As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
            Dim convDate As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
            Dim fromAcct As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.NextMatch.ToString
            Dim toAcct As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.NextMatch.NextMatch.ToString

            Return NewDC(code, convDate, fromAcct, toAcct)

        End Function


#End Region 'Create

#Region " Retrieve"

        Public Shared Function GetDC( _
                ByVal code As String, _
                ByVal convDate As String, _
                ByVal fromAcct As String, _
                ByVal toAcct As String) _
                As DC

            Return Csla.DataPortal.Fetch(Of DC)( _
                New Criteria(code, convDate, fromAcct, toAcct))

        End Function

        Public Shared Function GetBO(ByVal ID As String) As DC
            ' Same four-field split as NewBO, but the result is fetched instead of created.
            Dim code As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
            Dim convDate As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
            Dim fromAcct As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.NextMatch.ToString
            Dim toAcct As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.NextMatch.NextMatch.ToString
            Return GetDC(code, convDate, fromAcct, toAcct)
        End Function

#End Region 'Retrieve

#Region " Update (Insert/Update/Delete)"

        Public Shared Sub DeleteDC(ByVal code As String, ByVal convDate As String, ByVal fromAcct As String, ByVal toAcct As String)

            ' Deletes by key without loading the object; the DataPortal routes this Criteria to
            ' DataPortal_Delete.
            Csla.DataPortal.Delete(New Criteria(code, convDate, fromAcct, toAcct))

        End Sub

        Public Overloads Overrides Function Save() As DC

            ' A clean object raises NOTDIRTY and an object with broken rules raises INVALID
            ' formatted with the DC resource string, both before any cache or database work.
            If Not IsDirty Then
                Throw New Csla.Validation.ValidationException(velvatix.Helper.SatResourceProxy.ResStr("NOTDIRTY"))
            End If

            If Not IsSavable Then
                Throw New Csla.Validation.ValidationException( _
                    String.Format(velvatix.Helper.SatResourceProxy.ResStr("INVALID"), velvatix.Helper.SatResourceProxy.ResStr("DC")))
            End If

            'Refresh RO-DropDownList when New DCInfo is inserted or existing DCInfo is changed or removed
            DCInfoList.InvalidateCache()
            ' The cache is cleared before MyBase.Save, so it is cleared even if the save then
            ' throws. Base Save dispatches to DataPortal_Insert for new objects,
            ' DataPortal_DeleteSelf for deleted ones and DataPortal_Update otherwise.
            Return MyBase.Save()

        End Function

        ''' <summary>
        ''' MyBase.Clone copies every field. The four key parts are then replaced and MarkNew is
        ''' called, so the next Save inserts a new row instead of updating the source row.
        ''' CheckRules re-evaluates the rules, including the duplicate-code rule, against the new
        ''' key.
        ''' </summary>
        Public Overloads Function CloneDC(ByVal Code As String, ByVal ConvDate As String, ByVal frAC As String, ByVal toAc As String) As DC
            Dim cln As DC = MyBase.Clone()
            cln._code = Code
            cln._convDate.Text = ConvDate
            cln._fromAcct = frAC
            cln._toAcct = toAc
            cln.MarkNew()

            cln.ValidationRules.CheckRules()
            Return cln
        End Function

        <Csla.RunLocal()> _
        Private Sub DataPortal_Create(ByVal criteria As Criteria)

            ' Only the key comes from the Criteria, and the other fields keep their initializer
            ' defaults. CheckRules then records broken rules, such as the empty Operator, so a new
            ' object cannot be saved until those fields are filled.
            _code = criteria.Code
            _convDate = criteria.ConvDate
            _fromAcct = criteria.FromAcct
            _toAcct = criteria.ToAcct


            ValidationRules.CheckRules()

        End Sub

        Private Sub DataPortal_Fetch(ByVal criteria As Criteria)

            ' The connection is opened here and disposed by Using after the fetch; the helper
            ' methods receive it already open.
            Using cn As New SqlClient.SqlConnection( _
                velvatix.Helper.Database.LanletecConnection)
                cn.Open()
                ExecuteFetch(cn, criteria)
            End Using

        End Sub

        Private Sub ExecuteFetch( _
            ByVal cn As SqlClient.SqlConnection, _
            ByVal criteria As Criteria)

            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_DC_Select"
                ' The select is filtered by _DTB plus the four key parts, with the date sent as
                ' DBValue.
                cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                cm.Parameters.AddWithValue("@CODE", criteria.Code)
                cm.Parameters.AddWithValue("@CONV_DATE", criteria.ConvDate.DBValue)
                cm.Parameters.AddWithValue("@FROM_ACCT", criteria.FromAcct)
                cm.Parameters.AddWithValue("@TO_ACCT", criteria.ToAcct)

                ' SafeDataReader returns defaults instead of throwing on database nulls. Rules are
                ' checked after the fields load, so the broken rules reflect the stored values.
                Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader)
                    FetchObject(dr)
                    ValidationRules.CheckRules()
                    FetchChildren(dr)
                End Using
            End Using

        End Sub

        Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)

            ' Only the first result row is used. String columns are trimmed, so stored padding
            ' does not affect the Code length rule or the Equals checks in the setters.
            dr.Read()
            _code = dr.GetString("CODE").Trim
            ' CONV_DATE is read as an integer and handed to SmartDate's Text setter as text,
            ' whereas UPDATED is read as a string.
            _convDate.Text = dr.GetInt32("CONV_DATE")
            _fromAcct = dr.GetString("FROM_ACCT").Trim
            _toAcct = dr.GetString("TO_ACCT").Trim
            _lookup = dr.GetString("LOOKUP").Trim
            _updated.Text = dr.GetString("UPDATED")
            _name = dr.GetString("NAME").Trim
            _operator = dr.GetString("OPERATOR").Trim
            _rate = dr.GetDecimal("RATE")
            _decPlaces = dr.GetString("DEC_PLACES").Trim
            _netAcctReal = dr.GetString("NET_ACCT_REAL").Trim
            _lossAcctReal = dr.GetString("LOSS_ACCT_REAL").Trim
            _gainAcctReal = dr.GetString("GAIN_ACCT_REAL").Trim
            _euroRate = dr.GetDecimal("EURO_RATE")

        End Sub

        Private Sub FetchChildren(ByVal dr As Csla.Data.SafeDataReader)

        End Sub

        ' called by Csla.BusinessBase.Save()
        Protected Overrides Sub DataPortal_Insert()

            ' Insert and update call the same stored procedure with the identical parameter set
            ' built by AddInsertParameters.
            Using cn As New SqlClient.SqlConnection( _
                velvatix.Helper.Database.LanletecConnection)
                cn.Open()
                ExecuteInsert(cn)
                UpdateChildren(cn)
            End Using

        End Sub

        Private Sub ExecuteInsert(ByVal cn As SqlClient.SqlConnection)

            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_DC_InsertUpdate"
                AddInsertParameters(cm)
                cm.ExecuteNonQuery()
            End Using

        End Sub

        Private Sub AddInsertParameters(ByVal cm As SqlClient.SqlCommand)

            ' Every field is sent; SmartDate fields go as DBValue rather than Text.
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@CODE", _code)
            cm.Parameters.AddWithValue("@CONV_DATE", _convDate.DBValue)
            cm.Parameters.AddWithValue("@FROM_ACCT", _fromAcct)
            cm.Parameters.AddWithValue("@TO_ACCT", _toAcct)
            cm.Parameters.AddWithValue("@LOOKUP", _lookup)
            cm.Parameters.AddWithValue("@UPDATED", _updated.DBValue)
            cm.Parameters.AddWithValue("@NAME", _name)
            cm.Parameters.AddWithValue("@OPERATOR", _operator)
            cm.Parameters.AddWithValue("@RATE", _rate)
            cm.Parameters.AddWithValue("@DEC_PLACES", _decPlaces)
            cm.Parameters.AddWithValue("@NET_ACCT_REAL", _netAcctReal)
            cm.Parameters.AddWithValue("@LOSS_ACCT_REAL", _lossAcctReal)
            cm.Parameters.AddWithValue("@GAIN_ACCT_REAL", _gainAcctReal)
            cm.Parameters.AddWithValue("@EURO_RATE", _euroRate)

        End Sub


        ' called by Csla.BusinessBase.Save() method
        Protected Overrides Sub DataPortal_Update()

            Using cn As New SqlClient.SqlConnection( _
                velvatix.Helper.Database.LanletecConnection)
                cn.Open()
                ' A clean object skips the write, but UpdateChildren still runs on the open
                ' connection.
                If IsDirty Then ExecuteUpdate(cn)
                UpdateChildren(cn)
            End Using

        End Sub

        Private Sub ExecuteUpdate(ByVal cn As SqlClient.SqlConnection)

            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_DC_InsertUpdate"
                AddInsertParameters(cm)
                cm.ExecuteNonQuery()
            End Using

        End Sub

        Private Sub UpdateChildren(ByVal cn As SqlClient.SqlConnection)
        End Sub

        Protected Overrides Sub DataPortal_DeleteSelf()
            ' Rebuilds a Criteria from the current key. The date passes through Text, so the
            ' delete uses the same date value that ConvDate shows.
            DataPortal_Delete(New Criteria(_code, _convDate.Text, _fromAcct, _toAcct))
        End Sub

        Private Sub DataPortal_Delete(ByVal criteria As Criteria)
            Using cn As New SqlClient.SqlConnection( _
                velvatix.Helper.Database.LanletecConnection)
                cn.Open()
                ExecuteDelete(cn, criteria)
            End Using
        End Sub

        Private Sub ExecuteDelete( _
            ByVal cn As SqlClient.SqlConnection, _
            ByVal criteria As Criteria)

            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_DC_Delete"
                ' Same key parameters as ExecuteFetch, tagged with this instance's _DTB.
                cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                cm.Parameters.AddWithValue("@CODE", criteria.Code)
                cm.Parameters.AddWithValue("@CONV_DATE", criteria.ConvDate.DBValue)
                cm.Parameters.AddWithValue("@FROM_ACCT", criteria.FromAcct)
                cm.Parameters.AddWithValue("@TO_ACCT", criteria.ToAcct)
                cm.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Carries the four key parts through the DataPortal; it is Serializable so it can cross a
        ''' remote portal. ConvDate is held as a SmartDate so the handlers can pass DBValue
        ''' directly.
        ''' </summary>
        <System.Serializable()> _
        Private Class Criteria
            Public Code As String
            Public ConvDate As New velvatix.Helper.SmartDate
            Public FromAcct As String
            Public ToAcct As String


            Public Sub New( _
                ByVal code As String, ByVal convDate As String, _
                ByVal fromAcct As String, ByVal toAcct As String)
                Me.Code = code
                Me.ConvDate.Text = convDate
                Me.FromAcct = fromAcct
                Me.ToAcct = toAcct
            End Sub

        End Class

#End Region 'Update(Insert/Update/Delete)

#Region " Exists"

        Public Shared Function Exists(ByVal code As String, ByVal convDate As String, ByVal fromAcct As String, ByVal toAcct As String) As Boolean

            ' Joins the parts in the GetIdValue layout and defers to the ID overload.
            Return Exists(String.Format("{0}:{1}:{2}:{3}", code, convDate, fromAcct, toAcct))

        End Function

        Public Shared Function Exists(ByVal ID As String) As Boolean

            Dim info As DCInfo = Nothing
            ' ContainsCode fills info by reference; only the boolean result is kept.
            Return DCInfoList.ContainsCode(ID, info)

        End Function

#End Region 'Exists

#Region "IGenPartObject"
        ''' <summary>
        ''' Return the extended command corresponding to the specified shortcut.
        ''' </summary>
        ''' <param name="shortcut"></param>
        ''' <returns></returns>
        Public Overloads Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
            Return velvatix.Helper.Action.CommandOf(shortcut)
        End Function

        Public Function GetBOObject(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
            ' Expects the colon-joined ID, as GetBO does.
            Return GetBO(id)
        End Function

        Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
            Return velvatix.Helper.Action.StandardReferenceCommands
        End Function

        Public Overloads Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
            ' Reports the runtime type, while myName below returns a fixed "DC".
            Return Me.GetType.ToString()
        End Function

        Public Overloads Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
            Return "DC"
        End Function

        Public Overloads Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
            ' Returns DCInfoList.GetDCInfoList as the query list for this object.
            Return DCInfoList.GetDCInfoList
        End Function

#End Region

    End Class


End Namespace
