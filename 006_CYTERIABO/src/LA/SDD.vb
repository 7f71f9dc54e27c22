' Loads, edits, validates and stores one reference record, identified by a code, for the current
' business entity. The record's eighteen Desc/Regex/Sample strings are packed into a single XML
' document in the shared table's PSM_DATA column. The shared factory methods go through the CSLA
' DataPortal: DataPortal_Fetch parses the XML into the fields, and DataPortal_Insert and
' DataPortal_Update rebuild the XML from the fields and pass it to one stored procedure. Every
' query is scoped by the business-entity code captured in the constructor plus the _SUNTB
' constant. Save and the server-side data portal hook both clear the SDDInfoList cache so lists
' re-read after a change.
Imports System.ComponentModel
Imports System.Linq

Imports Csla
Imports velvatix.Helper
Imports velvatix.Helper.StrUtilities
Imports velvatix.Helper.DateUtilities

Imports Csla.Validation

Namespace LA
<Serializable()> _
Public Class SDD
Inherits BusinessBase(Of SDD)
Implements IGenPartObject, IComparable

#Region "Business Methods"
  ''' <summary>
  ''' Captured from the current context when the instance is constructed and never reassigned. It
  ''' filters Fetch and Delete and is passed first to the insert procedure, so an object keeps the
  ''' entity that was current when it was created.
  ''' </summary>
  Private _DTB As String = String.Empty  ' Business entity
	''' <summary>
	''' This value is the VELVATIX_TB discriminator that separates these rows from other record kinds in
	''' the shared table. It is also the resource key for the entity name in messages.
	''' </summary>
	Private Const _SUNTB As String = "SDD"  ' identify Business Entity Type
	''' <summary>
	''' The record key. It has no setter and changes only in DataPortal_Create, DataPortal_Fetch and
	''' CloneSDD. It is trimmed when read from the table and again when written.
	''' </summary>
	Private _sdCode As String = String.Empty
	Private _lookUp As String = String.Empty
	''' <summary>
	''' Filled only by DataPortal_Fetch from the UPDATED column. Insert writes Today instead of this
	''' field, so after a save this still holds the fetched value.
	''' </summary>
	Private _updated As velvatix.Helper.SmartDate
	' all the data is stored in a single XML
	Private _desc1 As String = String.Empty
	Private _regex1 As String = String.Empty
	Private _sample1 As String = String.Empty
	Private _desc2 As String = String.Empty
	Private _regex2 As String = String.Empty
	Private _sample2 As String = String.Empty
	Private _desc3 As String = String.Empty
	Private _regex3 As String = String.Empty
	Private _sample3 As String = String.Empty
	Private _desc4 As String = String.Empty
	Private _regex4 As String = String.Empty
	Private _sample4 As String = String.Empty
	Private _desc5 As String = String.Empty
	Private _regex5 As String = String.Empty
	Private _sample5 As String = String.Empty
	Private _desc6 As String = String.Empty
	Private _regex6 As String = String.Empty
	Private _sample6 As String = String.Empty
  ''' <summary>
  ''' Serialized form of the eighteen fields. DataPortal_Insert rebuilds it completely each time,
  ''' and each Desc/Regex/Sample field maps to a child element of the same name under an SD root.
  ''' </summary>
  Private _data As String = String.Empty
  ''' <summary>
  ''' Private so instances come only from the factory methods, the data portal or Clone.
  ''' </summary>
  Private Sub New()
    _DTB = Context.velvatixContext.CurrentBECode
  End Sub
	''' <summary>
	''' The DataObjectField arguments mark the code as the primary key and as not an identity column
	''' for data-bound controls.
	''' </summary>
	<System.ComponentModel.DataObjectField(True, False)> _
	Public ReadOnly Property SdCode() As String
		Get
			Return _sdCode
		End Get
	End Property
	''' <summary>
	''' Setter pattern shared by every editable property. CanWriteProperty with True throws when
	''' writing is not allowed. Nothing becomes an empty string. PropertyHasChanged (dirty flag and
	''' rule recheck) fires only when the new value differs by case-sensitive ordinal Equals, so
	''' assigning the same value leaves IsDirty unchanged.
	''' </summary>
	Public Property LookUp() As String
		Get
			Return _lookUp
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("LookUp", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _lookUp.Equals(Value) Then
				_lookUp = Value
				Me.PropertyHasChanged("LookUp")
			End If
		End Set
	End Property
	''' <summary>
	''' Read-only text of the fetched update date.
	''' </summary>
	Public ReadOnly Property Updated() As String
		Get
			Return _updated.Text
		End Get
	End Property
	''' <summary>
	''' Desc1 through Sample6 follow the LookUp setter pattern exactly. Each change reruns the rules
	''' registered for that field name in AddBusinessRules.
	''' </summary>
	Public Property Desc1() As String
		Get
			Return _desc1
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Desc1", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _desc1.Equals(Value) Then
				_desc1 = Value
				Me.PropertyHasChanged("Desc1")
			End If
		End Set
	End Property
	Public Property Regex1() As String
		Get
			Return _regex1
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Regex1", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _regex1.Equals(Value) Then
				_regex1 = Value
				Me.PropertyHasChanged("Regex1")
			End If
		End Set
	End Property
	Public Property Sample1() As String
		Get
			Return _sample1
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Sample1", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _sample1.Equals(Value) Then
				_sample1 = Value
				Me.PropertyHasChanged("Sample1")
			End If
		End Set
	End Property
	Public Property Desc2() As String
		Get
			Return _desc2
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Desc2", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _desc2.Equals(Value) Then
				_desc2 = Value
				Me.PropertyHasChanged("Desc2")
			End If
		End Set
	End Property
	Public Property Regex2() As String
		Get
			Return _regex2
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Regex2", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _regex2.Equals(Value) Then
				_regex2 = Value
				Me.PropertyHasChanged("Regex2")
			End If
		End Set
	End Property
	Public Property Sample2() As String
		Get
			Return _sample2
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Sample2", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _sample2.Equals(Value) Then
				_sample2 = Value
				Me.PropertyHasChanged("Sample2")
			End If
		End Set
	End Property
	Public Property Desc3() As String
		Get
			Return _desc3
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Desc3", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _desc3.Equals(Value) Then
				_desc3 = Value
				Me.PropertyHasChanged("Desc3")
			End If
		End Set
	End Property
	Public Property Regex3() As String
		Get
			Return _regex3
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Regex3", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _regex3.Equals(Value) Then
				_regex3 = Value
				Me.PropertyHasChanged("Regex3")
			End If
		End Set
	End Property
	Public Property Sample3() As String
		Get
			Return _sample3
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Sample3", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _sample3.Equals(Value) Then
				_sample3 = Value
				Me.PropertyHasChanged("Sample3")
			End If
		End Set
	End Property
	Public Property Desc4() As String
		Get
			Return _desc4
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Desc4", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _desc4.Equals(Value) Then
				_desc4 = Value
				Me.PropertyHasChanged("Desc4")
			End If
		End Set
	End Property
	Public Property Regex4() As String
		Get
			Return _regex4
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Regex4", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _regex4.Equals(Value) Then
				_regex4 = Value
				Me.PropertyHasChanged("Regex4")
			End If
		End Set
	End Property
	Public Property Sample4() As String
		Get
			Return _sample4
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Sample4", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _sample4.Equals(Value) Then
				_sample4 = Value
				Me.PropertyHasChanged("Sample4")
			End If
		End Set
	End Property
	Public Property Desc5() As String
		Get
			Return _desc5
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Desc5", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _desc5.Equals(Value) Then
				_desc5 = Value
				Me.PropertyHasChanged("Desc5")
			End If
		End Set
	End Property
	Public Property Regex5() As String
		Get
			Return _regex5
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Regex5", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _regex5.Equals(Value) Then
				_regex5 = Value
				Me.PropertyHasChanged("Regex5")
			End If
		End Set
	End Property
	Public Property Sample5() As String
		Get
			Return _sample5
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Sample5", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _sample5.Equals(Value) Then
				_sample5 = Value
				Me.PropertyHasChanged("Sample5")
			End If
		End Set
	End Property
	Public Property Desc6() As String
		Get
			Return _desc6
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Desc6", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _desc6.Equals(Value) Then
				_desc6 = Value
				Me.PropertyHasChanged("Desc6")
			End If
		End Set
	End Property
	Public Property Regex6() As String
		Get
			Return _regex6
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Regex6", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _regex6.Equals(Value) Then
				_regex6 = Value
				Me.PropertyHasChanged("Regex6")
			End If
		End Set
	End Property
	Public Property Sample6() As String
		Get
			Return _sample6
		End Get
		Set(ByVal Value As String)
			Me.CanWriteProperty("Sample6", True)
			If Value Is Nothing Then Value = String.Empty
			If Not _sample6.Equals(Value) Then
				_sample6 = Value
				Me.PropertyHasChanged("Sample6")
			End If
		End Set
	End Property


	''' <summary>
	''' CSLA uses this value as the object's identity, so two instances with the same code are
	''' treated as the same object.
	''' </summary>
	Protected Overrides Function GetIdValue() As Object
		Return _sdCode
	End Function

	''' <summary>
	''' Compares the trimmed code with the trimmed ToString of the argument, using VB string
	''' operators. For example, " A1 " against "A1" gives 0, and "A1" against "B" gives -1. An
	''' argument of Nothing throws on ToString.
	''' </summary>
	Public Function CompareTo(ByVal IDObject As Object) As Integer Implements IComparable.CompareTo
		Dim sValue1 As String = IDObject.ToString
		Dim toCompare As String = sValue1.ToString.Trim
		If _sdCode.Trim < toCompare Then
			Return -1
		ElseIf _sdCode.Trim > toCompare Then
			Return 1
		Else
			Return 0
		End If
	End Function

#End Region
#Region " Validation Rules "
  ''' <summary>
  ''' Adds no rules. AddBusinessRules calls it before the per-field rules.
  ''' </summary>
  Private Sub AddSharedCommonRules()
  End Sub
  ''' <summary>
  ''' Builds the rules from the field list of ClassSchema(Of SDD) rather than per property. A
  ''' required field gets StringRequired at priority 0, and a field with a pattern gets RegExMatch
  ''' at priority 1, so the required check is ordered before the pattern check.
  ''' </summary>
  Protected Overrides Sub AddBusinessRules()
    AddSharedCommonRules()
    For Each f As ClassField In ClassSchema(Of SDD)._fieldList
      With Me.ValidationRules
        If f.Required Then .AddRule(AddressOf CommonRules.StringRequired, f.FieldName, 0)
        If Not String.IsNullOrEmpty(f.RegexPattern) Then .AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs(f.FieldName, f.RegexPattern), 1)
      End With
    Next
    MyBase.AddBusinessRules()
  End Sub
