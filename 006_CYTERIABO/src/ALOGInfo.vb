' Read-only view of one audit-log row, built from a SafeDataReader by the friend factory.
' CompareTo rebuilds the other entry's source, timestamp, data key and operator by splitting its
' colon-joined string identity, the form GetIdValue produces. It then compares field by field in
' that order.
Imports Csla
Imports Csla.Data
Imports CYTERIA.BO.Common
Imports velvatix.Helper
Imports velvatix.Helper.jalratoExtensions
Imports System.Text.RegularExpressions


<Serializable()> _
Public Class ALOGInfo
    Inherits ReadOnlyBase(Of ALOGInfo)
    Implements IComparable

#Region " Business Methods "

    Private _source As String = String.Empty
    Private _timeStamp As Date
    Private _dataKey As String = String.Empty
    Private _operator As String = String.Empty
    Private _activity As String = String.Empty
    Private _workstation As String = String.Empty
    Private _auditData As String = String.Empty

    ReadOnly Property Source() As String
        Get
            Return _source
        End Get
    End Property

    ReadOnly Property TimeStamp() As Date
        Get
            Return _timeStamp
        End Get
    End Property

    ReadOnly Property DataKey() As String
        Get
            Return _dataKey
        End Get
    End Property

    ReadOnly Property [Operator]() As String
        Get
            Return _operator
        End Get
    End Property

    ReadOnly Property Activity() As String
        Get
            Return _activity
        End Get
    End Property

    ReadOnly Property Workstation() As String
        Get
            Return _workstation
        End Get
    End Property

    ''' <summary>
    ''' Exposes the audit text only when the source is "CJ2LA", ignoring case; any other source
    ''' gives an empty string, while AuditData always returns the raw text.
    ''' </summary>
    ReadOnly Property Message() As String
        Get
            Return IIf(_source.Equals("CJ2LA", StringComparison.OrdinalIgnoreCase), _auditData, String.Empty)
        End Get
    End Property

    Function AuditData() As String
        Return _auditData
    End Function


    ' True object identity 
    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}:{1}:{2}:{3}", _source.Trim, _timeStamp.ToDateTimeString, _dataKey.Trim, _
               _operator.Trim)
    End Function

    Public Function CompareTo(ByVal IDObject As Object) As Integer _
     Implements System.IComparable.CompareTo
        ' Expects the other object's ToString to give "source:timestamp:key:operator". The pattern
        ' takes the text before the first colon plus each run after a colon, so "A:T:K:O" yields
        ' A, T, K, O. A colon inside any field shifts later fields, and fewer than four parts
        ' makes matches(3) fail.
        Dim s As String = IDObject.ToString

        Dim matches As MatchCollection
        matches = Regex.Matches(s, "(?<=[\:])[^\:]*|^[^\:]*")
        Dim thatSource As String = matches(0).Value.Trim
        ' Implicit conversion of the text to Date, parsed with the current culture.
        Dim thatTS As Date = matches(1).Value
        Dim thatDK As String = matches(2).Value.Trim

        Dim thatOp As String = matches(3).Value.Trim

        ' Trimmed strings compare with < and >; the first differing field decides, and 0 means all
        ' four match.
        If _source.Trim < thatSource Then Return -1
        If _source.Trim > thatSource Then Return 1

        If _timeStamp < thatTS Then Return -1
        If _timeStamp > thatTS Then Return 1

        If _dataKey.Trim < thatDK Then Return -1
        If _dataKey.Trim > thatDK Then Return 1

        If _operator.Trim < thatOp Then Return -1
        If _operator.Trim > thatOp Then Return 1

        Return 0
    End Function
#End Region

#Region " Factory Methods "

    Friend Shared Function GetALOGInfo(ByVal dr As SafeDataReader) As ALOGInfo
        Return New ALOGInfo(dr)
    End Function

    ''' <summary>
    ''' Placeholder with empty strings and the default Date.
    ''' </summary>
    Friend Shared Function EmptyALOGInfo() As ALOGInfo
        Dim obj As New ALOGInfo
        Return obj
    End Function

    ''' <summary>
    ''' Each column is trimmed on load, so identities and comparisons use trimmed values.
    ''' </summary>
    Private Sub New(ByVal dr As SafeDataReader)
        _source = dr.GetString("SOURCE").Trim
        _timeStamp = dr.GetDateTime("TIME_STAMP")
        _dataKey = dr.GetString("DATA_KEY").Trim
        _operator = dr.GetString("OPERATOR").Trim
        _activity = dr.GetString("ACTIVITY").Trim
        _workstation = dr.GetString("WORKSTATION").Trim
        _auditData = dr.GetString("AUDIT_DATA").Trim
    End Sub

    Private Sub New()
        ' empty object
    End Sub

#End Region

End Class
