' Read-only counterpart of UTE used in the UTEInfoList lists. Each instance is built from one
' velvatix_RFMSCs row by splitting KEY_FIELDS into its first 15 characters, the table code, and
' the rest, the keys, and by keeping PSM_DATA without trailing blanks. Through IInfo it exposes
' the keys as Code, the table code as LookUp and an empty Description, and cache invalidation is
' passed on to UTEInfoList.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Csla
Imports QSI
Imports velvatix.Helper
Imports System.Text.RegularExpressions

Namespace TM
<Serializable()> _
Public Class UTEInfo
    Inherits ReadOnlyBase(Of UTEInfo)
    Implements IComparable
    Implements IInfo

#Region " Business Properties "

    Private _keys As String = String.Empty
    Public ReadOnly Property Keys() As String
        Get
            Return _keys
        End Get
    End Property

    ' Is not the ID mainly because includes the utdCode in ID...
    Private _utdCode As String = String.Empty
    Public ReadOnly Property UtdCode() As String
        Get
            Return _utdCode
        End Get
    End Property

    ''' <summary>
    ''' Nothing is cached here; each call asks UTDInfoList again.
    ''' </summary>
    Public Function GetUtdInfo() As UTDInfo

        Return UTDInfoList.GetUTDInfo(_utdCode)

    End Function

    Private _data As String = String.Empty
    Public ReadOnly Property Data() As String
        Get
            Return _data
        End Get
    End Property

    ''' <summary>
    ''' Same layout as UTE.GetIdValue, so items and editable objects with the same code and keys
    ''' share one ID string.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return Str.FitRight(_utdCode, 15, " "c) & _keys
    End Function

    ''' <summary>
    ''' Same ordering as UTE.CompareTo: table code first, then keys. The argument's text must be at
    ''' least 15 characters long.
    ''' </summary>
    Public Function CompareTo(ByVal IDObject As Object) As Integer Implements IComparable.CompareTo
        Dim _utdCodeValueStr As String = IDObject.ToString
        Dim _utdCode As String = _utdCodeValueStr.Substring(0, 15).Trim
        Dim _keysValueStr As String = System.Text.RegularExpressions.Regex.Replace( _
                        _utdCodeValueStr, "^.{15}", String.Empty).Trim

        ' Comparaison sur la valeur C** 
        If Me._utdCode.Trim < _utdCode Then Return -1
        If Me._utdCode.Trim > _utdCode Then Return 1

        ' Comparaison sur la valeur **C 
        If Me._keys.Trim < _keysValueStr Then Return -1
        If Me._keys.Trim > _keysValueStr Then Return 1

        Return 0
    End Function
#End Region

    Public ReadOnly Property Code() As String Implements IInfo.Code
        Get
            Return _keys
        End Get
    End Property

    Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
        Get
            Return _utdCode
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements IInfo.Description
        Get
            Return String.Empty
        End Get
    End Property

    Public Sub InvalidateCache() Implements IInfo.InvalidateCache
        UTEInfoList.InvalidateCache()
    End Sub

    Friend Shared Function GetUTEInfo(ByVal dr As velvatix_RFMSC) As UTEInfo
        Return New UTEInfo(dr)
    End Function

    ''' <summary>
    ''' Placeholder item carrying only a code and keys, with empty data, built without any database
    ''' row.
    ''' </summary>
    Friend Shared Function EmptyUTEInfo(Optional ByVal pUtdCode As String = "", Optional ByVal pKeys As String = "") As UTEInfo
        Dim _this As New UTEInfo
        With _this
            ._utdCode = pUtdCode
            ._keys = pKeys
        End With
        Return _this
    End Function

    Private Sub New(ByVal _row As velvatix_RFMSC)

        ' KEY_FIELDS must be at least 15 characters long or Substring throws; both parts are
        ' trimmed, so trailing padding in the stored key does not reach Keys.
        Dim _idValueStr As String = _row.KEY_FIELDS
        _utdCode = _idValueStr.Substring(0, 15).Trim
        _keys = System.Text.RegularExpressions.Regex.Replace( _
                        _idValueStr, "^.{15}", String.Empty).Trim

        _data = _row.PSM_DATA.TrimEnd

    End Sub

    Private Sub New()
    End Sub
End Class

End Namespace
