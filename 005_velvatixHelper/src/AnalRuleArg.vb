' Extends CSLA's RuleArgs so a validation rule receives an analysis category alongside the
' property name, both fixed when the object is constructed.
Imports Csla.Validation

Public Class AnalRuleArg

    Inherits RuleArgs

    Private _analysisCategory As String
    Public ReadOnly Property AnalysisCategory() As String
        Get
            Return _analysisCategory
        End Get
    End Property

    Public Sub New(ByVal PropertyName As String, ByVal AnalysisCategory As String)
        MyBase.New(PropertyName)
        _analysisCategory = AnalysisCategory
    End Sub

End Class
