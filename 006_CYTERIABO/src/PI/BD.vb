' Holds one business entity's ledger and stock-take settings as a single editable CSLA object. The
' settings are stored as one fixed-layout text record in SSRFMSCs, keyed by the current entity
' code and the table code "LDG". DataPortal_Fetch cuts that record into fields with
' ClassSchema.GetSubData, and the properties validate and track each edit. PopulateFields then
' writes the fields back into the kept record text, and the insert/update procedure stores it.
' Save clears the BDInfo and LDInfo caches and puts the current period into the global context
' under "CP" before the base save runs. ExistsCommand and the IGenPartObject members let callers
' test for the record and open the object generically.
#Region "Imported Namespaces"

Imports Csla
Imports Csla.Validation

Imports QDBO

Imports velvatix.Helper
Imports CYTERIA.BO.PS
Imports CYTERIA.BO.LA
#End Region

Namespace PI
<Serializable()> _
Public Class BD
    Inherits BusinessBase(Of BD)
    Implements velvatix.Helper.IGenPartObject

#Region "Constants"
    ''' <summary>
    ''' Table code that selects this object's rows in SSRFMSCs, together with the entity code used
    ''' as both SUN_DB and KEY_FIELDS.
    ''' </summary>
    Public Const TBL As String = "LDG"
    ' velvatix messages id
    Private Const STR_TOLERANCEOVER100 As String = "TOLERANCEOVER100"
    ' module caption
    Private Const STR_BDPI As String = "BDPI"
    Private Const STR_ChangePeriodNotAllowed As String = "ChangePeriodNotAllowed"
    Private Const STR_CannotChangePeriod As String = "CannotChangePeriod"

#End Region

#Region " class variables "
    ''' <summary>
    ''' Entity code taken from the context when the object is constructed. It is the record key and
    ''' also forms the object identity in GetIdValue.
    ''' </summary>
    Private _DTB As String = String.Empty
    Private SUNTB As String = String.Empty

    ''' <summary>
    ''' Held as a SmartPeriod so the same value can be read as text for the UI and as DBValue when
    ''' Save publishes it under "CP".
    ''' </summary>
    Private _currentPeriod As New SmartPeriod

    Private _maxPeriod As String = String.Empty
    Private _fromPeriod As String = String.Empty
    Private _toPeriod As String = String.Empty
    Private _fromDate As String = String.Empty
    Private _toDate As String = String.Empty
    Private _convCode As String = String.Empty
    Private _integerQty As String = String.Empty
    Private _lockBalance As String = String.Empty
    ''' <summary>
    ''' These three numeric settings are kept as SmartFloat so the text typed by users and the
    ''' numeric value stay in step. They are formatted into fixed-width digit strings on write.
    ''' </summary>
    Private _StkTakePerYear As New SmartFloat(0D)
    Private _DefaultStkTakeCycle As New SmartFloat(0D)
    Private _StkTakeTolerance As New SmartFloat(0D)
    Private _StkTakeApproval As String = String.Empty
    Private _AllocationType As String = String.Empty
    ''' <summary>
    ''' Whole raw record text as last fetched, with trailing blanks removed. PopulateFields writes
    ''' each field back into it, so the full string can be sent as the record again.
    ''' </summary>
    Private _data As String = String.Empty
    Private _rdDefaultLayout As String = String.Empty
    ''' <summary>
    ''' Besides blank and "P", the posting properties below also store "R" and "H". All four share
    ''' this one field.
    ''' </summary>
    Private _ledgerPostingMode As String = String.Empty 'P = Post Immediately. blank = Manual
#End Region

#Region "Validation Rules"
    ''' <summary>
    ''' Unlike most setters here, this one performs no CanWriteProperty check. It only marks the
    ''' object dirty when the value actually changes.
    ''' </summary>
    Public Property RDDefaultLayout() As String
        Get
            Return _rdDefaultLayout
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _rdDefaultLayout.Equals(value) Then
                _rdDefaultLayout = value
                PropertyHasChanged("RDDefaultLayout")
            End If
        End Set
    End Property

#End Region

