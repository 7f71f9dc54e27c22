Imports Csla
Imports Csla.Data

Namespace PS

''' <summary>
''' Holds a read-only summary of one user row for lists and lookups, built from the current row of a
''' reader that ODInfoList supplies. It decodes SUN_DATA with the same schemaOD layout as OD but
''' does not trim each field. Code, Description and LookUp return the user id, name and role id
''' under generic names.
''' </summary>
<Serializable()> _
Public Class ODInfo
    Inherits ReadOnlyBase(Of ODInfo)

#Region " Business Methods "

    Private _userId As String = String.Empty
    Private _name As String = String.Empty
    Private _roleId As String = String.Empty
    Private _password As String = String.Empty
    Private _transDrv As String = String.Empty
    Private _printDrv As String = String.Empty
    Private _workDrv As String = String.Empty
    Private _lang As String = String.Empty

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property UserId() As String
        Get
            Return Me._userId
        End Get
    End Property

    Public ReadOnly Property Code() As String
        Get
            Return Me._userId
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return Me._name
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return Me._name
        End Get
    End Property

    Public ReadOnly Property RoleId() As String
        Get
            Return Me._roleId
        End Get
    End Property

    Public ReadOnly Property LookUp() As String
        Get
            Return Me._roleId
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return Me._userId
    End Function

    ''' <summary>
    ''' Uses VB string comparison under the project's Option Compare setting. With the default
    ''' binary compare, a user id of "A01" gives -1 against "B02" and 0 against "A01".
    ''' </summary>
    Public Function CompareTo(ByVal ID As String) As Integer
        If Me._userId < ID Then
            Return -1
        ElseIf Me._userId > ID Then
            Return 1
        Else
            Return 0
        End If
    End Function

#End Region

#Region " Factory Methods "

    Friend Shared Function GetODInfo(ByVal dr As SafeDataReader) As ODInfo
        Return New ODInfo(dr)
    End Function

    Private Sub New(ByVal dr As SafeDataReader)
        Fetch(dr)
    End Sub

#End Region

#Region " Data Access "

    Private Sub Fetch(ByVal dr As SafeDataReader)
        FetchObject(dr)
        FetchChildren(dr)
    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)
        Me._userId = dr.GetString("USER_ID").Trim
        Dim data As Object = dr.GetString("SUN_DATA").Trim
        ' The schema name is given here as a literal. It must match OD.RES_SchemaOD for both
        ' classes to read the same layout.
        Me._name = TableSchema.GetSubData("schemaOD", "_name", CStr(data))
        Me._roleId = TableSchema.GetSubData("schemaOD", "_roleId", CStr(data))
        Me._transDrv = TableSchema.GetSubData("schemaOD", "_transDrv", CStr(data))
        Me._printDrv = TableSchema.GetSubData("schemaOD", "_printDrv", CStr(data))
        Me._workDrv = TableSchema.GetSubData("schemaOD", "_workDrv", CStr(data))
        Me._lang = TableSchema.GetSubData("schemaOD", "_lang", CStr(data))
    End Sub

    Private Sub FetchChildren(ByVal dr As SafeDataReader)
        ' fetch children 
    End Sub

#End Region

End Class
End Namespace
