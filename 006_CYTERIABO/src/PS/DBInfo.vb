Imports Csla
Imports Csla.Data
Imports velvatix.Helper

Namespace PS
    ''' <summary>
    ''' A business entity (database code) as velvatix_DBs_Select lists it from the DBA records of
    ''' SSINSTAL; the current one is kept in the context as DTBInfo.
    ''' </summary>
    <Serializable()> _
    Public Class DBInfo
        Inherits ReadOnlyBase(Of DBInfo)
        Implements IInfo

        ''' <summary>
        ''' Every field starts empty. The reader constructor fills them with trimmed strings, and
        ''' the instance made by EmptyDBInfo keeps them empty.
        ''' </summary>
        Private _dbId As String = String.Empty
        Private _description As String = String.Empty
        Private _decimalPlaces As String = String.Empty
        Private _decimalSeparator As String = String.Empty
        Private _thousandSeparator As String = String.Empty
        Private _primaryBudget As String = String.Empty
        Private _dataAccessGroup As String = String.Empty
        Private _sunbusinessDecimalPlaces As String = String.Empty

        ''' <summary>
        ''' Code and LookUp both give the database id, so a lookup by code and a lookup by LookUp
        ''' select the same entity.
        ''' </summary>
        Public ReadOnly Property Code() As String Implements IInfo.Code
            Get
                Return _dbId
            End Get
        End Property

        Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
            Get
                Return _dbId
            End Get
        End Property

        Public ReadOnly Property Description() As String Implements IInfo.Description
            Get
                Return _description
            End Get
        End Property

        ''' <summary>
        ''' Blank reads as 2, as DB.DecimalPlaces does.
        ''' </summary>
        Public ReadOnly Property DecimalPlaces() As String
            Get
                If String.IsNullOrEmpty(_decimalPlaces) Then Return "2"
                Return _decimalPlaces
            End Get
        End Property

        Public ReadOnly Property DecimalSeparator() As String
            Get
                ' A blank decimal separator reads as "." and a blank thousand separator reads as
                ' ",". PrimaryBudget, DataAccessGroup and SunbusinessDecimalPlaces have no such
                ' default, so a blank stays blank.
                If String.IsNullOrEmpty(_decimalSeparator) Then Return "."
                Return _decimalSeparator
            End Get
        End Property

        Public ReadOnly Property ThousandSeparator() As String
            Get
                If String.IsNullOrEmpty(_thousandSeparator) Then Return ","
                Return _thousandSeparator
            End Get
        End Property

        Public ReadOnly Property PrimaryBudget() As String
            Get
                Return _primaryBudget
            End Get
        End Property

        Public ReadOnly Property DataAccessGroup() As String
            Get
                Return _dataAccessGroup
            End Get
        End Property

        ''' <summary>
        ''' CD.SetGlobalParameters stores this value as BDEC and DecimalPlaces as DEC. The two can
        ''' differ, because only DecimalPlaces falls back to "2".
        ''' </summary>
        Public ReadOnly Property SunbusinessDecimalPlaces() As String
            Get
                Return _sunbusinessDecimalPlaces
            End Get
        End Property

        ''' <summary>
        ''' CSLA uses this value as the object's identity, which is the database id.
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object
            Return _dbId
        End Function

        ''' <summary>
        ''' Clears the shared DBInfoList cache, not anything held by this instance. Calling it on
        ''' any DBInfo has the same effect.
        ''' </summary>
        Public Sub InvalidateCache() Implements IInfo.InvalidateCache
            DBInfoList.InvalidateCache()
        End Sub

        Friend Shared Function GetDBInfo(ByVal dr As SafeDataReader) As DBInfo
            Return New DBInfo(dr)
        End Function

        ''' <summary>
        ''' All fields stay empty here. Code and Description read as empty, DecimalPlaces as "2",
        ''' and the separators as "." and ",".
        ''' </summary>
        Friend Shared Function EmptyDBInfo() As DBInfo
            Return New DBInfo()
        End Function

        Private Sub New()
        End Sub

        ''' <summary>
        ''' SafeDataReader returns an empty string for a null column, so Trim does not fail on
        ''' nulls. A null Decimal_Places column therefore still reads as "2" through the property.
        ''' The column names must match what the select procedure returns.
        ''' </summary>
        Private Sub New(ByVal dr As SafeDataReader)
            _dbId = dr.GetString("DB_ID").Trim
            _description = dr.GetString("Description").Trim
            _decimalPlaces = dr.GetString("Decimal_Places").Trim
            _decimalSeparator = dr.GetString("Decimal_Separator").Trim
            _thousandSeparator = dr.GetString("Thousand_Separator").Trim
            _primaryBudget = dr.GetString("Primary_Budget").Trim
            _dataAccessGroup = dr.GetString("Data_Access_Group").Trim
            _sunbusinessDecimalPlaces = dr.GetString("SunBusiness_Decimal_Places").Trim
        End Sub

    End Class
End Namespace
