' Holds one read-only, aggregated movement line as returned by the MInfoList queries, with its
' reference, date, batch, site, quantity and three value totals. Instances are built only through
' GetMInfo, which hands an open SafeDataReader row to Fetch and FetchObject. Every field is filled
' once from that row and no shown member changes it afterwards. The class also meets the IInfo and
' IDocLink contracts by mapping their description, code, lookup and reference members onto the
' loaded fields.
Imports Csla
Imports Csla.Data
Imports velvatix.Helper
Imports System.Data.SqlClient
Imports CYTERIA.QDBO

Namespace PI
<Serializable()>
Public Class MInfo
    Inherits ReadOnlyBase(Of MInfo)
    Implements IDocLink
    Implements velvatix.Helper.IInfo

#Region " The Business Properties "
    Private _mvmntRef As String = String.Empty
    Public ReadOnly Property MvmntRef() As String
        Get
            Return _mvmntRef
        End Get
    End Property

    ''' <summary>
    ''' Reports the movement reference as the IInfo description, so Description and MvmntRef always
    ''' agree.
    ''' </summary>
    Public ReadOnly Property Description() As String Implements IInfo.Description
        Get
            Return _mvmntRef
        End Get
    End Property

    ''' <summary>
    ''' Filled from an integer column in FetchObject and exposed only as year-month-day text through
    ''' MvmntDate.
    ''' </summary>
    Private _mvmntDate As New velvatix.Helper.SmartDate
    Public ReadOnly Property MvmntDate() As String
        Get
            Return _mvmntDate.ToString("yyyy-MM-dd")
        End Get
    End Property

    Private _riInd As String = String.Empty
    Public ReadOnly Property RiInd() As String
        Get
            Return _riInd
        End Get
    End Property

    ''' <summary>
    ''' The DataObjectField attribute marks the batch number as the key column, not an identity, for
    ''' data-bound controls.
    ''' </summary>
    Private _batchNo As String = String.Empty
    <System.ComponentModel.DataObjectField(True, False)>
    Public ReadOnly Property BatchNo() As String
        Get
            Return _batchNo
        End Get
    End Property

    ''' <summary>
    ''' Builds the IInfo code from the site and the batch number joined by a colon, each fitted to a
    ''' fixed width: the site to 15 characters with spaces, the batch to 5 characters with zeros.
    ''' </summary>
    Public ReadOnly Property Code() As String Implements IInfo.Code
        Get
            Return Str.FitRight(_analM0, 15, " "c) & ":" & Str.FitLeft(BatchNo, 5, "0"c)
        End Get
    End Property

    Private _quantity As Decimal
    Public ReadOnly Property Quantity() As Decimal
        Get
            Return _quantity
        End Get
    End Property

    Private _stdValue As Decimal
    ''' <summary>
    ''' Value1, Value2 and Value3 expose the STD_VALUE, LAT_VALUE and AVE_VALUE totals respectively.
    ''' </summary>
    Public ReadOnly Property Value1() As Decimal
        Get
            Return _stdValue
        End Get
    End Property

    Private _latValue As Decimal
    Public ReadOnly Property Value2() As Decimal
        Get
            Return _latValue
        End Get
    End Property

    Private _aveValue As Decimal
    Public ReadOnly Property Value3() As Decimal
        Get
            Return _aveValue
        End Get
    End Property

    ''' <summary>
    ''' Loaded from the integer PERIOD column and returned as text in the "yyyy-ppp" pattern.
    ''' </summary>
    Private _period As New SmartPeriod
    Public ReadOnly Property Period() As String
        Get
            Return _period.ToString("yyyy-ppp")
        End Get
    End Property

    Private _mvmntType As String = String.Empty
    ''' <summary>
    ''' This private explicit implementation of IInfo.LookUp returns the same movement type as the
    ''' public LookUp below, so both paths give one answer.
    ''' </summary>
    Private ReadOnly Property InfoLookUp() As String Implements IInfo.LookUp
        Get
            Return _mvmntType
        End Get
    End Property

    Private _analM0 As String = String.Empty
    Public ReadOnly Property Site() As String
        Get
            Return _analM0
        End Get
    End Property

    Private _idEntered As String = String.Empty
    Public ReadOnly Property IdEntered() As String
        Get
            Return _idEntered
        End Get
    End Property


    Public ReadOnly Property LookUp() As String
        Get
            Return _mvmntType
        End Get
    End Property

#End Region

#Region " Synchronisation "
    ''' <summary>
    ''' CSLA uses this identity to compare and hash instances. It joins the batch, reference, raw
    ''' date value, RI indicator, ID_ENTERED value and site with colons, and leaves out the period
    ''' and movement type.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object

        Dim tmp As String = "{0}:{1}:{2}:{3}:{4}:{5}"

        Return String.Format(tmp, _batchNo, _mvmntRef, _mvmntDate.DBValue, _riInd, _idEntered, _analM0)

    End Function

    Public Sub InvalidateCache() Implements IInfo.InvalidateCache
    End Sub

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Because the constructor is private, this is the only way to build an MInfo.
    ''' MInfoList.ExecuteFetch calls it once for each reader row.
    ''' </summary>
    Friend Shared Function GetMInfo(ByVal dr As SafeDataReader) As MInfo
        Return New MInfo(dr)
    End Function

    Private Sub New(ByVal dr As SafeDataReader)
        Fetch(dr)
    End Sub

#End Region

#Region " Data Access "

    ''' <summary>
    ''' Loads the properties of a movement line.
    ''' </summary>
    Private Sub Fetch(ByVal dr As SafeDataReader)
        FetchObject(dr)
    End Sub

    ''' <summary>
    ''' Column names must match the aliases in the MInfoList queries, where the summed columns are
    ''' renamed back to QUANTITY, STD_VALUE, LAT_VALUE and AVE_VALUE. Strings are trimmed, so
    ''' trailing padding never reaches the identity key or the Code text.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader)
        _mvmntRef = dr.GetString("MVMNT_REF").Trim
        _mvmntDate.Text = dr.GetInt32("MVMNT_DATE")
        _riInd = dr.GetString("RI_IND").Trim
        _batchNo = dr.GetString("BATCH_NO").Trim
        _quantity = dr.GetDecimal("QUANTITY")
        _stdValue = dr.GetDecimal("STD_VALUE")
        _latValue = dr.GetDecimal("LAT_VALUE")
        _aveValue = dr.GetDecimal("AVE_VALUE")
        _period.Text = dr.GetInt32("PERIOD")
        _mvmntType = dr.GetString("MVMNT_TYPE").Trim
        _analM0 = dr.GetString("ANAL_M0").Trim
        _idEntered = dr.GetString("ID_ENTERED").Trim
    End Sub


#End Region

    Public Function Get_DOL_Reference() As String Implements IDocLink.Get_DOL_Reference
        Return _mvmntRef
    End Function

    ''' <summary>
    ''' Every movement line reports the same fixed transaction type for document linking, whatever
    ''' its movement type.
    ''' </summary>
    Public Function Get_TransType() As String Implements IDocLink.Get_TransType
        Return "INV"
    End Function

End Class
End Namespace
