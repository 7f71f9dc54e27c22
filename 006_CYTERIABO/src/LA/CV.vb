Imports velvatix.Helper
Imports Csla
Imports Csla.Validation
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient


Namespace LA
<Serializable()> _
Public Class CV
    Inherits BusinessBase(Of CV)
    Implements IGenPartObject

#Region " Business Methods "

    ' NOTE THAT USER SELECTED FIELDS MUST ALL BE NULLABLE
    Private _DTB As String = String.Empty
    ''' <summary>
    ''' Together with _period, _fromAcct and _toAcct this field makes up the record key. GetIdValue
    ''' joins the four with colons, and their properties are read-only, so the key changes only in
    ''' DataPortal_Create, FetchObject or CloneCV.
    ''' </summary>
    Private _code As String = String.Empty
    ''' <summary>
    ''' Held as a SmartPeriod so the same value can be shown through Text and sent to the stored
    ''' procedures as DBValue. FetchObject loads it from an integer column.
    ''' </summary>
    Private _period As New SmartPeriod
    Private _fromAcct As String = String.Empty
    Private _toAcct As String = String.Empty
    Private _lookup As String = String.Empty
    ''' <summary>
    ''' Bound as text through the Updated property and passed to the insert/update procedure as
    ''' DBValue.
    ''' </summary>
    Private _updated As velvatix.Helper.SmartDate
    Private _name As String = String.Empty
    Private _operator As String = String.Empty
    ''' <summary>
    ''' Rate through Rate6 and EuroRate are plain decimals that start at zero. FetchObject reads
    ''' them through SafeDataReader.GetDecimal, so a null column loads as zero.
    ''' </summary>
    Private _rate As Decimal
    Private _decPlaces As String = String.Empty
    Private _netAcctReal As String = String.Empty
    Private _lossAcctReal As String = String.Empty
    Private _gainAcctReal As String = String.Empty
    Private _rate2 As Decimal
    Private _rate3 As Decimal
    Private _rate4 As Decimal
    Private _rate5 As Decimal
    Private _rate6 As Decimal
    Private _currency As String = String.Empty
    Private _netAcctNonReal As String = String.Empty
    Private _lossAcctNonReal As String = String.Empty
    Private _gainAcctNonReal As String = String.Empty
    Private _euroRate As Decimal


    ''' <summary>
    ''' DataObjectField(True, False) marks the property as a primary-key column that is not an
    ''' identity column, for object data source binding. Only the four key properties carry it.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Code() As String
        Get
            ' With True as the second argument, CanReadProperty throws instead of returning False
            ' when the caller may not read the value. Every getter and setter in this class uses
            ' this pattern.
            CanReadProperty("Code", True)
            Return _code
        End Get
    End Property

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Period() As String
        Get
            CanReadProperty("Period", True)
            ' The key is exposed as the SmartPeriod text, so callers see a string even though
            ' FetchObject stores an integer into it.
            Return _period.Text
        End Get
    End Property

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property FromAcct() As String
        Get
            CanReadProperty("FromAcct", True)
            Return _fromAcct
        End Get
    End Property

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property ToAcct() As String
        Get
            CanReadProperty("ToAcct", True)
            Return _toAcct
        End Get
    End Property

    Public Property Lookup() As String
        Get
            CanReadProperty("Lookup", True)
            Return _lookup
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Lookup", True)
            ' Nothing is turned into an empty string so the field never holds Nothing and the
            ' Equals comparison below has a value to compare. Every string setter here does the
            ' same.
            If Value Is Nothing Then Value = String.Empty
            ' Only a real change reaches PropertyHasChanged, which marks the object dirty and
            ' reruns the rules for that property. Assigning the current value again leaves IsDirty
            ' untouched, so Save would still reject the object as not dirty.
            If Not _lookup.Equals(Value) Then
                _lookup = Value
                PropertyHasChanged("Lookup")
            End If
        End Set
    End Property

    Public Property Updated() As String
        Get
            CanReadProperty("Updated", True)
            Return _updated.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Updated", True)
            If Value Is Nothing Then Value = String.Empty
            ' The comparison is on the text form, so a value that renders to the same text as the
            ' stored date raises no change.
            If Not _updated.Text.Equals(Value) Then
                _updated.Text = Value
                PropertyHasChanged("Updated")
            End If
        End Set
    End Property

    Public Property Name() As String
        Get
            CanReadProperty("Name", True)
            Return _name
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Name", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _name.Equals(Value) Then
                _name = Value
                PropertyHasChanged("Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name is bracketed because Operator is a Visual Basic keyword. Its value is restricted by
    ''' the two Operator rules in AddSharedCommonRules.
    ''' </summary>
    Public Property [Operator]() As String
        Get
            CanReadProperty("Operator", True)
            Return _operator
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Operator", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _operator.Equals(Value) Then
                _operator = Value
                PropertyHasChanged("Operator")
            End If
        End Set
    End Property

    Public Property Rate() As Decimal
        Get
            CanReadProperty("Rate", True)
            Return _rate
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Rate", True)
            ' Decimal equality is numeric, so setting 1.5 when the field holds 1.50 counts as no
            ' change and the object stays clean.
            If Not _rate.Equals(Value) Then
                _rate = Value
                PropertyHasChanged("Rate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept as a string rather than a number so the regular-expression rule can check it. It must
    ''' be empty or a single digit.
    ''' </summary>
    Public Property DecPlaces() As String
        Get
            CanReadProperty("DecPlaces", True)
            Return _decPlaces
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("DecPlaces", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _decPlaces.Equals(Value) Then
                _decPlaces = Value
                PropertyHasChanged("DecPlaces")
            End If
        End Set
    End Property

    Public Property NetAcctReal() As String
        Get
            CanReadProperty("NetAcctReal", True)
            Return _netAcctReal
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("NetAcctReal", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _netAcctReal.Equals(Value) Then
                _netAcctReal = Value
                PropertyHasChanged("NetAcctReal")
            End If
        End Set
    End Property

    Public Property LossAcctReal() As String
        Get
            CanReadProperty("LossAcctReal", True)
            Return _lossAcctReal
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("LossAcctReal", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _lossAcctReal.Equals(Value) Then
                _lossAcctReal = Value
                PropertyHasChanged("LossAcctReal")
            End If
        End Set
    End Property

    Public Property GainAcctReal() As String
        Get
            CanReadProperty("GainAcctReal", True)
            Return _gainAcctReal
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("GainAcctReal", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _gainAcctReal.Equals(Value) Then
                _gainAcctReal = Value
                PropertyHasChanged("GainAcctReal")
            End If
        End Set
    End Property

    Public Property Rate2() As Decimal
        Get
            CanReadProperty("Rate2", True)
            Return _rate2
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Rate2", True)
            If Not _rate2.Equals(Value) Then
                _rate2 = Value
                PropertyHasChanged("Rate2")
            End If
        End Set
    End Property

    Public Property Rate3() As Decimal
        Get
            CanReadProperty("Rate3", True)
            Return _rate3
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Rate3", True)
            If Not _rate3.Equals(Value) Then
                _rate3 = Value
                PropertyHasChanged("Rate3")
            End If
        End Set
    End Property

    Public Property Rate4() As Decimal
        Get
            CanReadProperty("Rate4", True)
            Return _rate4
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Rate4", True)
            If Not _rate4.Equals(Value) Then
                _rate4 = Value
                PropertyHasChanged("Rate4")
            End If
        End Set
    End Property

    Public Property Rate5() As Decimal
        Get
            CanReadProperty("Rate5", True)
            Return _rate5
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Rate5", True)
            If Not _rate5.Equals(Value) Then
                _rate5 = Value
                PropertyHasChanged("Rate5")
            End If
        End Set
    End Property

    Public Property Rate6() As Decimal
        Get
            CanReadProperty("Rate6", True)
            Return _rate6
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("Rate6", True)
            If Not _rate6.Equals(Value) Then
                _rate6 = Value
                PropertyHasChanged("Rate6")
            End If
        End Set
    End Property

    Public Property Currency() As String
        Get
            CanReadProperty("Currency", True)
            Return _currency
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Currency", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _currency.Equals(Value) Then
                _currency = Value
                PropertyHasChanged("Currency")
            End If
        End Set
    End Property

    Public Property NetAcctNonReal() As String
        Get
            CanReadProperty("NetAcctNonReal", True)
            Return _netAcctNonReal
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("NetAcctNonReal", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _netAcctNonReal.Equals(Value) Then
                _netAcctNonReal = Value
                PropertyHasChanged("NetAcctNonReal")
            End If
        End Set
    End Property

    Public Property LossAcctNonReal() As String
        Get
            CanReadProperty("LossAcctNonReal", True)
            Return _lossAcctNonReal
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("LossAcctNonReal", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _lossAcctNonReal.Equals(Value) Then
                _lossAcctNonReal = Value
                PropertyHasChanged("LossAcctNonReal")
            End If
        End Set
    End Property

    Public Property GainAcctNonReal() As String
        Get
            CanReadProperty("GainAcctNonReal", True)
            Return _gainAcctNonReal
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("GainAcctNonReal", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _gainAcctNonReal.Equals(Value) Then
                _gainAcctNonReal = Value
                PropertyHasChanged("GainAcctNonReal")
            End If
        End Set
    End Property

    Public Property EuroRate() As Decimal
        Get
            CanReadProperty("EuroRate", True)
            Return _euroRate
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("EuroRate", True)
            If Not _euroRate.Equals(Value) Then
                _euroRate = Value
                PropertyHasChanged("EuroRate")
            End If
        End Set
    End Property


    ''' <summary>
    ''' The four key parts are joined with colons. For example, code "AB", period text "5" and
    ''' accounts "100" and "200" give "AB:5:100:200". NewBO, GetBO and Exists all rely on this same
    ''' layout.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}:{1}:{2}:{3}", _code, _period.Text, _fromAcct, _toAcct)
    End Function


    ' to be called within context of AddBusinessRules override
    Private Sub AddSharedCommonRules()
        ' Rules are attached by property name, so each name must match the string passed to
        ' PropertyHasChanged for the rule to rerun when that property changes.
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Code")
        ' A Code longer than five characters breaks this rule, so "ABCDE" is valid and "ABCDEF"
        ' makes the object unsavable.
        ValidationRules.AddRule(AddressOf CommonRules.StringMaxLength, _
            New CommonRules.MaxLengthRuleArgs("Code", 5))
        ' ^[0-9]{0,1}$ accepts an empty string or exactly one digit. "", "0" and "2" pass, while
        ' "12" or "a" break the rule.
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
            New CommonRules.RegExRuleArgs("DecPlaces", "^[0-9]{0,1}$"))
        ' Operator needs both rules. The required rule rejects an empty value, and the pattern
        ' allows only a single character from its class, so "*" or "/" passes while "**" breaks
        ' the rule.
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Operator")
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
            New CommonRules.RegExRuleArgs("Operator", "^[\*,\/]$"))
    End Sub
    ' overrides CSLA framework method
    Protected Overrides Sub AddBusinessRules()
        ' The shared rules go in first and the base rules last, so any object-specific rules added
        ' between them sit alongside the common ones.
        AddSharedCommonRules()

        ' add additional non-common, object-specific rules here

        MyBase.AddBusinessRules()
    End Sub
    ''' <summary>
    ''' No authorization rules are added, so the per-property checks impose no role restrictions of
    ''' their own. Access is governed by the Can...Object methods below.
    ''' </summary>
    Protected Overrides Sub AddAuthorizationRules()
        ' override if you wish to authenticate EDITING this entity

    End Sub

    ''' <summary>
    ''' Permission keys derive from the full type name. Viewing checks the bare name, while create,
    ''' amend and delete check the name followed by ".CREATE", ".AMEND" and ".DELETE".
    ''' </summary>
    Public Shared Function CanGetObject() As Boolean
        Return velvatix.Security.Permission.isPermited(GetType(CV).ToString)
    End Function
    Public Shared Function CanAddObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(CV).ToString, "Create".ToUpper))
    End Function
    Public Shared Function CanEditObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(CV).ToString, "Amend".ToUpper))
    End Function
    Public Shared Function CanDeleteObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(CV).ToString, "Delete".ToUpper))
    End Function



