' Stand-in for Csla: editable, read-only, name/value and filtered lists of business objects.
Imports System.Runtime.Serialization

Namespace Csla

  ''' <summary>A list of child objects: keeps the removed ones for deletion and undoes with its parent.</summary>
  <Serializable()> _
  Public MustInherit Class BusinessListBase(Of T As BusinessListBase(Of T, C), C As Core.BusinessBase)
    Inherits BindingList(Of C)
    Implements Core.IUndoableObject

    Private ReadOnly _deletedList As New List(Of C)
    Private _isChild As Boolean
    Private ReadOnly _stateStack As New Stack(Of C()())
    <NonSerialized()> Private _removingItem As EventHandler(Of Core.RemovingItemEventArgs)

    ''' <summary>A list that makes its own new children (overrides AddNewCore) lets bound grids add rows.</summary>
    Protected Sub New()
      Dim addNew As MethodInfo = Me.GetType().GetMethod("AddNewCore", BindingFlags.Instance Or BindingFlags.NonPublic)
      If addNew.DeclaringType IsNot GetType(BindingList(Of C)) Then AllowNew = True
    End Sub

    ''' <summary>The removed children that were already stored, waiting for their delete.</summary>
    Protected ReadOnly Property DeletedList() As List(Of C)
      Get
        Return _deletedList
      End Get
    End Property

    Public Overridable ReadOnly Property IsDirty() As Boolean
      Get
        Return _deletedList.Count > 0 OrElse Me.Any(Function(child) child.IsDirty)
      End Get
    End Property

    Public Overridable ReadOnly Property IsValid() As Boolean
      Get
        Return Me.All(Function(child) child.IsValid)
      End Get
    End Property

    Protected Sub MarkAsChild()
      _isChild = True
    End Sub

    Public Overridable Function Save() As T
      If _isChild Then Throw New NotSupportedException("A child list is saved through its parent.")
      If Not IsValid Then Throw New Validation.ValidationException(Me.GetType().Name & " is not valid and can not be saved.")
      If Not IsDirty Then Return DirectCast(Me, T)
      Return DirectCast(DataPortal.Update(Me), T)
    End Function

    Public Overridable Function Clone() As T
      Return DirectCast(Core.ObjectCloner.Clone(Me), T)
    End Function

    Public Custom Event RemovingItem As EventHandler(Of Core.RemovingItemEventArgs)
      AddHandler(ByVal value As EventHandler(Of Core.RemovingItemEventArgs))
        _removingItem = DirectCast([Delegate].Combine(_removingItem, value), EventHandler(Of Core.RemovingItemEventArgs))
      End AddHandler
      RemoveHandler(ByVal value As EventHandler(Of Core.RemovingItemEventArgs))
        _removingItem = DirectCast([Delegate].Remove(_removingItem, value), EventHandler(Of Core.RemovingItemEventArgs))
      End RemoveHandler
      RaiseEvent(ByVal sender As Object, ByVal e As Core.RemovingItemEventArgs)
        If _removingItem IsNot Nothing Then _removingItem(sender, e)
      End RaiseEvent
    End Event

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal child As C)
      child.SetParent(Me)
      MyBase.InsertItem(index, child)
    End Sub

    ''' <summary>A removed child is marked deleted; one already stored waits in DeletedList.</summary>
    Protected Overrides Sub RemoveItem(ByVal index As Integer)
      Dim child As C = Me(index)
      RaiseEvent RemovingItem(Me, New Core.RemovingItemEventArgs(child))
      child.DeleteChild()
      If Not child.IsNew Then _deletedList.Add(child)
      MyBase.RemoveItem(index)
    End Sub

    Protected Overridable Sub DataPortal_Fetch(ByVal criteria As Object)
      Throw New NotSupportedException(Me.GetType().Name & " does not fetch itself.")
    End Sub

    Protected Overridable Sub DataPortal_Update()
      Throw New NotSupportedException(Me.GetType().Name & " does not update itself.")
    End Sub