#End Region
#Region " factory Methods"
  ''' <summary>
  ''' Calls the constructor directly and skips DataPortal_Create, so the code stays empty and no
  ''' rules are checked.
  ''' </summary>
  Public Shared Function BlankSDD() As SDD
    Return New SDD()
  End Function
  Public Shared Function NewSDD(ByVal pSdCode As String) As SDD
    ' KeyDuplicated queries the database through ExistsCommand rather than the cache. When the
    ' code exists, BusinessRuleStop is called with the NOACCESS text and the entity name before
    ' any create.
    If KeyDuplicated(pSdCode) Then ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("NOACCESS"), SatResourceProxy.ResStr(_SUNTB))
    Return DataPortal.Create(Of SDD)(New Criteria(pSdCode))
  End Function
  Public Shared Function NewBO(ByVal ID As String) As SDD
    ' Trims the id before delegating. An id of Nothing throws here.
    Dim pSdCode As String = ID.ToString.Trim
    Return NewSDD(pSdCode)
  End Function
  ''' <summary>
  ''' Passes the code untrimmed, and Fetch matches KEY_FIELDS exactly. If no row matches, the
  ''' returned object keeps empty fields and an empty code.
  ''' </summary>
  Public Shared Function GetSDD(ByVal pSdCode As String) As SDD
    Return DataPortal.Fetch(Of SDD)(New Criteria(pSdCode))
  End Function
  Public Shared Function GetBO(ByVal ID As String) As SDD
    Dim pSdCode As String = ID.ToString.Trim
    Return GetSDD(pSdCode)
  End Function
  ''' <summary>
  ''' The data portal builds a fresh instance to run DataPortal_Delete, so the entity filter comes
  ''' from the context current at that moment.
  ''' </summary>
  Public Shared Sub DeleteSDD(ByVal pSdCode As String)
    DataPortal.Delete(New Criteria(pSdCode))
  End Sub
