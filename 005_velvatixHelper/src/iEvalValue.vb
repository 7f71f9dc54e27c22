''' <summary>
''' Read-only value paired with its runtime type, plus a ValueChanged event for announcing changes.
''' </summary>
Public Interface iEvalValue
    ReadOnly Property Value() As Object
    Event ValueChanged(ByVal Sender As Object, ByVal e As EventArgs)
    ReadOnly Property SystemType() As Type
End Interface
