' Stand-in for Csla: validation rules, broken rules and the common rules the business objects use.
Imports System.Collections.ObjectModel
Imports System.Text.RegularExpressions

Namespace Csla.Validation

  ''' <summary>
  ''' Only Error and Warning are named here, while Csla's RuleSeverity also has Information.
  ''' </summary>
  Public Enum RuleSeverity
    [Error]
    Warning
  End Enum

  ''' <summary>A rule method: True when the rule holds for the property named in e.</summary>
  Public Delegate Function RuleHandler(ByVal target As Object, ByVal e As RuleArgs) As Boolean

  Public Delegate Function RuleHandler(Of T, R As RuleArgs)(ByVal target As T, ByVal e As R) As Boolean

  ''' <summary>The property a rule checks; the rule fills Description, Severity and StopProcessing.</summary>
  Public Class RuleArgs

    Private ReadOnly _propertyName As String
    Private _description As String
    Private _severity As RuleSeverity = RuleSeverity.Error
    Private _stopProcessing As Boolean

    Public Sub New(ByVal propertyName As String)
      _propertyName = propertyName
    End Sub

    Public ReadOnly Property PropertyName() As String
      Get
        Return _propertyName
      End Get
    End Property

    Public Property Description() As String
      Get
        Return _description
      End Get
      Set(ByVal value As String)
        _description = value
      End Set
    End Property

    Public Property Severity() As RuleSeverity
      Get
        Return _severity
      End Get
      Set(ByVal value As RuleSeverity)
        _severity = value
      End Set
    End Property

    ''' <summary>Set by a failing rule to skip the remaining rules of the property.</summary>
    Public Property StopProcessing() As Boolean
      Get
        Return _stopProcessing
      End Get
      Set(ByVal value As Boolean)
        _stopProcessing = value
      End Set
    End Property

  End Class

  <Serializable()> _
  Public Class BrokenRule

    Private ReadOnly _ruleName As String
    Private ReadOnly _description As String
    Private ReadOnly _property As String
    Private ReadOnly _severity As RuleSeverity

    Friend Sub New(ByVal ruleName As String, ByVal e As RuleArgs)
      _ruleName = ruleName
      _description = e.Description
      _property = e.PropertyName
      _severity = e.Severity
    End Sub

    Public ReadOnly Property RuleName() As String
      Get
        Return _ruleName
      End Get
    End Property

    Public ReadOnly Property Description() As String
      Get
        Return _description
      End Get
    End Property

    Public ReadOnly Property [Property]() As String
      Get
        Return _property
      End Get
    End Property

    Public ReadOnly Property Severity() As RuleSeverity
      Get
        Return _severity
      End Get
    End Property

  End Class

  ''' <summary>The rules an object currently breaks; ToString lists their descriptions, one a line.</summary>
  <Serializable()> _
  Public Class BrokenRulesCollection
    Inherits ReadOnlyCollection(Of BrokenRule)

    Friend Sub New()
      MyBase.New(New List(Of BrokenRule))
    End Sub

    Friend Sub Remove(ByVal ruleName As String)
      For i As Integer = Items.Count - 1 To 0 Step -1
        If Items(i).RuleName = ruleName Then Items.RemoveAt(i)
      Next
    End Sub

    Friend Sub Add(ByVal rule As BrokenRule)
      Remove(rule.RuleName)
      Items.Add(rule)
    End Sub

    Friend ReadOnly Property ErrorCount() As Integer
      Get
        Return Items.Where(Function(r) r.Severity = RuleSeverity.Error).Count()
      End Get
    End Property

    Friend Function ErrorFor(ByVal propertyName As String) As String
      Dim rule = Items.FirstOrDefault(Function(r) r.Severity = RuleSeverity.Error AndAlso r.Property = propertyName)
      Return If(rule Is Nothing, String.Empty, rule.Description)
    End Function

    Public Overrides Function ToString() As String
      Return String.Join(Environment.NewLine, Items.Select(Function(r) r.Description))
    End Function

  End Class

  ''' <summary>Thrown when an object that breaks its rules is saved.</summary>
  <Serializable()> _
  Public Class ValidationException
    Inherits Exception

    Public Sub New(ByVal message As String)
      MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal innerException As Exception)
      MyBase.New(message, innerException)
    End Sub

  End Class

  ''' <summary>
  ''' The rules of one business object, by property. Rules of a property run in order of priority
  ''' (lowest number first); once a rule fails, rules of a later priority are skipped.
  ''' </summary>
  <Serializable()> _
  Public Class ValidationRules

    Private Class RuleMethod
      Public Handler As Func(Of Object, RuleArgs, Boolean)
      Public Args As RuleArgs
      Public Priority As Integer
      Public Name As String
    End Class

    <NonSerialized()> Private _target As Object
    <NonSerialized()> Private _rules As List(Of RuleMethod)
    <NonSerialized()> Private _dependants As Dictionary(Of String, List(Of String))
    Private ReadOnly _broken As New BrokenRulesCollection

    Friend Sub New(ByVal target As Object)
      SetTarget(target)
    End Sub

    ''' <summary>Binds the rules to their object again, empty, as after a copy.</summary>
    Friend Sub SetTarget(ByVal target As Object)
      _target = target
      _rules = New List(Of RuleMethod)
      _dependants = New Dictionary(Of String, List(Of String))
    End Sub

    Friend ReadOnly Property BrokenRules() As BrokenRulesCollection
      Get
        Return _broken
      End Get
    End Property

    Public Sub AddRule(ByVal handler As RuleHandler, ByVal propertyName As String)
      AddRule(handler, New RuleArgs(propertyName), 0)
    End Sub

    Public Sub AddRule(ByVal handler As RuleHandler, ByVal propertyName As String, ByVal priority As Integer)
      AddRule(handler, New RuleArgs(propertyName), priority)
    End Sub

    Public Sub AddRule(ByVal handler As RuleHandler, ByVal args As RuleArgs)
      AddRule(handler, args, 0)
    End Sub

    Public Sub AddRule(ByVal handler As RuleHandler, ByVal args As RuleArgs, ByVal priority As Integer)
      Add(Function(t, e) handler(t, e), args, priority, handler.Method.Name)
    End Sub

    Public Sub AddRule(Of T)(ByVal handler As RuleHandler(Of T, RuleArgs), ByVal propertyName As String)
      AddRule(Of T, RuleArgs)(handler, New RuleArgs(propertyName), 0)
    End Sub

    Public Sub AddRule(Of T)(ByVal handler As RuleHandler(Of T, RuleArgs), ByVal propertyName As String, ByVal priority As Integer)
      AddRule(Of T, RuleArgs)(handler, New RuleArgs(propertyName), priority)
    End Sub

    Public Sub AddRule(Of T, R As RuleArgs)(ByVal handler As RuleHandler(Of T, R), ByVal args As R)
      AddRule(Of T, R)(handler, args, 0)
    End Sub

    Public Sub AddRule(Of T, R As RuleArgs)(ByVal handler As RuleHandler(Of T, R), ByVal args As R, ByVal priority As Integer)
      Add(Function(target, e) handler(DirectCast(target, T), DirectCast(e, R)), args, priority, handler.Method.Name)
    End Sub

    ''' <summary>A rule of this object alone; every object here keeps its own rules anyway.</summary>
    Public Sub AddInstanceRule(ByVal handler As RuleHandler, ByVal propertyName As String)
      AddRule(handler, propertyName)
    End Sub

    Private Sub Add(ByVal handler As Func(Of Object, RuleArgs, Boolean), ByVal args As RuleArgs, ByVal priority As Integer, ByVal methodName As String)
      Dim rule As New RuleMethod With {.Handler = handler, .Args = args, .Priority = priority}
      rule.Name = String.Format("rule://{0}/{1}/{2}", methodName, args.PropertyName, _rules.Count)
      _rules.Add(rule)
    End Sub

    ''' <summary>Checking propertyName also checks dependantPropertyName.</summary>
    Public Sub AddDependantProperty(ByVal propertyName As String, ByVal dependantPropertyName As String)
      If Not _dependants.ContainsKey(propertyName) Then _dependants(propertyName) = New List(Of String)
      If Not _dependants(propertyName).Contains(dependantPropertyName) Then _dependants(propertyName).Add(dependantPropertyName)
    End Sub

    Public Sub CheckRules()
      For Each name In _rules.Select(Function(r) r.Args.PropertyName).Distinct().ToList()
        CheckProperty(name)
      Next
    End Sub

    Public Sub CheckRules(ByVal propertyName As String)
      CheckProperty(propertyName)
      If _dependants.ContainsKey(propertyName) Then
        For Each dependant In _dependants(propertyName)
          CheckProperty(dependant)
        Next
      End If
    End Sub

    Private Sub CheckProperty(ByVal propertyName As String)
      Dim failedAt As Integer? = Nothing
      Dim stopped As Boolean = False
      For Each rule In _rules.Where(Function(r) r.Args.PropertyName = propertyName).OrderBy(Function(r) r.Priority)
        If stopped OrElse (failedAt.HasValue AndAlso rule.Priority > failedAt.Value) Then
          _broken.Remove(rule.Name)
          Continue For
        End If
        rule.Args.Severity = RuleSeverity.Error
        rule.Args.StopProcessing = False
        If rule.Handler(_target, rule.Args) Then
          _broken.Remove(rule.Name)
        Else
          _broken.Add(New BrokenRule(rule.Name, rule.Args))
          If rule.Args.Severity = RuleSeverity.Error AndAlso Not failedAt.HasValue Then failedAt = rule.Priority
          stopped = rule.Args.StopProcessing
        End If
      Next
    End Sub

  End Class

  ''' <summary>The common rules: required text, maximum length, regular expression.</summary>
  Public NotInheritable Class CommonRules

    Private Sub New()
    End Sub

    Private Shared Function Text(ByVal target As Object, ByVal e As RuleArgs) As String
      Return Convert.ToString(CallByName(target, e.PropertyName, CallType.Get))
    End Function

    Public Shared Function StringRequired(ByVal target As Object, ByVal e As RuleArgs) As Boolean
      If Text(target, e).Length > 0 Then Return True
      e.Description = String.Format("{0} required", e.PropertyName)
      Return False
    End Function

    Public Class MaxLengthRuleArgs
      Inherits RuleArgs

      Private ReadOnly _maxLength As Integer

      Public Sub New(ByVal propertyName As String, ByVal maxLength As Integer)
        MyBase.New(propertyName)
        _maxLength = maxLength
      End Sub

      Public ReadOnly Property MaxLength() As Integer
        Get
          Return _maxLength
        End Get
      End Property

    End Class

    Public Shared Function StringMaxLength(ByVal target As Object, ByVal e As RuleArgs) As Boolean
      Dim max As Integer = DirectCast(e, MaxLengthRuleArgs).MaxLength
      If Text(target, e).Length <= max Then Return True
      e.Description = String.Format("{0} can not exceed {1} characters", e.PropertyName, max)
      Return False
    End Function

    Public Class RegExRuleArgs
      Inherits RuleArgs

      Private ReadOnly _regEx As Regex

      Public Sub New(ByVal propertyName As String, ByVal pattern As String)
        MyBase.New(propertyName)
        _regEx = New Regex(pattern)
      End Sub

      Public ReadOnly Property RegEx() As Regex
        Get
          Return _regEx
        End Get
      End Property

    End Class

    ''' <summary>Holds when the expression matches somewhere in the text; patterns anchor themselves.</summary>
    Public Shared Function RegExMatch(ByVal target As Object, ByVal e As RuleArgs) As Boolean
      If DirectCast(e, RegExRuleArgs).RegEx.IsMatch(Text(target, e)) Then Return True
      e.Description = String.Format("{0} does not match the expected format", e.PropertyName)
      Return False
    End Function

  End Class

End Namespace
