''' <summary>
''' Checks a password of the signed-in user, the way the login checks it.
''' </summary>
Friend Class SecurityCheck

    Friend Shared Function PassValid(ByVal password As String) As Boolean
        Return velvatixIdentity.GetIdentity(Csla.ApplicationContext.User.Identity.Name, password).IsAuthenticated
    End Function

End Class
