' Holds one role and database pair read from a data reader row, for use in lookup lists. Its id
' joins the two as "roleId:dtb". CompareTo splits a string in that form to order entries by role
' first, then by database. Role names come from OGInfoList by role id.
Option Explicit On 
Option Strict On

Imports Csla
Imports Csla.Validation
Imports Csla.Data
Imports velvatix.Helper

Namespace PS
<Serializable()> _
Public Class OPInfo
    Inherits ReadOnlyBase(Of OPInfo)

#Region " Business Methods "

    Private _roleId As String = String.Empty
    Private _dtb As String = String.Empty

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property RoleId() As String
        Get
            Return _roleId
        End Get
    End Property

    ''' <summary>
    ''' Returns the same value as RoleId; LookUp below likewise returns Dtb.
    ''' </summary>
    Public ReadOnly Property Code() As String
        Get
            Return Me._roleId
        End Get
    End Property

    Public ReadOnly Property Dtb() As String
        Get
            Return _dtb
        End Get
    End Property

    Public ReadOnly Property LookUp() As String
        Get
            Return _dtb
        End Get
    End Property

    Public ReadOnly Property RoleName() As String
        Get
            Return OGInfoList.GetDescription(_roleId)
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return OGInfoList. _
                GetDescription(_roleId)
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return _roleId & ":" + _dtb
    End Function

    Public Overloads Function CompareTo(ByVal ID As Object) As Integer

        Dim stk1, stk2 As String
        ' The first match is the text before the first colon and the next match is the text after
        ' it. Both are limited to letters, digits, whitespace, comma and & - / _ . *. Comparing
        ' "ADM:002" with role "ADM" and dtb "001", the roles tie and "001" < "002", which gives
        ' -1.
        stk1 = System.Text.RegularExpressions.Regex.Match(CStr(ID), "(?<=[\:])[A-Z,a-z,0-9,\&,\-,\/,_,\.,\*,\s]*|^[A-Z,a-z,0-9,\&,\-,\/,_,\.,\*,\s]*").ToString
        stk2 = System.Text.RegularExpressions.Regex.Match(CStr(ID), "(?<=[\:])[A-Z,a-z,0-9,\&,\-,\/,_,\.,\*,\s]*|^[A-Z,a-z,0-9,\&,\-,\/,_,\.,\*,\s]*").NextMatch.ToString

        If _roleId < CStr(stk1) Then
            Return -1
        ElseIf _roleId > CStr(stk1) Then
            Return 1
        Else
            If _dtb < CStr(stk2) Then
                Return -1
            ElseIf _dtb > CStr(stk2) Then
                Return 1
            Else
                Return 0
            End If
        End If

    End Function

#End Region

#Region " Data Access "


    Friend Shared Function GetOPInfo(ByVal dr As SafeDataReader) As OPInfo
        Return New OPInfo(dr)
    End Function

    Private Sub New(ByVal dr As SafeDataReader)
        Fetch(dr)
    End Sub

    Private Sub Fetch(ByVal dr As SafeDataReader)
        ' Value properties

        FetchObject(dr)
    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' Both key columns are trimmed, so padded database values compare correctly and join into
        ' the id without spaces.
        _roleId = dr.GetString("ROLE_ID").Trim()
        _dtb = dr.GetString("DB_ID").Trim()
    End Sub

#End Region

End Class
End Namespace
