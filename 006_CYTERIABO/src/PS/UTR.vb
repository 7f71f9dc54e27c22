' Keeps one record per signed-in user code in the shared SSINSTALs table under the tag "UTR", with
' the login time, workstation, login attempt and current activity packed into a single SUN_DATA
' string through ClassSchema. The shared event methods are the entry points. Login creates the
' record or refuses a second login from another machine, activity updates an existing record, and
' logout and ClearUsers delete records. Every path goes through the CSLA factory methods, which
' reach the DataPortal_ methods below through a private Criteria that carries the user code.
' IsOverUserLimit counts the same rows through UTRInfoList and compares the count with the
' licensed seats.
Imports System.ComponentModel
Imports Csla
Imports Csla.Reflection
Imports Csla.Data
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports velvatix.Security
Namespace PS
''' <summary>
''' User Track Record (UTR) Business Object
''' </summary>
<Serializable()> _
Public Class UTR
    Inherits BusinessBase(Of UTR)
    Implements IComparable
    ''' <summary>
    ''' Tag written to INS_TB for every row this class reads, writes or deletes; UTRInfoList lists
    ''' rows by the same value, so the two constants must match.
    ''' </summary>
    Private Const _SUNTB As String = "UTR"

#Region " Class Methods "

    ''' <summary>
    ''' Counts signed-in records other than "VELVATIX" and compares them with the licensed user count.
    ''' The check is strictly greater, so with 5 licensed users 5 records pass and 6 fail. With no
    ''' serial info, more than one record counts as over the limit.
    ''' </summary>
    Public Shared Function IsOverUserLimit() As Boolean
        Dim user As Integer
        Dim q = UTRInfoList.GetUTRInfoList.Where(Function(Info) Info.OdCode <> "VELVATIX")
        ' CType throws InvalidCastException if the context holds serial info of another type,
        ' while Nothing passes through to the one-record fallback.
        Dim serialInfo = CType(velvatixContext.MySerialInfo(), LanletecSerialInfo)
        If serialInfo IsNot Nothing Then
            user = serialInfo.Users
            Return q.Count() > user
        Else
            Return q.Count() > 1
        End If
    End Function

    Public Shared Sub WriteLoginEvent(ByVal [user] As String)
        ' "VELVATIX" is never looked up, so it always takes the new-record path and is never blocked by
        ' the workstation check.
        Dim loginCount As Integer = If(user = "VELVATIX", 0, If(UTR.Exists([user]), 1, 0))
        If loginCount = 0 Then
            Dim UTRHistory As UTR = UTR.NewUTR([user])
            ' Formatting to text and parsing it back drops fractions of a second, which matches
            ' the seconds-precision text that DataPortal_Insert stores.
            UTRHistory._loginTime = CDate(Now.ToString("yyyy-MM-dd HH:mm:ss"))
            UTRHistory._workStation = My.Computer.Name
            UTRHistory.Save()
        Else
            Dim UTRHistory As UTR = UTR.GetUTR([user])
            ' A relogin from the same machine falls through without saving, so the stored login
            ' time keeps its first value.
            If UTRHistory.WorkStation <> My.Computer.Name Then
                ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("User {0} already login to Lanletec from work station {1} since {2}."), user, UTRHistory.WorkStation, UTRHistory._loginTime)
            End If
        End If
    End Sub

    Public Shared Sub WriteLogOutEvent()
        ' Removes the row keyed by the current context user; if no row has that code, nothing is
        ' deleted and no error is raised.
        UTR.DeleteUTR(velvatixContext.CurrentUserCode())
    End Sub

    Public Shared Sub WriteActivityEvent(ByVal User As String, ByVal ActivityCode As String)
        ' Activity is recorded only for a user who already has a login record; otherwise a
        ' business-rule stop is raised instead of creating one.
        If UTR.Exists(User) Then
            Dim UTRHistory As UTR = UTR.GetUTR(User)
            UTRHistory.CurrentActivity = ActivityCode
            UTRHistory.Save()
        Else
            ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("User {0} already logout from Lanletec"), User)
        End If
    End Sub

    ''' <summary>
    ''' An empty user code clears every record, "VELVATIX" included. Any other value clears just that
    ''' user.
    ''' </summary>
    Public Shared Sub ClearUsers(Optional ByVal user As String = "")
        If user = "" Then
            ' The list is fetched once before the loop and each delete goes straight to the
            ' database, so the loop never walks a collection it is changing.
            For Each Info As UTRInfo In UTRInfoList.GetUTRInfoList
                UTR.DeleteUTR(Info.OdCode)
            Next
        Else
            UTR.DeleteUTR(user)
        End If
    End Sub
