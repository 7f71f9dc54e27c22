' Stand-in for Csla: the date that may be empty, as read by SafeDataReader.GetSmartDate.
Namespace Csla

  ''' <summary>
  ''' Holds SmartDate. velvatix.Helper has a SmartDate of its own and the files import both
  ''' namespaces, so this one is reached only as Csla.SmartDate: a type nested in a module is found
  ''' by a qualified name, but an imported namespace's own types win over it for the plain name.
  ''' </summary>
  Public Module SmartDates

    ''' <summary>A date whose empty value is the smallest (or the largest) date.</summary>
    <Serializable()> _
    Public Structure SmartDate

      Private ReadOnly _date As Date
      Private ReadOnly _emptyIsMax As Boolean
      Private ReadOnly _hasDate As Boolean

      Public Sub New(ByVal emptyIsMin As Boolean)
        _emptyIsMax = Not emptyIsMin
      End Sub

      Public Sub New(ByVal value As Date, ByVal emptyIsMin As Boolean)
        _emptyIsMax = Not emptyIsMin
        _date = value
        _hasDate = True
      End Sub

      Public ReadOnly Property EmptyIsMin() As Boolean
        Get
          Return Not _emptyIsMax
        End Get
      End Property

      Public ReadOnly Property [Date]() As Date
        Get
          If _hasDate Then Return _date
          Return If(_emptyIsMax, Date.MaxValue, Date.MinValue)
        End Get
      End Property

      ''' <summary>The short date, or an empty string for an empty date.</summary>
      Public ReadOnly Property Text() As String
        Get
          Return If(_hasDate, _date.ToString("d"), String.Empty)
        End Get
      End Property

      ''' <summary>The date for a database parameter: DBNull when empty.</summary>
      Public ReadOnly Property DBValue() As Object
        Get
          If _hasDate Then Return _date
          Return DBNull.Value
        End Get
      End Property

    End Structure

  End Module

End Namespace