#Region " Undo "

    Private ReadOnly Property IsChildObject() As Boolean Implements Core.IUndoableObject.IsChildObject
      Get
        Return _isChild
      End Get
    End Property

    Private Sub CopyState() Implements Core.IUndoableObject.CopyState
      _stateStack.Push(New C()() {Me.ToArray(), _deletedList.ToArray()})
      For Each child As Core.IUndoableObject In Me.Concat(_deletedList)
        child.CopyState()
      Next
    End Sub

    ''' <summary>Puts back the children and their values as they were at the copy.</summary>
    Private Sub UndoChanges() Implements Core.IUndoableObject.UndoChanges
      If _stateStack.Count = 0 Then Return
      Dim state = _stateStack.Pop()
      Items.Clear()
      For Each child In state(0)
        child.SetParent(Me)
        Items.Add(child)
      Next
      _deletedList.Clear()
      _deletedList.AddRange(state(1))
      For Each child As Core.IUndoableObject In state(0).Concat(state(1))
        child.UndoChanges()
      Next
      ResetBindings()
    End Sub

    Private Sub AcceptChanges() Implements Core.IUndoableObject.AcceptChanges
      If _stateStack.Count = 0 Then Return
      _stateStack.Pop()
      For Each child As Core.IUndoableObject In Me.Concat(_deletedList)
        child.AcceptChanges()
      Next
    End Sub

    Public Sub ApplyEdit()
      AcceptChanges()
    End Sub

#End Region

    <OnDeserialized()> _
    Private Sub OnDeserializedHandler(ByVal context As StreamingContext)
      For Each child In Me
        child.SetParent(Me)
      Next
      OnDeserialized(context)
    End Sub

    ''' <summary>Called after a copy is read back, to hook events again.</summary>
    Protected Overridable Sub OnDeserialized(ByVal context As StreamingContext)
    End Sub

  End Class

  ''' <summary>A list that refuses changes while IsReadOnly is set (the default).</summary>
  <Serializable()> _
  Public MustInherit Class ReadOnlyListBase(Of T As ReadOnlyListBase(Of T, C), C)
    Inherits BindingList(Of C)

    Private _isReadOnly As Boolean

    Protected Sub New()
      IsReadOnly = True
    End Sub

    Public Property IsReadOnly() As Boolean
      Get
        Return _isReadOnly
      End Get
      Protected Set(ByVal value As Boolean)
        _isReadOnly = value
        AllowNew = Not value
        AllowEdit = Not value
        AllowRemove = Not value
      End Set
    End Property

    Private Sub CheckWritable()
      If _isReadOnly Then Throw New NotSupportedException("The list is read only.")
    End Sub

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As C)
      CheckWritable()
      MyBase.InsertItem(index, item)
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
      CheckWritable()
      MyBase.RemoveItem(index)
    End Sub

    Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As C)
      CheckWritable()
      MyBase.SetItem(index, item)
    End Sub

    Protected Overrides Sub ClearItems()
      CheckWritable()
      MyBase.ClearItems()
    End Sub

    Protected Overridable Sub DataPortal_Fetch(ByVal criteria As Object)
      Throw New NotSupportedException(Me.GetType().Name & " does not fetch itself.")
    End Sub

  End Class

  ''' <summary>A read-only list of key/value pairs.</summary>
  <Serializable()> _
  Public MustInherit Class NameValueListBase(Of K, V)
    Inherits ReadOnlyListBase(Of NameValueListBase(Of K, V), NameValuePair)

    <Serializable()> _
    Public Class NameValuePair

      Private ReadOnly _key As K
      Private ReadOnly _value As V

      Public Sub New(ByVal key As K, ByVal value As V)
        _key = key
        _value = value
      End Sub

      Public ReadOnly Property Key() As K
        Get
          Return _key
        End Get
      End Property

      Public ReadOnly Property Value() As V
        Get
          Return _value
        End Get
      End Property

    End Class

    ''' <summary>Names the list type to fetch.</summary>
    <Serializable()> _
    Protected Class Criteria

      ''' <summary>
      ''' The collection type passed in is discarded in this stub, unlike Csla, whose
      ''' NameValueListBase.Criteria keeps it for the fetch.
      ''' </summary>
      Public Sub New(ByVal collectionType As Type)
      End Sub

    End Class

    Public Function ContainsKey(ByVal key As K) As Boolean
      Return Me.Any(Function(pair) Object.Equals(pair.Key, key))
    End Function

    ''' <summary>The value of the first pair with that key, or the default value.</summary>
    Public Function Value(ByVal key As K) As V
      Dim pair = Me.FirstOrDefault(Function(p) Object.Equals(p.Key, key))
      Return If(pair Is Nothing, Nothing, pair.Value)
    End Function

  End Class

  ''' <summary>A view of a list that shows only the items whose property holds the filter text.</summary>
  Public Class FilteredBindingList(Of T)
    Implements IEnumerable(Of T)

    Private ReadOnly _source As IList(Of T)
    Private _propertyName As String
    Private _filter As Object

    Public Sub New(ByVal source As IList(Of T))
      _source = source
    End Sub

    Public Sub ApplyFilter(ByVal propertyName As String, ByVal filter As Object)
      _propertyName = propertyName
      _filter = filter
    End Sub

    Private Function Shows(ByVal item As T) As Boolean
      If _filter Is Nothing Then Return True
      Dim value As String = Convert.ToString(CallByName(item, _propertyName, CallType.Get))
      Return value IsNot Nothing AndAlso value.Contains(_filter.ToString())
    End Function

    ''' <summary>
    ''' This stub is only enumerable and tests every source item again on each enumeration, unlike
    ''' Csla, whose FilteredBindingList is a bindable list with indexed access and change
    ''' notification over its source.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
      Return _source.Where(AddressOf Shows).GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function

  End Class

End Namespace
