' Read-only view of one conversion row, built from a data-reader row by GetDCInfo and used through
' ICurrencyConverter. Its operator sets the direction: with "*" the base amount is the other
' amount times the rate, and with "/" it is the other amount divided by the rate.
' Convert2OtherAmount and SpotRate invert those formulas. Any other operator or a zero divisor
' makes the functions return 0. It shares DC's colon-joined key format, which CompareTo parses for
' ordering.
Namespace LA

    ''' <summary>
    ''' Declare the DCInfo class to retrieve on demand
    ''' inherits from ReadOnlyBase(Of T )
    ''' implements ICurrencyConverter
    ''' </summary>
    ''' 
    <Serializable()> _
    Public Class DCInfo
        Inherits Csla.ReadOnlyBase(Of DCInfo)
        Implements ICurrencyConverter

#Region " Business Properties"

        ''' <summary>
        ''' Holds a subset of DC's columns; the lookup, updated, decimal-places and euro-rate values
        ''' are not kept here.
        ''' </summary>
        Private _code As String = String.Empty
        Private _convDate As New velvatix.Helper.SmartDate
        Private _fromAcct As String = String.Empty
        Private _toAcct As String = String.Empty
        Private _name As String = String.Empty
        Private _operator As String = String.Empty
        Private _rate As Decimal = 0
        Private _netAcctReal As String = String.Empty
        Private _lossAcctReal As String = String.Empty
        Private _gainAcctReal As String = String.Empty

        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property Code() As String
            Get
                Return _code
            End Get
        End Property

        ''' <summary>
        ''' Returns the SmartDate instance itself rather than its Text.
        ''' </summary>
        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property ConvDate() As velvatix.Helper.SmartDate
            Get
                Return _convDate
            End Get

        End Property

        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property FromAcct() As String
            Get
                Return _fromAcct
            End Get
        End Property

        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property ToAcct() As String
            Get
                Return _toAcct
            End Get
        End Property

        Public ReadOnly Property LookUp() As String
            Get
                ' Built from the conversion date formatted as yyyy-MM-dd, not from a stored lookup
                ' column.
                Return _convDate.ToString("yyyy-MM-dd")
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get

        End Property

        Public ReadOnly Property Description() As String
            Get
                ' Returns the same value as Name.
                Return _name
            End Get

        End Property

        Public ReadOnly Property [Operator]() As String
            Get
                Return _operator
            End Get

        End Property

        Public ReadOnly Property Rate() As Decimal
            Get
                Return _rate
            End Get

        End Property

        Public ReadOnly Property NetAcctReal() As String
            Get
                Return _netAcctReal
            End Get

        End Property

        Public ReadOnly Property LossAcctReal() As String
            Get
                Return _lossAcctReal
            End Get

        End Property

        Public ReadOnly Property GainAcctReal() As String
            Get
                Return _gainAcctReal
            End Get

        End Property

#End Region 'Business Properties

#Region " Implements Functions of Parent Class"

        Protected Overrides Function GetIdValue() As Object

            ' Same layout as DC.GetIdValue, so IDs built by either class match.
            Return String.Format("{0}:{1}:{2}:{3}", _code, _convDate.Text, _fromAcct, _toAcct)

        End Function

#End Region 'Implements Functions of Parent Class

#Region " Implements Functions of IComparable "
        ''' <summary>
        ''' Splits ID the same way as DC.GetBO and returns on the first differing field. Example:
        ''' code GBP against an ID starting "USD:" gives -1 without looking at the date or accounts.
        ''' </summary>
        Public Overloads Function CompareTo(ByVal ID As Object) As Integer

            Dim code As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
            Dim convDate As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
            Dim fromAcct As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.NextMatch.ToString
            Dim toAcct As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.NextMatch.NextMatch.ToString

            'Order List by code, convDate, fromAcct, toAcct
            If Me._code < code Then Return -1
            If Me._code > code Then Return 1

            ' The date comparison returns only on exactly 1 or -1 from SmartDate.CompareTo; any
            ' other result falls through to the account checks.
            If Me._convDate.CompareTo(convDate.ToString) = 1 Then Return 1
            If Me._convDate.CompareTo(convDate.ToString) = -1 Then Return -1

            If Me._fromAcct < fromAcct Then Return -1
            If Me._fromAcct > fromAcct Then Return 1

            If Me._toAcct < toAcct Then Return -1
            If Me._toAcct > toAcct Then Return 1

            Return 0

        End Function

#End Region 'Implements Functions of IComparable

#Region " Conversion Functions "

        ''' <summary>
        ''' The function ends without a Return on any path that leaves the Select, so VB yields
        ''' Decimal's default, 0.
        ''' </summary>
        Public Function Convert2BaseAmount(ByVal otherAmount As Decimal, ByVal spotRate As Decimal) As Decimal Implements ICurrencyConverter.Convert2BaseAmount
            ' convert otherAMount to LocalAmount by SpotRate using _operator
            Select Case _operator
                Case "*"
                    ' Example: 100 at a rate of 1.5 gives 150.
                    Return otherAmount * spotRate
                Case "/"
                    If spotRate <> 0 Then
                        ' Example: 150 at a rate of 1.5 gives 100. The zero check avoids a
                        ' DivideByZeroException on Decimal.
                        Return otherAmount / spotRate
                    Else
                        ' zero spot rate: returns 0
                    End If
                Case Else
                    ' unknown operator: returns 0
            End Select
        End Function

        ''' <summary>
        ''' Falls through to Decimal's default in the same way as Convert2BaseAmount.
        ''' </summary>
        Public Function Convert2OtherAmount(ByVal BaseAmount As Decimal, ByVal spotRate As Decimal) As Decimal Implements ICurrencyConverter.Convert2OtherAmount
            ' convert LocalAmount to otherAmount by SpotRate using Inverse _operator
            Select Case _operator
                Case "/"
                    ' Inverse of the "/" base conversion: 100 at a rate of 1.5 gives back 150.
                    Return BaseAmount * spotRate
                Case "*"
                    If spotRate <> 0 Then
                        ' Inverse of the "*" base conversion: 150 at a rate of 1.5 gives back 100.
                        Return BaseAmount / spotRate
                    Else
                        ' zero spot rate: returns 0
                    End If
                Case Else
                    ' unknown operator: returns 0
            End Select
        End Function

        ''' <summary>
        ''' Solves the base formula for the rate; paths that leave the Select without a Return yield
        ''' 0.
        ''' </summary>
        Public Function SpotRate(ByVal BaseAmount As Decimal, ByVal otherAmount As Decimal) As Decimal Implements ICurrencyConverter.SpotRate
            ' Calculate SpotRate knowing otherAMount and LocalAmount using _operator
            Select Case _operator
                Case "*"
                    If otherAmount <> 0 Then
                        ' Example: base 150 and other 100 give 1.5, matching 100 * 1.5 = 150.
                        Return BaseAmount / otherAmount  ' return SpotRate
                    Else
                        ' zero amount: returns 0
                    End If
                Case "/"  ' case _operator is "/" as in GBP/USD
                    If BaseAmount <> 0 Then
                        ' Example: base 100 and other 150 give 1.5, matching 150 / 1.5 = 100.
                        Return otherAmount / BaseAmount  ' return SpotRate
                    Else
                        ' zero amount: returns 0
                    End If
                Case Else
                    ' unknown operator: returns 0
            End Select
        End Function

        Public Function DefaultRate() As Decimal Implements ICurrencyConverter.DefaultRate
            ' Returns the stored RATE column unchanged.
            Return _rate

        End Function

        Public Function CurrencyCode() As String Implements ICurrencyConverter.CurrencyCode
            Return _code

        End Function

