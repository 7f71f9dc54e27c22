Imports System.Reflection

''' <summary>
''' Calls a method by its name on an object, through VB late binding.
''' </summary>
Public Module velvatixMethodCaller
    Public Function CallMethod(ByVal target As Object, ByVal methodName As String, ByVal ParamArray args() As Object) As Object
        Return CallByName(target, methodName, CallType.Method, args)
    End Function

    ''' <summary>
    ''' Gives Nothing when the object has no public method of that name.
    ''' </summary>
    Public Function CallMethodIfImplemented(ByVal target As Object, ByVal methodName As String, ByVal ParamArray args() As Object) As Object
        If target Is Nothing OrElse target.GetType.GetMember(methodName, MemberTypes.Method, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.IgnoreCase).Length = 0 Then Return Nothing
        Return CallMethod(target, methodName, args)
    End Function
End Module
