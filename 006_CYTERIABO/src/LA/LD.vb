Imports Csla
Imports System.Data.SqlClient
Imports velvatix.Helper
Imports velvatix.Helper.Context

Namespace LA

''' <summary>
''' The ledger definition of the current business entity: one SSRFMSC row of table LDG keyed by
''' the entity code, its fields packed in SUN_DATA where SCHEMALD puts them. The inventory's
''' definition (PI.BD) keeps its own fields in the same row, so a save writes the known fields
''' back into the record as it was loaded.
''' </summary>
<Serializable()> _
Public Class LD
    Inherits BusinessBase(Of LD)
    Implements IGenPartObject

    Public Const TBL As String = "LDG"

    ''' <summary>
    ''' Captured when the object is constructed; the fetch, the save and the record key all use this
    ''' entity, even if the current entity changes later.
    ''' </summary>
    Private _DTB As String = velvatixContext.CurrentBECode
    ''' <summary>
    ''' The raw SUN_DATA, right-trimmed as loaded. PopulateFields writes only LD's slots into it in
    ''' place, so the characters outside those slots are written back unchanged.
    ''' </summary>
    Private _data As String = String.Empty
    ''' <summary>
    ''' Kept as a SmartPeriod rather than text; the property exposes its Text, and Save sends its
    ''' DBValue to the global context.
    ''' </summary>
    Private _currentPeriod As New SmartPeriod
    Private _maxPeriod As String = String.Empty
    Private _fromPeriod As String = String.Empty
    Private _toPeriod As String = String.Empty
    Private _fromDate As String = String.Empty
    Private _toDate As String = String.Empty
    Private _sequenceND As String = String.Empty
    Private _dayBookND As String = String.Empty
    Private _discountND As String = String.Empty
    Private _paymentTermND As String = String.Empty
    Private _taxND As String = String.Empty
    Private _convTolerance As String = String.Empty
    Private _baseAmountCode As String = String.Empty
    Private _jlFormat As String = String.Empty
    Private _consolidateRate As String = String.Empty
    Private _balanceBy As String = String.Empty
    Private _forceJL As String = String.Empty
    Private _forceJS As String = String.Empty
    ''' <summary>
    ''' Parsed from its text slot on fetch; a blank or non-numeric slot leaves it at 0.
    ''' </summary>
    Private _nextAllocationReference As Integer
    Private _roughMode As String = String.Empty
    ''' <summary>
    ''' Ten elements, but only indexes 1 to 9 are used by the properties and by the fetch and
    ''' packing loops; index 0 stays Nothing.
    ''' </summary>
    Private _pcT(9) As String

#Region " Properties "

    ''' <summary>
    ''' Sets a text field, raising the change only when the value differs.
    ''' </summary>
    Private Sub SetText(ByRef field As String, ByVal value As String, ByVal propertyName As String)
        ' With True, CanWriteProperty throws when the user may not write the property, so a field
        ' is never changed without permission.
        CanWriteProperty(propertyName, True)
        ' Nothing becomes an empty string, so clearing an already empty field counts as no change.
        If value Is Nothing Then value = String.Empty
        ' The field goes through Nz because _pcT entries start as Nothing on an object that was
        ' never fetched.
        If Not StrUtilities.Nz(field, String.Empty).Equals(value) Then
            field = value
            PropertyHasChanged(propertyName)
        End If
    End Sub

    ''' <summary>
    ''' This marks the entity code as the primary key, and not an identity, for components bound to
    ''' the object.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property DTBName() As String
        Get
            Return _DTB
        End Get
    End Property

    Public Property CurrentPeriod() As String
        Get
            Return _currentPeriod.Text
        End Get
        Set(ByVal value As String)
            ' The same check as SetText, done by hand because the value goes into the SmartPeriod
            ' and not into a string field.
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
            Return _maxPeriod
        End Get
        Set(ByVal value As String)
            ' Stored as three digits, so "12" is kept as "012".
            SetText(_maxPeriod, StrUtilities.Nz(value, String.Empty).Trim.PadLeft(3, "0"c), "MaxPeriod")
        End Set
    End Property

    Public Property FromPeriod() As String
        Get
            Return _fromPeriod
        End Get
        Set(ByVal value As String)
            SetText(_fromPeriod, value, "FromPeriod")
        End Set
    End Property

    Public Property ToPeriod() As String
        Get
            Return _toPeriod
        End Get
        Set(ByVal value As String)
            SetText(_toPeriod, value, "ToPeriod")
        End Set
    End Property

    Public Property FromDate() As String
        Get
            Return _fromDate
        End Get
        Set(ByVal value As String)
            SetText(_fromDate, value, "FromDate")
        End Set
    End Property

    Public Property ToDate() As String
        Get
            Return _toDate
        End Get
        Set(ByVal value As String)
            SetText(_toDate, value, "ToDate")
        End Set
    End Property

    ''' <summary>
    ''' The analysis category (T0-T9) that takes a journal's sequence number when it is posted.
    ''' </summary>
    Public Property SequenceND() As String
        Get
            Return _sequenceND
        End Get
        Set(ByVal value As String)
            SetText(_sequenceND, value, "SequenceND")
        End Set
    End Property

    Public Property DayBookND() As String
        Get
            Return _dayBookND
        End Get
        Set(ByVal value As String)
            SetText(_dayBookND, value, "DayBookND")
        End Set
    End Property

    Public Property DiscountND() As String
        Get
            Return _discountND
        End Get
        Set(ByVal value As String)
            SetText(_discountND, value, "DiscountND")
        End Set
    End Property

    Public Property PaymentTermND() As String
        Get
            Return _paymentTermND
        End Get
        Set(ByVal value As String)
            SetText(_paymentTermND, value, "PaymentTermND")
        End Set
    End Property

    Public Property TaxND() As String
        Get
            Return _taxND
        End Get
        Set(ByVal value As String)
            SetText(_taxND, value, "TaxND")
        End Set
    End Property

    ''' <summary>
    ''' The largest difference between a line's base amount and its converted other amount that
    ''' a line accepts.
    ''' </summary>
    Public Property ConvTolerance() As String
        Get
            Return _convTolerance
        End Get
        Set(ByVal value As String)
            SetText(_convTolerance, value, "ConvTolerance")
        End Set
    End Property

    Public Property BaseAmountCode() As String
        Get
            Return _baseAmountCode
        End Get
        Set(ByVal value As String)
            SetText(_baseAmountCode, value, "BaseAmountCode")
        End Set
    End Property

    Public Property JLFormat() As String
        Get
            Return _jlFormat
        End Get
        Set(ByVal value As String)
            SetText(_jlFormat, value, "JLFormat")
        End Set
    End Property

    Public Property ConsolidateRate() As String
        Get
            Return _consolidateRate
        End Get
        Set(ByVal value As String)
            SetText(_consolidateRate, value, "ConsolidateRate")
        End Set
    End Property

    ''' <summary>
    ''' "R": every transaction reference of a journal must balance on its own.
    ''' </summary>
    Public Property BalanceBy() As String
        Get
            Return _balanceBy
        End Get
        Set(ByVal value As String)
            SetText(_balanceBy, value, "BalanceBy")
        End Set
    End Property

    Public Property ForceJL() As Boolean
        Get
            ' Only the exact text "Y" reads as True; setting False stores an empty string, not
            ' "N".
            Return _forceJL = "Y"
        End Get
        Set(ByVal value As Boolean)
            SetText(_forceJL, If(value, "Y", String.Empty), "ForceJL")
        End Set
    End Property

    ''' <summary>
    ''' Stored as "P": a posted journal's lines take the posting user as their source.
    ''' </summary>
    Public Property ForceJS() As Boolean
        Get
            ' Only the exact text "P" reads as True; setting False stores an empty string.
            Return _forceJS = "P"
        End Get
        Set(ByVal value As Boolean)
            SetText(_forceJS, If(value, "P", String.Empty), "ForceJS")
        End Set
    End Property

    ''' <summary>
    ''' The last allocation reference given; the next allocation takes the one after it.
    ''' </summary>
    Public Property NextAllocationReference() As Integer
        Get
            Return _nextAllocationReference
        End Get
        Set(ByVal value As Integer)
            CanWriteProperty("NextAllocationReference", True)
            ' Set directly by the allocation helpers below, which change the field and bypass this
            ' setter.
            If _nextAllocationReference <> value Then
                _nextAllocationReference = value
                PropertyHasChanged("NextAllocationReference")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Empty: journals post directly; "1" rough posting only; "2" both.
    ''' </summary>
    Public Property RoughMode() As String
        Get
            Return _roughMode
        End Get
        Set(ByVal value As String)
            SetText(_roughMode, value, "RoughMode")
        End Set
    End Property

    ''' <summary>
    ''' The captions of the analysis fields T1 to T9 on the journal entry screens.
    ''' </summary>
    Public Property PcT1() As String
        Get
            Return _pcT(1)
        End Get
        Set(ByVal value As String)
            SetText(_pcT(1), value, "PcT1")
        End Set
    End Property
    Public Property PcT2() As String
        Get
            Return _pcT(2)
        End Get
        Set(ByVal value As String)
            SetText(_pcT(2), value, "PcT2")
        End Set
    End Property
    Public Property PcT3() As String
        Get
            Return _pcT(3)
        End Get
        Set(ByVal value As String)
            SetText(_pcT(3), value, "PcT3")
        End Set
    End Property
    Public Property PcT4() As String
        Get
            Return _pcT(4)
        End Get
        Set(ByVal value As String)
            SetText(_pcT(4), value, "PcT4")
        End Set
    End Property
    Public Property PcT5() As String
        Get
            Return _pcT(5)
        End Get
        Set(ByVal value As String)
            SetText(_pcT(5), value, "PcT5")
        End Set
    End Property
    Public Property PcT6() As String
        Get
            Return _pcT(6)
        End Get
        Set(ByVal value As String)
            SetText(_pcT(6), value, "PcT6")
        End Set
    End Property
    Public Property PcT7() As String
        Get
            Return _pcT(7)
        End Get
        Set(ByVal value As String)
            SetText(_pcT(7), value, "PcT7")
        End Set
    End Property
    Public Property PcT8() As String
        Get
            Return _pcT(8)
        End Get
        Set(ByVal value As String)
            SetText(_pcT(8), value, "PcT8")
        End Set
    End Property
    Public Property PcT9() As String
        Get
            Return _pcT(9)
        End Get
        Set(ByVal value As String)
            SetText(_pcT(9), value, "PcT9")
        End Set
    End Property

    Protected Overrides Function GetIdValue() As Object
        ' One object per entity: for example, entity "ABC" gives the id "LD-ABC".
        Return String.Format("LD-{0}", _DTB)
    End Function

#End Region

#Region " Validation Rules "

    ''' <summary>
    ''' The rules are attached to each field's FieldName, the property name, while the packing uses
    ''' its FieldID; both come from the same schema entry.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
        ' The required fields and patterns come from SCHEMALD, as in the other packed records.
        For Each cf As ClassField In ClassSchema(Of LD)._fieldList
            ' The required checks get priority 0 and the pattern checks priority 1, so the
            ' required checks run first.
            If cf.Required Then ValidationRules.AddRule(AddressOf CommonRules.StringRequired, cf.FieldName, 0)
            If Not String.IsNullOrEmpty(cf.RegexPattern) Then
                ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs(cf.FieldName, cf.RegexPattern), 1)
            End If
        Next
        MyBase.AddBusinessRules()
    End Sub

