' Read-only summary of one role row, created only by OGInfoList for each row of its data reader.
' It keeps the role id and the role name, which it unpacks from SUN_DATA using OG's schema. Each
' value is exposed under two names, RoleId/Code and RoleName/Description, so generic lookup code
' can rely on Code and Description.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Csla
Imports Csla.Data
Imports System.Text
Imports velvatix.Helper

Namespace PS
    ''' <summary>
    ''' OGInfo (read only object).
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class OGInfo
        Inherits ReadOnlyBase(Of OGInfo)

#Region " Properties and Methods "

        Private _roleId As String = String.Empty
        Private _roleName As String = String.Empty
        ''' <summary>
        ''' Kept as fetched; only the role name is unpacked from it.
        ''' </summary>
        Private _data As String = String.Empty

        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property RoleId() As String
            Get
                Return _roleId
            End Get
        End Property

        Public ReadOnly Property Code() As String
            Get
                Return _roleId
            End Get
        End Property

        Public ReadOnly Property RoleName() As String
            Get
                Return _roleName
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Return _roleName
            End Get
        End Property

        ''' <summary>
        ''' Always empty for this type.
        ''' </summary>
        Public ReadOnly Property LookUp() As String
            Get
                Return String.Empty
            End Get
        End Property

        Protected Overrides Function GetIdValue() As Object
            Return _roleId
        End Function

        ''' <summary>
        ''' Orders by role id using VB's &lt; and &gt; operators against ID. For example, "ADM"
        ''' against "USR" gives -1, and equal ids give 0.
        ''' </summary>
        Public Function CompareTo(ByVal ID As Object) As Integer
            If _roleId < ID Then
                Return -1
            ElseIf _roleId > ID Then
                Return 1
            Else
                Return 0
            End If
        End Function

#End Region

#Region " Factory Methods "

        Friend Shared Function GetOGInfo(ByVal dr As SafeDataReader) As OGInfo
            Return New OGInfo(dr)
        End Function

        Private Sub New(ByVal dr As SafeDataReader)
            Fetch(dr)
        End Sub

#End Region

#Region " Data Access Methods "

        Private Sub Fetch(ByVal dr As SafeDataReader)
            FetchObject(dr)
            FetchChildren(dr)
        End Sub

        ''' <summary>
        ''' Uses the same columns and trimming as OG.FetchObject, but unpacks only the role name.
        ''' The caller's Read loop has already positioned the reader on the row.
        ''' </summary>
        Private Sub FetchObject(ByVal dr As SafeDataReader)
            ' Value properties
            _roleId = dr.GetString("ROLE_ID").Trim
            _data = dr.GetString("SUN_DATA").Trim
            _roleName = TableSchema.GetSubData(OG.RES_SchemaOG, "_roleName", _data)
        End Sub

        Private Sub FetchChildren(ByVal dr As SafeDataReader)
        End Sub
#End Region

    End Class

End Namespace
