' Holds one read-only item record: item code, address code, analysis category and code, record
' number, lookup, description and additional code. Instances are built either from the current row
' of a data reader while IDInfoList loads its cache, or as a placeholder carrying only an item
' code that GetIDInfo swaps for the cached entry when one matches. Identity and ordering both use
' the "itemCode:recordNumber" key, and CompareTo parses that key form from a string to order by
' item code, then record number.
Imports velvatix
Imports velvatix.Helper
Imports velvatix.Security.Permission
Imports System.ComponentModel
Imports Csla
Imports Csla.Data
Imports System.Text.RegularExpressions

Namespace PB

<Serializable()> _
Public Class IDInfo
    Inherits ReadOnlyBase(Of IDInfo)

#Region "Fields and Properties"

#Region "Fields"

    'ItemCode
    Private _itemCode As String = String.Empty
    'AddressCode
    Private _addressCode As String = String.Empty
    'AnalCat
    Private _analCat As String = String.Empty
    'AnalCode
    Private _analCode As String = String.Empty
    'RecordNumber
    Private _recordNumber As String = String.Empty

    'Explicit Properties  
    'LookUp
    Private _lookup As String = String.Empty
    'Descriptn
    Private _descriptn As String = String.Empty
    'AdditionalCode
    Private _additionalCode As String = String.Empty

#End Region

#Region "Properties and Methods"

    <DataObjectField(True, False)>
    Public ReadOnly Property ItemCode() As String
        Get
            Return _itemCode
        End Get
    End Property
    ''' <summary>
    ''' Second name for the item code; IDInfoList filters on the "Code" property, so renaming or
    ''' removing it breaks those lookups.
    ''' </summary>
    <DataObjectField(True, False)>
    Public ReadOnly Property Code() As String
        Get
            Return _itemCode
        End Get
    End Property

    <DataObjectField(True, False)>
    Public ReadOnly Property AddressCode() As String
        Get
            Return _addressCode
        End Get
    End Property

    <DataObjectField(True, False)>
    Public ReadOnly Property AnalCat() As String
        Get
            Return _analCat
        End Get
    End Property
    <DataObjectField(True, False)>
    Public ReadOnly Property AnalCode() As String
        Get
            Return _analCode
        End Get
    End Property

    <DataObjectField(True, False)>
    Public ReadOnly Property RecordNumber() As String
        Get
            Return _recordNumber
        End Get
    End Property

    Public ReadOnly Property LookUp() As String
        Get
            Return _lookup
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return _descriptn
        End Get
    End Property

    Public ReadOnly Property AdditionalCode() As String
        Get
            Return _additionalCode
        End Get
    End Property

#End Region

    ''' <Summary>
    ''' Unique Identifier of the object.
    ''' </Summary>
    Protected Overrides Function GetIdValue() As Object
        ' The list's ContainsID matches entries by comparing ToString against a key of this form,
        ' so item "A1" with record "3" is found as "A1:3".
        Return String.Format("{0}:{1}", _itemCode, _recordNumber)
    End Function


#End Region

#Region "Comparison"
    ''' <summary>
    ''' Comparison method to enable sorting
    ''' </summary>
    ''' <param name="ID">The identifier to compare to THIS INSTANCE</param >
    ''' <returns>0 EQUUAL, -1 LOW, +1 HIGH </returns>
    ''' <remarks></remarks>
    Public Function CompareTo(ByVal ID As Object) As Integer
        ' The first match is the text before the first colon and the next match is the text after
        ' it, so "B:3" gives "B" and "3".
        Dim otherItemCode As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString()
        Dim otherRecordNumber As String = Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString()
        If _itemCode < otherItemCode Then
            Return -1
        ElseIf _itemCode > otherItemCode Then
            Return 1
        Else
            ' Record numbers compare as strings, so with equal item codes, this "B:2" against
            ' "B:3" returns -1.
            If _recordNumber < otherRecordNumber Then
                Return -1
            ElseIf _recordNumber > otherRecordNumber Then
                Return 1
            Else
                Return 0
            End If
        End If
    End Function

#End Region

#Region "Factory Methods"

    ''' <summary>
    ''' Returns the matching ID Info object.
    ''' </summary>
    ''' <param name="Code">Item code.</param>
    ''' <param name="SubCode">Record number.</param>
    Friend Shared Function GetIDInfo(ByVal Code As String, ByVal SubCode As String) As IDInfo

        Dim enCode As String = String.Format("{0}:{1}", Code, SubCode)
        Dim RetIDInfo = New IDInfo(Code)
        ' The placeholder is passed by reference; when ContainsID finds the key it replaces it
        ' with the cached entry, otherwise the caller gets an object holding only the item code.
        IDInfoList.ContainsID(enCode, RetIDInfo)
        Return RetIDInfo

    End Function

    ''' <summary>
    ''' Returns an IDInfo object from the given data source.
    ''' </summary>
    ''' <param name="dr">The SafeDataReader to use.</param>
    Friend Shared Function GetIDInfo(ByVal dr As SafeDataReader) As IDInfo
        ' Called once per row by the list fetch; the reader must already be on that row.
        Return New IDInfo(dr)
    End Function


#End Region

#Region "Constructors"


    ''' <summary>
    ''' Constructors are private, so instances come only from the two GetIDInfo factories.
    ''' </summary>
    Private Sub New(ByVal dr As SafeDataReader)

        Fetch(dr)

    End Sub
    Private Sub New(ByVal code As String)

        Me._itemCode = StrUtilities.Nz(code, String.Empty)

    End Sub


#End Region

#Region "Fetch"

    Private Sub Fetch(ByVal dr As SafeDataReader)

        FetchObject(dr)
        FetchChildren(dr)

    End Sub


    ''' <summary>
    ''' Reads the current row without advancing the reader; positioning is the caller's job. Values
    ''' are trimmed, so padded keys compare equal to unpadded ones in lookups.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader)

        _itemCode = dr.GetString("ITEM_CODE").Trim
        _addressCode = dr.GetString("ADDRESS_CODE").Trim
        _analCat = dr.GetString("ANAL_CAT").Trim
        _analCode = dr.GetString("ANAL_CODE").Trim
        _recordNumber = dr.GetString("RECORD_NUMBER").Trim
        _lookup = dr.GetString("LOOKUP").Trim
        _descriptn = dr.GetString("DESCRIPTN").Trim
        _additionalCode = dr.GetString("ADDITIONAL_CODE").Trim
    End Sub

    ''' <summary>
    ''' Has no body, so Fetch loads only the row's own fields.
    ''' </summary>
    Private Sub FetchChildren(ByVal dr As SafeDataReader)

    End Sub
#End Region


End Class
End Namespace
