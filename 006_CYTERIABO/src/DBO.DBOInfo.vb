' Groups a database object's name and type with its delete and install script text.
Option Strict On
Option Explicit On


Partial Public Class DBO

    Friend Class DBOInfo
        Public DBOName As String
        Public Type As String
        Public DeleteScript As String
        Public InstallScript As String
    End Class

End Class
