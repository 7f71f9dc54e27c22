''' <summary>
''' Groups action-name strings as Const members, each value spelled exactly like its identifier, so
''' callers can write Act.POST instead of repeating the literal.
''' </summary>
Public Class Act

#Region "Public constants"
    Public Const CANCEL As String = "CANCEL"
    Public Const COPY As String = "COPY"
    Public Const CREATE As String = "CREATE"
    Public Const DELETE As String = "DELETE"
    Public Const EXAMINE As String = "EXAMINE"
    Public Const HOLD As String = "HOLD"
    Public Const OK As String = "OK"
    Public Const POST As String = "POST"
    Public Const REPORT As String = "REPORT"
    Public Const VIEW As String = "VIEW"

#End Region
End Class
