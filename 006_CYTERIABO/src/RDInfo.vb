' A read-only CSLA summary of one report layout row, holding its code, description and layout type
' but not the layout text. RDInfoList builds these from rows it reads, through GetRDInfo. The
' IInfo members map Code to the report definition and LookUp to the layout type, and
' InvalidateCache clears the shared list cache that RD.Save also clears.
Imports Csla
Imports Csla.Data

Imports velvatix.Helper

<Serializable()> _
Public Class RDInfo
  Inherits ReadOnlyBase(Of RDInfo)
  Implements IInfo
  Implements IComparable

#Region " Business Methods "

  ''' <summary>
  ''' Friend so that code in the same assembly can reach the key without the property.
  ''' </summary>
  Friend _reportDefinition As String = String.Empty
  Private _descriptn As String = String.Empty
  Private _layoutType As String = String.Empty

  <System.ComponentModel.DataObjectField(True, False)> _
  Public ReadOnly Property ReportDefinition() As String
    Get
      Return _reportDefinition
    End Get
  End Property
  ''' <summary>
  ''' Code and ReportDefinition return the same field; LookUp and LayoutType do too.
  ''' </summary>
  Public ReadOnly Property Code() As String Implements IInfo.Code
    Get
      Return _reportDefinition
    End Get
  End Property
  Public ReadOnly Property Description() As String Implements IInfo.Description
    Get
      Return _descriptn
    End Get
  End Property
  Public ReadOnly Property LayoutType() As String
    Get
      Return _layoutType
    End Get
  End Property
  Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
    Get
      Return _layoutType
    End Get
  End Property

  Protected Overrides Function GetIdValue() As Object

    Return _reportDefinition

  End Function

  ''' <summary>
  ''' Orders by string comparison of the key; an ID of Nothing throws in ToString.
  ''' </summary>
  Public Function CompareTo(ByVal ID As Object) As Integer _
 Implements IComparable.CompareTo

    If _reportDefinition < ID.ToString Then
      Return -1
    ElseIf _reportDefinition > ID.ToString Then
      Return 1
    Else
      Return 0
    End If
  End Function

  ''' <summary>
  ''' Clears the shared RDInfoList cache, not anything held by this instance.
  ''' </summary>
  Public Sub InvalidateCache() Implements IInfo.InvalidateCache
    RDInfoList.InvalidateCache()
  End Sub

#End Region

#Region " Factory Methods "
  Friend Sub New()
    ' require use of factory methods
  End Sub

  ''' <summary>
  ''' Reads the reader's current row; the caller must already have called Read and moves the reader
  ''' on itself.
  ''' </summary>
  Friend Shared Function GetRDInfo(ByVal dr As SafeDataReader) As RDInfo

    Return New RDInfo(dr)
  End Function

  Private Sub New(ByVal dr As SafeDataReader)
    Fetch(dr)
  End Sub

  Private Sub Fetch(ByVal dr As SafeDataReader)
    ' Get your data from the data reader
    FetchObject(dr)
  End Sub

  Private Sub FetchObject(ByVal dr As SafeDataReader)
    ' fetch the data into the fields
    _reportDefinition = dr.GetString("REPORT_DEFINITION").Trim
    ' Every value is trimmed, which matches how RD loads the same columns.
    _descriptn = dr.GetString("DESCRIPTN").Trim
    _layoutType = dr.GetString("LAYOUT_TYPE").Trim
  End Sub

#End Region

End Class
