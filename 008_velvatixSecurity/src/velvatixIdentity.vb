Imports Csla
Imports System
Imports System.Security
Imports System.Security.Principal

''' <summary>
''' Implements IIdentity to provide identity information 
''' for this framework.
''' </summary>
''' <remarks>
''' The principal object returned by the app server when a user
''' is authenticated contains all the roles the user is a member
''' of in the velvatixIdentity object
''' </remarks>
<Serializable()> _
Friend Class velvatixIdentity
    Inherits ReadOnlyBase(Of velvatixIdentity)
    Implements System.Security.Principal.IIdentity

    ''' <summary>
    ''' A fetch adds at most one role, taken from the first row returned.
    ''' </summary>
    Private _userID As String = String.Empty
    Private _Roles As New List(Of String)
    Private _IsAuthenticated As Boolean
    Private _Name As String = ""

    Protected Overrides Function GetIdValue() As Object
        Return _userID
    End Function

    ''' <summary>
    ''' Uses List.Contains, so the role must match exactly, including case.
    ''' </summary>
    Friend Function IsInRole(ByVal role As String) As Boolean
        Return _Roles.Contains(role)
    End Function

    ReadOnly Property AuthenticationType() As String Implements System.Security.Principal.IIdentity.AuthenticationType
        Get
            Return "Csla"
        End Get
    End Property

    ReadOnly Property IsAuthenticated() As Boolean Implements System.Security.Principal.IIdentity.IsAuthenticated
        Get
            Return _IsAuthenticated
        End Get
    End Property

    ''' <summary>
    ''' Comes from _userID: the trimmed USER_ID, "VELVATIX", or empty.
    ''' </summary>
    ReadOnly Property Name() As String Implements System.Security.Principal.IIdentity.Name
        Get
            Return _userID
        End Get
    End Property

#Region " Is Authenticated "


    ''' <summary>
    ''' Get an Unauthenticated IIdentity.
    ''' </summary>
    ''' <remarks>
    ''' Since no user name/password has been provided, we know that
    ''' the user is unauthenticated.
    ''' </remarks>
    Friend Shared Function UnauthenticatedIdentity() As velvatixIdentity
        ' All fields keep their defaults: not authenticated, with no roles.
        Return New velvatixIdentity()
    End Function

    ''' <summary>
    ''' Get an Identity representing a user
    ''' </summary>
    Public Shared Function GetIdentity(ByVal username As String, _
      ByVal password As String) As velvatixIdentity
        ' The built-in login works only while the database has no login for that name. AndAlso
        ' runs the database check only after the name and password match. Once the login exists,
        ' the normal hashed lookup below applies.
        If username = "VELVATIX" AndAlso password = "SUPERUSER_PASSWORD" AndAlso Not ExistsSuperUser() Then
            Dim identity As New velvatixIdentity
            identity._userID = "VELVATIX"
            identity._IsAuthenticated = True
            Return identity
        End If
        ' The password is hashed before the data portal call, so the criteria carries only the
        ' hash that the login query compares.
        password = Helper.StrUtilities.Hash(password)
        ' The data portal creates a new identity and fills it through DataPortal_Fetch(Criteria).
        Return DataPortal.Fetch(Of velvatixIdentity)(New Criteria(username, password))
    End Function

#End Region

#Region " Constructors "

    Private Sub New()
        ' prevent direct creation
    End Sub

#End Region

    ''' <summary>
    ''' Immutable carrier for the user name and hashed password.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria

        Private _userID As String
        Public ReadOnly Property UserID() As String
            Get
                Return _userID
            End Get
        End Property

        Private _Password As String
        Public ReadOnly Property Password() As String
            Get
                Return _Password
            End Get
        End Property
        Public Sub New(ByVal username As String, ByVal password As String)
            _userID = username
            _Password = password
        End Sub
    End Class


    Private Shared Function ExistsSuperUser() As Boolean

        Return SuperUserCheck.Exists

    End Function

#Region " Data Access "

    ''' <summary>
    ''' Only the first row is read. A missing row leaves an unauthenticated identity with an empty
    ''' ID and no roles.
    ''' </summary>
    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)

        Using cn As New SqlClient.SqlConnection(Helper.Database.LanletecConnection)
            cn.Open()
            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cm.CommandText = My.Resources.sql_Login
                cm.CommandType = CommandType.Text
                cm.Parameters.AddWithValue("@user", criteria.UserID)
                cm.Parameters.AddWithValue("@pw", criteria.Password)

                Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader)
                    If dr.Read() Then
                        _userID = dr.GetString("USER_ID").Trim
                        _IsAuthenticated = True
                        _Roles.Add(Trim(dr.GetString("ROLE_ID")))
                    Else
                        _userID = ""
                        _IsAuthenticated = False
                        _Roles.Clear()
                    End If

                End Using
            End Using
        End Using

    End Sub


#End Region
    ''' <summary>
    ''' Command object that asks the database whether the super-user login exists.
    ''' </summary>
    <Serializable()> _
    Private Class SuperUserCheck
        Inherits CommandBase

        Private mResult As Boolean

        Public ReadOnly Property Result() As Boolean
            Get
                Return mResult
            End Get
        End Property
        ''' <summary>
        ''' Execute can return a different instance from the one passed in, so the result is read
        ''' from the returned object.
        ''' </summary>
        Public Shared Function Exists() As Boolean
            Dim cmd As New SuperUserCheck
            cmd = DataPortal.Execute(Of SuperUserCheck)(cmd)
            Return cmd.Result
        End Function

        Private Sub New()
            ' prevent direct creation
        End Sub

#Region " Server-side Code "

        Protected Overrides Sub DataPortal_Execute()
            Using cn As New SqlClient.SqlConnection(Helper.Database.LanletecConnection)
                cn.Open()
                Using cm As SqlClient.SqlCommand = cn.CreateCommand
                    cm.CommandText = My.Resources.sql_Login_Exists
                    cm.CommandType = CommandType.Text

                    cm.Parameters.AddWithValue("@user", "VELVATIX")
                    ' With no row, ExecuteScalar returns Nothing and CInt gives 0, so the result
                    ' is False.
                    mResult = CInt(cm.ExecuteScalar) > 0

                End Using

            End Using

        End Sub

#End Region

    End Class

End Class