#End Region

#Region " Business Methods "
    ''' <summary>
    ''' Compares its own trimmed code with the trimmed ToString of the argument using VB string
    ''' comparison, so "AB " equals "AB" and "AA" sorts before "AB"; the argument must not be
    ''' Nothing, since ToString is called on it.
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
    ''' <summary>
    ''' User code and record key, set only by DataPortal_Create or DataPortal_Fetch, which is why
    ''' OdCode exposes it read-only.
    ''' </summary>
    Private _odCode As String = String.Empty
    ''' <summary>
    ''' MinValue means that no login time was stored or that the stored text would not parse.
    ''' </summary>
    Private _loginTime As Date = DateTime.MinValue
    Private _loginAttempt As String = String.Empty
    Private _workStation As String = String.Empty
    Private _currentActivity As String = String.Empty

    <DataObjectField(True, False)> _
    Public ReadOnly Property OdCode() As String
        Get
            Return _odCode
        End Get
    End Property
    Public Property LoginAttempt() As String
        Get
            Return _loginAttempt
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _loginAttempt.Equals(value) Then
                _loginAttempt = value
            End If
        End Set
    End Property

    Public Property WorkStation() As String
        Get
            Return _workStation
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _workStation.Equals(value) Then
                _workStation = value
                PropertyHasChanged("WorkStation")
            End If
        End Set
    End Property

    Public Property CurrentActivity() As String
        Get
            Return _currentActivity
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _currentActivity.Equals(value) Then
                _currentActivity = value
                PropertyHasChanged("CurrentActivity")
            End If
        End Set
    End Property
    Protected Overrides Function GetIdValue() As Object
        Return _odCode
    End Function
#End Region

#Region " Constructors "

    Private Sub New()
        ' require use of factory method 
    End Sub
#End Region

#Region " Factory Methods "

    Public Shared Function NewUTR(ByVal pOdCode As String) As UTR
        Return (DataPortal.Create(Of UTR)(New Criteria(pOdCode)))
    End Function

    ''' <summary>
    ''' Trims the key before creating, so " ABC " and "ABC" give the same record key.
    ''' </summary>
    Public Shared Function NewBO(ByVal ID As String) As UTR
        Dim KeyCode As String = ID.ToString().Trim()
        Return NewUTR(KeyCode)
    End Function

    ''' <summary>
    ''' If no row matches, the returned object keeps its empty defaults instead of failing, which is
    ''' why callers test Exists first.
    ''' </summary>
    Public Shared Function GetUTR(ByVal pOdCode As String) As UTR
        Return DataPortal.Fetch(Of UTR)(New Criteria(pOdCode))
    End Function

    Public Shared Sub DeleteUTR(ByVal pOdCode As String)
        DataPortal.Delete(New Criteria(pOdCode))
    End Sub

    ''' <summary>
    ''' ApplyEdit first commits any open BeginEdit level, because CSLA refuses to save a root object
    ''' that is still being edited; the saved object is the return value.
    ''' </summary>
    Public Overrides Function Save() As UTR
        ApplyEdit()
        Return MyBase.Save()
    End Function

#End Region