#End Region

#Region " Factory Methods "

    Public Shared Function BlankLD() As LD
        ' No data portal call is made, so no rules are checked and no row is read; every field
        ' starts empty.
        Return New LD
    End Function

    Public Shared Function NewLD() As LD
        ' The object is built locally (RunLocal) with empty fields, and the rules are checked at
        ' once.
        Return DataPortal.Create(Of LD)(New Criteria())
    End Function

    Public Shared Function GetLD() As LD
        ' The row of the entity current at construction is read; when there is no row, every field
        ' loads empty.
        Return DataPortal.Fetch(Of LD)(New Criteria())
    End Function

    Public Overrides Function Save() As LD
        ' A Save with nothing changed is an error here, not a no-op.
        If Not Me.IsDirty Then Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        If Not Me.IsSavable Then Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("LD")))
        ' The current period that the program counts in, and the next read of the definition once
        ' the row is written, follow the saved values.
        ApplicationContext.GlobalContext("CP") = _currentPeriod.DBValue
        ' Any edit level left open by data binding is committed first, because the base Save
        ' cannot run with edits pending.
        ApplyEdit()
        ' New objects reach DataPortal_Insert and fetched ones DataPortal_Update; both write the
        ' same row.
        Dim saved As LD = MyBase.Save()
        ' Cached read-only copies of the definition are dropped, so the next read sees the saved
        ' row.
        LDInfo.InvalidateCache()
        Return saved
    End Function

    ''' <summary>
    ''' Moves the ledger to a new current period (NP), given as period text.
    ''' </summary>
    Public Shared Sub NewPeriod(ByVal period As String)
        ' A definition is created when the entity has none, so the first NewPeriod call also
        ' inserts the row.
        Dim ld As LD = If(Exists(), GetLD(), NewLD())
        ' The text is parsed and rewritten in SmartPeriod form. If it equals the current period,
        ' the object stays clean and Save throws the NOTDIRTY error.
        ld.CurrentPeriod = SmartPeriod.StringToPeriod(period).Text
        ld.Save()
    End Sub

    ''' <summary>
    ''' The allocation reference that the next allocation takes.
    ''' </summary>
    Public Shared Function GetNextAllocationReference() As Integer
        ' The full record is read on each call; with 41 stored, 42 is returned. Nothing is
        ' reserved until SetNextAllocationReference runs.
        Return GetLD()._nextAllocationReference + 1
    End Function

    ''' <summary>
    ''' Records that the next allocation reference has been taken.
    ''' </summary>
    Public Shared Sub SetNextAllocationReference()
        Dim ld As LD = GetLD()
        ' The field is changed directly, so the object is not marked dirty.
        ld._nextAllocationReference += 1
        ' The record is written at once, without the dirty and validity checks of Save; with 41
        ' stored, 42 is written and the next GetNextAllocationReference returns 43.
        ld.SaveAllocReference()
    End Sub

    ''' <summary>
    ''' Writes the record with its allocation reference, whatever the state of its other fields.
    ''' </summary>
    Public Sub SaveAllocReference()
        ' A connection of its own is opened, so this works outside the data portal as well as
        ' inside Insert and Update.
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
        End Using
    End Sub

    <Serializable()> _
    Private Class Criteria
    End Class