#End Region

#Region " Factory Methods "

    ' to be used by .Net data binding OBJECT datasource only
    Public Shared Function BlankCV() As CV
        ' This goes straight to the constructor rather than the data portal, so no key is set and
        ' no rules run. _DTB is still captured by the constructor.
        Return New CV
    End Function

    ' overloaded factory methods will follow the following pattern:

    Public Shared Function NewCV( _
                             ByVal code As String, _
                             ByVal period As String, _
                             ByVal fromAcct As String, _
                             ByVal toAcct As String) As CV

        ' DataPortal.Create ends in the RunLocal DataPortal_Create, so the new object is built in
        ' process with its key set and its rules already checked. No permission check is made
        ' here.
        Return DataPortal.Create(Of CV)(New Criteria(code, period, fromAcct, toAcct))
    End Function
    Public Shared Function NewBO(ByVal ID As String) As CV
        ' The pattern matches either the run of non-colon characters right after a colon or the
        ' run at the start of the string. Successive matches therefore give the colon-separated
        ' parts in order: "AB:5:100:200" yields "AB", "5", "100" and "200". A key part that itself
        ' contains a colon shifts every later part.
        Dim s1 As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
        ' An empty part still counts. In "AB::100:200" the lookbehind succeeds just after the
        ' second colon with zero characters following, so s2 is "" and s3 is "100".
        Dim s2 As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
        Dim s3 As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.NextMatch.ToString
        Dim s4 As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.NextMatch.NextMatch.ToString

        ' The parsed parts only seed a new object through NewCV; no database read happens.
        Return NewCV(s1, s2, s3, s4)
    End Function
    Public Shared Function GetCV( _
                            ByVal code As String, _
                            ByVal period As String, _
                            ByVal fromAcct As String, _
                            ByVal toAcct As String) As CV

        ' The view permission is checked before the data portal is called, so an unauthorized
        ' caller gets a SecurityException and no query runs.
        If Not CanGetObject() Then
            Throw New System.Security.SecurityException("User not authorized to view a CV")
        End If

        ' The fetch runs DataPortal_Fetch with the same Criteria, which loads the object and
        ' checks its rules.
        Return DataPortal.Fetch(Of CV)(New Criteria(code, period, fromAcct, toAcct))
    End Function
    Public Shared Function GetBO(ByVal ID As String) As CV
        Dim s1 As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
        Dim s2 As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
        Dim s3 As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.NextMatch.ToString
        Dim s4 As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.NextMatch.NextMatch.ToString

        ' GetBO goes through GetCV, so the view permission applies to lookups by ID as well,
        ' including those made through IGenPartObject.
        Return GetCV(s1, s2, s3, s4)
    End Function
    ''' <summary>
    ''' The row is deleted by key through DataPortal_Delete(Criteria) without fetching the object
    ''' first.
    ''' </summary>
    Public Shared Sub DeleteCV( _
                            ByVal code As String, _
                            ByVal period As String, _
                            ByVal fromAcct As String, _
                            ByVal toAcct As String)


        ' add authorization rules here if access to delete should be restricted.

        DataPortal.Delete(New Criteria(code, period, fromAcct, toAcct))

    End Sub
    Public Overloads Overrides Function Save() As CV

        ' The not-dirty check comes first, so an unchanged but invalid object reports NOTDIRTY
        ' rather than INVALID. Both messages come from SatResourceProxy, with INVALID formatted
        ' with the CV resource text.
        If Not IsDirty Then Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        If Not IsSavable Then Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("CV")))

        ' if neccesary, add additional authorization logic here

        CVInfoList.InvalidateCache()

        ' The cache is cleared before MyBase.Save, so it is cleared even if the save then fails.
        ' Callers should go on with the object Save returns, which comes back from the data
        ' portal.
        Return MyBase.Save()
    End Function

