' Grants, checks and releases locks on objects, stored as CLASS_NAME, HASH and USER_ID rows in the
' velvatix_LOCKS table. An object is identified by its runtime type name plus the GetHashCode of
' its ToString text, so the object-taking methods reduce to the ById forms. Locking reads the
' table first, inserts a row for the current context user, then reads again. Releasing deletes
' rows by user, by class or by object.
Imports System.Linq
Imports System.Xml.Linq
Imports velvatix.Helper
Imports velvatix.BO

Public Class LOCK

    ''' <summary>
    ''' A Nothing object counts as locked successfully, and LockedBy is left untouched then.
    ''' </summary>
    Public Shared Function LockObject(ByVal pObj As Object, ByRef LockedBy As String) As Boolean
        If pObj Is Nothing Then Return True

        Dim ClassName As String
        Dim Id As String

        ClassName = pObj.GetType.ToString()
        Id = pObj.ToString()

        Return LockObjectById(Id, ClassName, LockedBy)

    End Function

    Public Shared Function LockObjectById(ByVal pObjId As String, ByVal className As String, ByRef LockedBy As String) As Boolean

        Dim sql As String
        Dim objHash As Integer

        objHash = pObjId.GetHashCode

        Dim user As String
        Dim otherUser As String = String.Empty

        user = Context.velvatixContext.CurrentUserCode

        ' A lock already held by the current user is re-entrant: it returns True without inserting
        ' a second row.
        If IsLockedByID(pObjId, className, otherUser) Then
            If otherUser <> user Then
                LockedBy = otherUser
                Return False
            Else
                LockedBy = user
                Return True
            End If
        End If

        ' XElement.Value joins the parts as text, so the SQL is built by concatenation, and single
        ' quotes in the class name and user are doubled to stay inside the literals.
        sql = New XElement("Script", _
                          "INSERT INTO [dbo].[velvatix_LOCKS] ([CLASS_NAME],[HASH],[USER_ID]) VALUES ('", Replace(className, "'", "''"), "',", _
                                objHash, ",'", Replace(user, "'", "''"), "')").Value.Trim

        SQLCommander.RunInsertUpdate(sql, "")
        ' A user who passed the check above at the same moment as another reads back the first
        ' holder's row and yields to it, so the lock is granted once.
        otherUser = String.Empty
        ' The holder read back is compared with trailing spaces removed, so a padded stored value
        ' still matches the current user.
        If IsLockedByID(pObjId, className, otherUser) AndAlso otherUser.TrimEnd <> user Then
            LockedBy = otherUser
            Return False
        End If
        LockedBy = user
        Return True
    End Function

    Public Shared Function IsLocked(ByVal pObj As Object, ByRef LockedBy As String) As Boolean
        If pObj Is Nothing Then Return False

        Dim ClassName As String
        Dim pObjId As String

        ClassName = pObj.GetType.ToString()
        pObjId = pObj.ToString()

        Return IsLockedByID(pObjId, ClassName, LockedBy)
    End Function

    ''' <summary>
    ''' Returns True and sets LockedBy to the holder when the query yields a non-empty USER_ID;
    ''' otherwise returns False and leaves LockedBy as the caller passed it.
    ''' </summary>
    Public Shared Function IsLockedByID(ByVal pObjId As String, ByVal className As String, ByRef LockedBy As String) As Boolean

        Dim otherUser As String
        Dim objHash As Integer
        objHash = pObjId.GetHashCode
        Dim pResp As Boolean

        Dim sql As String = New XElement("Script", _
                          "SELECT USER_ID FROM [dbo].[velvatix_LOCKS] WHERE [CLASS_NAME]='", Replace(className, "'", "''"), "' AND [HASH]=", _
                          objHash).Value.Trim()

        otherUser = SQLCommander.GetScalarString(sql, "")

        If Not String.IsNullOrEmpty(otherUser) Then
            LockedBy = otherUser
            pResp = True
        Else

        End If

        Return pResp
    End Function

    ''' <summary>
    ''' Deletes every lock that user holds in the class, whatever the object.
    ''' </summary>
    Public Shared Function UnLockUser(ByVal pUser As String, ByVal ClassName As String) As Integer
        Dim sql As String

        sql = New XElement("Script", _
                "DELETE [dbo].[velvatix_LOCKS] WHERE [CLASS_NAME]='", Replace(ClassName, "'", "''"), "' AND [USER_ID]='", Replace(pUser, "'", "''"), "'").Value.Trim

        UnLockUser = SQLCommander.RunInsertUpdate(sql, "")
    End Function

    Public Shared Function UnLockClass(ByVal ClassName As String) As Integer
        Dim sql As String

        sql = New XElement("Script", _
                "DELETE [dbo].[velvatix_LOCKS] WHERE [CLASS_NAME]='", Replace(ClassName, "'", "''"), "'").Value.Trim

        UnLockClass = SQLCommander.RunInsertUpdate(sql, "")
    End Function

    ''' <summary>
    ''' Releases all of the current user's locks on the object's class, not only this object's; a
    ''' Nothing object returns 0.
    ''' </summary>
    Public Shared Function UnLock(ByVal pObj As Object) As Integer
        If pObj Is Nothing Then Return (Nothing)

        Dim user As String
        user = Context.velvatixContext.CurrentUserCode()
        Dim pRes As Integer

        pRes = UnLockUser(user, pObj.GetType.ToString())
        Return pRes
    End Function

    ''' <summary>
    ''' Removes the object's lock whichever user holds it, matching on the same hash and class name
    ''' that LockObjectById stored.
    ''' </summary>
    Public Shared Function ForceUnLockObject(ByVal pObj As Object) As Integer
        If pObj Is Nothing Then Return (Nothing)

        Dim pobjId As Integer
        Dim ClassName As String
        Dim sql As String
        pobjId = pObj.ToString.GetHashCode
        ClassName = pObj.GetType.ToString

        sql = New XElement("Script", _
                           "DELETE [dbo].[velvatix_LOCKS] WHERE [HASH]=", pobjId, _
                           " AND [CLASS_NAME]='", Replace(ClassName, "'", "''"), "'").Value.Trim
        Return SQLCommander.RunInsertUpdate(sql, "")
    End Function

End Class
