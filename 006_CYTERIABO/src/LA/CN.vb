' Holds one currency record as an editable CSLA business object, keyed by its code and tied to the
' database code read from the current context when the object is constructed. Factory methods go
' through the CSLA data portal. NewCN runs locally and only checks rules. GetCN calls the select
' procedure and fills the fields straight from the reader. Save sends every field through one
' insert-or-update procedure, while DeleteCN and self-deletion call the delete procedure. Property
' setters turn null into empty and report a change only when the value differs, which drives
' IsDirty and rule checking. Permission checks and the designer interface members let forms query,
' open and list these records.
Imports velvatix.Helper

Namespace LA

<Serializable()> _
Public Class CN
  Inherits Csla.BusinessBase(Of CN)
  Implements velvatix.Helper.IGenPartObject


#Region " Business Properties and Methods "

  '     The table is : CNTBL 
  '     The primary key is: S_CN 
  '     "S_" are fields to be stored in the database and to be edited
  '     "tic_"  are working fields (stored in the database but not to be edited) 
  '     "" or other prefixes are other working fields (not stored in the database and not to be edited) 


  Private _DTB As String = Context.velvatixContext.CurrentBECode
  ''' <summary>
  ''' The key of the record has no property setter, so it changes only through DataPortal_Create,
  ''' FetchObject or CloneCN, and GetIdValue returns it as the object's identity.
  ''' </summary>
  Private _code As String = String.Empty 'Currency Code
  Private _lookup As String = String.Empty 'Lookup Name
  ''' <summary>
  ''' A SmartDate lets the Updated property expose text while saving passes its DBValue; it starts
  ''' from empty text.
  ''' </summary>
  Private _updated As New velvatix.Helper.SmartDate("") 'Valid From
  Private _convName As String = String.Empty 'Conversion Rules Name
  Private _currName As String = String.Empty 'Name of Currency
  ''' <summary>
  ''' Holds "Y" after UseDaily is set to True and empty after it is set to False; a fetched value is
  ''' kept exactly as read.
  ''' </summary>
  Private _useDaily As String = String.Empty ' Use Daily Limit
  Private _dayLimit As Int32
  Private _netAcctReal As String = String.Empty 'Net A/C
  Private _lossAcctReal As String = String.Empty 'Loss A/C
  Private _gainAcctReal As String = String.Empty 'Gain A/C
  Private _netAcctNonReal As String = String.Empty 'Net A/C
  Private _lossAcctNonReal As String = String.Empty 'Loss A/C
  Private _gainAcctNonReal As String = String.Empty 'Gain A/C
  Private _paymentAc As String = String.Empty
  Private _debitAc As String = String.Empty
  Private _decPlaces As String = String.Empty
  Private _currUnitName As String = String.Empty
  Private _currGender As String = String.Empty
  Private _euroZeroTol As String = String.Empty

  ''' <summary>
  ''' Marks Code as the primary key and not an identity column for data-bound controls and data
  ''' sources.
  ''' </summary>
  <System.ComponentModel.DataObjectField(True, False)> _
  Public ReadOnly Property Code() As String
    Get
      ' Passing True makes the check throw when reading is not allowed instead of returning False;
      ' every getter and setter in the class uses this form.
      CanReadProperty("Code", True)
      Return _code
    End Get
  End Property

  Public Property Lookup() As String
    Get
      CanReadProperty("Lookup", True)
      Return _lookup
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Lookup", True)
      ' Null becomes empty so the field never holds Nothing and the Equals call below cannot fail;
      ' every string setter repeats this step.
      If value Is Nothing Then
        value = String.Empty
      End If
      ' Only a real change calls PropertyHasChanged, so assigning the current value leaves IsDirty
      ' and the property's rules untouched.
      If Not _lookup.Equals(value) Then
        _lookup = value
        PropertyHasChanged("Lookup")
      End If
    End Set
  End Property

  Public Property Updated() As String
    Get
      CanReadProperty("Updated", True)
      ' The SmartDate instance stays in place; reads, comparisons and writes all go through its
      ' Text.
      Return _updated.Text
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Updated", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _updated.Text.Equals(value) Then
        _updated.Text = value
        PropertyHasChanged("Updated")
      End If
    End Set
  End Property

  Public Property ConvName() As String
    Get
      CanReadProperty("ConvName", True)
      Return _convName
    End Get
    Set(ByVal value As String)
      CanWriteProperty("ConvName", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _convName.Equals(value) Then
        _convName = value
        PropertyHasChanged("ConvName")
      End If
    End Set
  End Property

  Public Property CurrName() As String
    Get
      CanReadProperty("CurrName", True)
      Return _currName
    End Get
    Set(ByVal value As String)
      CanWriteProperty("CurrName", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _currName.Equals(value) Then
        _currName = value
        PropertyHasChanged("CurrName")
      End If
    End Set
  End Property

  Public Property UseDaily() As Boolean
    Get
      CanReadProperty("UseDaily", True)
      ' True only for exactly "Y"; an empty or any other stored value reads as False.
      Return _useDaily = "Y"
    End Get
    Set(ByVal value As Boolean)
      CanWriteProperty("UseDaily", True)
      ' Compares the current Boolean reading with the new value, so a fetched "N" already reads
      ' False and setting False leaves "N" in place, while setting True replaces it with "Y".
      If Not (_useDaily = "Y") = value Then
        If value Then
          _useDaily = "Y"
        Else
          _useDaily = String.Empty
        End If
        PropertyHasChanged("UseDaily")
      End If
    End Set
  End Property

  Public Property DayLimit() As Int32
    Get
      CanReadProperty("DayLimit", True)
      Return _dayLimit
    End Get
    Set(ByVal value As Int32)
      CanWriteProperty("DayLimit", True)
      ' The field starts at 0, so setting 0 on a new object does not mark it changed.
      If Not _dayLimit.Equals(value) Then
        _dayLimit = value
        PropertyHasChanged("DayLimit")
      End If
    End Set
  End Property

  Public Property NetAcctReal() As String
    Get
      CanReadProperty("NetAcctReal", True)
      Return _netAcctReal
    End Get
    Set(ByVal value As String)
      CanWriteProperty("NetAcctReal", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _netAcctReal.Equals(value) Then
        _netAcctReal = value
        PropertyHasChanged("NetAcctReal")
      End If
    End Set
  End Property

  Public Property LossAcctReal() As String
    Get
      CanReadProperty("LossAcctReal", True)
      Return _lossAcctReal
    End Get
    Set(ByVal value As String)
      CanWriteProperty("LossAcctReal", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _lossAcctReal.Equals(value) Then
        _lossAcctReal = value
        PropertyHasChanged("LossAcctReal")
      End If
    End Set
  End Property

  Public Property GainAcctReal() As String
    Get
      CanReadProperty("GainAcctReal", True)
      Return _gainAcctReal
    End Get
    Set(ByVal value As String)
      CanWriteProperty("GainAcctReal", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _gainAcctReal.Equals(value) Then
        _gainAcctReal = value
        PropertyHasChanged("GainAcctReal")
      End If
    End Set
  End Property

  Public Property NetAcctNonReal() As String
    Get
      CanReadProperty("NetAcctNonReal", True)
      Return _netAcctNonReal
    End Get
    Set(ByVal value As String)
      CanWriteProperty("NetAcctNonReal", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _netAcctNonReal.Equals(value) Then
        _netAcctNonReal = value
        PropertyHasChanged("NetAcctNonReal")
      End If
    End Set
  End Property

  Public Property LossAcctNonReal() As String
    Get
      CanReadProperty("LossAcctNonReal", True)
      Return _lossAcctNonReal
    End Get
    Set(ByVal value As String)
      CanWriteProperty("LossAcctNonReal", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _lossAcctNonReal.Equals(value) Then
        _lossAcctNonReal = value
        PropertyHasChanged("LossAcctNonReal")
      End If
    End Set
  End Property

  Public Property GainAcctNonReal() As String
    Get
      CanReadProperty("GainAcctNonReal", True)
      Return _gainAcctNonReal
    End Get
    Set(ByVal value As String)
      CanWriteProperty("GainAcctNonReal", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _gainAcctNonReal.Equals(value) Then
        _gainAcctNonReal = value
        PropertyHasChanged("GainAcctNonReal")
      End If
    End Set
  End Property

  Public Property PaymentAc() As String
    Get
      CanReadProperty("PaymentAc", True)
      Return _paymentAc
    End Get
    Set(ByVal value As String)
      CanWriteProperty("PaymentAc", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _paymentAc.Equals(value) Then
        _paymentAc = value
        PropertyHasChanged("PaymentAc")
      End If
    End Set
  End Property

  Public Property DebitAc() As String
    Get
      CanReadProperty("DebitAc", True)
      Return _debitAc
    End Get
    Set(ByVal value As String)
      CanWriteProperty("DebitAc", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _debitAc.Equals(value) Then
        _debitAc = value
        PropertyHasChanged("DebitAc")
      End If
    End Set
  End Property

  Public Property DecPlaces() As String
    Get
      CanReadProperty("DecPlaces", True)
      Return _decPlaces
    End Get
    Set(ByVal value As String)
      CanWriteProperty("DecPlaces", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _decPlaces.Equals(value) Then
        _decPlaces = value
        PropertyHasChanged("DecPlaces")
      End If
    End Set
  End Property

  Public Property CurrUnitName() As String
    Get
      CanReadProperty("CurrUnitName", True)
      Return _currUnitName
    End Get
    Set(ByVal value As String)
      CanWriteProperty("CurrUnitName", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _currUnitName.Equals(value) Then
        _currUnitName = value
        PropertyHasChanged("CurrUnitName")
      End If
    End Set
  End Property

  Public Property CurrGender() As String
    Get
      CanReadProperty("CurrGender", True)
      Return _currGender
    End Get
    Set(ByVal value As String)
      CanWriteProperty("CurrGender", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _currGender.Equals(value) Then
        _currGender = value
        PropertyHasChanged("CurrGender")
      End If
    End Set
  End Property

  Public Property EuroZeroTol() As String
    Get
      CanReadProperty("EuroZeroTol", True)
      Return _euroZeroTol
    End Get
    Set(ByVal value As String)
      CanWriteProperty("EuroZeroTol", True)
      If value Is Nothing Then
        value = String.Empty
      End If
      If Not _euroZeroTol.Equals(value) Then
        _euroZeroTol = value
        PropertyHasChanged("EuroZeroTol")
      End If
    End Set
  End Property


#End Region

#Region " Business Rules "

  ''' <summary>
  ''' CSLA uses this value for object identity and equality, so two CN objects with the same code
  ''' compare as the same record.
  ''' </summary>
  Protected Overrides Function GetIdValue() As Object
    Return _code
  End Function

  Private Sub AddCustomRules()

  End Sub

  Private Sub AddSharedCustomRules()

  End Sub

  Protected Overrides Sub AddInstanceBusinessRules()
    AddCustomRules()
    MyBase.AddBusinessRules()
  End Sub

  ''' <summary>
  ''' Rules are tied to property names by string, so renaming a property means changing its string
  ''' here too; lengths are checked on the stored value, after setters have turned null into empty.
  ''' </summary>
  Private Sub AddSharedCommonRules()
    With ValidationRules
      ' Code must be non-empty and at most 5 characters; NewCN checks rules at once, so "ABCDEF"
      ' leaves a new object invalid and not savable.
      .AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "Code")
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                  New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                  "Code", 5))
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                 New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                 "Lookup", 10))
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                 New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                 "ConvName", 30))
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                "CurrName", 15))       '05/11/11 (bug fix for enterprise issue 3254 - changed from 5 to 15)
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                "NetAcctReal", 15))
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                   New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                   "LossAcctReal", 15))
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                     New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                     "GainAcctReal", 15))
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                      New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                      "NetAcctNonReal", 15))
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                       New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                       "LossAcctNonReal", 15))
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                        New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                        "GainAcctNonReal", 15))
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                        New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                        "PaymentAc", 15))
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                        New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                        "DebitAc", 15))
      ' DecPlaces is text but must be empty or a single digit: "2" passes, while "12" and "x"
      ' fail.
      .AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, _
                                        New Csla.Validation.CommonRules.RegExRuleArgs( _
                                        "DecPlaces", "^[0-9]{0,1}$"))
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                        New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                        "CurrUnitName", 15))
      ' CurrGender and EuroZeroTol are limited to one character each.
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                        New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                        "CurrGender", 1))
      .AddRule(AddressOf Csla.Validation.CommonRules.StringMaxLength, _
                                        New Csla.Validation.CommonRules.MaxLengthRuleArgs( _
                                        "EuroZeroTol", 1))

    End With
  End Sub

  ''' <summary>
  ''' CSLA calls this to register rules shared by every CN, so they apply to all instances rather
  ''' than being added per object.
  ''' </summary>
  Protected Overrides Sub AddBusinessRules()
    AddSharedCommonRules()
    AddSharedCustomRules()
    MyBase.AddBusinessRules()
  End Sub

  Protected Overrides Sub AddAuthorizationRules()

  End Sub

