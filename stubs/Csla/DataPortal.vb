' Stand-in for Csla: the data portal, run in this process.
Namespace Csla

  ''' <summary>Marks a DataPortal_XYZ method that runs on the client; here every method does.</summary>
  <AttributeUsage(AttributeTargets.Method)> _
  Public NotInheritable Class RunLocalAttribute
    Inherits Attribute
  End Class

  ''' <summary>Passed to DataPortal_OnDataPortalInvokeComplete.</summary>
  Public Class DataPortalEventArgs
    Inherits EventArgs
  End Class

  ''' <summary>Thrown when a business object's data access fails; InnerException holds the cause.</summary>
  <Serializable()> _
  Public Class DataPortalException
    Inherits Exception

    Public Sub New(ByVal message As String, ByVal innerException As Exception)
      MyBase.New(message, innerException)
    End Sub

  End Class

  ''' <summary>
  ''' Creates, fetches, saves and deletes business objects by calling their own DataPortal_XYZ
  ''' methods (of any access level, the overload chosen by the criteria's type) in this process.
  ''' </summary>
  Public NotInheritable Class DataPortal

    Private Sub New()
    End Sub

    Public Shared Function Create(Of T)() As T
      Dim obj As Object = NewObject(GetType(T))
      Return DirectCast(Run(obj, "Create", Sub() CallMethod(obj, "DataPortal_Create", False, Nothing)), T)
    End Function

    Public Shared Function Create(Of T)(ByVal criteria As Object) As T
      Dim obj As Object = NewObject(GetType(T))
      Return DirectCast(Run(obj, "Create", Sub() CallMethod(obj, "DataPortal_Create", True, criteria)), T)
    End Function

    Public Shared Function Fetch(Of T)(ByVal criteria As Object) As T
      Dim obj As Object = NewObject(GetType(T))
      If TypeOf obj Is Core.BusinessBase Then DirectCast(obj, Core.BusinessBase).MarkOld()
      Return DirectCast(Run(obj, "Fetch", Sub() CallMethod(obj, "DataPortal_Fetch", True, criteria)), T)
    End Function

    ''' <summary>Deletes the object that the criteria (a class nested in its type) names.</summary>
    Public Shared Sub Delete(ByVal criteria As Object)
      Dim objectType As Type = criteria.GetType().DeclaringType
      If objectType Is Nothing Then Throw New ArgumentException("The criteria class must be nested in the business class.")
      Dim obj As Object = NewObject(objectType)
      Run(obj, "Delete", Sub() CallMethod(obj, "DataPortal_Delete", True, criteria))
    End Sub

    ''' <summary>
    ''' Saves an editable object: DataPortal_Insert, DataPortal_Update or DataPortal_DeleteSelf by
    ''' its state, then it is marked old and clean (or new, once deleted). A list runs its
    ''' DataPortal_Update. Returns the same object.
    ''' </summary>
    Public Shared Function Update(ByVal obj As Object) As Object
      If TypeOf obj Is Core.BusinessBase Then
        Return Run(obj, "Update", AddressOf DirectCast(obj, Core.BusinessBase).SaveSelf)
      End If
      Return Run(obj, "Update", Sub() CallMethod(obj, "DataPortal_Update", False, Nothing))
    End Function

    Public Shared Function Execute(Of T As CommandBase)(ByVal obj As T) As T
      Return DirectCast(Run(obj, "Execute", Sub() CallMethod(obj, "DataPortal_Execute", False, Nothing)), T)
    End Function

    Private Shared Function NewObject(ByVal objectType As Type) As Object
      Dim obj As Object = Activator.CreateInstance(objectType, True)
      If TypeOf obj Is Core.BusinessBase Then DirectCast(obj, Core.BusinessBase).MarkNew()
      Return obj
    End Function

    ''' <summary>Runs the work as the server would, then the object's invoke-complete hook.</summary>
    Private Shared Function Run(ByVal obj As Object, ByVal operation As String, ByVal work As Action) As Object
      Dim location = ApplicationContext.ExecutionLocation
      ApplicationContext.SetExecutionLocation(ApplicationContext.ExecutionLocations.Server)
      Try
        work()
        CallHook(obj, "DataPortal_OnDataPortalInvokeComplete", New DataPortalEventArgs)
        Return obj
      Catch ex As Exception
        Dim cause As Exception = ex
        If TypeOf cause Is TargetInvocationException AndAlso cause.InnerException IsNot Nothing Then cause = cause.InnerException
        If TypeOf cause Is DataPortalException Then Throw cause
        Throw New DataPortalException(String.Format("DataPortal.{0} failed ({1})", operation, cause.Message), cause)
      Finally
        ApplicationContext.SetExecutionLocation(location)
      End Try
    End Function

    Private Shared Sub CallHook(ByVal obj As Object, ByVal name As String, ByVal e As DataPortalEventArgs)
      Dim m As MethodInfo = FindMethod(obj.GetType(), name, True, e)
      If m IsNot Nothing Then m.Invoke(obj, New Object() {e})
    End Sub

    Private Shared Sub CallMethod(ByVal obj As Object, ByVal name As String, ByVal hasCriteria As Boolean, ByVal criteria As Object)
      Dim m As MethodInfo = FindMethod(obj.GetType(), name, hasCriteria, criteria)
      If m Is Nothing Then
        Throw New NotSupportedException(String.Format("{0} has no {1} for {2}.", obj.GetType().Name, name, If(criteria Is Nothing, "no criteria", criteria.GetType().Name)))
      End If
      m.Invoke(obj, If(m.GetParameters().Length = 0, Nothing, New Object() {criteria}))
    End Sub

    ''' <summary>
    ''' The method of that name declared closest to the object's own type that takes the criteria:
    ''' the overload with the most specific parameter type. Without criteria, a method with no
    ''' parameter, else one whose parameter can be Nothing.
    ''' </summary>
    Private Shared Function FindMethod(ByVal objectType As Type, ByVal name As String, ByVal hasCriteria As Boolean, ByVal criteria As Object) As MethodInfo
      Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly
      Dim t As Type = objectType
      Do While t IsNot Nothing
        Dim best As MethodInfo = Nothing
        For Each m In t.GetMethods(flags)
          If m.Name <> name Then Continue For
          Dim ps = m.GetParameters()
          If ps.Length = 0 AndAlso Not hasCriteria Then Return m
          If ps.Length <> 1 Then Continue For
          Dim pt As Type = ps(0).ParameterType
          Dim fits As Boolean = If(criteria Is Nothing, Not pt.IsValueType, pt.IsInstanceOfType(criteria))
          If fits AndAlso (best Is Nothing OrElse best.GetParameters()(0).ParameterType.IsAssignableFrom(pt)) Then best = m
        Next
        If best IsNot Nothing Then Return best
        t = t.BaseType
      Loop
      Return Nothing
    End Function

  End Class

End Namespace