#End Region


#Region " Alternate Transactional Methods "

    ' Provide additional public methods that impact the state of the business
    ' object if and only if they are intended to be UI framework-agnostic.

    ' Note that the DataBinder initiates state changes by valuing individual
    ' public properties above.  All other public client programming interfaces
    ' (aka methods) are intended to trigger some transformation or movement
    ' of the business object that doesn't correspond to simple property-by-
    ' property value setting.

    ' This section is reserved for methods that support the CV UI or other
    ' client programs, and that DON'T require any WinForm or WebForm 
    ' artifacts/dependencies (e.g. DialogResults, Form object references, etc)

    Public Function CloneCV(ByVal CloningPeriod As String, ByVal fromAcct As String, ByVal toAcct As String) As CV
        ' Clone gives a deep copy, so the original keeps its own key and edit state.
        Dim cloned As CV = Me.Clone()
        ' The key fields are set directly on the copy, bypassing the setters and rule checks. Only
        ' the period and the two accounts are replaced; the code is kept.
        cloned._period.Text = CloningPeriod
        cloned._fromAcct = fromAcct
        cloned._toAcct = toAcct
        ' MarkNew makes the copy new and dirty. Save then passes its IsDirty check and routes to
        ' DataPortal_Insert rather than DataPortal_Update. ApplyEdit commits any edit level
        ' carried over from the original.
        cloned.MarkNew()
        cloned.ApplyEdit()
        Return cloned
    End Function

