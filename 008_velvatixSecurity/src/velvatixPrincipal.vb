Imports System.Security.Principal
Imports Csla
Imports System

''' <summary>
''' Custom principal object which also contains a custom 
''' identity object.
''' </summary>
<Serializable()> _
Public Class velvatixPrincipal
    Inherits Csla.Security.BusinessPrincipalBase

#Region " Factory Methods "

    Private Sub New(ByVal identity As velvatixIdentity)
        MyBase.New(identity)
    End Sub

    ''' <summary>
    ''' _trial is shared and counts every Login call, including successful ones; only Logout resets
    ''' it. After three calls, a fourth throws before the credentials are checked.
    ''' </summary>
    Private Const maxTrial = 3
    Private Shared _trial As Integer = 0
    Public Shared Function Login(ByVal username As String, ByVal password As String) As Boolean
        _trial += 1
        If _trial > maxTrial Then
            Throw New Exception("You have entered a wrong password 3 times. Please contact Admin")
        End If
        Dim ident As velvatixIdentity = velvatixIdentity.GetIdentity(username, password)
        If ident.IsAuthenticated Then
            Dim p As New velvatixPrincipal(ident)
            ApplicationContext.User = p

            ' Setting DTB to "***" restricts Permission.isPermited to ".PS." actions until another
            ' DTB is set.
            ApplicationContext.GlobalContext("DTB") = "***"
        End If
        Return ident.IsAuthenticated
    End Function

    Public Shared Sub Logout()
        Dim ident As velvatixIdentity = velvatixIdentity.UnauthenticatedIdentity
        Dim p As New velvatixPrincipal(ident)
        ApplicationContext.User = p
        ' Resetting the counter here is the only way to allow more Login attempts.
        _trial = 0
    End Sub

#End Region

#Region " IsInRole "

    ''' <summary>
    ''' The cast throws if Identity is not a velvatixIdentity. Role matching is exact and
    ''' case-sensitive.
    ''' </summary>
    Public Overrides Function IsInRole(ByVal role As String) As Boolean
        Dim id As velvatixIdentity = CType(Me.Identity, velvatixIdentity)
        Return id.IsInRole(role)
    End Function

#End Region

End Class