#Region " Data Access "
    <Serializable()> _
    Private Class Criteria
        Public _odCode As String = String.Empty
        Public Sub New(ByVal pOdCode As String)
            _odCode = pOdCode
        End Sub
    End Class
    ''' <summary>
    ''' RunLocal keeps creation on the client: it only copies the key and makes no database call.
    ''' </summary>
    <RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
        _odCode = criteria._odCode
    End Sub

    ''' <summary>
    ''' Reads at most one row whose trimmed INS_KEY equals the criteria code exactly, so the code
    ''' passed in must already be trimmed; when nothing matches, every field keeps its default.
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using ctx As ContextManager(Of REF_DATADataContext) = ContextManager(Of REF_DATADataContext).GetDataContext
            Dim q = (From _UTR In ctx.DataContext.SSINSTALs _
                                    Where _UTR.INS_TB = _SUNTB AndAlso _UTR.INS_KEY.Trim = criteria._odCode).Take(1)
            Dim SUN_DATA As String = String.Empty
            For Each _UTR In q
                SUN_DATA = _UTR.SUN_DATA.TrimEnd
                _odCode = _UTR.INS_KEY.TrimEnd
                ' Missing or unparseable login time text resets to MinValue instead of failing the
                ' fetch.
                If Not Date.TryParse(ClassSchema(Of UTR).GetSubData("_loginTime", SUN_DATA).TrimEnd, _loginTime) Then
                    _loginTime = DateTime.MinValue
                End If
                _loginAttempt = ClassSchema(Of UTR).GetSubData("_loginAttempt", SUN_DATA).TrimEnd
                _workStation = ClassSchema(Of UTR).GetSubData("_workStation", SUN_DATA).TrimEnd
                _currentActivity = ClassSchema(Of UTR).GetSubData("_currentActivity", SUN_DATA).TrimEnd
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Packs the four fields into one SUN_DATA string, with the time as yyyy-MM-dd HH:mm:ss so that
    ''' Date.TryParse in the fetch can read it back, then passes the tag, the trimmed key and the
    ''' data to the stored procedure.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()
        Using ctx As ContextManager(Of REF_DATADataContext) = ContextManager(Of REF_DATADataContext).GetDataContext
            Dim SUN_DATA As String = String.Empty
            ClassSchema(Of UTR).SetSubData("_loginTime", _loginTime.ToString("yyyy-MM-dd HH:mm:ss"), SUN_DATA)
            ClassSchema(Of UTR).SetSubData("_loginAttempt", _loginAttempt, SUN_DATA)
            ClassSchema(Of UTR).SetSubData("_workStation", _workStation, SUN_DATA)
            ClassSchema(Of UTR).SetSubData("_currentActivity", _currentActivity, SUN_DATA)
            ctx.DataContext.velvatix_SSINSTAL_InsertUpdate(_SUNTB, _odCode.Trim, SUN_DATA)
        End Using
    End Sub

    Protected Overrides Sub DataPortal_Update()
        ' Updates take the same path as inserts, so a single procedure call writes both new and
        ' existing records.
        DataPortal_Insert()
    End Sub

    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria(_odCode))
    End Sub
    ''' <summary>
    ''' Deletes every row under the tag whose trimmed key matches, so duplicate keys are all
    ''' removed; with no match, nothing is submitted.
    ''' </summary>
    Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using ctx As ContextManager(Of REF_DATADataContext) = ContextManager(Of REF_DATADataContext).GetDataContext
            Dim q = From _UTR In ctx.DataContext.SSINSTALs _
                                    Where _UTR.INS_TB = _SUNTB AndAlso _UTR.INS_KEY.Trim = criteria._odCode
            ctx.DataContext.SSINSTALs.DeleteAllOnSubmit(q)
            ctx.DataContext.SubmitChanges()
        End Using
    End Sub


    ''' <summary>
    ''' Runs a count query through the data portal instead of a fetch, because a fetch for a missing
    ''' code returns an empty object, not an error.
    ''' </summary>
    Public Shared Function Exists(ByVal pOdCode As String) As Boolean
        Dim cmd = DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(pOdCode))
        Return cmd.Exists
    End Function
    <Serializable()> _
    Private Class ExistsCommand
        Inherits CommandBase
        Public _odCode As String = String.Empty
        Private mExists As Boolean
        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property
        Public Sub New(ByVal pOdCode As String)
            _odCode = pOdCode
        End Sub

        Protected Overrides Sub DataPortal_Execute()
            Using ctx As ContextManager(Of REF_DATADataContext) = ContextManager(Of REF_DATADataContext).GetDataContext
                Dim q = (From _row In ctx.DataContext.SSINSTALs _
                            Where _row.INS_TB = UTR._SUNTB And _row.INS_KEY.Trim = _odCode)
                mExists = (q.Count > 0)
            End Using
        End Sub
    End Class
#End Region

End Class
End Namespace