#End Region

#Region " Factory Methods "

  Public Shared Function CanGetObject() As Boolean
    ' The permission key is the type's full name; the Create, Amend and Delete checks below add
    ' ".CREATE", ".AMEND" or ".DELETE" to it.
    Return velvatix.Security.Permission.isPermited(GetType(CN).ToString())
  End Function

  Public Shared Function CanAddObject() As Boolean
    Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(CN).ToString(), "Create".ToUpper()))
  End Function

  Public Shared Function CanEditObject() As Boolean
    Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(CN).ToString(), "Amend".ToUpper()))
  End Function

  Public Shared Function CanDeleteObject() As Boolean
    Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(CN).ToString(), "Delete".ToUpper()))
  End Function


  ''' <summary>
  ''' This bypasses the data portal, so Code stays empty and no rules are checked until something
  ''' triggers them.
  ''' </summary>
  Public Shared Function BlankCN() As CN
    Return New CN()
  End Function

  Public Shared Function NewCN(ByVal code As String) As CN

    ' Goes to DataPortal_Create, which runs on the client and touches no database.
    Return Csla.DataPortal.Create(Of CN)(New Criteria(code))

  End Function

  '  required by interface
  Public Shared Function NewBO(ByVal code As String) As CN
    Return NewCN(code)
  End Function

  Public Shared Function GetCN(ByVal code As String) As CN
    ' Goes to DataPortal_Fetch; the returned object holds the values of the row the select
    ' procedure returns for this code and the context's database code.
    Return Csla.DataPortal.Fetch(Of CN)(New Criteria(code))
  End Function
  '  required by interface
  Public Shared Function GetBO(ByVal code As String) As CN
    Return GetCN(code)
  End Function

  Public Shared Sub DeleteCN(ByVal code As String)
    ' Deletes by code without loading the object first.
    Csla.DataPortal.Delete(New Criteria(code))
  End Sub

  Public Overloads Overrides Function Save() As CN
    ' Saving an unchanged object is an error here rather than a silent no-op, and it fails before
    ' validity is checked.
    If Not Me.IsDirty Then
      Throw New Csla.Validation.ValidationException(velvatix.Helper.SatResourceProxy.ResStr("NOTDIRTY"))
    End If
    If Not Me.IsSavable Then
      ' The "INVALID" resource is used as a format string with the "CN" resource text as its
      ' argument.
      Throw New Csla.Validation.ValidationException(String.Format(velvatix.Helper.SatResourceProxy.ResStr("INVALID"), velvatix.Helper.SatResourceProxy.ResStr("CN")))
    End If
    ' The base Save chooses insert, update or delete from IsNew and IsDeleted and returns the
    ' saved object, which callers must use from then on.
    Return MyBase.Save()
  End Function

  ''' <summary>
  ''' Produces a copy that will save as a new record under CloningCode, keeping every other field of
  ''' the source.
  ''' </summary>
  Public Function CloneCN(ByVal [CloningCode] As String) As CN
    Dim X As CN
    ' The base Clone makes a deep copy through serialization, so the source object is unaffected
    ' by the changes that follow.
    X = MyBase.Clone()
    ' This writes the field directly, bypassing the read-only property and its change
    ' notification.
    X._code = [CloningCode]
    ' MarkNew flags the copy as new and changed, so its next Save goes to DataPortal_Insert.
    X.MarkNew()
    ' Commits any edit level the copy carried over from the source, so a later cancel cannot undo
    ' the new code.
    X.ApplyEdit()
    Return X
  End Function

