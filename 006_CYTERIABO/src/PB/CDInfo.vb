' Holds one read-only calculation-code record, filled once from a data reader row by the Friend
' factory GetCDInfo, which CDInfoList calls for each row it reads. Every text column except
' Updated is trimmed on load. The code serves as the identity, as the Code alias and as the basis
' of CompareTo.
Imports System.Data.SqlClient
Imports Csla.Validation
Imports Csla.Data
Imports System.Data
Imports velvatix.Helper

Namespace PB
''' <summary>
''' Read-only record for one calculation code, built from a row of velvatix_CDs_Select.
''' </summary>
<Serializable()> _
Public Class CDInfo
    Inherits Csla.ReadOnlyBase(Of CDInfo)

#Region " Business Methods "

    Private _calCode As String = String.Empty
    Private _lookUp As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _shortDescriptn As String = String.Empty
    Private _constValue As String = String.Empty
    Private _lookupTable As String = String.Empty
    Private _formular As String = String.Empty
    Private _updated As SmartDate = New SmartDate

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property CalCode() As String
        Get
            Return _calCode
        End Get
    End Property

    ''' <summary>
    ''' Second name for the same code; CDInfoList filters and compares on this property name.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Code() As String
        Get
            Return _calCode
        End Get
    End Property

    Public ReadOnly Property LookUp() As String
        Get
            Return _lookUp
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return _descriptn
        End Get
    End Property

    Public ReadOnly Property ShortDescriptn() As String
        Get
            Return _shortDescriptn
        End Get
    End Property

    Public ReadOnly Property ConstValue() As String
        Get
            Return _constValue
        End Get
    End Property

    Public ReadOnly Property LookupTable() As String
        Get
            Return _lookupTable
        End Get
    End Property

    Public ReadOnly Property Formular() As String
        Get
            Return _formular
        End Get
    End Property

    ''' <summary>
    ''' Returns the SmartDate's text form, not a date value.
    ''' </summary>
    Public ReadOnly Property Updated() As String
        Get
            Return _updated.Text
        End Get
    End Property

    ''' <summary>
    ''' The code is the object's identity; CSLA's ToString returns this value, which CDInfoList
    ''' compares against code ranges and lookups.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return _calCode
    End Function

    ''' <summary>
    ''' Compares trimmed codes with VB string operators, so "A1 " and "A1" compare equal (0), and
    ''' "A1" against "B1" gives -1.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal ID As String) As Integer
        If _calCode.Trim() < ID.Trim() Then
            Return -1
        ElseIf _calCode.Trim() > ID.Trim() Then
            Return 1
        Else
            Return 0
        End If
    End Function
#End Region

#Region " Factory Methods "

    ''' <summary>
    ''' Friend, so only code in this assembly, such as CDInfoList.ExecuteFetch, can build instances;
    ''' the reader must already be positioned on a row.
    ''' </summary>
    Friend Shared Function GetCDInfo(ByVal dr As SafeDataReader) As CDInfo
        Return New CDInfo(dr)
    End Function

    Private Sub New(ByVal dr As SafeDataReader)
        ' must have a reader
        Fetch(dr)
    End Sub

#End Region

#Region " Data Access "

    Private Sub Fetch(ByVal dr As SafeDataReader)
        FetchObject(dr)
    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' populate business object properties
        _calCode = dr.GetString("Cal_Code").Trim()
        _lookUp = dr.GetString("LookUp").Trim()
        _descriptn = dr.GetString("Descriptn").Trim()
        _shortDescriptn = dr.GetString("Short_Descriptn").Trim()
        _constValue = dr.GetString("Const_Value").Trim()
        _lookupTable = dr.GetString("Lookup_Table").Trim()
        _formular = dr.GetString("Formular").Trim()
        ' Updated is the one column not trimmed; its string is handed to SmartDate as is.
        _updated.Text = dr.GetString("Updated")

    End Sub

#End Region

End Class
End Namespace
