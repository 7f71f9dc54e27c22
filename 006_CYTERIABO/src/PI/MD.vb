' Holds one movement-type record as an editable CSLA business object, stored as a single packed
' row in the SSRFMSC table under table code "MVD" and the current business-entity code. Fetch
' reads the row's SUN_DATA string and unpacks each private field from it by name through
' ClassSchema; insert and update hand each field back through ClassSchema and send the packed
' string to one stored procedure. Flag properties expose "Y"/empty text fields as Booleans, and
' PurchMvmnt and TransMvmnt share one group field, so setting one changes the other. Validation
' rules come partly from the ClassSchema field list and partly from cross-checks against ledger
' interfaces, other movement types, report definitions and MVInfo. Save clears the MDInfoList
' cache, which the shared Exists check reads.
Imports velvatix
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports Csla
Imports Csla.Data
Imports Csla.Validation
Imports velvatix.Security
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports CYTERIA.BO.LA


Namespace PI

  ''' <summary>
  ''' The DataPortal factories build instances, so the constructor stays private; the attribute lets
  ''' instances and their state cross a remote data portal.
  ''' </summary>
  <Serializable()> _
  Public Class MD
    Inherits BusinessBase(Of MD)
    Implements velvatix.Helper.IGenPartObject

    ''' <summary>
    ''' Table code written to SUN_TB and used in every query and delete, so it separates these rows
    ''' from other record kinds in the shared SSRFMSC table.
    ''' </summary>
    Friend Const STR_MVD As String = "MVD"
    ''' <summary>
    ''' Resource keys looked up through SatResourceProxy for the cost-control rule messages, not the
    ''' messages themselves.
    ''' </summary>
    Private Const STR_MV_NOT_CONTAINS_C2 As String = "MV_NOT_CONTAINS_C2"
    Private Const STR_MV_NOT_CONTAINS_C3 As String = "MV_NOT_CONTAINS_C3"
    ''' <summary>
    ''' Short name returned by myName for the IGenPartObject interface.
    ''' </summary>
    Private Const STR_MD As String = "MD"

    ''' <summary>
    ''' Carries only the movement type key through the data portal to Create, Fetch and Delete; it
    ''' must stay serializable for a remote portal.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
      Public MovementType As String

      Public Sub New(ByVal movementType As String)
        Me.MovementType = movementType
      End Sub
    End Class

    ' Not Persistent fields -----------------------------
    Private _DTB As String = String.Empty
    ' ---------------------------------------------------

    Private _movementType As String = String.Empty
    ''' <summary>
    ''' Each persistent field below is a trimmed text slice of the packed SUN_DATA string, read and
    ''' written under its own field name through ClassSchema, so renaming a field changes the key it
    ''' is stored under.
    ''' </summary>
    Private _descriptn As String = String.Empty
    Private _rit As String = String.Empty
    ''' <summary>
    ''' Flag fields hold "Y" for true and an empty string for false; the Boolean properties
    ''' translate them.
    ''' </summary>
    Private _accntPerLine As String = String.Empty
    Private _assetCodePerLine As String = String.Empty
    Private _printDoc As String = String.Empty
    Private _docFormat As String = String.Empty
    Private _glInterface As String = String.Empty
    Private _reportCost As String = String.Empty
    Private _phBalance As String = String.Empty
    Private _orderBalance As String = String.Empty
    Private _receiptRef As String = String.Empty
    Private _refDesc As String = String.Empty
    Private _manualAlloc As String = String.Empty
    Private _auditDate As String = String.Empty
    Private _cost1 As String = String.Empty
    Private _cost1Ctrl As String = String.Empty
    Private _cost2 As String = String.Empty
    Private _cost2Ctrl As String = String.Empty
    Private _cost3 As String = String.Empty
    Private _cost3Ctrl As String = String.Empty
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
    Private _explodeType As String = String.Empty
    Private _explodePosting As String = String.Empty
    Private _reportDefinition As String = String.Empty
    Private _sequenceCode As String = String.Empty
    ''' <summary>
    ''' Shared by PurchMvmnt and TransMvmnt: "P", "T" or empty, so at most one of the two can be
    ''' true.
    ''' </summary>
    Private _mvmntGroup As String = String.Empty
    ''' <summary>
    ''' Last fetched SUN_DATA string, kept so that insert and update pack the fields into the same
    ''' string that was read, rather than into a fresh one.
    ''' </summary>
    Private _data As String = String.Empty

    ''' <summary>
    ''' Key property with no setter; only Create, Fetch and CloneMD assign it, and GetIdValue
    ''' returns it as the object identity.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property MovementType() As String
      Get
        CanReadProperty("MovementType", True)
        Return _movementType
      End Get
    End Property

    Public Property Descriptn() As String
      Get
        CanReadProperty("Descriptn", True)
        Return _descriptn
      End Get
      Set(ByVal value As String)
        CanWriteProperty("Descriptn", True)
        If value Is Nothing Then value = String.Empty
        If Not _descriptn.Equals(value) Then
          _descriptn = value
          PropertyHasChanged("Descriptn")
        End If
      End Set
    End Property

    Public Property Rit() As String
      Get
        CanReadProperty("Rit", True)
        Return _rit
      End Get
      Set(ByVal value As String)
        CanWriteProperty("Rit", True)
        If value Is Nothing Then value = String.Empty
        If Not _rit.Equals(value) Then
          _rit = value
          PropertyHasChanged("Rit")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Reads true only when the stored text is exactly "Y". The setter compares against that
    ''' reading, so a stored "N" with value False is left as "N" and raises no change; setting True
    ''' stores "Y", and a later False stores an empty string.
    ''' </summary>
    Public Property AccntPerLine() As Boolean
      Get
        CanReadProperty("AccntPerLine", True)
        Return _accntPerLine = "Y"
      End Get
      Set(ByVal value As Boolean)
        CanWriteProperty("AccntPerLine", True)
        If (_accntPerLine = "Y") <> value Then
          If value Then _accntPerLine = "Y" Else _accntPerLine = String.Empty
          PropertyHasChanged("AccntPerLine")
        End If
      End Set
    End Property

    Public Property AssetCodePerLine() As Boolean
      Get
        CanReadProperty("AssetCodePerLine", True)
        Return _assetCodePerLine = "Y"
      End Get
      Set(ByVal value As Boolean)
        CanWriteProperty("AssetCodePerLine", True)
        If (_assetCodePerLine = "Y") <> value Then
          If value Then _assetCodePerLine = "Y" Else _assetCodePerLine = String.Empty
          PropertyHasChanged("AssetCodePerLine")
        End If
      End Set
    End Property

    Public Property PrintDoc() As Boolean
      Get
        CanReadProperty("PrintDoc", True)
        Return _printDoc = "Y"
      End Get
      Set(ByVal value As Boolean)
        CanWriteProperty("PrintDoc", True)
        If (_printDoc = "Y") <> value Then
          If value Then _printDoc = "Y" Else _printDoc = String.Empty
          PropertyHasChanged("PrintDoc")
        End If
      End Set
    End Property

    Public Property DocFormat() As String
      Get
        CanReadProperty("DocFormat", True)
        Return _docFormat
      End Get
      Set(ByVal value As String)
        CanWriteProperty("DocFormat", True)
        If value Is Nothing Then value = String.Empty
        If Not _docFormat.Equals(value) Then
          _docFormat = value
          PropertyHasChanged("DocFormat")
        End If
      End Set
    End Property

    Public Property GlInterface() As String
      Get
        CanReadProperty("GlInterface", True)
        Return _glInterface
      End Get
      Set(ByVal value As String)
        CanWriteProperty("GlInterface", True)
        If value Is Nothing Then value = String.Empty
        If Not _glInterface.Equals(value) Then
          _glInterface = value
          PropertyHasChanged("GlInterface")
        End If
      End Set
    End Property

    Public Property ReportCost() As String
      Get
        CanReadProperty("ReportCost", True)
        Return _reportCost
      End Get
      Set(ByVal value As String)
        CanWriteProperty("ReportCost", True)
        If value Is Nothing Then value = String.Empty
        If Not _reportCost.Equals(value) Then
          _reportCost = value
          PropertyHasChanged("ReportCost")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Same "Y"/empty mapping as AccntPerLine.
    ''' </summary>
    Public Property PhBalance() As Boolean
      Get
        CanReadProperty("PhBalance", True)
        Return _phBalance = "Y"
      End Get
      Set(ByVal value As Boolean)
        CanWriteProperty("PhBalance", True)
        If (_phBalance = "Y") <> value Then
          If value Then _phBalance = "Y" Else _phBalance = String.Empty
          PropertyHasChanged("PhBalance")
        End If
      End Set
    End Property

    Public Property OrderBalance() As Boolean
      Get
        CanReadProperty("OrderBalance", True)
        Return _orderBalance = "Y"
      End Get
      Set(ByVal value As Boolean)
        CanWriteProperty("OrderBalance", True)
        If (_orderBalance = "Y") <> value Then
          If value Then _orderBalance = "Y" Else _orderBalance = String.Empty
          PropertyHasChanged("OrderBalance")
        End If
      End Set
    End Property

    Public Property ReceiptRef() As Boolean
      Get
        CanReadProperty("ReceiptRef", True)
        Return _receiptRef = "Y"
      End Get
      Set(ByVal value As Boolean)
        CanWriteProperty("ReceiptRef", True)
        If (_receiptRef = "Y") <> value Then
          If value Then _receiptRef = "Y" Else _receiptRef = String.Empty
          PropertyHasChanged("ReceiptRef")
        End If
      End Set
    End Property

    Public Property RefDesc() As String
      Get
        CanReadProperty("RefDesc", True)
        Return _refDesc
      End Get
      Set(ByVal value As String)
        CanWriteProperty("RefDesc", True)
        If value Is Nothing Then value = String.Empty
        If Not _refDesc.Equals(value) Then
          _refDesc = value
          PropertyHasChanged("RefDesc")
        End If
      End Set
    End Property

    Public Property ManualAlloc() As Boolean
      Get
        CanReadProperty("ManualAlloc", True)
        Return _manualAlloc = "Y"
      End Get
      Set(ByVal value As Boolean)
        CanWriteProperty("ManualAlloc", True)
        If (_manualAlloc = "Y") <> value Then
          If value Then _manualAlloc = "Y" Else _manualAlloc = String.Empty
          PropertyHasChanged("ManualAlloc")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Stored as a "Y"/empty flag like the other Boolean properties, not as a date value.
    ''' </summary>
    Public Property AuditDate() As Boolean
      Get
        CanReadProperty("AuditDate", True)
        Return _auditDate = "Y"
      End Get
      Set(ByVal value As Boolean)
        CanWriteProperty("AuditDate", True)
        If (_auditDate = "Y") <> value Then
          If value Then _auditDate = "Y" Else _auditDate = String.Empty
          PropertyHasChanged("AuditDate")
        End If
      End Set
    End Property

    Public Property Cost1() As String
      Get
        CanReadProperty("Cost1", True)
        Return _cost1
      End Get
      Set(ByVal value As String)
        CanWriteProperty("Cost1", True)
        If value Is Nothing Then value = String.Empty
        If Not _cost1.Equals(value) Then
          _cost1 = value
          PropertyHasChanged("Cost1")
        End If
      End Set
    End Property

    Public Property Cost1Ctrl() As String
      Get
        CanReadProperty("Cost1Ctrl", True)
        Return _cost1Ctrl
      End Get
      Set(ByVal value As String)
        CanWriteProperty("Cost1Ctrl", True)
        If value Is Nothing Then value = String.Empty
        If Not _cost1Ctrl.Equals(value) Then
          _cost1Ctrl = value
          PropertyHasChanged("Cost1Ctrl")
        End If
      End Set
    End Property

    Public Property Cost2() As String
      Get
        CanReadProperty("Cost2", True)
        Return _cost2
      End Get
      Set(ByVal value As String)
        CanWriteProperty("Cost2", True)
        If value Is Nothing Then value = String.Empty
        If Not _cost2.Equals(value) Then
          _cost2 = value
          PropertyHasChanged("Cost2")
        End If
      End Set
    End Property

    Public Property Cost2Ctrl() As String
      Get
        CanReadProperty("Cost2Ctrl", True)
        Return _cost2Ctrl
      End Get
      Set(ByVal value As String)
        CanWriteProperty("Cost2Ctrl", True)
        If value Is Nothing Then value = String.Empty
        If Not _cost2Ctrl.Equals(value) Then
          _cost2Ctrl = value
          PropertyHasChanged("Cost2Ctrl")
        End If
      End Set
    End Property

    Public Property Cost3() As String
      Get
        CanReadProperty("Cost3", True)
        Return _cost3
      End Get
      Set(ByVal value As String)
        CanWriteProperty("Cost3", True)
        If value Is Nothing Then value = String.Empty
        If Not _cost3.Equals(value) Then
          _cost3 = value
          PropertyHasChanged("Cost3")
        End If
      End Set
    End Property

    Public Property Cost3Ctrl() As String
      Get
        CanReadProperty("Cost3Ctrl", True)
        Return _cost3Ctrl
      End Get
      Set(ByVal value As String)
        CanWriteProperty("Cost3Ctrl", True)
        If value Is Nothing Then value = String.Empty
        If Not _cost3Ctrl.Equals(value) Then
          _cost3Ctrl = value
          PropertyHasChanged("Cost3Ctrl")
        End If
      End Set
    End Property

    Public Property AnalM0() As String
      Get
        CanReadProperty("AnalM0", True)
        Return _analM0
      End Get
      Set(ByVal value As String)
        CanWriteProperty("AnalM0", True)
        If value Is Nothing Then value = String.Empty
        If Not _analM0.Equals(value) Then
          _analM0 = value
          PropertyHasChanged("AnalM0")
        End If
      End Set
    End Property

    Public Property AnalM1() As String
      Get
        CanReadProperty("AnalM1", True)
        Return _analM1
      End Get
      Set(ByVal value As String)
        CanWriteProperty("AnalM1", True)
        If value Is Nothing Then value = String.Empty
        If Not _analM1.Equals(value) Then
          _analM1 = value
          PropertyHasChanged("AnalM1")
        End If
      End Set
    End Property

    Public Property AnalM2() As String
      Get
        CanReadProperty("AnalM2", True)
        Return _analM2
      End Get
      Set(ByVal value As String)
        CanWriteProperty("AnalM2", True)
        If value Is Nothing Then value = String.Empty
        If Not _analM2.Equals(value) Then
          _analM2 = value
          PropertyHasChanged("AnalM2")
        End If
      End Set
    End Property

    Public Property AnalM3() As String
      Get
        CanReadProperty("AnalM3", True)
        Return _analM3
      End Get
      Set(ByVal value As String)
        CanWriteProperty("AnalM3", True)
        If value Is Nothing Then value = String.Empty
        If Not _analM3.Equals(value) Then
          _analM3 = value
          PropertyHasChanged("AnalM3")
        End If
      End Set
    End Property

    Public Property AnalM4() As String
      Get
        CanReadProperty("AnalM4", True)
        Return _analM4
      End Get
      Set(ByVal value As String)
        CanWriteProperty("AnalM4", True)
        If value Is Nothing Then value = String.Empty
        If Not _analM4.Equals(value) Then
          _analM4 = value
          PropertyHasChanged("AnalM4")
        End If
      End Set
    End Property

    Public Property AnalM5() As String
      Get
        CanReadProperty("AnalM5", True)
        Return _analM5
      End Get
      Set(ByVal value As String)
        CanWriteProperty("AnalM5", True)
        If value Is Nothing Then value = String.Empty
        If Not _analM5.Equals(value) Then
          _analM5 = value
          PropertyHasChanged("AnalM5")
        End If
      End Set
    End Property

    Public Property AnalM6() As String
      Get
        CanReadProperty("AnalM6", True)
        Return _analM6
      End Get
      Set(ByVal value As String)
        CanWriteProperty("AnalM6", True)
        If value Is Nothing Then value = String.Empty
        If Not _analM6.Equals(value) Then
          _analM6 = value
          PropertyHasChanged("AnalM6")
        End If
      End Set
    End Property

    Public Property AnalM7() As String
      Get
        CanReadProperty("AnalM7", True)
        Return _analM7
      End Get
      Set(ByVal value As String)
        CanWriteProperty("AnalM7", True)
        If value Is Nothing Then value = String.Empty
        If Not _analM7.Equals(value) Then
          _analM7 = value
          PropertyHasChanged("AnalM7")
        End If
      End Set
    End Property

    Public Property AnalM8() As String
      Get
        CanReadProperty("AnalM8", True)
        Return _analM8
      End Get
      Set(ByVal value As String)
        CanWriteProperty("AnalM8", True)
        If value Is Nothing Then value = String.Empty
        If Not _analM8.Equals(value) Then
          _analM8 = value
          PropertyHasChanged("AnalM8")
        End If
      End Set
    End Property

    Public Property AnalM9() As String
      Get
        CanReadProperty("AnalM9", True)
        Return _analM9
      End Get
      Set(ByVal value As String)
        CanWriteProperty("AnalM9", True)
        If value Is Nothing Then value = String.Empty
        If Not _analM9.Equals(value) Then
          _analM9 = value
          PropertyHasChanged("AnalM9")
        End If
      End Set
    End Property

    Public Property ExplodeType() As String
      Get
        CanReadProperty("ExplodeType", True)
        Return _explodeType
      End Get
      Set(ByVal value As String)
        CanWriteProperty("ExplodeType", True)
        If value Is Nothing Then value = String.Empty
        If Not _explodeType.Equals(value) Then
          _explodeType = value
          PropertyHasChanged("ExplodeType")
        End If
      End Set
    End Property

    Public Property ExplodePosting() As String
      Get
        CanReadProperty("ExplodePosting", True)
        Return _explodePosting
      End Get
      Set(ByVal value As String)
        CanWriteProperty("ExplodePosting", True)
        If value Is Nothing Then value = String.Empty
        If Not _explodePosting.Equals(value) Then
          _explodePosting = value
          PropertyHasChanged("ExplodePosting")
        End If
      End Set
    End Property

    Public Property ReportDefinition() As String
      Get
        CanReadProperty("ReportDefinition", True)
        Return _reportDefinition
      End Get
      Set(ByVal value As String)
        CanWriteProperty("ReportDefinition", True)
        If value Is Nothing Then value = String.Empty
        If Not _reportDefinition.Equals(value) Then
          _reportDefinition = value
          PropertyHasChanged("ReportDefinition")
        End If
      End Set
    End Property

    Public Property SequenceCode() As String
      Get
        CanReadProperty("SequenceCode", True)
        Return _sequenceCode
      End Get
      Set(ByVal value As String)
        CanWriteProperty("SequenceCode", True)
        If value Is Nothing Then value = String.Empty
        If Not _sequenceCode.Equals(value) Then
          _sequenceCode = value
          PropertyHasChanged("SequenceCode")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Case-insensitive test of the shared group field. Setting True stores "P" and so turns
    ''' TransMvmnt off; setting False clears the group only when it was "P", because when it is "T"
    ''' or empty the current value is already False and nothing changes. Both properties are
    ''' reported changed since both readings depend on one field.
    ''' </summary>
    Public Property PurchMvmnt() As Boolean
      Get
        ' Unlike the other accessors, these two make no CanReadProperty or CanWriteProperty call.
        Return _mvmntGroup.Equals("P", StringComparison.OrdinalIgnoreCase)
      End Get
      Set(ByVal value As Boolean)
        If PurchMvmnt <> value Then
          If value Then _mvmntGroup = "P" Else _mvmntGroup = ""
          PropertyHasChanged("PurchMvmnt")
          PropertyHasChanged("TransMvmnt")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Mirror of PurchMvmnt using "T"; for example, with the group at "P", setting TransMvmnt True
    ''' stores "T" and PurchMvmnt then reads False.
    ''' </summary>
    Public Property TransMvmnt() As Boolean
      Get
        Return _mvmntGroup.Equals("T", StringComparison.OrdinalIgnoreCase)
      End Get
      Set(ByVal value As Boolean)
        If TransMvmnt <> value Then
          If value Then _mvmntGroup = "T" Else _mvmntGroup = ""
          PropertyHasChanged("TransMvmnt")
          PropertyHasChanged("PurchMvmnt")
        End If
      End Set
    End Property

    Protected Overrides Function GetIdValue() As Object
      Return _movementType
    End Function

    ''' <summary>
    ''' Permission key is the full type name; the create, amend and delete checks below append
    ''' ".CREATE", ".AMEND" and ".DELETE" to it.
    ''' </summary>
    Public Shared Function CanGetObject() As Boolean
      Return velvatix.Security.Permission.isPermited(GetType(MD).ToString)
    End Function

    Public Shared Function CanAddObject() As Boolean
      Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(MD).ToString, "Create".ToUpper))
    End Function

    Public Shared Function CanEditObject() As Boolean
      Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(MD).ToString, "Amend".ToUpper))
    End Function

    Public Shared Function CanDeleteObject() As Boolean
      Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(MD).ToString, "Delete".ToUpper))
    End Function

    ''' <summary>
    ''' Captures the current business-entity code once; every fetch, insert and delete filters or
    ''' writes SUN_DB with this value, so an object keeps the entity it was created under.
    ''' </summary>
    Private Sub New()
      _DTB = velvatixContext.CurrentBECode
    End Sub

    ''' <summary>
    ''' Returns an unloaded instance without the data portal: empty key, and no Create rule check is
    ''' run on it.
    ''' </summary>
    Public Shared Function BlankMD() As Object
      Return New MD()
    End Function

    ''' <summary>
    ''' Goes through DataPortal_Create, which runs locally and touches no database, so a duplicate
    ''' key is not detected here; Exists can be used beforehand.
    ''' </summary>
    Public Shared Function NewMD(ByVal movementType As String) As MD
      Return Csla.DataPortal.Create(Of MD)(New Criteria(movementType))
    End Function

    ''' <summary>
    ''' NewBO and GetBO are generic-named aliases so callers working through IGenPartObject can
    ''' create or load by ID.
    ''' </summary>
    Public Shared Function NewBO(ByVal ID As String) As MD
      Return NewMD(ID)
    End Function

    Public Shared Function GetMD(ByVal movementType As String) As MD
      Return Csla.DataPortal.Fetch(Of MD)(New Criteria(movementType))
    End Function

    Public Shared Function GetBO(ByVal ID As String) As MD
      Return GetMD(ID)
    End Function

    ''' <summary>
    ''' Removes every stored row with this key for the current entity, without loading the object
    ''' first.
    ''' </summary>
    Public Shared Sub DeleteMD(ByVal movementType As String)
      Csla.DataPortal.Delete(New Criteria(movementType))
    End Sub

    ''' <summary>
    ''' Refuses to save an unchanged object or one with broken rules, using the broken-rule text as
    ''' the exception message. The list cache is cleared before the base save, so it is cleared even
    ''' when that save then fails.
    ''' </summary>
    Public Overrides Function Save() As MD
      If Not IsDirty Then
        Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
      End If
      If Not IsSavable Then
        Throw New Validation.ValidationException(Me.BrokenRulesCollection.ToString)
      End If

      MDInfoList.InvalidateCache()
      Return MyBase.Save()
    End Function

    ''' <summary>
    ''' Copies all field values and the packed _data string under a new key, then marks the copy new
    ''' so its save goes down the insert path and rechecks rules for the new state.
    ''' </summary>
    Public Function CloneMD(ByVal movementType As String) As MD
      Dim result As MD = MyBase.Clone

      result._movementType = movementType
      result.MarkNew()
      result.ValidationRules.CheckRules()
      Return result
    End Function


    ''' <summary>
    ''' RunLocal keeps creation on the client since it needs no database; only the key is set and
    ''' the rules are evaluated against the empty fields.
    ''' </summary>
    <RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)
      _movementType = criteria.MovementType

      ValidationRules.CheckRules()
    End Sub

    ''' <summary>
    ''' Loads the first row matching entity, table code and key. If no row matches, every field
    ''' keeps its empty default, including MovementType, and the rules are still checked.
    ''' </summary>
    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)

      Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
        Dim _MD = (From data In ctx.DataContext.SSRFMSCs
                        Where data.SUN_DB = _DTB _
                        AndAlso data.SUN_TB = STR_MVD _
                        AndAlso data.KEY_FIELDS = criteria.MovementType
                        Select data)

        ' KEY_FIELDS is trimmed and SUN_DATA only right-trimmed, since leading characters of the
        ' packed string belong to the first field slice; each unpacked value is then trimmed on
        ' its own.
        For Each data As SSRFMSC In _MD
          _movementType = data.KEY_FIELDS.Trim
          _data = data.SUN_DATA.TrimEnd

          _descriptn = ClassSchema(Of MD).GetSubData("_descriptn", _data).Trim
          _rit = ClassSchema(Of MD).GetSubData("_rit", _data).Trim
          _accntPerLine = ClassSchema(Of MD).GetSubData("_accntPerLine", _data).Trim
          _assetCodePerLine = ClassSchema(Of MD).GetSubData("_assetCodePerLine", _data).Trim
          _printDoc = ClassSchema(Of MD).GetSubData("_printDoc", _data).Trim
          _docFormat = ClassSchema(Of MD).GetSubData("_docFormat", _data).Trim
          _glInterface = ClassSchema(Of MD).GetSubData("_glInterface", _data).Trim
          _reportCost = ClassSchema(Of MD).GetSubData("_reportCost", _data).Trim
          _phBalance = ClassSchema(Of MD).GetSubData("_phBalance", _data).Trim
          _orderBalance = ClassSchema(Of MD).GetSubData("_orderBalance", _data).Trim
          _receiptRef = ClassSchema(Of MD).GetSubData("_receiptRef", _data).Trim
          _refDesc = ClassSchema(Of MD).GetSubData("_refDesc", _data).Trim
          _manualAlloc = ClassSchema(Of MD).GetSubData("_manualAlloc", _data).Trim
          _auditDate = ClassSchema(Of MD).GetSubData("_auditDate", _data).Trim
          _cost1 = ClassSchema(Of MD).GetSubData("_cost1", _data).Trim
          _cost1Ctrl = ClassSchema(Of MD).GetSubData("_cost1Ctrl", _data).Trim
          _cost2 = ClassSchema(Of MD).GetSubData("_cost2", _data).Trim
          _cost2Ctrl = ClassSchema(Of MD).GetSubData("_cost2Ctrl", _data).Trim
          _cost3 = ClassSchema(Of MD).GetSubData("_cost3", _data).Trim
          _cost3Ctrl = ClassSchema(Of MD).GetSubData("_cost3Ctrl", _data).Trim
          _analM0 = ClassSchema(Of MD).GetSubData("_analM0", _data).Trim
          _analM1 = ClassSchema(Of MD).GetSubData("_analM1", _data).Trim
          _analM2 = ClassSchema(Of MD).GetSubData("_analM2", _data).Trim
          _analM3 = ClassSchema(Of MD).GetSubData("_analM3", _data).Trim
          _analM4 = ClassSchema(Of MD).GetSubData("_analM4", _data).Trim
          _analM5 = ClassSchema(Of MD).GetSubData("_analM5", _data).Trim
          _analM6 = ClassSchema(Of MD).GetSubData("_analM6", _data).Trim
          _analM7 = ClassSchema(Of MD).GetSubData("_analM7", _data).Trim
          _analM8 = ClassSchema(Of MD).GetSubData("_analM8", _data).Trim
          _analM9 = ClassSchema(Of MD).GetSubData("_analM9", _data).Trim
          _explodeType = ClassSchema(Of MD).GetSubData("_explodeType", _data).Trim
          _explodePosting = ClassSchema(Of MD).GetSubData("_explodePosting", _data).Trim
          _reportDefinition = ClassSchema(Of MD).GetSubData("_reportDefinition", _data).Trim
          _sequenceCode = ClassSchema(Of MD).GetSubData("_sequenceCode", _data).Trim
          _mvmntGroup = ClassSchema(Of MD).GetSubData("_mvmntGroup", _data).Trim
          ' Only the first matching row is used even if the query returns more than one.
          Exit For
        Next

        ValidationRules.CheckRules()
      End Using
    End Sub

    ''' <summary>
    ''' Insert and update open their own SQL connection rather than the LINQ context used by fetch
    ''' and delete, and both call one insert-or-update stored procedure.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()
      Using cn As New SqlConnection(Database.LanletecConnection)
        cn.Open()
        ExecuteInsert(cn)
      End Using
    End Sub
    Private Sub ExecuteInsert(ByVal cn As SqlConnection)

      Using cm As SqlCommand = cn.CreateCommand
        cm.CommandType = CommandType.StoredProcedure
        cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"

        AddInsertParameters(cm)

        cm.ExecuteNonQuery()
      End Using
    End Sub
    Private Sub AddInsertParameters(ByVal cm As SqlCommand)

      cm.Parameters.AddWithValue("@SUN_DB", _DTB)
      cm.Parameters.AddWithValue("@SUN_TB", STR_MVD)
      cm.Parameters.AddWithValue("@LOOKUP", _movementType)
      cm.Parameters.AddWithValue("@UPDATED", New velvatix.Helper.SmartDate(Today()).DBValue)
      cm.Parameters.AddWithValue("@KEY_FIELDS", _movementType)

      ' Each field is handed to ClassSchema.SetSubData with _data, keyed by the same field names
      ' Fetch reads, before _data is passed as @SUN_DATA; a field added to the class needs a
      ' matching line here and in Fetch.
      ClassSchema(Of MD).SetSubData("_descriptn", _descriptn, _data)
      ClassSchema(Of MD).SetSubData("_rit", _rit, _data)
      ClassSchema(Of MD).SetSubData("_accntPerLine", _accntPerLine, _data)
      ClassSchema(Of MD).SetSubData("_assetCodePerLine", _assetCodePerLine, _data)
      ClassSchema(Of MD).SetSubData("_printDoc", _printDoc, _data)
      ClassSchema(Of MD).SetSubData("_docFormat", _docFormat, _data)
      ClassSchema(Of MD).SetSubData("_glInterface", _glInterface, _data)
      ClassSchema(Of MD).SetSubData("_reportCost", _reportCost, _data)
      ClassSchema(Of MD).SetSubData("_phBalance", _phBalance, _data)
      ClassSchema(Of MD).SetSubData("_orderBalance", _orderBalance, _data)
      ClassSchema(Of MD).SetSubData("_receiptRef", _receiptRef, _data)
      ClassSchema(Of MD).SetSubData("_refDesc", _refDesc, _data)
      ClassSchema(Of MD).SetSubData("_manualAlloc", _manualAlloc, _data)
      ClassSchema(Of MD).SetSubData("_auditDate", _auditDate, _data)
      ClassSchema(Of MD).SetSubData("_cost1", _cost1, _data)
      ClassSchema(Of MD).SetSubData("_cost1Ctrl", _cost1Ctrl, _data)
      ClassSchema(Of MD).SetSubData("_cost2", _cost2, _data)
      ClassSchema(Of MD).SetSubData("_cost2Ctrl", _cost2Ctrl, _data)
      ClassSchema(Of MD).SetSubData("_cost3", _cost3, _data)
      ClassSchema(Of MD).SetSubData("_cost3Ctrl", _cost3Ctrl, _data)
      ClassSchema(Of MD).SetSubData("_analM0", _analM0, _data)
      ClassSchema(Of MD).SetSubData("_analM1", _analM1, _data)
      ClassSchema(Of MD).SetSubData("_analM2", _analM2, _data)
      ClassSchema(Of MD).SetSubData("_analM3", _analM3, _data)
      ClassSchema(Of MD).SetSubData("_analM4", _analM4, _data)
      ClassSchema(Of MD).SetSubData("_analM5", _analM5, _data)
      ClassSchema(Of MD).SetSubData("_analM6", _analM6, _data)
      ClassSchema(Of MD).SetSubData("_analM7", _analM7, _data)
      ClassSchema(Of MD).SetSubData("_analM8", _analM8, _data)
      ClassSchema(Of MD).SetSubData("_analM9", _analM9, _data)
      ClassSchema(Of MD).SetSubData("_explodeType", _explodeType, _data)
      ClassSchema(Of MD).SetSubData("_explodePosting", _explodePosting, _data)
      ClassSchema(Of MD).SetSubData("_reportDefinition", _reportDefinition, _data)
      ClassSchema(Of MD).SetSubData("_sequenceCode", _sequenceCode, _data)
      ClassSchema(Of MD).SetSubData("_mvmntGroup", _mvmntGroup, _data)

      cm.Parameters.AddWithValue("@SUN_DATA", _data)

    End Sub

    ''' <summary>
    ''' A clean object issues no command, though the connection is still opened first.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
      Using cn As New SqlConnection(Database.LanletecConnection)
        cn.Open()
        If MyBase.IsDirty Then
          ExecuteUpdate(cn)
        End If
      End Using
    End Sub

    ''' <summary>
    ''' Same procedure and parameters as ExecuteInsert, so update and insert write identical rows
    ''' and differ only in which CSLA path calls them.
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
    ''' Deletes by this object's own key through the same code path as the shared DeleteMD.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
      DataPortal_Delete(New Criteria(_movementType))
    End Sub

    ''' <summary>
    ''' Removes all rows matching entity, table code and key, so duplicate rows that Fetch would
    ''' skip are removed too; LINQ to SQL sends the deletes on SubmitChanges.
    ''' </summary>
    Private Sub DataPortal_Delete(ByVal criteria As Criteria)
      Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
        Dim _MD = (From data In ctx.DataContext.SSRFMSCs
                        Where data.SUN_DB = _DTB _
                        AndAlso data.SUN_TB = STR_MVD _
                        AndAlso data.KEY_FIELDS = criteria.MovementType
                        Select data)

        ctx.DataContext.SSRFMSCs.DeleteAllOnSubmit(_MD)
        ctx.DataContext.SubmitChanges()
      End Using
    End Sub


    ''' <summary>
    ''' Answers from MDInfoList rather than the database; the found item is discarded. Because Save
    ''' invalidates that cache, the answer reflects saves made through this class.
    ''' </summary>
    Public Shared Function Exists(ByVal movementType As String) As Boolean
      Dim obj As MDInfo = Nothing
      Return MDInfoList.ContainsCode(movementType, obj)
    End Function


    ''' <summary>
    ''' A blank or whitespace-only ledger interface code passes. A non-blank code fails when LI has
    ''' no such code, passes when its info entry's LookUp trimmed equals "_ME" in any letter case,
    ''' and fails with a second message otherwise. For example, "ABC" that exists with LookUp "_me "
    ''' passes.
    ''' </summary>
    Private Shared Function LedgerInterfaceValidator(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
      Dim callerBO As MD = CType(Target, MD)

      If String.IsNullOrEmpty(callerBO._glInterface) OrElse String.IsNullOrEmpty(callerBO._glInterface.Trim) Then Return True
      If Not LI.Exists(callerBO._glInterface) Then
        e.Description = String.Format(SatResourceProxy.ResStr("There are no Ledger interface with code {0}"), callerBO._glInterface)
        Return False
      End If
      If LIInfoList.GetLIInfo(callerBO._glInterface).LookUp.Trim.Equals("_ME", StringComparison.OrdinalIgnoreCase) Then Return True
      e.Description = String.Format(SatResourceProxy.ResStr("Inventory Movements cannot use Ledger interface with code {0}"), callerBO._glInterface)
      Return False
    End Function
    ''' <summary>
    ''' A Cost2Ctrl of any non-empty text, including spaces since the setter does not trim, requires
    ''' MVInfo to contain "C2"; the test depends on MVInfo, not on which value was entered.
    ''' </summary>
    Private Shared Function CostCtrl2Validator(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
      Dim callerBO As MD = CType(Target, MD)

      If Not String.IsNullOrEmpty(callerBO.Cost2Ctrl) Then
        If Not MVInfo.Contains("C2") Then
          e.Description = SatResourceProxy.ResStr(MD.STR_MV_NOT_CONTAINS_C2)
          Return False
        End If
      End If
      Return True
    End Function
    ''' <summary>
    ''' Same check as CostCtrl2Validator for Cost3Ctrl and "C3".
    ''' </summary>
    Private Shared Function CostCtrl3Validator(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
      Dim callerBO As MD = CType(Target, MD)

      If Not String.IsNullOrEmpty(callerBO.Cost3Ctrl) Then
        If Not MVInfo.Contains("C3") Then
          e.Description = SatResourceProxy.ResStr(MD.STR_MV_NOT_CONTAINS_C3)
          Return False
        End If
      End If
      Return True
    End Function

    ''' <summary>
    ''' Required and regex rules come from the ClassSchema field list, at priorities 0 and 1; the
    ''' lookup rules follow at priority 3, and ReportDefinition is added with the default priority.
    ''' Lower priority numbers run first in CSLA.
    ''' </summary>
    Private Sub AddSharedCommonRules()
      For Each fld As ClassField In ClassSchema(Of MD)._fieldList
        If fld.Required Then ValidationRules.AddRule(AddressOf CommonRules.StringRequired, fld.FieldName, 0)
        If Not String.IsNullOrEmpty(fld.RegexPattern) Then ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs(fld.FieldName, fld.RegexPattern), 1)
      Next

      ValidationRules.AddRule(AddressOf LedgerInterfaceValidator, "GlInterface", 3)

      ' ExplodeType must be empty or a live code in this same movement-type list.
      ValidationRules.AddRule(AddressOf MDInfoList.LiveOrEmptyCode, "ExplodeType", 3)
      ValidationRules.AddRule(AddressOf CostCtrl2Validator, "Cost2Ctrl", 3)
      ValidationRules.AddRule(AddressOf CostCtrl3Validator, "Cost3Ctrl", 3)

      ValidationRules.AddRule(AddressOf RDInfoList.LiveOrEmptyCode, "ReportDefinition")
    End Sub

    ''' <summary>
    ''' Shared rules are registered before the base class adds its own.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
      AddSharedCommonRules()
      MyBase.AddBusinessRules()
    End Sub

    ''' <summary>
    ''' Registers no property-level roles; access to the type is checked by the shared Can...Object
    ''' methods.
    ''' </summary>
    Protected Overrides Sub AddAuthorizationRules()
    End Sub

    ''' <summary>
    ''' IGenPartObject members below let generic reference-data code drive this type: commands come
    ''' from Action's standard reference set, loading goes through GetBO and the query list is
    ''' MDInfoList.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
      Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Function getBOObject(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
      Return GetBO(id)
    End Function

    Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
      Return velvatix.Helper.Action.StandardReferenceCommands
    End Function

    ''' <summary>
    ''' Runtime type name, which matches the text used for the permission keys above.
    ''' </summary>
    Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
      Return Me.GetType.ToString
    End Function

    Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
      Return STR_MD
    End Function

    Public Function myQueryList() As IList Implements velvatix.Helper.IGenPartObject.myQueryList
      Return MDInfoList.GetMDInfoList
    End Function

  End Class

End Namespace