#Region "complex properties"
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property DTBName() As String
        Get
            ' Looks up the entity's description each time the property is read. The result takes
            ' the form "code - description".
            Dim thisDTB As DB = DB.GetDB(_DTB)
            Return _DTB & " - " & thisDTB.Description
        End Get
    End Property

    Public Property CurrentPeriod() As String
        Get
            Return _currentPeriod.Text
        End Get
        Set(ByVal value As String)
            ' Passing True makes CSLA throw if the current user may not write the property. Every
            ' setter that passes True relies on this, rather than checking a return value.
            CanWriteProperty("CurrentPeriod", True)
            If value Is Nothing Then value = String.Empty
            If Not _currentPeriod.Equals(value) Then
                _currentPeriod.Text = value
                PropertyHasChanged("CurrentPeriod")
            End If
        End Set
    End Property

    Public Property MaxPeriod() As String
        Get
            CanReadProperty("MaxPeriod", True)
            Return _maxPeriod
        End Get
        Set(ByVal value As String)
            CanWriteProperty("MaxPeriod", True)
            If value Is Nothing Then value = String.Empty
            ' Normalises to three zero-padded digits, for example "7" becomes "007". Because of
            ' this, blank or Nothing becomes "000", so the StringRequired rule only fires for
            ' values that reach _maxPeriod without passing through this setter, such as on fetch.
            value = value.Trim.PadLeft(3, "0"c)
            If Not String.Equals(_maxPeriod, value) Then
                _maxPeriod = value
                PropertyHasChanged("MaxPeriod")
            End If
        End Set
    End Property

    Public Property FromPeriod() As String
        Get
            CanReadProperty("FromPeriod", True)
            Return _fromPeriod
        End Get
        Set(ByVal value As String)
            CanWriteProperty("FromPeriod", True)
            If value Is Nothing Then value = String.Empty

            ' The comparison is case-sensitive, so changing only the case still marks the object
            ' dirty.
            If Not _fromPeriod.Equals(value) Then
                _fromPeriod = value
                PropertyHasChanged("FromPeriod")
            End If
        End Set
    End Property

    Public Property ToPeriod() As String
        Get
            CanReadProperty("ToPeriod", True)
            Return _toPeriod
        End Get
        Set(ByVal value As String)
            CanWriteProperty("ToPeriod", True)
            If value Is Nothing Then value = String.Empty
            If Not _toPeriod.Equals(value) Then
                _toPeriod = value
                PropertyHasChanged("ToPeriod")
            End If
        End Set
    End Property

    Public Property FromDate() As String
        Get
            CanReadProperty("FromDate", True)
            Return _fromDate
        End Get
        Set(ByVal value As String)
            CanWriteProperty("FromDate", True)
            If value Is Nothing Then value = String.Empty
            If Not _fromDate.Equals(value) Then
                _fromDate = value
                PropertyHasChanged("FromDate")
            End If
        End Set
    End Property

    Public Property ToDate() As String
        Get
            CanReadProperty("ToDate", True)
            Return _toDate
        End Get
        Set(ByVal value As String)
            CanWriteProperty("ToDate", True)
            If value Is Nothing Then value = String.Empty
            If Not _toDate.Equals(value) Then
                _toDate = value
                PropertyHasChanged("ToDate")
            End If
        End Set
    End Property

    Public Property ConvCode() As String
        Get
            CanReadProperty("ConvCode", True)
            Return _convCode
        End Get
        Set(ByVal value As String)
            CanWriteProperty("ConvCode", True)
            If value Is Nothing Then value = String.Empty
            If Not _convCode.Equals(value) Then
                _convCode = value
                PropertyHasChanged("ConvCode")
            End If
        End Set
    End Property

    Public Property IntegerQty() As Boolean
        Get
            ' Stored as "Y" for true and as an empty string for false. Any casing of "y" read from
            ' the record counts as true.
            Return _integerQty.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("IntegerQty", True)
            ' Compares against the getter, not the raw text. A stored "y" set to True is therefore
            ' treated as unchanged and not rewritten.
            If Not IntegerQty.Equals(value) Then
                If value Then
                    _integerQty = "Y"
                Else
                    _integerQty = String.Empty
                End If
                PropertyHasChanged("IntegerQty")
            End If
        End Set
    End Property

    Public Property LockBalance() As Boolean
        Get
            Return _lockBalance.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("LockBalance", True)
            If Not LockBalance.Equals(value) Then
                If value Then
                    _lockBalance = "Y"
                Else
                    _lockBalance = String.Empty
                End If
                PropertyHasChanged("LockBalance")
            End If
        End Set
    End Property

    Public Property StkTakePerYear() As String
        Get
            CanReadProperty("StkTakePerYear", True)
            ' Minus signs are removed on read. This matches PopulateFields, which writes negative
            ' values without a sign.
            Return _StkTakePerYear.Text.Replace("-", String.Empty)
        End Get
        Set(ByVal value As String)
            CanWriteProperty("StkTakePerYear", True)
            If value Is Nothing Then value = String.Empty
            If Not _StkTakePerYear.Equals(value) Then
                _StkTakePerYear.Text = value
                PropertyHasChanged("StkTakePerYear")
            End If
        End Set
    End Property

    Public Property DefaultStkTakeCycle() As String
        Get
            CanReadProperty("DefaultStkTakeCycle", True)
            Return _DefaultStkTakeCycle.Text.Replace("-", String.Empty)
        End Get
        Set(ByVal value As String)
            CanWriteProperty("DefaultStkTakeCycle", True)
            If value Is Nothing Then value = String.Empty
            If Not _DefaultStkTakeCycle.Equals(value) Then
                _DefaultStkTakeCycle.Text = value
                PropertyHasChanged("DefaultStkTakeCycle")
            End If
        End Set
    End Property

    Public Property StkTakeTolerance() As String
        Get
            CanReadProperty("StkTakeTolerance", True)
            ' The "##.###" format drops leading and trailing zeros. For example, 12.5 shows as
            ' "12.5", 0.25 as ".25", and zero shows as an empty string.
            Return _StkTakeTolerance.Float.ToString("##.###")
        End Get
        Set(ByVal value As String)
            CanWriteProperty("StkTakeTolerance", True)
            If value Is Nothing Then value = String.Empty
            ' Only the text is assigned. The Float that the tolerance validator reads is whatever
            ' SmartFloat derives from that text.
            If Not _StkTakeTolerance.Equals(value) Then
                _StkTakeTolerance.Text = value
                PropertyHasChanged("StkTakeTolerance")
            End If
        End Set
    End Property

    Public Property StkTakeApproval() As String
        Get
            CanReadProperty("StkTakeApproval", True)
            Return _StkTakeApproval
        End Get
        Set(ByVal value As String)
            CanWriteProperty("StkTakeApproval", True)
            If value Is Nothing Then value = String.Empty
            If Not _StkTakeApproval.Equals(value) Then
                _StkTakeApproval = value
                PropertyHasChanged("StkTakeApproval")
            End If
        End Set
    End Property

    Public Property AllocationType() As String
        Get
            CanReadProperty("AllocationType", True)
            Return _AllocationType
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AllocationType", True)
            If value Is Nothing Then value = String.Empty

            If Not _AllocationType.Equals(value) Then
                _AllocationType = value
                PropertyHasChanged("AllocationType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The four posting properties act as a radio group over _ledgerPostingMode. Each getter tests
    ''' for one code, and setting one to True stores its code, which makes the others read False.
    ''' </summary>
    Public Property LedgerPost_Manual() As Boolean
        Get
            ' Whitespace-only values also count as manual. This matters because the mode is loaded
            ' without trimming.
            Return String.IsNullOrEmpty(_ledgerPostingMode) OrElse _
                _ledgerPostingMode.Trim = String.Empty
        End Get

        Set(ByVal value As Boolean)
            ' Setting False, or setting a value that is already current, does nothing. A mode is
            ' cleared only by setting another mode to True.
            If LedgerPost_Manual = value OrElse Not value Then Exit Property

            _ledgerPostingMode = String.Empty
            PropertyHasChanged("LedgerPost_Manual")
        End Set
    End Property

    Public Property LedgerPost_Immediately() As Boolean
        Get
            Return _ledgerPostingMode.Equals("P", StringComparison.OrdinalIgnoreCase)
        End Get

        Set(ByVal value As Boolean)
            ' Same pattern as above: only a change to True takes effect and stores "P".
            If LedgerPost_Immediately = value OrElse Not value Then Exit Property

            _ledgerPostingMode = "P"
            PropertyHasChanged("LedgerPost_Immediately")
        End Set
    End Property

    Public Property LedgerPostRough_Immediately() As Boolean
        Get
            Return _ledgerPostingMode.Equals("R", StringComparison.OrdinalIgnoreCase)
        End Get

        Set(ByVal value As Boolean)
            ' Setting True stores "R". Setting False leaves the current mode untouched.
            If LedgerPostRough_Immediately = value OrElse Not value Then Exit Property

            _ledgerPostingMode = "R"
            PropertyHasChanged("LedgerPostRough_Immediately")
        End Set
    End Property

    Public Property LedgerHold_Immediately() As Boolean
        Get
            Return _ledgerPostingMode.Equals("H", StringComparison.OrdinalIgnoreCase)
        End Get

        Set(ByVal value As Boolean)
            ' Setting True stores "H". Setting False leaves the current mode untouched.
            If LedgerHold_Immediately = value OrElse Not value Then Exit Property

            _ledgerPostingMode = "H"
            PropertyHasChanged("LedgerHold_Immediately")
        End Set
    End Property


#End Region

#Region "business rules DTB"
    Protected Overrides Function GetIdValue() As Object
        ' Every instance for the same entity gets the same identity, for example "BD-" followed by
        ' the entity code. CSLA uses this value for equality.
        Return String.Format("BD-{0}", _DTB)
    End Function

    ''' <summary>
    ''' Shared rule method that CSLA calls with the object being validated. It fails with a
    ''' localized message when the tolerance is above 100, so exactly 100 still passes.
    ''' </summary>
    Public Shared Function stkTakeToleranceValidator(ByVal target As Object, _
        ByVal e As RuleArgs) As Boolean
        Dim b As BD = CType(target, BD)
        ' Reads the private SmartFloat directly, because the public property returns formatted
        ' text.
        Dim StkTakeTolerance As Decimal = b._StkTakeTolerance.Float
        If StkTakeTolerance > 100 Then
            e.Description = SatResourceProxy.ResStr(STR_TOLERANCEOVER100)

            Return False
        End If

        Return True
    End Function

#End Region

#Region "validation"
    ''' <summary>
    ''' Registers the fixed format rules first and then any rules declared in the class schema field
    ''' list. CSLA checks a property's rules whenever PropertyHasChanged is raised for that
    ''' property.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        ' RegExMatch CurrentPeriod ...
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
                    New CommonRules.RegExRuleArgs("CurrentPeriod", _
                                                  "^[0-9]{1,3}[\-,\/,\.][0-9]{2,4}$|^[0-9]{4}[\-,\/,\.][0-9]{1,3}$|^[0-9]{7}$|^\s*$"))
        'MaxPeriod:
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "MaxPeriod")

        ' RegExMatch MaxPeriod ...
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
            New CommonRules.RegExRuleArgs("MaxPeriod", _
                                          "^[0-9]{0,3}$"))

        ' RegExMatch FromPeriod ...
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
            New CommonRules.RegExRuleArgs("FromPeriod", _
                                          "^[0-9]{1,3}[\-,\/,\.][0-9]{2,4}$|^[0-9]{4}[\-,\/,\.][0-9]{1,3}$|^[\-][0-9]+$|^\s*$|^C$"))
        ' RegExMatch ToPeriod ...
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
            New CommonRules.RegExRuleArgs("ToPeriod", _
                                          "^[0-9]{1,3}[\-,\/,\.][0-9]{2,4}$|^[0-9]{4}[\-,\/,\.][0-9]{1,3}$|^[\+][0-9]+$|^\s*$|^C$"))
        ' RegExMatch FromDate ...
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
            New CommonRules.RegExRuleArgs("FromDate", _
                                          "^[0-9]{1,2}[\-,\/,\.][0-9]{1,2}[\-,\/,\.][0-9]{2,4}$|^[\+,-][0-9]+$|^T$|^\s*$"))
        ' RegExMatch ToDate ...
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
            New CommonRules.RegExRuleArgs("ToDate", _
                                          "^[0-9]{1,2}[\-,\/,\.][0-9]{1,2}[\-,\/,\.][0-9]{2,4}$|^[\+,-][0-9]+$|^T$|^\s*$"))

        ' fields from fieldlist
        Dim cf As ClassField
        ' Schema-declared required fields get priority 0 and schema regex patterns get priority 1.
        ' This lets CSLA order a field's required check ahead of its pattern check.
        For Each cf In ClassSchema(Of BD)._fieldList
            If cf.Required Then
                ValidationRules.AddRule(AddressOf CommonRules.StringRequired, cf.FieldName, 0)
            End If
            If Not String.IsNullOrEmpty(cf.RegexPattern) Then
                ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
                    New CommonRules.RegExRuleArgs(cf.FieldName, cf.RegexPattern), 1)
            End If
        Next cf

        'StkTakeTolerance <= 100
        ValidationRules.AddRule(AddressOf stkTakeToleranceValidator, "StkTakeTolerance")
    End Sub

    ''' <summary>
    ''' Runs the class rules before the base class adds its own. CSLA calls this once to set up
    ''' validation.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
        ' add per-class shared common rules
        AddSharedCommonRules()

        MyBase.AddBusinessRules()

    End Sub

#End Region


#Region "Authorization rules"

#End Region 'Authorization rules

#Region "Factory Methods"

    Private Sub New()
        ' Reads the entity code at construction. Every factory path, including BlankBD, therefore
        ' binds the object to the entity that is current at that moment.
        _DTB = Context.velvatixContext.CurrentBECode
    End Sub

    Public Shared Function BlankBD() As BD
        ' Uses the constructor directly, bypassing the data portal. No rules are checked and
        ' nothing is loaded.
        Return New BD
    End Function

    Public Shared Function NewBD() As BD
        ' Goes through DataPortal_Create, which runs locally and checks all rules. A new object
        ' therefore reports broken rules, such as an empty MaxPeriod, straight away.
        Return DataPortal.Create(Of BD)(New Criteria())
    End Function

    Public Shared Function NewBO() As BD
        Return NewBD()
    End Function

    Public Shared Function GetBD() As BD
        ' Loads the record of the current entity. If no row exists, the object keeps its default
        ' values.
        Return DataPortal.Fetch(Of BD)(New Criteria())
    End Function

    Public Shared Function GetBO() As BD
        Return GetBD()
    End Function

    Public Shared Sub DeleteBD()

    End Sub

    Public Overrides Function Save() As BD
        ' Unlike the base behaviour, saving an unchanged object is reported to the caller as a
        ' validation exception.
        If Not Me.IsDirty Then
            Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        End If

        If Not Me.IsSavable Then
            Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr(STR_BDPI)))
        End If

        ' Clears both info caches before saving, so later reads pick up the new settings.
        BDInfo.InvalidateCache()
        LDInfo.InvalidateCache()
        ' The previous "CP" value is remembered so that it can be put back if the save fails. On
        ' success, the new current period stays in the global context.
        Dim previousCP As Object = ApplicationContext.GlobalContext.Item("CP")
        ApplicationContext.GlobalContext.Item("CP") = _currentPeriod.DBValue
        ' Commits any open edit level so the saved state includes edits made after BeginEdit.
        ApplyEdit()
        Try
            Return MyBase.Save()
        Catch
            ApplicationContext.GlobalContext.Item("CP") = previousCP
            Throw
        End Try
    End Function
#End Region

#Region " Criteria "
    <Serializable()> _
    Private Class Criteria
    End Class
#End Region

#Region " Server-side code "

    <RunLocal()> Private Sub DataPortal_Create(ByVal criteria As Criteria)
        ' Only validates. The defaults come from the field initializers and the constructor.
        ValidationRules.CheckRules()
    End Sub

    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        'Retrieve and load object with appropriate data.
        Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext()

            ' Selects rows by entity code and table code. The loop reads only the first match and
            ' then exits, so any further rows are ignored.
            Dim ldg = From _row In ctx.DataContext.SSRFMSCs _
                    Where _row.SUN_DB = _DTB And _row.KEY_FIELDS() = _DTB And _
                          _row.SUN_TB = TBL
            ' Query date need to load only one record
            For Each row In ldg
                _currentPeriod.Text = ClassSchema(Of BD).GetSubData("_currentPeriod", row.SUN_DATA).Trim
                _maxPeriod = ClassSchema(Of BD).GetSubData("_maxPeriod", row.SUN_DATA).Trim
                _fromPeriod = ClassSchema(Of BD).GetSubData("_fromPeriod", row.SUN_DATA).Trim
                _toPeriod = ClassSchema(Of BD).GetSubData("_toPeriod", row.SUN_DATA).Trim
                _fromDate = ClassSchema(Of BD).GetSubData("_fromDate", row.SUN_DATA).Trim
                _toDate = ClassSchema(Of BD).GetSubData("_toDate", row.SUN_DATA).Trim
                _convCode = ClassSchema(Of BD).GetSubData("_convCode", row.SUN_DATA).Trim
                _integerQty = ClassSchema(Of BD).GetSubData("_integerQty", row.SUN_DATA).Trim
                _lockBalance = ClassSchema(Of BD).GetSubData("_lockBalance", row.SUN_DATA).Trim
                _StkTakePerYear.Text = ClassSchema(Of BD).GetSubData("_stkTakePerYear", row.SUN_DATA).Trim
                _DefaultStkTakeCycle.Text = ClassSchema(Of BD).GetSubData("_defaultStkTakeCycle", row.SUN_DATA).Trim
                _StkTakeTolerance.Text = ClassSchema(Of BD).GetSubData("_stkTakeTolerance", row.SUN_DATA).Trim
                ' The record keeps the tolerance in thousandths. For example, a stored "12500"
                ' becomes 12.5 here, and PopulateFields multiplies by 1000 again on write.
                _StkTakeTolerance.Float = _StkTakeTolerance.Float / 1000
                _StkTakeApproval = ClassSchema(Of BD).GetSubData("_stkTakeApproval", row.SUN_DATA).Trim

                _AllocationType = ClassSchema(Of BD).GetSubData("_allocationType", row.SUN_DATA).Trim
                ' Loaded without Trim. The posting-mode getters compare it exactly, apart from the
                ' blank check in LedgerPost_Manual.
                _ledgerPostingMode = ClassSchema(Of BD).GetSubData("_ledgerPostingMode", row.SUN_DATA)
                _rdDefaultLayout = ClassSchema(Of BD).GetSubData("_rdDefaultLayout", row.SUN_DATA).Trim
                ' The raw record is kept so that PopulateFields can write into it, leaving
                ' segments this class does not map unchanged.
                _data = row.SUN_DATA.TrimEnd()
                Exit For
            Next
        End Using
    End Sub

    Private Sub PopulateFields()
        ' Left-padded to eight characters with spaces before it is written back.
        ClassSchema(Of BD).SetSubData("_currentPeriod", _currentPeriod.Text.PadLeft(8), _data)
        ClassSchema(Of BD).SetSubData("_maxPeriod", _maxPeriod, _data)
        ClassSchema(Of BD).SetSubData("_fromPeriod", _fromPeriod, _data)
        ClassSchema(Of BD).SetSubData("_toPeriod", _toPeriod, _data)
        ClassSchema(Of BD).SetSubData("_fromDate", _fromDate, _data)
        ClassSchema(Of BD).SetSubData("_toDate", _toDate, _data)
        ClassSchema(Of BD).SetSubData("_convCode", _convCode, _data)
        ClassSchema(Of BD).SetSubData("_integerQty", _integerQty, _data)
        ClassSchema(Of BD).SetSubData("_lockBalance", _lockBalance, _data)
        ' The pattern gives three digits with no sign in either the positive or the negative
        ' section. For example, 4 is written "004" and -4 is also written "004".
        ClassSchema(Of BD).SetSubData("_stkTakePerYear", (String.Format("{0:000;000;000}", _StkTakePerYear.Float)), _data)
        ClassSchema(Of BD).SetSubData("_defaultStkTakeCycle", (String.Format("{0:000;000;000}", _DefaultStkTakeCycle.Float)), _data)
        ' Five digits of thousandths. For example, 12.5 is written "12500", and a negative
        ' tolerance loses its sign.
        ClassSchema(Of BD).SetSubData("_stkTakeTolerance", (String.Format("{0:00000;00000;}", _StkTakeTolerance.Float * 1000)), _data)
        ClassSchema(Of BD).SetSubData("_stkTakeApproval", _StkTakeApproval, _data)
        ClassSchema(Of BD).SetSubData("_allocationType", _AllocationType, _data)
        ClassSchema(Of BD).SetSubData("_ledgerPostingMode", _ledgerPostingMode, _data)
        ClassSchema(Of BD).SetSubData("_rdDefaultLayout", _rdDefaultLayout, _data)
    End Sub

    ''' <summary>
    ''' Insert and update call the same insert-or-update procedure with the same arguments. The
    ''' procedure itself decides whether a new row is created.
    ''' </summary>
    Protected Overloads Overrides Sub DataPortal_Insert()
        Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext()
            ' Must run before the call so that _data holds the current field values.
            PopulateFields()
            ' The entity code is passed as both the database key and the key fields, matching the
            ' filter used by fetch. The current time is sent as the record's date.
            ctx.DataContext.velvatix_SSRFMSC_InsertUpdate(_DTB, TBL, _DTB, String.Empty, Now.ToSunDate(), _data)
        End Using
    End Sub

    Protected Overloads Overrides Sub DataPortal_Update()

        Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext()
            PopulateFields()
            ctx.DataContext.velvatix_SSRFMSC_InsertUpdate(_DTB, TBL, _DTB, String.Empty, Now.ToSunDate(), _data)
        End Using
    End Sub


#End Region

#Region "others"
    ''' <summary>
    ''' Server-side command that reports whether a record for the current entity already exists,
    ''' without loading the object.
    ''' </summary>
    <Serializable()> _
    Private Class ExistsCommand
        Inherits CommandBase
        Public CurrentPeriod As String

        Private mExists As Boolean
        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property

        ' Database Branch Code
        Private _DTB As String = String.Empty

        Public Sub New()
            ' Takes the entity code when the command is constructed, so the check targets the
            ' entity that is current on the calling side.
            _DTB = Context.velvatixContext.CurrentBECode
        End Sub

        Protected Overrides Sub DataPortal_Execute()
            Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext()
                Dim ldg = From _row In ctx.DataContext.SSRFMSCs _
                          Where _row.SUN_DB = _DTB And _row.KEY_FIELDS() = _DTB And _
                          _row.SUN_TB = TBL
                ' Counts every matching row. Any count above zero counts as existing.
                Dim i As Integer = ldg.Count
                mExists = (i > 0)
            End Using
        End Sub

    End Class

    Public Shared Function Exists() As Boolean
        Dim cmd As ExistsCommand = DataPortal.Execute(Of ExistsCommand)(New ExistsCommand)
        Return cmd.Exists
    End Function


    Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Function getBO(ByVal id As String) As Object Implements IGenPartObject.getBO
        ' The id argument is ignored. The object is always fetched for the entity in the current
        ' context.
        Return GetBD()
    End Function

    Public Function myCommands() As String() Implements IGenPartObject.myCommands
        Dim value(0) As String
        ' Offers one command only. Creation and deletion are not offered through this interface.
        value(0) = "Amend"
        Return value
    End Function

    Public Function myFullName() As String Implements IGenPartObject.myFullName
        Return Me.GetType.ToString
    End Function

    Public Function myName() As String Implements IGenPartObject.myName
        Return Me.GetType.ToString.Leaf
    End Function

    Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList

        ' No query list is provided, so callers receive Nothing.
        Return Nothing
    End Function
#End Region


End Class
End Namespace
