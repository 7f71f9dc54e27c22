Imports System.Reflection

''' <summary>
''' The XML form of a business object for the audit log (ALOG): an element named after its class
''' with one child per readable public property of a plain type (text, number, date, flag).
''' </summary>
Friend Module OBJ2XML

    Function DoConvert(ByVal source As Object) As XElement
        Dim result As New XElement(source.GetType.Name)
        For Each p As PropertyInfo In source.GetType.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
            If p.CanRead AndAlso p.GetIndexParameters.Length = 0 AndAlso _
                (p.PropertyType.IsPrimitive OrElse p.PropertyType Is GetType(String) OrElse p.PropertyType Is GetType(Decimal) OrElse p.PropertyType Is GetType(Date)) Then
                result.Add(New XElement(p.Name, p.GetValue(source, Nothing)))
            End If
        Next
        Return result
    End Function

End Module
