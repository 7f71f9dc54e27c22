Imports System.Reflection
Imports velvatix.Helper

''' <summary>
''' The audit settings of the current business entity, read once through AUD and kept until AUD
''' is saved or the entity changes: which kinds of object ALOG logs.
''' </summary>
Public Class AUDInfo

    Private Shared _info As AUDInfo
    Private Shared _DTB As String = String.Empty
    Private ReadOnly _aud As AUD

    Private Sub New(ByVal aud As AUD)
        _aud = aud
    End Sub

    Public Shared Function GetAUDInfo() As AUDInfo
        If _info Is Nothing OrElse _DTB <> Context.velvatixContext.CurrentBECode Then
            _DTB = Context.velvatixContext.CurrentBECode
            _info = New AUDInfo(AUD.GetAUD())
        End If
        Return _info
    End Function

    Public Shared Sub InvalidateCache()
        _info = Nothing
    End Sub

    ''' <summary>
    ''' Whether objects of obj's kind are logged: the AUD setting named Aud followed by the class
    ''' name (AudIr for IR); False for a kind that AUD has no setting for.
    ''' </summary>
    Public Function Audit(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return False
        Dim setting As PropertyInfo = GetType(AUD).GetProperty("Aud" & obj.GetType.Name, BindingFlags.IgnoreCase Or BindingFlags.Public Or BindingFlags.Instance)
        Return setting IsNot Nothing AndAlso CBool(setting.GetValue(_aud, Nothing))
    End Function

    Public ReadOnly Property AudLq() As Boolean
        Get
            Return _aud.AudLq
        End Get
    End Property

    Public ReadOnly Property AudJline() As Boolean
        Get
            Return _aud.AudJline
        End Get
    End Property

    Public ReadOnly Property AudIa() As Boolean
        Get
            Return _aud.AudIa
        End Get
    End Property

    Public ReadOnly Property AudMline() As Boolean
        Get
            Return _aud.AudMline
        End Get
    End Property

    Public ReadOnly Property AudMILine() As Boolean
        Get
            Return _aud.AudMIline
        End Get
    End Property

End Class
