' Read-only snapshot of one UTR row, built by UTRInfoList from an SSINSTALs row by unpacking
' SUN_DATA with the same ClassSchema keys that UTR writes. Besides the raw fields it exposes IInfo
' views: Code is the user code, Description is the current activity, and LookUp is the login time.
Imports Csla
Imports Csla.Data
Imports System.ComponentModel
Imports velvatix.Helper
Imports velvatix.Security

Namespace PS
''' <summary>
''' User Track Record Information Read Only Object 
''' </summary>
<Serializable()> _
Public Class UTRInfo
    Inherits ReadOnlyBase(Of UTRInfo)
    Implements IComparable
    Implements IInfo

#Region " Properties "

    Private _odCode As String = String.Empty
    Private _loginTime As Date = DateTime.MinValue
    Private _loginAttempt As String = String.Empty
    Private _workStation As String = String.Empty
    Private _currentActivity As String = String.Empty

    Public ReadOnly Property OdCode() As String
        Get
            Return _odCode
        End Get
    End Property
    ''' <summary>
    ''' Looks the name up through ODInfoList on every read; this class stores no name of its own.
    ''' </summary>
    Public ReadOnly Property Name() As String
        Get
            Return velvatix.Security.PS.ODInfoList.GetName(_odCode)
        End Get
    End Property
    ''' <summary>
    ''' A MinValue time renders as "0001-01-01 00:00:00".
    ''' </summary>
    Public ReadOnly Property LoginTime() As String
        Get
            Return _loginTime.ToString("yyyy-MM-dd HH:mm:ss")
        End Get
    End Property

    Public ReadOnly Property LoginAttempt() As String
        Get
            Return _loginAttempt
        End Get
    End Property

    Public ReadOnly Property WorkStation() As String
        Get
            Return _workStation
        End Get
    End Property

    Public ReadOnly Property CurrentActivity() As String
        Get
            Return _currentActivity
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return _odCode
    End Function

#End Region

#Region "IComparable Implementation"
    ''' <summary>
    ''' Uses the same trimmed comparison as UTR.CompareTo; UTRInfoList.ContainsCode finds entries by
    ''' a result of 0.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal IDObject As Object) As Integer Implements System.IComparable.CompareTo
        Dim ID As String = IDObject.ToString()
        Dim KeyCode As String = ID.ToString().Trim()
        If _odCode.Trim() < KeyCode Then
            Return -1
        ElseIf _odCode.Trim() > KeyCode Then
            Return 1
        Else
            Return 0
        End If
    End Function
#End Region

#Region " Factory Methods "
    Public ReadOnly Property Code() As String Implements IInfo.Code
        Get
            Return _odCode
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements IInfo.Description
        Get
            Return _currentActivity
        End Get
    End Property
    Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
        Get
            ' Uses the default, culture-dependent Date format, unlike the fixed pattern of
            ' LoginTime.
            Return _loginTime.ToString
        End Get
    End Property

    Public Sub InvalidateCache() Implements IInfo.InvalidateCache
        UTRInfoList.InvalidateCache()
    End Sub
    ''' <summary>
    ''' Friend factory that UTRInfoList.DataPortal_Fetch calls once for each row.
    ''' </summary>
    Friend Shared Function GetUTRInfo(ByVal dr As SSINSTAL) As UTRInfo
        Return New UTRInfo(dr)
    End Function
    ''' <summary>
    ''' All-empty info, returned by UTRInfoList lookups when no code matches.
    ''' </summary>
    Friend Shared Function EmptyUTRInfo() As UTRInfo
        Return New UTRInfo
    End Function
    Private Sub New(ByVal _UTR As SSINSTAL)
        ' The user code is read from INS_KEY through the schema helper, while the other fields
        ' come from SUN_DATA.
        _odCode = ClassSchema(Of UTR).GetSubData("_odCode", _UTR.INS_KEY).TrimEnd
        If Not Date.TryParse(ClassSchema(Of UTR).GetSubData("_loginTime", _UTR.SUN_DATA).TrimEnd, _loginTime) Then
            _loginTime = DateTime.MinValue
        End If
        _loginAttempt = ClassSchema(Of UTR).GetSubData("_loginAttempt", _UTR.SUN_DATA).TrimEnd
        _workStation = ClassSchema(Of UTR).GetSubData("_workStation", _UTR.SUN_DATA).TrimEnd
        _currentActivity = ClassSchema(Of UTR).GetSubData("_currentActivity", _UTR.SUN_DATA).TrimEnd
    End Sub
    Private Sub New() ' require use of factory methods
    End Sub
#End Region

End Class
End Namespace