#End Region

#Region " Data Access "

  ''' <summary>
  ''' Must stay serializable so it can travel with data portal calls to a remote server.
  ''' </summary>
  <Serializable()> _
  Private Class Criteria
    Public Code As String
    Public Sub New(ByVal code As String)
      Me.Code = code
    End Sub
  End Class

  ''' <summary>
  ''' RunLocal keeps creation on the client even when the data portal is configured for a remote
  ''' server.
  ''' </summary>
  <Csla.RunLocal()> _
  Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)

    _code = criteria.Code
    ' Checking rules now makes an empty or too-long code show up as broken before the user edits
    ' anything.
    ValidationRules.CheckRules()

  End Sub


  Private Sub DataPortal_Fetch(ByVal criteria As Criteria)

    ' The connection is closed and disposed when the Using block ends, even if the fetch throws.
    Using cn As New SqlClient.SqlConnection(velvatix.Helper.Database.LanletecConnection)
      cn.Open()
      ExecuteFetch(cn, criteria)

    End Using

  End Sub

  Private Overloads Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal criteria As Criteria)

    Using cm As SqlClient.SqlCommand = cn.CreateCommand
      cm.CommandType = CommandType.StoredProcedure
      cm.CommandText = "velvatix_CN_Select"
      cm.Parameters.AddWithValue("@CODE", criteria.Code)
      ' _DTB is the database code captured when this instance was constructed, sent with every
      ' select, save and delete.
      cm.Parameters.AddWithValue("@SUN_DB", _DTB)

      ' SafeDataReader returns empty strings and zero for database nulls, so the Trim calls in
      ' FetchObject do not meet Nothing.
      Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader)
        FetchObject(dr)
        ' Rules run after every field has been loaded, so results reflect the whole row; they then
        ' run once instead of once per property.
        Me.ValidationRules.CheckRules()
        FetchChildren(dr)
      End Using

    End Using

  End Sub

  Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
    ' Only the first row is used. Fields are set directly rather than through the setters, so
    ' loading does not mark the object changed.
    dr.Read()
    ' Trimming drops padding from the stored text, so "ABC  " becomes "ABC" and later Equals
    ' checks in the setters compare the trimmed form.
    _code = dr.GetString("CODE").Trim
    _lookup = dr.GetString("LOOKUP").Trim
    _updated.Text = dr.GetString("UPDATED").Trim
    _convName = dr.GetString("CONV_NAME").Trim
    _currName = dr.GetString("CURR_NAME").Trim
    _useDaily = dr.GetString("USE_DAILY").Trim
    ' The only numeric column; it is read with GetInt32 and not trimmed.
    _dayLimit = dr.GetInt32("DAY_LIMIT")
    _netAcctReal = dr.GetString("NET_ACCT_REAL").Trim
    _lossAcctReal = dr.GetString("LOSS_ACCT_REAL").Trim
    _gainAcctReal = dr.GetString("GAIN_ACCT_REAL").Trim
    _netAcctNonReal = dr.GetString("NET_ACCT_NON_REAL").Trim
    _lossAcctNonReal = dr.GetString("LOSS_ACCT_NON_REAL").Trim
    _gainAcctNonReal = dr.GetString("GAIN_ACCT_NON_REAL").Trim
    _paymentAc = dr.GetString("PAYMENT_AC").Trim
    _debitAc = dr.GetString("DEBIT_AC").Trim
    _decPlaces = dr.GetString("DEC_PLACES").Trim
    _currUnitName = dr.GetString("CURR_UNIT_NAME").Trim
    _currGender = dr.GetString("CURR_GENDER").Trim
    _euroZeroTol = dr.GetString("EURO_ZERO_TOL").Trim
  End Sub


  Private Sub FetchChildren(ByVal dr As Csla.Data.SafeDataReader)

  End Sub

  ''' <summary>
  ''' Insert and update both call velvatix_CN_InsertUpdate with the same parameter set.
  ''' </summary>
  Protected Overrides Sub DataPortal_Insert()

    ' The insert and UpdateChildren share one open connection, which is disposed when the block
    ' ends.
    Using cn As New SqlClient.SqlConnection(velvatix.Helper.Database.LanletecConnection)
      cn.Open()
      ExecuteInsert(cn)
      UpdateChildren(cn)

    End Using
  End Sub

  Private Sub ExecuteInsert(ByVal cn As SqlClient.SqlConnection)
    Using cm As SqlClient.SqlCommand = cn.CreateCommand
      cm.CommandType = CommandType.StoredProcedure
      cm.CommandText = "velvatix_CN_InsertUpdate"
      AddInsertParameters(cm)
      cm.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Keep this list in step with AddUpdateParameters: the same procedure receives both, so a column
  ''' added to one must be added to the other.
  ''' </summary>
  Private Sub AddInsertParameters(ByVal cm As SqlClient.SqlCommand)

    cm.Parameters.AddWithValue("@SUN_DB", _DTB)
    cm.Parameters.AddWithValue("@CODE", _code)
    cm.Parameters.AddWithValue("@LOOKUP", _lookup)
    ' The date goes to the database through the SmartDate's DBValue rather than its text.
    cm.Parameters.AddWithValue("@UPDATED", _updated.DBValue)
    cm.Parameters.AddWithValue("@CONV_NAME", _convName)
    cm.Parameters.AddWithValue("@CURR_NAME", _currName)
    cm.Parameters.AddWithValue("@USE_DAILY", _useDaily)
    cm.Parameters.AddWithValue("@DAY_LIMIT", _dayLimit)
    cm.Parameters.AddWithValue("@NET_ACCT_REAL", _netAcctReal)
    cm.Parameters.AddWithValue("@LOSS_ACCT_REAL", _lossAcctReal)
    cm.Parameters.AddWithValue("@GAIN_ACCT_REAL", _gainAcctReal)
    cm.Parameters.AddWithValue("@NET_ACCT_NON_REAL", _netAcctNonReal)
    cm.Parameters.AddWithValue("@LOSS_ACCT_NON_REAL", _lossAcctNonReal)
    cm.Parameters.AddWithValue("@GAIN_ACCT_NON_REAL", _gainAcctNonReal)
    cm.Parameters.AddWithValue("@PAYMENT_AC", _paymentAc)
    cm.Parameters.AddWithValue("@DEBIT_AC", _debitAc)
    cm.Parameters.AddWithValue("@DEC_PLACES", _decPlaces)
    cm.Parameters.AddWithValue("@CURR_UNIT_NAME", _currUnitName)
    cm.Parameters.AddWithValue("@CURR_GENDER", _currGender)
    cm.Parameters.AddWithValue("@EURO_ZERO_TOL", _euroZeroTol)
  End Sub

  Protected Overrides Sub DataPortal_Update()
    ' The connection is disposed in the Finally block, so it is released even when the update
    ' throws.
    Dim cn As New SqlClient.SqlConnection(velvatix.Helper.Database.LanletecConnection)
    Try
      cn.Open()
      ' An object saved with no field changes skips the procedure call, but UpdateChildren still
      ' runs on the open connection.
      If MyBase.IsDirty Then
        ExecuteUpdate(cn)
      End If
      UpdateChildren(cn)
    Finally
      If Not (cn Is Nothing) Then
        cn.Dispose()
      End If
    End Try
  End Sub

  Private Sub ExecuteUpdate(ByVal cn As SqlClient.SqlConnection)
    Using cm As SqlClient.SqlCommand = cn.CreateCommand
      cm.CommandType = CommandType.StoredProcedure
      cm.CommandText = "velvatix_CN_InsertUpdate"
      AddUpdateParameters(cm)
      cm.ExecuteNonQuery()
    End Using
  End Sub

  Private Sub AddUpdateParameters(ByVal cm As SqlClient.SqlCommand)

    cm.Parameters.AddWithValue("@SUN_DB", _DTB)
    cm.Parameters.AddWithValue("@CODE", _code)
    cm.Parameters.AddWithValue("@LOOKUP", _lookup)
    cm.Parameters.AddWithValue("@UPDATED", _updated.DBValue)
    cm.Parameters.AddWithValue("@CONV_NAME", _convName)
    cm.Parameters.AddWithValue("@CURR_NAME", _currName)
    cm.Parameters.AddWithValue("@USE_DAILY", _useDaily)
    cm.Parameters.AddWithValue("@DAY_LIMIT", _dayLimit)
    cm.Parameters.AddWithValue("@NET_ACCT_REAL", _netAcctReal)
    cm.Parameters.AddWithValue("@LOSS_ACCT_REAL", _lossAcctReal)
    cm.Parameters.AddWithValue("@GAIN_ACCT_REAL", _gainAcctReal)
    cm.Parameters.AddWithValue("@NET_ACCT_NON_REAL", _netAcctNonReal)
    cm.Parameters.AddWithValue("@LOSS_ACCT_NON_REAL", _lossAcctNonReal)
    cm.Parameters.AddWithValue("@GAIN_ACCT_NON_REAL", _gainAcctNonReal)
    cm.Parameters.AddWithValue("@PAYMENT_AC", _paymentAc)
    cm.Parameters.AddWithValue("@DEBIT_AC", _debitAc)
    cm.Parameters.AddWithValue("@DEC_PLACES", _decPlaces)
    cm.Parameters.AddWithValue("@CURR_UNIT_NAME", _currUnitName)
    cm.Parameters.AddWithValue("@CURR_GENDER", _currGender)
    cm.Parameters.AddWithValue("@EURO_ZERO_TOL", _euroZeroTol)
  End Sub


  Private Sub UpdateChildren(ByVal cn As SqlClient.SqlConnection)

  End Sub


  Protected Overrides Sub DataPortal_DeleteSelf()

    ' The delete uses the current code, not a code held elsewhere, so it removes the record this
    ' object represents.
    DataPortal_Delete(New Criteria(_code))
  End Sub


  Private Sub DataPortal_Delete(ByVal criteria As Criteria)

    Using cn As New SqlClient.SqlConnection(velvatix.Helper.Database.LanletecConnection)
      cn.Open()
      ExecuteDelete(cn, criteria)
    End Using
  End Sub

  Private Overloads Sub ExecuteDelete(ByVal cn As SqlClient.SqlConnection, ByVal criteria As Criteria)

    Using cm As SqlClient.SqlCommand = cn.CreateCommand
      cm.CommandType = CommandType.StoredProcedure
      cm.CommandText = "velvatix_CN_Delete"
      cm.Parameters.AddWithValue("@CODE", criteria.Code)
      ' The same context database code that scoped the fetch also scopes the delete.
      cm.Parameters.AddWithValue("@SUN_DB", _DTB)
      cm.ExecuteNonQuery()
    End Using
  End Sub

