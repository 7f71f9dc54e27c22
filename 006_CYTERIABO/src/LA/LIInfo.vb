' Holds one read-only reference entry (code, lookup, description and update date), either copied
' from a velvatix_RFMSC row with every text field trimmed or created as a placeholder that carries
' only a code. Identity and ordering both go by the code: GetIdValue returns it and CompareTo
' matches it against a trimmed string. Cache invalidation is passed on to the shared list held by
' LIInfoList.
Imports System.Linq.Expressions
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports Csla
Imports Csla.Data
Imports Csla.Core
Imports Csla.Validation
Imports System.Data.SqlClient
Imports velvatix.Fox.QueryDBO

Namespace LA

''' <summary>
''' Read-only entry for one reference code, built from a velvatix_RFMSC row or as a placeholder that
''' holds only a code.
''' </summary>
<Serializable()> Public Class LIInfo
  Inherits ReadOnlyBase(Of LIInfo)
  Implements IComparable, velvatix.Helper.IInfo

#Region "    Fields, Private Variables"

  Dim _liCode As String = String.Empty
  Dim _lookUp As String = String.Empty
  Dim _descriptn As String = String.Empty
  Dim _updated As velvatix.Helper.SmartDate = New velvatix.Helper.SmartDate()

#End Region

#Region "    Properties"

  ReadOnly Property LiCode() As String
    Get
      Return _liCode
    End Get
  End Property

  ReadOnly Property LookUp() As String Implements velvatix.Helper.IInfo.LookUp
    Get
      Return _lookUp
    End Get
  End Property

  ReadOnly Property Descriptn() As String
    Get
      Return _descriptn
    End Get
  End Property

  ''' <summary>
  ''' Reads the same field as Descriptn, so callers through the interface and direct callers see
  ''' identical text.
  ''' </summary>
  ReadOnly Property Description() As String Implements velvatix.Helper.IInfo.Description
    Get
      Return _descriptn
    End Get
  End Property

  ''' <summary>
  ''' Returns the text form of the SmartDate, which was set from the row's UPDATED column and stays
  ''' at the default SmartDate text for placeholders.
  ''' </summary>
  ReadOnly Property Updated() As String
    Get
      Return _updated.Text
    End Get
  End Property

#End Region

#Region "    Methods    "

  Protected Overrides Function GetIdValue() As Object
    Return _liCode
  End Function

  ''' <summary>
  ''' Both sides are trimmed before the comparison, so " A1 " matches "A1" and gives 0. The argument
  ''' goes through ToString, so a Nothing argument throws.
  ''' </summary>
  Public Function CompareTo(ByVal IDObject As Object) As Integer Implements System.IComparable.CompareTo
    Dim pObj As String = IDObject.ToString
    Dim pIdObject As String = pObj.ToString.Trim
    If _liCode.Trim < pIdObject Then
      Return -1
    ElseIf _liCode.Trim > pIdObject Then
      Return 1
    Else
      Return 0
    End If
  End Function

  ReadOnly Property Code() As String Implements velvatix.Helper.IInfo.Code
    Get
      Return _liCode
    End Get
  End Property

#End Region

#Region "    Overrides, Shared   "


  ''' <summary>
  ''' Drops the whole shared list, so the next GetLIInfoList call fetches every entry again.
  ''' </summary>
  Public Sub InvalidateCache() Implements velvatix.Helper.IInfo.InvalidateCache
    'no caching for INFO objects
    LIInfoList.InvalidateCache()
  End Sub

#End Region

#Region "    Constructors, Factory methods    "

  Friend Shared Function GetLIInfo(ByVal dr As velvatix_RFMSC) As LIInfo
    Return New LIInfo(dr)
  End Function

  ''' <summary>
  ''' Lookup, description and date keep their empty defaults, which lets callers read Descriptn on
  ''' an unknown code and get an empty string.
  ''' </summary>
  Friend Shared Function EmptyLIInfo(Optional ByVal pLiCode As String = "") As LIInfo
    Dim retobj As New LIInfo
    With retobj
      ._liCode = pLiCode
    End With
    Return retobj
  End Function

  ''' <summary>
  ''' Every column is trimmed here, so a Nothing column value would throw during construction.
  ''' </summary>
  Private Sub New(ByVal _LI As velvatix_RFMSC)
    Me._liCode = _LI.KEY_FIELDS.Trim
    Me._lookUp = _LI.LOOKUP.Trim
    Me._descriptn = _LI.PSM_DATA.Trim
    Me._updated.Text = _LI.UPDATED.Trim
  End Sub

  Private Sub New()
    ' require use of factory method 
  End Sub

#End Region

End Class
End Namespace
