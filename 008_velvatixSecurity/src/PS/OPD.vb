Option Strict On
Option Explicit On

Imports Csla
Imports Csla.Validation
Imports Csla.Data
Imports velvatix.Helper


Namespace PS
''' <summary>
''' One permission dictionary entry. Permission is the only editable field, and its identity is the
''' pos attribute.
''' </summary>
<Serializable()> _
Public Class OPD
    Inherits BusinessBase(Of OPD)

#Region " Business Properties and Methods "

    '  <summary>Declare key variable names for each field to be retrieved</summary>
    Private _pos As Integer = 0
    Private _id As String = String.Empty
    Private _group As String = String.Empty
    Private _module As String = String.Empty
    Private _function As String = String.Empty
    Private _action As String = String.Empty
    Private _permission As String = String.Empty

    '  <summary>
    '  Define properties for databinding
    '  </summary>

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Pos() As Integer
        Get
            Return _pos
        End Get
    End Property

    Public ReadOnly Property Id() As String
        Get
            Return _id
        End Get
    End Property

    Public ReadOnly Property Group() As String
        Get
            Return _group
        End Get
    End Property

    Public ReadOnly Property velvatixModule() As String
        Get
            Return _module
        End Get
    End Property

    Public ReadOnly Property velvatixFunction() As String
        Get
            Return _function
        End Get
    End Property

    Public ReadOnly Property Action() As String
        Get
            Return _action
        End Get
    End Property

    Public Property Permission() As String
        Get
            Return _permission
        End Get
        Set(ByVal Value As String)
            ' Nothing is treated as an empty string.
            If Value Is Nothing Then
                Value = String.Empty
            End If

            ' The comparison is made after upper-casing. Setting "y" over a stored "Y" does not
            ' raise PropertyHasChanged, and the value stays "Y".
            If Not _permission.Equals(Value.ToUpper) _
                Then

                _permission = Value.ToUpper
                PropertyHasChanged("Permission")

            End If
        End Set
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return _pos
    End Function

    '  <summary>Rules.  Only one rule can trigger on each property.  Thus the sequence is 
    '  important.  All rules report back through the Rule Context structure which contains the object, Description
    '  and Severity.</summary>
    '  <remarks>  Severity can have values such as Info, Pass, Warning or Error.</remarks>

    Private Sub AddSharedCommonRules()
        ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, New CommonRules.RegExRuleArgs("Permission", "^[YyNn\s]*$"))
    End Sub
    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()

        MyBase.AddBusinessRules()
    End Sub

#End Region

#Region " Factory Methods "

    '  <summary>Use DataPortal to get a new object.</summary>
    Friend Shared Function GetOPD( _
                            ByVal dr As System.Xml.XmlTextReader _
                             ) As OPD
        Return New OPD(dr)
    End Function

    Private Sub New(ByVal dr As System.Xml.XmlTextReader)
        ' Marked as a child, so an entry is saved only through its parent list.
        MarkAsChild() 'Note: All new instancnes must include the New that accepts the DR
        Fetch(dr)
    End Sub

    Private Sub Fetch(ByVal dr As System.Xml.XmlTextReader)

        FetchObject(dr)
        ' Entries loaded from the dictionary count as existing, not new.
        MarkOld()
        ValidationRules.CheckRules()

    End Sub

    Private Sub FetchObject(ByVal dr As System.Xml.XmlTextReader)
        _pos = CInt(dr.GetAttribute("pos"))
        _id = dr.GetAttribute("id")
        ' Group, module, function and action are resource keys in the dictionary and are turned
        ' into display text here. Id is kept as it stands.
        _group = SatResourceProxy.ResStr(dr.GetAttribute("group"))
        _module = SatResourceProxy.ResStr(dr.GetAttribute("module"))
        _function = SatResourceProxy.ResStr(dr.GetAttribute("function"))
        _action = SatResourceProxy.ResStr(dr.GetAttribute("action"))

    End Sub

#End Region

End Class
End Namespace