#End Region

#Region " Exists "

  ''' <summary>
  ''' Answers from CNInfoList rather than from a direct query.
  ''' </summary>
  Public Shared Function Exists(ByVal code As String) As Boolean
    Dim X As CNInfo = Nothing
    ' X is passed only to fill the call's second argument and is not read afterwards.
    Return CNInfoList.ContainsCode(code, X)
  End Function

#End Region

#Region " Designer Form Support "


  Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
    Return velvatix.Helper.Action.CommandOf(shortcut)
  End Function

  ''' <summary>
  ''' The designer opens records by id through the normal fetch, so the same select procedure and
  ''' rules apply.
  ''' </summary>
  Public Function IGenPartObject_getBO(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
    Return GetCN(id)
  End Function

  ''' <summary>
  ''' Builds the menu: the standard reference commands, then a "|" separator, then this type's two
  ''' extra commands.
  ''' </summary>
  Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
    Dim L As Integer = Action.StandardReferenceCommands.Length
    ' VB array bounds are inclusive, so X(L + 2) holds L + 3 items; with four standard commands,
    ' slots 0 to 3 are copied, 4 is "|", 5 is "CV" and 6 is "DC".
    Dim X(L + 2) As String
    For I As Integer = 0 To L - 1
      X(I) = Action.StandardReferenceCommands(I)
    Next
    X(L) = "|"
    X(L + 1) = "CV" 'CurrencyConversions
    X(L + 2) = "DC" 'DailyCurrencyRates
    Return X
  End Function
  Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
    ' For a CN instance this is the same string the permission checks build from GetType(CN).
    Return Me.GetType().ToString
  End Function

  Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
    Return "CN"
  End Function

  ''' <summary>
  ''' Supplies the list the designer shows for browsing records; it is the same list Exists
  ''' searches.
  ''' </summary>
  Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
    Return CNInfoList.GetCNInfoList
  End Function

#End Region

End Class

End Namespace
