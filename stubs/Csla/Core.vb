' Stand-in for Csla: Csla.Core, the editable business object with its state, rules and undo.
Imports System.Runtime.Serialization

Namespace Csla.Core

  ''' <summary>Marks the editable business objects (roots and children).</summary>
  Public Interface IEditableBusinessObject
  End Interface

  ''' <summary>An object whose state can be copied and restored (BeginEdit, CancelEdit, ApplyEdit).</summary>
  Friend Interface IUndoableObject
    ''' <summary>A child follows its parent's edits; references to other roots are left alone.</summary>
    ReadOnly Property IsChildObject() As Boolean
    Sub CopyState()
    Sub UndoChanges()
    Sub AcceptChanges()
  End Interface

  Friend Module ObjectCloner

    ''' <summary>A deep copy, through serialization, with its state and edit levels.</summary>
    Public Function Clone(ByVal obj As Object) As Object
      Using buffer As New IO.MemoryStream
        Dim formatter As New Formatters.Binary.BinaryFormatter
        formatter.Serialize(buffer, obj)
        buffer.Position = 0
        Return formatter.Deserialize(buffer)
      End Using
    End Function

  End Module

  ''' <summary>Raised by an editable list before an item leaves it.</summary>
  Public Class RemovingItemEventArgs
    Inherits EventArgs

    Private ReadOnly _removingItem As Object

    Public Sub New(ByVal removingItem As Object)
      _removingItem = removingItem
    End Sub

    Public ReadOnly Property RemovingItem() As Object
      Get
        Return _removingItem
      End Get
    End Property

  End Class

  ''' <summary>
  ''' An editable business object: new/dirty/deleted/child state, validation rules, property change
  ''' notification and n-level undo of its own fields and of the child objects it holds.
  ''' </summary>
  <Serializable()> _
  Public MustInherit Class BusinessBase
    Implements IEditableBusinessObject, IUndoableObject, IEditableObject, INotifyPropertyChanged, IDataErrorInfo

    Private _isNew As Boolean = True
    Private _isDeleted As Boolean
    Private _isDirty As Boolean = True
    Private _isChild As Boolean
    Private _bindingEdit As Boolean
    Private ReadOnly _stateStack As New Stack(Of Object())
    Private _validationRules As Validation.ValidationRules
    <NonSerialized()> Private _parent As Object
    <NonSerialized()> Private _propertyChanged As PropertyChangedEventHandler

    Protected Sub New()
      InitializeRules()
    End Sub

    Private Sub InitializeRules()
      If _validationRules Is Nothing Then
        _validationRules = New Validation.ValidationRules(Me)
      Else
        _validationRules.SetTarget(Me)
      End If
      AddInstanceBusinessRules()
      AddBusinessRules()
      AddAuthorizationRules()
    End Sub

#Region " State "

    Public ReadOnly Property IsNew() As Boolean
      Get
        Return _isNew
      End Get
    End Property

    Public ReadOnly Property IsDeleted() As Boolean
      Get
        Return _isDeleted
      End Get
    End Property

    Public Overridable ReadOnly Property IsDirty() As Boolean
      Get
        Return _isDirty
      End Get
    End Property

    ''' <summary>True when no rule of Error severity is broken.</summary>
    Public Overridable ReadOnly Property IsValid() As Boolean
      Get
        Return _validationRules.BrokenRules.ErrorCount = 0
      End Get
    End Property

    Public ReadOnly Property IsSavable() As Boolean
      Get
        Return IsDirty AndAlso IsValid
      End Get
    End Property

    Public ReadOnly Property BrokenRulesCollection() As Validation.BrokenRulesCollection
      Get
        Return _validationRules.BrokenRules
      End Get
    End Property

    Friend ReadOnly Property IsChild() As Boolean
      Get
        Return _isChild
      End Get
    End Property

    ''' <summary>The editable list that holds this child, if any.</summary>
    Protected ReadOnly Property Parent() As Object
      Get
        Return _parent
      End Get
    End Property

    Private ReadOnly Property IsChildObject() As Boolean Implements IUndoableObject.IsChildObject
      Get
        Return _isChild
      End Get
    End Property

    Private Shared Function ChildOf(ByVal value As Object) As IUndoableObject
      Dim child = TryCast(value, IUndoableObject)
      Return If(child IsNot Nothing AndAlso child.IsChildObject, child, Nothing)
    End Function

    Friend Sub SetParent(ByVal parent As Object)
      _parent = parent
    End Sub

    Protected Friend Sub MarkNew()
      _isNew = True
      _isDeleted = False
      MarkDirty(True)
    End Sub

    Protected Friend Sub MarkOld()
      _isNew = False
      MarkClean()
    End Sub

    ''' <summary>Marks the object changed and has the bound controls refresh every value.</summary>
    Protected Sub MarkDirty()
      MarkDirty(False)
    End Sub

    Protected Sub MarkDirty(ByVal suppressEvent As Boolean)
      _isDirty = True
      If Not suppressEvent Then OnPropertyChanged(String.Empty)
    End Sub

    Protected Sub MarkClean()
      _isDirty = False
    End Sub

    Protected Sub MarkAsChild()
      _isChild = True
    End Sub

    ''' <summary>Marks a child as deleted when its list lets it go.</summary>
    Friend Sub DeleteChild()
      _isDeleted = True
      MarkDirty(True)
    End Sub

#End Region

#Region " Rules and properties "

    Protected ReadOnly Property ValidationRules() As Validation.ValidationRules
      Get
        Return _validationRules
      End Get
    End Property

    Protected Overridable Sub AddBusinessRules()
    End Sub

    Protected Overridable Sub AddInstanceBusinessRules()
    End Sub

    Protected Overridable Sub AddAuthorizationRules()
    End Sub

    ''' <summary>
    ''' No caller declares any authorization rule (AddAuthorizationRules stays empty), so every
    ''' property may be read and written.
    ''' </summary>
    Public Function CanReadProperty(ByVal propertyName As String) As Boolean
      Return True
    End Function

    Public Function CanReadProperty(ByVal propertyName As String, ByVal throwOnFalse As Boolean) As Boolean
      Return CanReadProperty(propertyName)
    End Function

    Public Function CanWriteProperty(ByVal propertyName As String) As Boolean
      Return True
    End Function

    Public Function CanWriteProperty(ByVal propertyName As String, ByVal throwOnFalse As Boolean) As Boolean
      Return CanWriteProperty(propertyName)
    End Function

    ''' <summary>Checks the property's rules, marks the object dirty and tells the bound controls.</summary>
    Protected Sub PropertyHasChanged(ByVal propertyName As String)
      _validationRules.CheckRules(propertyName)
      MarkDirty(True)
      OnPropertyChanged(propertyName)
    End Sub

    Public Custom Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
      AddHandler(ByVal value As PropertyChangedEventHandler)
        _propertyChanged = DirectCast([Delegate].Combine(_propertyChanged, value), PropertyChangedEventHandler)
      End AddHandler
      RemoveHandler(ByVal value As PropertyChangedEventHandler)
        _propertyChanged = DirectCast([Delegate].Remove(_propertyChanged, value), PropertyChangedEventHandler)
      End RemoveHandler
      RaiseEvent(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If _propertyChanged IsNot Nothing Then _propertyChanged(sender, e)
      End RaiseEvent
    End Event

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private ReadOnly Property ErrorText() As String Implements IDataErrorInfo.Error
      Get
        Return If(IsValid, String.Empty, _validationRules.BrokenRules.ToString())
      End Get
    End Property

    Private ReadOnly Property ErrorFor(ByVal columnName As String) As String Implements IDataErrorInfo.Item
      Get
        Return _validationRules.BrokenRules.ErrorFor(columnName)
      End Get
    End Property

#End Region

#Region " Identity "

    ''' <summary>The object's identity: ToString, Equals and GetHashCode go through it.</summary>
    Protected Overridable Function GetIdValue() As Object
      Return Nothing
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      If obj Is Nothing OrElse obj.GetType() IsNot Me.GetType() Then Return False
      Dim id As Object = GetIdValue()
      If id Is Nothing Then Return ReferenceEquals(Me, obj)
      Return id.Equals(DirectCast(obj, BusinessBase).GetIdValue())
    End Function

    Public Overrides Function GetHashCode() As Integer
      Dim id As Object = GetIdValue()
      Return If(id Is Nothing, MyBase.GetHashCode(), id.GetHashCode())
    End Function

    Public Overrides Function ToString() As String
      Dim id As Object = GetIdValue()
      Return If(id Is Nothing, MyBase.ToString(), id.ToString())
    End Function

#End Region

#Region " Undo "

    ''' <summary>The fields the business class declares, except those marked NotUndoable.</summary>
    Private Function UndoableFields() As List(Of FieldInfo)
      Dim fields As New List(Of FieldInfo)
      Dim t As Type = Me.GetType()
      Do While t IsNot GetType(BusinessBase) AndAlso t.Assembly IsNot GetType(BusinessBase).Assembly
        For Each f In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
          If Not GetType([Delegate]).IsAssignableFrom(f.FieldType) AndAlso Not f.IsDefined(GetType(NotUndoableAttribute), False) Then fields.Add(f)
        Next
        t = t.BaseType
      Loop
      Return fields
    End Function

    Private Sub CopyState() Implements IUndoableObject.CopyState
      Dim fields = UndoableFields()
      Dim state(fields.Count + 2) As Object
      For i As Integer = 0 To fields.Count - 1
        state(i) = fields(i).GetValue(Me)
        If ChildOf(state(i)) IsNot Nothing Then ChildOf(state(i)).CopyState()
      Next
      state(fields.Count) = _isNew
      state(fields.Count + 1) = _isDeleted
      state(fields.Count + 2) = _isDirty
      _stateStack.Push(state)
    End Sub

    Private Sub UndoChanges() Implements IUndoableObject.UndoChanges
      If _stateStack.Count = 0 Then Return
      Dim state = _stateStack.Pop()
      Dim fields = UndoableFields()
      For i As Integer = 0 To fields.Count - 1
        fields(i).SetValue(Me, state(i))
        If ChildOf(state(i)) IsNot Nothing Then ChildOf(state(i)).UndoChanges()
      Next
      _isNew = CBool(state(fields.Count))
      _isDeleted = CBool(state(fields.Count + 1))
      _isDirty = CBool(state(fields.Count + 2))
      _validationRules.CheckRules()
      OnPropertyChanged(String.Empty)
    End Sub

    Private Sub AcceptChanges() Implements IUndoableObject.AcceptChanges
      If _stateStack.Count = 0 Then Return
      _stateStack.Pop()
      For Each f In UndoableFields()
        Dim child = ChildOf(f.GetValue(Me))
        If child IsNot Nothing Then child.AcceptChanges()
      Next
    End Sub

    ''' <summary>Remembers the current state, so CancelEdit can return to it.</summary>
    Public Sub BeginEdit()
      CopyState()
    End Sub

    ''' <summary>Returns to the state of the last BeginEdit; without one nothing changes.</summary>
    Public Sub CancelEdit()
      _bindingEdit = False
      UndoChanges()
    End Sub

    ''' <summary>Keeps the edits made since the last BeginEdit; without one nothing changes.</summary>
    Public Sub ApplyEdit()
      _bindingEdit = False
      AcceptChanges()
    End Sub

    Private Sub BindingBeginEdit() Implements IEditableObject.BeginEdit
      If _bindingEdit Then Return
      _bindingEdit = True
      CopyState()
    End Sub

    Private Sub BindingCancelEdit() Implements IEditableObject.CancelEdit
      If _bindingEdit Then CancelEdit()
    End Sub

    Private Sub BindingEndEdit() Implements IEditableObject.EndEdit
      If _bindingEdit Then ApplyEdit()
    End Sub

#End Region

#Region " Data portal "

    Protected Overridable Sub DataPortal_Insert()
      Throw New NotSupportedException(Me.GetType().Name & " does not insert itself.")
    End Sub

    Protected Overridable Sub DataPortal_Update()
      Throw New NotSupportedException(Me.GetType().Name & " does not update itself.")
    End Sub

    Protected Overridable Sub DataPortal_DeleteSelf()
      Throw New NotSupportedException(Me.GetType().Name & " does not delete itself.")
    End Sub

    ''' <summary>Called by the data portal when the object's data access has finished.</summary>
    Protected Overridable Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As DataPortalEventArgs)
    End Sub

    ''' <summary>Runs the insert, update or delete that the object's state calls for.</summary>
    Friend Sub SaveSelf()
      If _isDeleted Then
        If Not _isNew Then DataPortal_DeleteSelf()
        MarkNew()
      Else
        If _isNew Then DataPortal_Insert() Else DataPortal_Update()
        MarkOld()
      End If
    End Sub

#End Region

#Region " Copies "

    <OnDeserialized()> _
    Private Sub OnDeserializedHandler(ByVal context As StreamingContext)
      InitializeRules()
      OnDeserialized(context)
    End Sub

    ''' <summary>Called after a copy is read back, to hook events again.</summary>
    Protected Overridable Sub OnDeserialized(ByVal context As StreamingContext)
    End Sub

#End Region

  End Class

End Namespace
