' MP is a CSLA editable business object for one record keyed by MvmntType, holding every other
' value as a string. Static factories go through the CSLA DataPortal to DataPortal_Create,
' DataPortal_Fetch, DataPortal_Insert, DataPortal_Update or DataPortal_Delete, and each opens a
' SqlConnection and runs one stored procedure. Every procedure gets the database code captured in
' the constructor as @SUN_DB. A fetch reads named columns one to one into the fields, while insert
' and update pack most fields into a single @SUN_DATA string. Validation rules come from MvmntType
' plus the per-field schema, and are rechecked after every create, fetch and clone, so IsValid and
' Save reflect the loaded values.
Imports System
Imports Csla
Imports Csla.Validation
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel

Imports velvatix.Helper

Namespace PI
<Serializable()> _
Public Class MP
    Inherits BusinessBase(Of MP)
    Implements IGenPartObject

#Region "IGenPartObject Members"

    ''' <summary>
    ''' Returned by myName, and used by Save as the resource key that names this object type in its
    ''' "INVALID" message.
    ''' </summary>
    Private Const STR_MP As String = "MP"

    ' Custom part
    Private _DTB As String = String.Empty
    ' ================== End of Custom part ===================

    Private _mvmntType As String = String.Empty
    ''' <summary>
    ''' Like every field below, this starts as String.Empty and is never set to Nothing: setters map
    ''' Nothing to empty, and fetches assign trimmed reader strings. That is why the setters can
    ''' call Equals on the field without a null check.
    ''' </summary>
    Private _lookup As String = String.Empty
    Private _updated As String = String.Empty
    Private _mvmntRef As String = String.Empty
    Private _period As String = String.Empty
    Private _location As String = String.Empty
    Private _toLocation As String = String.Empty
    Private _itemCode As String = String.Empty
    Private _mvmntDate As String = String.Empty
    Private _recptRef As String = String.Empty
    ''' <summary>
    ''' Quantity, costs and values are stored as text, so nothing here parses or range-checks them;
    ''' only a schema regex rule added in AddSharedCommonRules can constrain their format.
    ''' </summary>
    Private _quantity As String = String.Empty
    Private _cost1 As String = String.Empty
    Private _cost2 As String = String.Empty
    Private _cost3 As String = String.Empty
    Private _stdValue As String = String.Empty
    Private _latValue As String = String.Empty
    Private _aveValue As String = String.Empty
    Private _auditDate As String = String.Empty
    Private _accntCode As String = String.Empty
    Private _assetCode As String = String.Empty
    Private _assetSub As String = String.Empty
    Private _analM0 As String = String.Empty
    Private _analM1 As String = String.Empty
    Private _analM2 As String = String.Empty
    Private _analM3 As String = String.Empty
    Private _analM4 As String = String.Empty
    Private _analM5 As String = String.Empty
    Private _analM6 As String = String.Empty
    Private _analM7 As String = String.Empty
    Private _analM8 As String = String.Empty
    Private _analM9 As String = String.Empty
    Private _toAnalM0 As String = String.Empty
    Private _toAnalM1 As String = String.Empty
    Private _toAnalM2 As String = String.Empty
    Private _toAnalM3 As String = String.Empty
    Private _toAnalM4 As String = String.Empty
    Private _toAnalM5 As String = String.Empty
    Private _toAnalM6 As String = String.Empty
    Private _toAnalM7 As String = String.Empty
    Private _toAnalM8 As String = String.Empty
    Private _toAnalM9 As String = String.Empty
    Private _tips As String = String.Empty

    ''' <summary>
    ''' Marked as the key field for data binding. The property is read-only, so the key is set only
    ''' by DataPortal_Create, FetchObject or CloneMP.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property MvmntType() As String
        Get
            Return _mvmntType
        End Get
    End Property

    Public Property Lookup() As String
        Get
            Return _lookup
        End Get
        Set(ByVal value As String)
            ' Mapping Nothing to empty keeps the field non-null, so a caller clearing the value
            ' with Nothing stores "" and the Equals check on the next line cannot fail.
            If value Is Nothing Then value = String.Empty
            ' The value is assigned only when it really differs, so setting the same text again
            ' does not mark the object dirty. For example, with Lookup = "ABC", setting "ABC"
            ' leaves IsDirty unchanged, while setting "abc" counts as a change because
            ' String.Equals is ordinal and case-sensitive.
            If Not _lookup.Equals(value) Then
                _lookup = value
                ' PropertyHasChanged marks the object dirty, reruns the validation rules
                ' registered under this exact name and raises PropertyChanged. The string must
                ' therefore match the property name used in AddSharedCommonRules.
                PropertyHasChanged("Lookup")
            End If
        End Set
    End Property

    Public Property Updated() As String
        Get
            Return _updated
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _updated.Equals(value) Then
                _updated = value
                PropertyHasChanged("Updated")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This and every property down to Tips follows the Lookup pattern: Nothing becomes empty, an
    ''' unchanged value is ignored, and a real change calls PropertyHasChanged with the property's
    ''' own name.
    ''' </summary>
    Public Property MvmntRef() As String
        Get
            Return _mvmntRef
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _mvmntRef.Equals(value) Then
                _mvmntRef = value
                PropertyHasChanged("MvmntRef")
            End If
        End Set
    End Property

    Public Property Period() As String
        Get
            Return _period
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _period.Equals(value) Then
                _period = value
                PropertyHasChanged("Period")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Location and ToLocation are separate fields. Each is read from its own column and packed
    ''' under its own field name, so setting one never touches the other.
    ''' </summary>
    Public Property Location() As String
        Get
            Return _location
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _location.Equals(value) Then
                _location = value
                PropertyHasChanged("Location")
            End If
        End Set
    End Property

    Public Property ToLocation() As String
        Get
            Return _toLocation
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _toLocation.Equals(value) Then
                _toLocation = value
                PropertyHasChanged("ToLocation")
            End If
        End Set
    End Property

    Public Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _itemCode.Equals(value) Then
                _itemCode = value
                PropertyHasChanged("ItemCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The date is kept as free text in whatever form the column returns after trimming; no date
    ''' parsing or conversion happens in this class.
    ''' </summary>
    Public Property MvmntDate() As String
        Get
            Return _mvmntDate
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _mvmntDate.Equals(value) Then
                _mvmntDate = value
                PropertyHasChanged("MvmntDate")
            End If
        End Set
    End Property

    Public Property RecptRef() As String
        Get
            Return _recptRef
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _recptRef.Equals(value) Then
                _recptRef = value
                PropertyHasChanged("RecptRef")
            End If
        End Set
    End Property

    Public Property Quantity() As String
        Get
            Return _quantity
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _quantity.Equals(value) Then
                _quantity = value
                PropertyHasChanged("Quantity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cost1 to Cost3 are three independent text slots, each round-tripped through its own column
    ''' on fetch and its own SetSubData entry on save.
    ''' </summary>
    Public Property Cost1() As String
        Get
            Return _cost1
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _cost1.Equals(value) Then
                _cost1 = value
                PropertyHasChanged("Cost1")
            End If
        End Set
    End Property

    Public Property Cost2() As String
        Get
            Return _cost2
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _cost2.Equals(value) Then
                _cost2 = value
                PropertyHasChanged("Cost2")
            End If
        End Set
    End Property

    Public Property Cost3() As String
        Get
            Return _cost3
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _cost3.Equals(value) Then
                _cost3 = value
                PropertyHasChanged("Cost3")
            End If
        End Set
    End Property

    Public Property StdValue() As String
        Get
            Return _stdValue
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _stdValue.Equals(value) Then
                _stdValue = value
                PropertyHasChanged("StdValue")
            End If
        End Set
    End Property

    Public Property LatValue() As String
        Get
            Return _latValue
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _latValue.Equals(value) Then
                _latValue = value
                PropertyHasChanged("LatValue")
            End If
        End Set
    End Property

    Public Property AveValue() As String
        Get
            Return _aveValue
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _aveValue.Equals(value) Then
                _aveValue = value
                PropertyHasChanged("AveValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AuditDate is an ordinary editable text field. Unlike Updated, it is not replaced with
    ''' today's date on save.
    ''' </summary>
    Public Property AuditDate() As String
        Get
            Return _auditDate
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _auditDate.Equals(value) Then
                _auditDate = value
                PropertyHasChanged("AuditDate")
            End If
        End Set
    End Property

    Public Property AccntCode() As String
        Get
            Return _accntCode
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _accntCode.Equals(value) Then
                _accntCode = value
                PropertyHasChanged("AccntCode")
            End If
        End Set
    End Property

    Public Property AssetCode() As String
        Get
            Return _assetCode
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _assetCode.Equals(value) Then
                _assetCode = value
                PropertyHasChanged("AssetCode")
            End If
        End Set
    End Property

    Public Property AssetSub() As String
        Get
            Return _assetSub
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _assetSub.Equals(value) Then
                _assetSub = value
                PropertyHasChanged("AssetSub")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AnalM0 to AnalM9 form ten parallel slots, with matching ToAnalM0 to ToAnalM9 slots below.
    ''' Adding an eleventh would need a field, a property, a read in FetchObject and a SetSubData
    ''' call in AddInsertParameters.
    ''' </summary>
    Public Property AnalM0() As String
        Get
            Return _analM0
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM0.Equals(value) Then
                _analM0 = value
                PropertyHasChanged("AnalM0")
            End If
        End Set
    End Property

    Public Property AnalM1() As String
        Get
            Return _analM1
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM1.Equals(value) Then
                _analM1 = value
                PropertyHasChanged("AnalM1")
            End If
        End Set
    End Property

    Public Property AnalM2() As String
        Get
            Return _analM2
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM2.Equals(value) Then
                _analM2 = value
                PropertyHasChanged("AnalM2")
            End If
        End Set
    End Property

    Public Property AnalM3() As String
        Get
            Return _analM3
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM3.Equals(value) Then
                _analM3 = value
                PropertyHasChanged("AnalM3")
            End If
        End Set
    End Property

    Public Property AnalM4() As String
        Get
            Return _analM4
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM4.Equals(value) Then
                _analM4 = value
                PropertyHasChanged("AnalM4")
            End If
        End Set
    End Property

    Public Property AnalM5() As String
        Get
            Return _analM5
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM5.Equals(value) Then
                _analM5 = value
                PropertyHasChanged("AnalM5")
            End If
        End Set
    End Property

    Public Property AnalM6() As String
        Get
            Return _analM6
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM6.Equals(value) Then
                _analM6 = value
                PropertyHasChanged("AnalM6")
            End If
        End Set
    End Property

    Public Property AnalM7() As String
        Get
            Return _analM7
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM7.Equals(value) Then
                _analM7 = value
                PropertyHasChanged("AnalM7")
            End If
        End Set
    End Property

    Public Property AnalM8() As String
        Get
            Return _analM8
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM8.Equals(value) Then
                _analM8 = value
                PropertyHasChanged("AnalM8")
            End If
        End Set
    End Property

    Public Property AnalM9() As String
        Get
            Return _analM9
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM9.Equals(value) Then
                _analM9 = value
                PropertyHasChanged("AnalM9")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The ToAnalM slots mirror AnalM0 to AnalM9 one for one and are stored under their own field
    ''' names.
    ''' </summary>
    Public Property ToAnalM0() As String
        Get
            Return _toAnalM0
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _toAnalM0.Equals(value) Then
                _toAnalM0 = value
                PropertyHasChanged("ToAnalM0")
            End If
        End Set
    End Property

    Public Property ToAnalM1() As String
        Get
            Return _toAnalM1
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _toAnalM1.Equals(value) Then
                _toAnalM1 = value
                PropertyHasChanged("ToAnalM1")
            End If
        End Set
    End Property

    Public Property ToAnalM2() As String
        Get
            Return _toAnalM2
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _toAnalM2.Equals(value) Then
                _toAnalM2 = value
                PropertyHasChanged("ToAnalM2")
            End If
        End Set
    End Property

    Public Property ToAnalM3() As String
        Get
            Return _toAnalM3
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _toAnalM3.Equals(value) Then
                _toAnalM3 = value
                PropertyHasChanged("ToAnalM3")
            End If
        End Set
    End Property

    Public Property ToAnalM4() As String
        Get
            Return _toAnalM4
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _toAnalM4.Equals(value) Then
                _toAnalM4 = value
                PropertyHasChanged("ToAnalM4")
            End If
        End Set
    End Property

    Public Property ToAnalM5() As String
        Get
            Return _toAnalM5
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _toAnalM5.Equals(value) Then
                _toAnalM5 = value
                PropertyHasChanged("ToAnalM5")
            End If
        End Set
    End Property

    Public Property ToAnalM6() As String
        Get
            Return _toAnalM6
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _toAnalM6.Equals(value) Then
                _toAnalM6 = value
                PropertyHasChanged("ToAnalM6")
            End If
        End Set
    End Property

    Public Property ToAnalM7() As String
        Get
            Return _toAnalM7
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _toAnalM7.Equals(value) Then
                _toAnalM7 = value
                PropertyHasChanged("ToAnalM7")
            End If
        End Set
    End Property

    Public Property ToAnalM8() As String
        Get
            Return _toAnalM8
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _toAnalM8.Equals(value) Then
                _toAnalM8 = value
                PropertyHasChanged("ToAnalM8")
            End If
        End Set
    End Property

    Public Property ToAnalM9() As String
        Get
            Return _toAnalM9
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _toAnalM9.Equals(value) Then
                _toAnalM9 = value
                PropertyHasChanged("ToAnalM9")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tips is edited like any other field; nothing in this class reads it apart from fetch and
    ''' save.
    ''' </summary>
    Public Property Tips() As String
        Get
            Return _tips
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _tips.Equals(value) Then
                _tips = value
                PropertyHasChanged("Tips")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CSLA uses this value for object identity and equality. Two MP instances with the same
    ''' MvmntType are treated as the same object, and an object created by BlankMP has an empty id.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return _mvmntType
    End Function

    ''' <summary>
    ''' Builds the shared rule set: one rule on the key plus per-field rules driven by
    ''' ClassSchema(Of MP)._fieldList, so changing schema metadata changes validation without
    ''' touching this class.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        ' Checking allowedvalues for FK attributes
        Me.ValidationRules.AddRule(AddressOf MDInfoList.ContainsCode, "MvmntType")

        ' AddSharedCommonRulesExtend
        For Each F As ClassField In ClassSchema(Of MP)._fieldList
            ' A required field gets CommonRules.StringRequired, which fails on an empty string.
            ' Because setters turn Nothing into "", clearing a required property breaks this rule
            ' instead of raising a null error.
            If F.Required Then
                ValidationRules.AddRule(AddressOf CommonRules.StringRequired, F.FieldName)
            End If

            ' Only fields with a non-empty pattern get a regex rule. A field that is both required
            ' and patterned gets two rules, and the rules are keyed by F.FieldName, which must
            ' match a property name given to PropertyHasChanged.
            If Not String.IsNullOrEmpty(F.RegexPattern) Then
                ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs(F.FieldName, F.RegexPattern))
            End If

        Next
    End Sub


    ''' <summary>
    ''' Registers the shared rules first, then lets the base class add any of its own. CSLA calls
    ''' this when it sets up the object's validation rules, before any CheckRules call.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()

        MyBase.AddBusinessRules()
    End Sub

    ''' <summary>
    ''' Read permission is checked against the type's full name alone. The add, edit and delete
    ''' checks below append ".CREATE", ".AMEND" or ".DELETE", produced by ToUpper on the literal
    ''' words.
    ''' </summary>
    Public Shared Function CanGetObject() As Boolean
        Return velvatix.Security.Permission.isPermited(GetType(MP).ToString)
    End Function

    Public Shared Function CanAddObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(MP).ToString, "Create".ToUpper))
    End Function

    Public Shared Function CanEditObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(MP).ToString, "Amend".ToUpper))
    End Function

    Public Shared Function CanDeleteObject() As Boolean
        Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(MP).ToString, "Delete".ToUpper))
    End Function

#End Region
#Region "Factory Methods"

    Private Sub New()
        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode()
    End Sub

    ''' <summary>
    ''' Returns an instance that has not passed through DataPortal_Create: MvmntType stays empty and
    ''' no CheckRules call has been made yet, so the broken-rule list is not populated.
    ''' </summary>
    Public Shared Function BlankMP() As Object
        Return New MP()
    End Function

    ''' <summary>
    ''' Goes through DataPortal.Create, which runs DataPortal_Create locally because of RunLocal;
    ''' the returned object has its key set and its rules already checked.
    ''' </summary>
    Public Shared Function NewMP(ByVal mvmntType As String) As MP
        Return DataPortal.Create(Of MP)(New Criteria(mvmntType))
    End Function

    ''' <summary>
    ''' Alias of NewMP under the generic name used by callers that handle many object types by id.
    ''' </summary>
    Public Shared Function NewBO(ByVal ID As String) As MP
        Return MP.NewMP(ID)
    End Function

    ''' <summary>
    ''' Loads the record through DataPortal_Fetch. If no row matches, the result still comes back
    ''' with empty fields rather than raising an error, because FetchObject only assigns when a row
    ''' is read.
    ''' </summary>
    Public Shared Function GetMP(ByVal mvmntType As String) As MP
        Return DataPortal.Fetch(Of MP)(New Criteria(mvmntType))
    End Function

    Public Shared Function GetBO(ByVal ID As String) As MP
        Return MP.GetMP(ID)
    End Function

    ''' <summary>
    ''' Deletes by key without loading the object first; the call ends in ExecuteDelete through
    ''' DataPortal_Delete.
    ''' </summary>
    Public Shared Sub DeleteMP(ByVal mvmntType As String)
        DataPortal.Delete(New Criteria(mvmntType))
    End Sub

    ''' <summary>
    ''' Rejects two cases with a ValidationException before any database work. An unchanged object
    ''' fails with the "NOTDIRTY" message, and a dirty but invalid one fails with "INVALID",
    ''' formatted with the STR_MP resource text.
    ''' </summary>
    Public Overrides Function Save() As MP
        If Not Me.IsDirty Then
            Throw New Validation.ValidationException(velvatix.Helper.SatResourceProxy.ResStr("NOTDIRTY"))
        End If

        If Not Me.IsSavable Then
            Throw New Validation.ValidationException(String.Format(velvatix.Helper.SatResourceProxy.ResStr("INVALID"), velvatix.Helper.SatResourceProxy.ResStr(STR_MP)))
        End If

        ' The cached MPInfoList is cleared before saving, so the next list or Exists lookup
        ' reloads and picks up the change.
        MPInfoList.InvalidateCache()
        ' ApplyEdit commits any open BeginEdit level so the base Save does not refuse the object
        ' for being in an edit session. MyBase.Save then returns the saved instance, and callers
        ' must use that returned object.
        ApplyEdit()
        Return MyBase.Save
    End Function

    ''' <summary>
    ''' Copies all values through CSLA's Clone, gives the copy the new key, and marks it new so its
    ''' next Save runs DataPortal_Insert. Rules are rechecked because the key changed without going
    ''' through a setter.
    ''' </summary>
    Public Function CloneMP(ByVal mvmntType As String) As MP
        Dim bo As MP = MyBase.Clone()
        bo._mvmntType = mvmntType
        bo.MarkNew()
        bo.ValidationRules.CheckRules()
        Return bo
    End Function

#End Region

#Region "Data Access"

    ''' <summary>
    ''' Serializable so it can cross the data portal. It carries only the key, so every fetch and
    ''' delete is by MvmntType alone.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public MvmntType As String

        Public Sub New(ByVal mvmntType As String)
            Me.MvmntType = mvmntType
        End Sub
    End Class

    ''' <summary>
    ''' RunLocal keeps creation on the client: nothing is read from the database, and only the key
    ''' is set before the rules run.
    ''' </summary>
    <RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)
        _mvmntType = criteria.MvmntType
        ValidationRules.CheckRules()
    End Sub

    ''' <summary>
    ''' The Using block closes the connection even if the procedure or reader throws.
    ''' </summary>
    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using cn As SqlConnection = New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub

    ''' <summary>
    ''' The procedure is called with the database code and the key. The reader is wrapped in CSLA's
    ''' SafeDataReader, whose GetString returns an empty string for a database null, so the Trim
    ''' calls in FetchObject do not fail on nulls.
    ''' </summary>
    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_MP_Select"
            ' Custom part
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            ' ================== End of Custom part ===================

            cm.Parameters.AddWithValue("@MvmntType", criteria.MvmntType)

            ' Rules are checked after loading because FetchObject writes fields directly and
            ' bypasses the setters that would otherwise trigger validation.
            Using dr As Csla.Data.SafeDataReader = New Csla.Data.SafeDataReader(cm.ExecuteReader)
                FetchObject(dr)
                ValidationRules.CheckRules()
            End Using

        End Using
    End Sub

    ''' <summary>
    ''' Only the first row is read; any further rows are ignored. With no row, every field keeps its
    ''' initial empty value, including MvmntType.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
        If dr.Read Then
            ' Add read fields from data object to here
            _mvmntType = dr.GetString("MvmntType").Trim
            ' LOOKUP and UPDATED are read from upper-case column names while the rest use mixed
            ' case. Column names here must match the result set of velvatix_MP_Select exactly, or
            ' GetString will fail.
            _lookup = dr.GetString("LOOKUP").Trim
            _updated = dr.GetString("UPDATED").Trim
            _mvmntRef = dr.GetString("MvmntRef").Trim
            _period = dr.GetString("Period").Trim
            _location = dr.GetString("Location").Trim
            _toLocation = dr.GetString("ToLocation").Trim
            _itemCode = dr.GetString("ItemCode").Trim
            _mvmntDate = dr.GetString("MvmntDate").Trim
            _recptRef = dr.GetString("RecptRef").Trim
            _quantity = dr.GetString("Quantity").Trim
            _cost1 = dr.GetString("Cost1").Trim
            _cost2 = dr.GetString("Cost2").Trim
            _cost3 = dr.GetString("Cost3").Trim
            _stdValue = dr.GetString("StdValue").Trim
            _latValue = dr.GetString("LatValue").Trim
            _aveValue = dr.GetString("AveValue").Trim
            _auditDate = dr.GetString("AuditDate").Trim
            _accntCode = dr.GetString("AccntCode").Trim
            _assetCode = dr.GetString("AssetCode").Trim
            _assetSub = dr.GetString("AssetSub").Trim
            _analM0 = dr.GetString("AnalM0").Trim
            _analM1 = dr.GetString("AnalM1").Trim
            _analM2 = dr.GetString("AnalM2").Trim
            _analM3 = dr.GetString("AnalM3").Trim
            _analM4 = dr.GetString("AnalM4").Trim
            _analM5 = dr.GetString("AnalM5").Trim
            _analM6 = dr.GetString("AnalM6").Trim
            _analM7 = dr.GetString("AnalM7").Trim
            _analM8 = dr.GetString("AnalM8").Trim
            _analM9 = dr.GetString("AnalM9").Trim
            _toAnalM0 = dr.GetString("ToAnalM0").Trim
            _toAnalM1 = dr.GetString("ToAnalM1").Trim
            _toAnalM2 = dr.GetString("ToAnalM2").Trim
            _toAnalM3 = dr.GetString("ToAnalM3").Trim
            _toAnalM4 = dr.GetString("ToAnalM4").Trim
            _toAnalM5 = dr.GetString("ToAnalM5").Trim
            _toAnalM6 = dr.GetString("ToAnalM6").Trim
            _toAnalM7 = dr.GetString("ToAnalM7").Trim
            _toAnalM8 = dr.GetString("ToAnalM8").Trim
            _toAnalM9 = dr.GetString("ToAnalM9").Trim
            ' Trimming means trailing padding from fixed-width columns is lost. A value read as
            ' "A1  " becomes "A1", so saving it back sends the trimmed text.
            _tips = dr.GetString("Tips").Trim

        End If
    End Sub

    ''' <summary>
    ''' Runs when Save is called on a new object. It shares ExecuteInsert's procedure and parameter
    ''' set with ExecuteUpdate, so insert and update differ only in which data portal method CSLA
    ''' chooses.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()
        Using cn As SqlConnection = New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
        End Using
    End Sub

    ''' <summary>
    ''' Inserts and updates go through the same procedure, velvatix_SSRFMSC_InsertUpdate, with the
    ''' parameters built once in AddInsertParameters.
    ''' </summary>
    Private Sub ExecuteInsert(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand

            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"

            AddInsertParameters(cm)

            cm.ExecuteNonQuery()

        End Using
    End Sub

    Private Sub AddInsertParameters(ByVal cm As SqlCommand)
        ' Add the insert parameters here

        cm.Parameters.AddWithValue("@SUN_DB", _DTB)
        ' The whole record is written by one insert/update procedure shared with other reference
        ' types. "PMP" tells it which record type this is, while reading and deleting use the
        ' velvatix_MP_Select and velvatix_MP_Delete procedures specific to this type.
        cm.Parameters.AddWithValue("@SUN_TB", "PMP")
        ' Lookup is sent as its own parameter instead of inside @SUN_DATA, matching how
        ' FetchObject reads it from its own LOOKUP column.
        cm.Parameters.AddWithValue("@LOOKUP", _lookup)
        ' Whatever _updated holds, the stored date becomes today's date in SmartDate's database
        ' form on every insert or update.
        cm.Parameters.AddWithValue("@UPDATED", New velvatix.Helper.SmartDate(Today).DBValue)                    ' Update to the last modified day on save
        ' The key goes out as @KEY_FIELDS on save, while fetch and delete send it as @MvmntType.
        cm.Parameters.AddWithValue("@KEY_FIELDS", _mvmntType)

        ' Starts empty, and each SetSubData call below is given this same variable in turn. The
        ' call order is kept fixed, so inserting a new field means adding its call here alongside
        ' the matching read in FetchObject.
        Dim strSUN_DATA As String = String.Empty
        ' The first argument is the private field's name as a literal string, which a rename of
        ' the field will not update.
        ClassSchema(Of MP).SetSubData("_mvmntRef", _mvmntRef, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_period", _period, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_location", _location, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_toLocation", _toLocation, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_itemCode", _itemCode, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_mvmntDate", _mvmntDate, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_recptRef", _recptRef, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_quantity", _quantity, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_cost1", _cost1, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_cost2", _cost2, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_cost3", _cost3, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_stdValue", _stdValue, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_latValue", _latValue, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_aveValue", _aveValue, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_auditDate", _auditDate, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_accntCode", _accntCode, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_assetCode", _assetCode, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_assetSub", _assetSub, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_analM0", _analM0, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_analM1", _analM1, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_analM2", _analM2, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_analM3", _analM3, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_analM4", _analM4, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_analM5", _analM5, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_analM6", _analM6, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_analM7", _analM7, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_analM8", _analM8, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_analM9", _analM9, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_toAnalM0", _toAnalM0, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_toAnalM1", _toAnalM1, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_toAnalM2", _toAnalM2, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_toAnalM3", _toAnalM3, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_toAnalM4", _toAnalM4, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_toAnalM5", _toAnalM5, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_toAnalM6", _toAnalM6, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_toAnalM7", _toAnalM7, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_toAnalM8", _toAnalM8, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_toAnalM9", _toAnalM9, strSUN_DATA)
        ClassSchema(Of MP).SetSubData("_tips", _tips, strSUN_DATA)
        ' The combined string is sent after all fields have been added, so a field added after
        ' this line would never reach the database.
        cm.Parameters.AddWithValue("@SUN_DATA", strSUN_DATA)

    End Sub

    ''' <summary>
    ''' Runs when Save is called on an existing object. The IsDirty check means the procedure is
    ''' skipped when nothing changed, although Save itself already throws in that case.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
        Using cn As SqlConnection = New SqlConnection(Database.LanletecConnection)
            cn.Open()
            If MyBase.IsDirty Then
                ExecuteUpdate(cn)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Identical to ExecuteInsert: the shared procedure receives the full record each time, not
    ''' only the changed fields.
    ''' </summary>
    Private Sub ExecuteUpdate(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand

            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"

            AddInsertParameters(cm)

            cm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Deleting a loaded object reuses the key-based path by wrapping its current MvmntType in a
    ''' Criteria, so DeleteMP and deleting an instance run the same procedure.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria(_mvmntType))
    End Sub

    Private Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using cn As SqlConnection = New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using
    End Sub

    ''' <summary>
    ''' Deletion sends the database code and key to velvatix_MP_Delete. The code comes from _DTB on
    ''' the instance the data portal created for this call, which its constructor fills from the
    ''' current context.
    ''' </summary>
    Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_MP_Delete"
            ' Custom part
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            ' ================== End of Custom part ===================

            cm.Parameters.AddWithValue("@MvmntType", criteria.MvmntType)

            cm.ExecuteNonQuery()
        End Using
    End Sub


#End Region

    ' Generic part

    Public Shared Function Exists(ByVal mvmntType As String) As Boolean

        ' ContainsCode needs a variable for the matching item, but only the Boolean is returned.
        ' The answer comes from the cached list that Save invalidates, not from a direct database
        ' query.
        Dim info As MPInfo = Nothing
        Return MPInfoList.ContainsCode(mvmntType, info)

    End Function

#Region "IGenPartObject Members [2]"

    ''' <summary>
    ''' Command lookup is delegated unchanged to velvatix.Helper.Action, so the result is the same
    ''' for every object type.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    ''' <summary>
    ''' Each call fetches a fresh copy from the database through GetMP; nothing is cached on this
    ''' instance.
    ''' </summary>
    Public Function getBOObject(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
        Return MP.GetMP(id)
    End Function

    ''' <summary>
    ''' MP offers the standard reference command set, with no commands of its own added.
    ''' </summary>
    Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
        Return velvatix.Helper.Action.StandardReferenceCommands
    End Function

    ''' <summary>
    ''' Uses the runtime type, which is always MP here because no subclass is shown.
    ''' </summary>
    Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
        Return Me.GetType.ToString
    End Function

    Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
        Return STR_MP
    End Function

    ''' <summary>
    ''' Returns the same list that Save invalidates and Exists searches, so generic callers see the
    ''' cached view.
    ''' </summary>
    Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
        Return MPInfoList.GetMPInfoList
    End Function

#End Region

End Class
End Namespace