#End Region
#Region " save and clone"
  ''' <summary>
  ''' Order matters. The dirty check gives its own NOTDIRTY message even though IsSavable also needs
  ''' IsDirty. ApplyEdit commits any open BeginEdit level so those values are saved. The cache is
  ''' cleared before MyBase.Save routes to Insert, Update or DeleteSelf according to IsNew and
  ''' IsDeleted.
  ''' </summary>
  Public Overrides Function Save() As SDD
    If Not Me.IsDirty Then Throw New ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
    If Not Me.IsSavable Then Throw New ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr(_SUNTB)))
    Me.ApplyEdit()
    SDDInfoList.InvalidateCache()
    Return MyBase.Save
  End Function
  ''' <summary>
  ''' Clone makes a serialized deep copy. MarkNew also marks it dirty, so the next Save inserts it
  ''' under the new trimmed code. No duplicate-key check runs here, unlike NewSDD.
  ''' </summary>
  Public Function CloneSDD(ByVal ID As String) As SDD
    Dim retValue As SDD = Clone()
    Dim sValue1 As String = ID.ToString.Trim
    retValue._sdCode = sValue1
    retValue.MarkNew()
    retValue.ApplyEdit()
    Return retValue
  End Function
#End Region
#Region " DataPortal"
  ''' <summary>
  ''' RunLocal keeps create on the caller's side without a server round trip. CheckRules runs
  ''' immediately so empty required fields are reported as broken from the start.
  ''' </summary>
  <RunLocal()> _
  Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
    _sdCode = criteria._sdCode
    ValidationRules.CheckRules()
  End Sub
  Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
    Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext()
      ' Filters by business entity, record kind and exact key.
      Dim res = From sd In ctx.DataContext.velvatix_RFMSCs _
                Where _
                  sd.VELVATIX_DB = _DTB _
                  AndAlso sd.VELVATIX_TB = _SUNTB _
                  AndAlso sd.KEY_FIELDS = criteria._sdCode _
                Select sd
      For Each sd In res
        _sdCode = sd.KEY_FIELDS.Trim
        _lookUp = sd.LOOKUP.TrimEnd
        _updated.Text = sd.UPDATED
        ' TrimEnd happens before the empty test, so a value of only spaces counts as empty and is
        ' replaced by an empty SD element. The eighteen fields then stay empty strings.
        _data = sd.PSM_DATA.TrimEnd
        If String.IsNullOrEmpty(_data) Then
          _data = (<SD></SD>).ToString
        Else
          ' XElement.Parse throws if the stored text is not well-formed XML. The ... axis finds
          ' each element at any depth and .Value reads the first match. A missing element yields
          ' Nothing, which goes to DNz with String.Empty as the second argument.
          Dim xData As XElement = XElement.Parse(_data)
          _desc1 = DNz(xData...<Desc1>.Value, String.Empty)
          _regex1 = DNz(xData...<Regex1>.Value, String.Empty)
          _sample1 = DNz(xData...<Sample1>.Value, String.Empty)
          _desc2 = DNz(xData...<Desc2>.Value, String.Empty)
          _regex2 = DNz(xData...<Regex2>.Value, String.Empty)
          _sample2 = DNz(xData...<Sample2>.Value, String.Empty)
          _desc3 = DNz(xData...<Desc3>.Value, String.Empty)
          _regex3 = DNz(xData...<Regex3>.Value, String.Empty)
          _sample3 = DNz(xData...<Sample3>.Value, String.Empty)
          _desc4 = DNz(xData...<Desc4>.Value, String.Empty)
          _regex4 = DNz(xData...<Regex4>.Value, String.Empty)
          _sample4 = DNz(xData...<Sample4>.Value, String.Empty)
          _desc5 = DNz(xData...<Desc5>.Value, String.Empty)
          _regex5 = DNz(xData...<Regex5>.Value, String.Empty)
          _sample5 = DNz(xData...<Sample5>.Value, String.Empty)
          _desc6 = DNz(xData...<Desc6>.Value, String.Empty)
          _regex6 = DNz(xData...<Regex6>.Value, String.Empty)
          _sample6 = DNz(xData...<Sample6>.Value, String.Empty)
        End If
        ' Only the first matching row is loaded.
        Exit For
      Next

    End Using
  End Sub
  ''' <summary>
  ''' XML literal embedding escapes markup characters, so a regex such as a&lt;b&amp;c is stored as
  ''' element text and Parse restores it unchanged on fetch. The element order here is the stored
  ''' layout.
  ''' </summary>
  Protected Overrides Sub DataPortal_Insert()
    Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext()
      ' here we need to build data XElement and store it in _data;
      _data = (<SD>
                 <Desc1><%= _desc1 %></Desc1>
                 <Regex1><%= _regex1 %></Regex1>
                 <Sample1><%= _sample1 %></Sample1>
                 <Desc2><%= _desc2 %></Desc2>
                 <Regex2><%= _regex2 %></Regex2>
                 <Sample2><%= _sample2 %></Sample2>
                 <Desc3><%= _desc3 %></Desc3>
                 <Regex3><%= _regex3 %></Regex3>
                 <Sample3><%= _sample3 %></Sample3>
                 <Desc4><%= _desc4 %></Desc4>
                 <Regex4><%= _regex4 %></Regex4>
                 <Sample4><%= _sample4 %></Sample4>
                 <Desc5><%= _desc5 %></Desc5>
                 <Regex5><%= _regex5 %></Regex5>
                 <Sample5><%= _sample5 %></Sample5>
                 <Desc6><%= _desc6 %></Desc6>
                 <Regex6><%= _regex6 %></Regex6>
                 <Sample6><%= _sample6 %></Sample6>
               </SD>).ToString

      ' The date is written as today's date converted by ToSunDate, not the _updated field.
      ctx.DataContext.velvatix_RFMSC_InsertUpdate(_DTB, _SUNTB, _sdCode.Trim, _lookUp, Today.ToSunDate, _data)
    End Using
  End Sub
  Protected Overrides Sub DataPortal_Update()
    ' Update and insert share one path, so any change to the XML layout or the procedure call
    ' applies to both.
    DataPortal_Insert()
  End Sub
  Protected Overrides Sub DataPortal_DeleteSelf()
    ' Deletes by the object's current code through the same query as DeleteSDD.
    DataPortal_Delete(New Criteria(_sdCode))
  End Sub
  Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
    Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext()
      ' Unlike Fetch, every matching row is deleted in a single SubmitChanges. When nothing
      ' matches, no row is removed and no error is raised.
      Dim allLines = From sd In ctx.DataContext.velvatix_RFMSCs _
          Where _
            sd.VELVATIX_DB = _DTB _
            AndAlso sd.VELVATIX_TB = _SUNTB _
            AndAlso sd.KEY_FIELDS = criteria._sdCode _
          Select sd
      ctx.DataContext.velvatix_RFMSCs.DeleteAllOnSubmit(allLines)
      ctx.DataContext.SubmitChanges()
    End Using
  End Sub
  Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As Csla.DataPortalEventArgs)
    ' Clears the cache on the server after each data portal call. Save already clears the caller's
    ' cache, so with a remote portal both caches are refreshed.
    If ApplicationContext.ExecutionLocation = ApplicationContext.ExecutionLocations.Server Then
      SDDInfoList.InvalidateCache()
    End If
  End Sub

#End Region
#Region " Exists and DuplicatedKey"
  ''' <summary>
  ''' Checks only the cached SDDInfoList and discards the found item. It can disagree with the
  ''' database until the cache is invalidated, which KeyDuplicated avoids by querying directly.
  ''' </summary>
  Public Shared Function Exists(ByVal pSdCode As String) As Boolean
    Dim sValue1 As String = pSdCode
    Dim existingItem As SDDInfo = Nothing
    Return SDDInfoList.ContainsCode(sValue1, existingItem)
  End Function
  Public Shared Function KeyDuplicated(ByVal pSdCode As String) As Boolean
    ' Execute returns the command object after DataPortal_Execute has run, possibly on the server,
    ' with mExists filled in.
    Dim cmd As ExistsCommand = DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(pSdCode))
    Return cmd.Exists
  End Function
#End Region
#Region " Command Classes"
  ''' <summary>
  ''' Serializable so the code can travel to a remote data portal.
  ''' </summary>
  <Serializable()> _
  Private Class Criteria
    Public _sdCode As String = String.Empty
    Public Sub New(ByVal pSdCode As String)
      _sdCode = pSdCode
    End Sub
  End Class
  <Serializable()> _
  Private Class ExistsCommand
    Inherits CommandBase

    ''' <summary>
    ''' Set on the caller's side in the constructor and serialized with the command, so the server
    ''' query uses the caller's business entity.
    ''' </summary>
    Public _DTB As String = String.Empty
    Public _sdCode As String = String.Empty
    Private mExists As Boolean
    Public ReadOnly Property Exists() As Boolean
      Get
        Return mExists
      End Get
    End Property
    Public Sub New(ByVal pSdCode As String)
      _DTB = Context.velvatixContext.CurrentBECode
      _sdCode = pSdCode
    End Sub
    Protected Overrides Sub DataPortal_Execute()
      Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext()
        ' The key is trimmed here, while Fetch and Delete compare it untrimmed. The count is done
        ' in the query, and any match sets Exists.
        Dim res = From row In ctx.DataContext.velvatix_RFMSCs _
            Where row.VELVATIX_DB = _DTB _
            And row.VELVATIX_TB = _SUNTB _
            AndAlso row.KEY_FIELDS = _sdCode.Trim
        mExists = res.Count > 0
      End Using
    End Sub
  End Class

#End Region
#Region " InfoClass"

#End Region
#Region "IGenPartObject"
  ''' <summary>
  ''' The IGenPartObject members let generic callers use SDD through the shared Action helpers and
  ''' the factory methods.
  ''' </summary>
  Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
    Return Action.CommandOf(shortcut)
  End Function

  Function getBOInstance(ByVal id As String) As Object Implements IGenPartObject.getBO
    ' Goes through GetBO, so the id is trimmed before fetch.
    Return GetBO(id)
  End Function

  Public Function myCommands() As String() Implements IGenPartObject.myCommands
    Return Action.StandardReferenceCommands
  End Function

  Public Function myFullName() As String Implements IGenPartObject.myFullName
    Return GetType(SDD).ToString
  End Function

  Public Function myName() As String Implements IGenPartObject.myName
    Return GetType(SDD).ToString.Leaf
  End Function

  Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
    ' Returns the list through SDDInfoList's shared accessor.
    Return SDDInfoList.GetSDDInfoList
  End Function
#End Region
End Class
End Namespace