#End Region 'Conversion Functions

#Region " Constructors "

        'Friend factory methods
        Friend Shared Function EmptyDCInfo() As DCInfo

            ' Returns an instance with every field at its initializer default.
            Return New DCInfo

        End Function
        Friend Shared Function GetDCInfo( _
            ByVal dr As Csla.Data.SafeDataReader) _
            As DCInfo

            ' Reads the reader's current row without calling Read, so the caller must already have
            ' advanced it; DC.FetchObject calls Read itself.
            Return New DCInfo(dr)

        End Function

        Private Sub New(ByVal dr As Csla.Data.SafeDataReader)

            Fetch(dr)

        End Sub

        ''' <summary>
        ''' Both constructors are private, so instances come only from the factory methods.
        ''' </summary>
        Private Sub New()
            ' Prevent direct creation
        End Sub

#End Region 'Constructors

#Region " Data Access "

        Private Sub Fetch(ByVal dr As Csla.Data.SafeDataReader)

            FetchObject(dr)
            FetchChildren(dr)

        End Sub

        Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)

            ' Shared columns are handled as in DC.FetchObject: strings are trimmed, and CONV_DATE
            ' is read as an integer and set as SmartDate text.
            _code = dr.GetString("CODE").Trim
            _convDate.Text = dr.GetInt32("CONV_DATE")
            _fromAcct = dr.GetString("FROM_ACCT").Trim
            _toAcct = dr.GetString("TO_ACCT").Trim
            _name = dr.GetString("NAME").Trim
            _operator = dr.GetString("OPERATOR").Trim
            _rate = dr.GetDecimal("RATE")
            _netAcctReal = dr.GetString("NET_ACCT_REAL").Trim
            _lossAcctReal = dr.GetString("LOSS_ACCT_REAL").Trim
            _gainAcctReal = dr.GetString("GAIN_ACCT_REAL").Trim

        End Sub

        Private Sub FetchChildren(ByVal dr As Csla.Data.SafeDataReader)

        End Sub

#End Region 'Data Access

    End Class

End Namespace