#End Region

#Region " Data Access "

    <RunLocal()> Private Sub DataPortal_Create(ByVal criteria As Criteria)
        ValidationRules.CheckRules()
    End Sub

    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            Using cm As SqlCommand = cn.CreateCommand
                ' The key of the row is the entity code itself, in both SUN_DB and KEY_FIELDS.
                cm.CommandText = "SELECT SUN_DATA FROM SSRFMSC WHERE SUN_DB = @SUN_DB AND SUN_TB = @SUN_TB AND KEY_FIELDS = @SUN_DB"
                cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                cm.Parameters.AddWithValue("@SUN_TB", TBL)
                ' DNz is given String.Empty as its fallback, so a missing row gives an empty
                ' record. Mid then returns an empty string for every slot.
                _data = StrUtilities.DNz(cm.ExecuteScalar, String.Empty).TrimEnd
            End Using
        End Using
        ' Field ids are the private field names and must match the ids in SCHEMALD (in any case);
        ' an unknown id throws an ArgumentException.
        _currentPeriod.Text = GetSubData("_currentPeriod")
        _maxPeriod = GetSubData("_maxPeriod")
        _fromPeriod = GetSubData("_fromPeriod")
        _toPeriod = GetSubData("_toPeriod")
        _fromDate = GetSubData("_fromDate")
        _toDate = GetSubData("_toDate")
        _sequenceND = GetSubData("_sequenceND")
        _dayBookND = GetSubData("_dayBookND")
        _discountND = GetSubData("_discountND")
        _paymentTermND = GetSubData("_paymentTermND")
        _taxND = GetSubData("_taxND")
        _convTolerance = GetSubData("_convTolerance")
        _baseAmountCode = GetSubData("_baseAmountCode")
        _jlFormat = GetSubData("_jlFormat")
        _consolidateRate = GetSubData("_consolidateRate")
        _balanceBy = GetSubData("_balanceBy")
        _forceJL = GetSubData("_forceJL")
        _forceJS = GetSubData("_forceJS")
        ' The return value of TryParse is ignored; a failed parse leaves the field at 0.
        Integer.TryParse(GetSubData("_nextAllocationReference"), _nextAllocationReference)
        _roughMode = GetSubData("_roughMode")
        For i As Integer = 1 To 9
            ' The ids "_pcT1" to "_pcT9" are built from the loop index.
            _pcT(i) = GetSubData("_pcT" & i)
        Next
        ' The rules are checked after loading, so a stored record that breaks them shows as
        ' invalid at once.
        ValidationRules.CheckRules()
    End Sub

    Private Function GetSubData(ByVal fieldId As String) As String
        ' Trimming removes the padding of the fixed-width slot, so a slot holding "12   " reads as
        ' "12".
        Return ClassSchema(Of LD).GetSubData(fieldId, _data).Trim
    End Function

    Private Sub PopulateFields()
        ' The current period is packed as BD packs it, left-padded to its slot.
        ClassSchema(Of LD).SetSubData("_currentPeriod", _currentPeriod.Text.PadLeft(8), _data)
        ' Each call changes _data in place through its ByRef argument, filling the rest of the
        ' slot with spaces.
        ClassSchema(Of LD).SetSubData("_maxPeriod", _maxPeriod, _data)
        ClassSchema(Of LD).SetSubData("_fromPeriod", _fromPeriod, _data)
        ClassSchema(Of LD).SetSubData("_toPeriod", _toPeriod, _data)
        ClassSchema(Of LD).SetSubData("_fromDate", _fromDate, _data)
        ClassSchema(Of LD).SetSubData("_toDate", _toDate, _data)
        ClassSchema(Of LD).SetSubData("_sequenceND", _sequenceND, _data)
        ClassSchema(Of LD).SetSubData("_dayBookND", _dayBookND, _data)
        ClassSchema(Of LD).SetSubData("_discountND", _discountND, _data)
        ClassSchema(Of LD).SetSubData("_paymentTermND", _paymentTermND, _data)
        ClassSchema(Of LD).SetSubData("_taxND", _taxND, _data)
        ClassSchema(Of LD).SetSubData("_convTolerance", _convTolerance, _data)
        ClassSchema(Of LD).SetSubData("_baseAmountCode", _baseAmountCode, _data)
        ClassSchema(Of LD).SetSubData("_jlFormat", _jlFormat, _data)
        ClassSchema(Of LD).SetSubData("_consolidateRate", _consolidateRate, _data)
        ClassSchema(Of LD).SetSubData("_balanceBy", _balanceBy, _data)
        ClassSchema(Of LD).SetSubData("_forceJL", _forceJL, _data)
        ClassSchema(Of LD).SetSubData("_forceJS", _forceJS, _data)
        ' The integer is written as plain text: 42 becomes "42" with the rest of the slot filled
        ' with spaces.
        ClassSchema(Of LD).SetSubData("_nextAllocationReference", CStr(_nextAllocationReference), _data)
        ClassSchema(Of LD).SetSubData("_roughMode", _roughMode, _data)
        For i As Integer = 1 To 9
            ClassSchema(Of LD).SetSubData("_pcT" & i, _pcT(i), _data)
        Next
    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlConnection)
        ' The fields are packed first so that the row written matches the current properties.
        PopulateFields()
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@SUN_TB", TBL)
            ' The same key the fetch and ExistsCommand search on: the entity code.
            cm.Parameters.AddWithValue("@KEY_FIELDS", _DTB)
            cm.Parameters.AddWithValue("@LOOKUP", String.Empty)
            ' The UPDATED column is stamped with today's date on every write.
            cm.Parameters.AddWithValue("@UPDATED", New SmartDate(Today).DBValue)
            ' The whole record is sent, including the characters outside LD's slots that were kept
            ' from the fetch.
            cm.Parameters.AddWithValue("@SUN_DATA", _data)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    Protected Overrides Sub DataPortal_Insert()
        ' Insert and update take the same path, so a new definition and an amended one are written
        ' by the same procedure call.
        SaveAllocReference()
    End Sub

    Protected Overrides Sub DataPortal_Update()
        SaveAllocReference()
    End Sub

    Public Shared Function Exists() As Boolean
        ' The check uses the entity current at the time of the call, not the _DTB of an existing
        ' object.
        Return DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(velvatixContext.CurrentBECode)).Exists
    End Function

    <Serializable()> _
    Private Class ExistsCommand
        Inherits CommandBase
        Private _DTB As String = String.Empty
        Private mExists As Boolean

        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property

        Public Sub New(ByVal DTB As String)
            _DTB = DTB
        End Sub

        Protected Overrides Sub DataPortal_Execute()
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                Using cm As SqlCommand = cn.CreateCommand
                    cm.CommandText = "SELECT COUNT(*) FROM SSRFMSC WHERE SUN_DB = @SUN_DB AND SUN_TB = @SUN_TB AND KEY_FIELDS = @SUN_DB"
                    cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                    cm.Parameters.AddWithValue("@SUN_TB", TBL)
                    ' The test is true whenever at least one row has the key.
                    mExists = CInt(cm.ExecuteScalar) > 0
                End Using
            End Using
        End Sub
    End Class

#End Region

#Region " IGenPartObject "

    Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        ' The lookup is passed on to the shared helper; it does not depend on this object.
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Function getBO(ByVal id As String) As Object Implements IGenPartObject.getBO
        ' The id is ignored, since each entity has only one definition.
        Return GetLD()
    End Function

    Public Function myCommands() As String() Implements IGenPartObject.myCommands
        ' There is one definition per entity: it is only amended.
        Return New String() {"Amend"}
    End Function

    Public Function myFullName() As String Implements IGenPartObject.myFullName
        ' Returns the full type name, including the namespace.
        Return Me.GetType.ToString
    End Function

    Public Function myName() As String Implements IGenPartObject.myName
        Return "LD"
    End Function

    Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
        ' Returns Nothing because there is no list of definitions to query.
        Return Nothing
    End Function

#End Region

End Class
End Namespace