#End Region


#Region " Data Access Portal Methods "

    Private Sub New()
        ' Provide parameterless constructor to force use of factory methods
        _DTB = Context.velvatixContext.CurrentBECode
    End Sub
    ' Criteria is a Serializable nested class that stores the data
    ' values that uniquely identify the current instance.

    ' When retrieving the current instance from the database, the
    ' DP layer needs to know the primary key values and this is
    ' extracted from the Criteria.
    <Serializable()> _
    Private Class Criteria
        ''' <summary>
        ''' The fields mirror the object's key fields. Period is set through its Text, so it holds
        ''' the same form as the object's own _period.
        ''' </summary>
        Public Code As String
        Public Period As New SmartPeriod
        Public FromAcct As String
        Public ToAcct As String
        Public Sub New(ByVal code As String, ByVal period As String, ByVal fromAcct As String, ByVal toAcct As String)
            Me.Code = code
            Me.Period.Text = period
            Me.FromAcct = fromAcct
            Me.ToAcct = toAcct
        End Sub
    End Class

    ' Implement CSLA RunLocal attribute to permit local DP calls.
    ' This object is marked RunLocal, as we need this object
    ' in-process (in the UI) to implement initial validation rules
    ' EVEN if the n-tier DataPortal = Windows, .Net Remoting, 
    ' WebServices, Enterprise Services.

    <RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
        _code = criteria.Code
        ' The object takes the criteria's SmartPeriod itself rather than copying its text.
        _period = criteria.Period
        _fromAcct = criteria.FromAcct
        _toAcct = criteria.ToAcct
        ' The rules run at creation, so an empty Operator shows as broken at once and the new
        ' object stays unsavable until the required values are filled in.
        ValidationRules.CheckRules()
    End Sub


    ' metvcs:<extends name="Fetch">

    ' to retrieve a single CV instance
    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        ' Each fetch opens its own connection, and the Using block closes it even if the reader or
        ' loading throws.
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub
    ' helper function to execute command object
    Private Sub ExecuteFetch(ByVal cn As SqlConnection, _
                              ByVal criteria As Criteria)
        Using cm As SqlCommand = cn.CreateCommand

            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_CV_Select"

            ' Every procedure call is scoped by _DTB in addition to the four key values.
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)

            cm.Parameters.AddWithValue("@CODE", criteria.Code)
            ' The period is sent as DBValue, matching what the insert, update and delete calls
            ' send for the same key.
            cm.Parameters.AddWithValue("@PERIOD", criteria.Period.DBValue)
            cm.Parameters.AddWithValue("@FROM_ACCT", criteria.FromAcct)
            cm.Parameters.AddWithValue("@TO_ACCT", criteria.ToAcct)

            ' SafeDataReader returns empty strings and zeros for database nulls, so the Trim calls
            ' and decimal reads in FetchObject never see DBNull.
            Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader)
                ' Values are loaded before CheckRules runs, so the broken-rule state reflects the
                ' stored data. FetchChildren then receives the same reader.
                FetchObject(dr)

                ' issue framework command to run all broken rules
                ValidationRules.CheckRules()

                FetchChildren(dr)
            End Using
        End Using
    End Sub
    ' helper function to load a single instance
    Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
        ' Note that VB ignores the need to call Read(), 
        ' so we do that explicitly
        dr.Read()
        '	begin property value initialization
        _code = dr.GetString("CODE").Trim
        ' The integer column is assigned to Text, and the Period property later reads it back as
        ' text.
        _period.Text = dr.GetInt32("PERIOD")
        _fromAcct = dr.GetString("FROM_ACCT").Trim
        _toAcct = dr.GetString("TO_ACCT").Trim
        ' Trimming removes padding, so a loaded value compares equal in the setters to the same
        ' value typed without spaces.
        _lookup = dr.GetString("LOOKUP").Trim
        ' Unlike the other string columns, UPDATED is assigned without trimming.
        _updated.Text = dr.GetString("UPDATED")
        _name = dr.GetString("NAME").Trim
        _operator = dr.GetString("OPERATOR").Trim
        _rate = dr.GetDecimal("RATE")
        _decPlaces = dr.GetString("DEC_PLACES").Trim
        _netAcctReal = dr.GetString("NET_ACCT_REAL").Trim
        _lossAcctReal = dr.GetString("LOSS_ACCT_REAL").Trim
        _gainAcctReal = dr.GetString("GAIN_ACCT_REAL").Trim
        _rate2 = dr.GetDecimal("RATE_2")
        _rate3 = dr.GetDecimal("RATE_3")
        _rate4 = dr.GetDecimal("RATE_4")
        _rate5 = dr.GetDecimal("RATE_5")
        _rate6 = dr.GetDecimal("RATE_6")
        _currency = dr.GetString("CURRENCY").Trim
        _netAcctNonReal = dr.GetString("NET_ACCT_NON_REAL").Trim
        _lossAcctNonReal = dr.GetString("LOSS_ACCT_NON_REAL").Trim
        _gainAcctNonReal = dr.GetString("GAIN_ACCT_NON_REAL").Trim
        _euroRate = dr.GetDecimal("EURO_RATE")

    End Sub
    ' helper function to loads all children
    Private Sub FetchChildren(ByVal dr As Csla.Data.SafeDataReader)
    End Sub
    'metvcs:</extends>


    'metvcs:<extends name="Update">
    ' to create a new instance

    Protected Overrides Sub DataPortal_Insert()
        ' The insert and the child update share one open connection, which the Using block
        ' disposes.
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
            UpdateChildren(cn)
        End Using
    End Sub
    Private Sub ExecuteInsert(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            ' Insert and update call the same procedure with the same parameter list, so
            ' AddInsertParameters and AddUpdateParameters must stay in step with each other and
            ' with that procedure.
            cm.CommandText = "velvatix_CV_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub
    Private Sub AddInsertParameters(ByVal cm As SqlCommand)
        ' The parameter names must match the procedure's parameter names exactly, since
        ' AddWithValue binds by name.
        cm.Parameters.AddWithValue("@SUN_DB", _DTB)
        cm.Parameters.AddWithValue("@CODE", _code)
        cm.Parameters.AddWithValue("@PERIOD", _period.DBValue)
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
        cm.Parameters.AddWithValue("@RATE_2", _rate2)
        cm.Parameters.AddWithValue("@RATE_3", _rate3)
        cm.Parameters.AddWithValue("@RATE_4", _rate4)
        cm.Parameters.AddWithValue("@RATE_5", _rate5)
        cm.Parameters.AddWithValue("@RATE_6", _rate6)
        cm.Parameters.AddWithValue("@CURRENCY", _currency)
        cm.Parameters.AddWithValue("@NET_ACCT_NON_REAL", _netAcctNonReal)
        cm.Parameters.AddWithValue("@LOSS_ACCT_NON_REAL", _lossAcctNonReal)
        cm.Parameters.AddWithValue("@GAIN_ACCT_NON_REAL", _gainAcctNonReal)
        cm.Parameters.AddWithValue("@EURO_RATE", _euroRate)
    End Sub
    ' to save changes to an existing instance
    Protected Overrides Sub DataPortal_Update()

        ' optional construct outside of use block
        Dim cn As New SqlConnection(Database.LanletecConnection)
        Try
            cn.Open()
            ' When the object is not dirty its own row is left alone and only the children are
            ' saved.
            If IsDirty Then
                ' don't save any object data if the object's not dirty 
                ExecuteUpdate(cn)
            End If
            UpdateChildren(cn)
        Finally
            If Not cn Is Nothing Then

                ' Disposing in Finally closes the connection whether the update succeeds or
                ' throws.
                cn.Dispose()
            End If
        End Try
    End Sub
    Private Sub ExecuteUpdate(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_CV_InsertUpdate"
            AddUpdateParameters(cm)
            cm.ExecuteNonQuery()
        End Using
    End Sub
    Private Sub AddUpdateParameters(ByVal cm As SqlCommand)
        cm.Parameters.AddWithValue("@SUN_DB", _DTB)
        cm.Parameters.AddWithValue("@CODE", _code)
        cm.Parameters.AddWithValue("@PERIOD", _period.DBValue)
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
        cm.Parameters.AddWithValue("@RATE_2", _rate2)
        cm.Parameters.AddWithValue("@RATE_3", _rate3)
        cm.Parameters.AddWithValue("@RATE_4", _rate4)
        cm.Parameters.AddWithValue("@RATE_5", _rate5)
        cm.Parameters.AddWithValue("@RATE_6", _rate6)
        cm.Parameters.AddWithValue("@CURRENCY", _currency)
        cm.Parameters.AddWithValue("@NET_ACCT_NON_REAL", _netAcctNonReal)
        cm.Parameters.AddWithValue("@LOSS_ACCT_NON_REAL", _lossAcctNonReal)
        cm.Parameters.AddWithValue("@GAIN_ACCT_NON_REAL", _gainAcctNonReal)
        cm.Parameters.AddWithValue("@EURO_RATE", _euroRate)
    End Sub
    ' helper method to insert/update any 1-many child classes
    Private Sub UpdateChildren(ByVal cn As SqlConnection)
    End Sub
    'metvcs:</extends>


    'metvcs:<extends name="Delete">
    Protected Overrides Sub DataPortal_DeleteSelf()
        ' Criteria is rebuilt from the object's current key fields, so the row removed is the one
        ' those fields point to at the time of the call.
        DataPortal_Delete( _
                   New Criteria(_code, _period.DBValue, _fromAcct, _toAcct))
    End Sub
    Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)

        ' The connection opened here is disposed when the Using block ends, including on failure.
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using

    End Sub
    Private Sub ExecuteDelete(ByVal cn As SqlConnection, _
                                ByVal criteria As Criteria)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_CV_Delete"

            ' The delete uses the same key and @SUN_DB parameters as the fetch, so it targets the
            ' row GetCV would load.
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@CODE", criteria.Code)
            cm.Parameters.AddWithValue("@PERIOD", criteria.Period.DBValue)
            cm.Parameters.AddWithValue("@FROM_ACCT", criteria.FromAcct)
            cm.Parameters.AddWithValue("@TO_ACCT", criteria.ToAcct)

            cm.ExecuteNonQuery()

        End Using

    End Sub
    'metvcs:</extends>

#End Region

#Region "helpers"


    Public Shared Function Exists(ByVal code As String, ByVal period As String, ByVal fromAcct As String, ByVal toAcct As String) As Boolean
        ' The four parts are formatted into the same colon-joined ID as GetIdValue before
        ' delegating to the ID overload.
        Return Exists(String.Format("{0}:{1}:{2}:{3}", code, period, fromAcct, toAcct))
    End Function
    Public Shared Function Exists(ByVal ID As String) As Boolean

        ' containsCode() returns a CSLA IsReadOnly object (CVInfo) that exists so long as InvalidateCache()
        ' has not been called since the object was cached 
        Dim objectFound As CVInfo = Nothing
        ' The answer comes from the cached CVInfoList rather than the database. The found item is
        ' discarded and only the Boolean result is used; Save clears this cache through
        ' InvalidateCache.
        Return CVInfoList.ContainsCode(ID, objectFound)
    End Function

#End Region

#Region "cmds SCREENS"
    Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf


        ' Shortcut translation is handed to Action.CommandOf and uses no state from this object.
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function
    Private Function IGenPartObject_getBO(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO

        ' This interface route goes through GetBO, so the same ID parsing and view permission
        ' apply.
        Return GetBO(id)

    End Function
    Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands

        ' The class exposes the standard reference command set rather than a list of its own.
        Return velvatix.Helper.Action.StandardReferenceCommands

    End Function
    Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName

        ' Returns the full type name, the same string CanGetObject uses as its permission key.
        Return Me.GetType.ToString

    End Function
    Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName

        ' Returns a fixed short name rather than one derived from the type.
        Return "CV"

    End Function
    Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList

        ' The query list comes from CVInfoList, the class whose cache Exists searches and Save
        ' invalidates.
        Return CVInfoList.GetCVInfoList()

    End Function

#End Region

End Class
End Namespace
