' Holds read-only currency conversion rules and converts amounts between a base currency and
' another currency. Each rule is keyed by code, period and an optional account range, and stores
' an operator and a default rate. CVInfoList loads every rule for the current business entity
' through a stored procedure and keeps the list in a shared cache until the entity code changes or
' InvalidateCache clears it. Callers find a rule with GetConverter or ContainsCode, then call its
' conversion methods, or export matching CV objects to XML with TransferOut.
Imports Csla
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports System.Data.SqlClient
Imports Csla.Data

Namespace LA

    <Serializable()> _
    Public Class CVInfo
        Inherits ReadOnlyBase(Of CVInfo)
        Implements ICurrencyConverter

        Private _sunDb As String = String.Empty

        Private _code As String = String.Empty
        ''' <summary>
        ''' Code, Period, FromAcct and ToAcct carry the key attribute for data binding, and
        ''' GetIdValue joins these same four fields.
        ''' </summary>
        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property Code() As String
            Get
                Return _code
            End Get
        End Property

        Private _period As SmartPeriod = SmartPeriod.CurrentPeriod()
        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property Period() As SmartPeriod
            Get
                Return _period
            End Get
        End Property
        Public ReadOnly Property LookUp() As String
            Get
                ' Returns the period formatted with SmartPeriod's "yyyy-ppp" pattern, for display
                ' or lookup.
                Return _period.ToString("yyyy-ppp")
            End Get

        End Property

        Private _fromAcct As String = String.Empty
        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property FromAcct() As String
            Get
                Return _fromAcct
            End Get
        End Property

        Private _toAcct As String = String.Empty
        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property ToAcct() As String
            Get
                Return _toAcct
            End Get
        End Property

        Private _name As String = String.Empty
        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        ''' <summary>
        ''' Returns the same text as Name, so bound controls expecting either property show the
        ''' rule's name.
        ''' </summary>
        Public ReadOnly Property Description() As String
            Get
                Return _name
            End Get
        End Property

        ''' <summary>
        ''' Holds the rule's direction: "*" means base = other × rate and "/" means base = other ÷
        ''' rate. Any other value makes every conversion return zero.
        ''' </summary>
        Private _operator As String = String.Empty

        Private _rate As Decimal = Decimal.Zero
        Public ReadOnly Property Rate() As Decimal
            Get
                Return _rate
            End Get
        End Property

        Private _netAcctReal As String = String.Empty
        Public ReadOnly Property NetAcctReal() As String
            Get
                ' With the second argument True, CSLA throws instead of returning False when the
                ' caller may not read this account.
                CanReadProperty("NetAcctReal", True)
                Return _netAcctReal
            End Get
        End Property

        Private _lossAcctReal As String = String.Empty
        Public ReadOnly Property LossAcctReal() As String
            Get
                CanReadProperty("LossAcctReal", True)
                Return _lossAcctReal
            End Get
        End Property

        Private _gainAcctReal As String = String.Empty
        Public ReadOnly Property GainAcctReal() As String
            Get
                CanReadProperty("GainAcctReal", True)
                Return _gainAcctReal
            End Get
        End Property

        Private _netAcctNonReal As String = String.Empty
        Public ReadOnly Property NetAcctNonReal() As String
            Get
                CanReadProperty("NetAcctNonReal", True)
                Return _netAcctNonReal
            End Get
        End Property

        Private _lossAcctNonReal As String = String.Empty
        Public ReadOnly Property LossAcctNonReal() As String
            Get
                CanReadProperty("LossAcctNonReal", True)
                Return _lossAcctNonReal
            End Get
        End Property

        Private _gainAcctNonReal As String = String.Empty
        Public ReadOnly Property GainAcctNonReal() As String
            Get
                CanReadProperty("GainAcctNonReal", True)
                Return _gainAcctNonReal
            End Get
        End Property

        ''' <summary>
        ''' Builds the key as "code:periodText:from:to", so a blank account range gives keys like
        ''' "USD:&lt;period&gt;:::" with empty trailing segments.
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object
            Return String.Format("{0}:{1}:{2}:{3}" _
                , _code, _period.Text, _fromAcct, _toAcct)
        End Function


        ''' <summary>
        ''' Splits a key in GetIdValue's form into its four colon-separated parts, then orders by
        ''' code, period and from-account, with to-account as the last tie-breaker.
        ''' </summary>
        Public Function CompareTo(ByVal ID As Object) As Integer


            ' The regex matches either the text before the first colon or any text after a colon,
            ' so successive matches return the segments in order and empty segments still count.
            Dim CurrencyCode As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString
            Dim PeriodString As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
            Dim FromAcct As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.NextMatch.ToString
            Dim ToAcct As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.NextMatch.NextMatch.ToString()

            If Me._code < CurrencyCode Then Return -1
            If Me._code > CurrencyCode Then Return 1

            ' Period order comes from SmartPeriod's own comparison against the period segment of
            ' the key.
            If _period.CompareTo(PeriodString) = 1 Then Return 1
            If _period.CompareTo(PeriodString) = -1 Then Return -1

            If _fromAcct < FromAcct Then Return -1
            If _fromAcct > FromAcct Then Return 1
            If _toAcct < ToAcct Then Return -1
            If _toAcct > ToAcct Then Return 1

            Return 0

        End Function

        ''' <summary>
        ''' With "*" and rate 1.5, an other amount of 100 gives 150. With "/" and rate 2, it gives
        ''' 50. A zero rate under "/" returns zero rather than dividing.
        ''' </summary>
        Public Function Convert2BaseAmount(ByVal otherAmount As Decimal, ByVal spotRate As Decimal) As Decimal Implements ICurrencyConverter.Convert2BaseAmount

            Convert2BaseAmount = Decimal.Zero

            Select Case _operator
                Case "*"
                    Convert2BaseAmount = otherAmount * spotRate
                Case "/"
                    If spotRate <> Decimal.Zero Then
                        Convert2BaseAmount = otherAmount / spotRate
                    Else
                    End If

                Case Else

            End Select

        End Function

        ''' <summary>
        ''' Reverses Convert2BaseAmount: with "*" and rate 1.5, a base of 150 gives back 100. The
        ''' zero-rate guard sits on the "*" branch because that is the branch that divides here.
        ''' </summary>
        Public Function Convert2OtherAmount(ByVal BaseAmount As Decimal, ByVal spotRate As Decimal) As Decimal Implements ICurrencyConverter.Convert2OtherAmount
            Convert2OtherAmount = Decimal.Zero
            Select Case _operator
                Case "/"
                    Convert2OtherAmount = BaseAmount * spotRate
                Case "*"
                    If spotRate <> Decimal.Zero Then
                        Convert2OtherAmount = BaseAmount / spotRate
                    Else
                    End If

                Case Else

            End Select
        End Function

        ''' <summary>
        ''' Derives the rate from a known pair of amounts. With "*", base 150 and other 100 give
        ''' 1.5. With "/", other 100 and base 50 give 2. A zero divisor or an unknown operator
        ''' leaves the function's default result of zero.
        ''' </summary>
        Public Function SpotRate(ByVal BaseAmount As Decimal, ByVal otherAmount As Decimal) As Decimal Implements ICurrencyConverter.SpotRate
            Select Case _operator
                Case "*"
                    If otherAmount <> Decimal.Zero Then
                        SpotRate = BaseAmount / otherAmount
                    Else
                    End If
                Case "/"
                    If BaseAmount <> Decimal.Zero Then
                        SpotRate = otherAmount / BaseAmount
                    Else
                    End If

                Case Else

            End Select
        End Function

        ''' <summary>
        ''' Returns the rate stored on the rule; callers pass it as spotRate when they have no rate
        ''' of their own.
        ''' </summary>
        Public Function DefaultRate() As Decimal Implements ICurrencyConverter.DefaultRate
            Return _rate
        End Function

        Public Function CurrencyCode() As String Implements ICurrencyConverter.CurrencyCode
            Return _code
        End Function

        Friend Shared Function GetCVInfo(ByVal dr As SafeDataReader) As CVInfo
            Return New CVInfo(dr)
        End Function

        ''' <summary>
        ''' Returns a rule with default values. Its empty operator makes every conversion return
        ''' zero.
        ''' </summary>
        Friend Shared Function EmptyCVInfo() As CVInfo
            Return New CVInfo()
        End Function

        Private Sub New(ByVal dr As SafeDataReader)
            Fetch(dr)
        End Sub

        Private Sub New()

        End Sub

        Private Sub Fetch(ByVal dr As SafeDataReader)
            FetchObject(dr)
            FetchChildren(dr)
        End Sub

        Private Sub FetchObject(ByVal dr As SafeDataReader)

            ' All text columns are trimmed on load, so later comparisons with codes and accounts
            ' work on trimmed values.
            _code = dr.GetString("CODE").Trim

            ' The integer PERIOD column is assigned to the period's Text, replacing the
            ' current-period default set by the initializer.
            _period.Text = dr.GetInt32("PERIOD")
            _fromAcct = dr.GetString("FROM_ACCT").Trim
            _toAcct = dr.GetString("TO_ACCT").Trim
            _name = dr.GetString("NAME").Trim
            _operator = dr.GetString("OPERATOR").Trim
            _rate = dr.GetDecimal("RATE")


        End Sub

        Private Sub FetchChildren(ByVal dr As SafeDataReader)

        End Sub

    End Class

    <Serializable()> _
    Public Class CVInfoList
        Inherits ReadOnlyListBase(Of CVInfoList, CVInfo)

#Region " Business Methods "

        ''' <summary>
        ''' Exports every CV whose code lies within Code_From and Code_To, both inclusive, by string
        ''' comparison. Each CV is loaded in full by the rule's ToString text, which CSLA's
        ''' ReadOnlyBase gives as the GetIdValue key. The method returns the number of rows written.
        ''' </summary>
        Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer

            Dim _d As New DataTable(GetType(CV).ToString)
            Dim adp As New ObjectAdapter

            For Each _cvInfo As CVInfo In GetCVInfoList()

                If _cvInfo.Code >= Code_From And _cvInfo.Code <= Code_To Then
                    Dim _o As CV = CV.GetBO(_cvInfo.ToString)
                    adp.Fill(_d, _o)
                End If

            Next


            ' These columns hold CSLA object state, not rule data. A missing column throws, and
            ' the swallowed exception skips the removals listed after it.
            Try

                _d.Columns.Remove("IsNew")
                _d.Columns.Remove("IsValid")
                _d.Columns.Remove("IsSavable")
                _d.Columns.Remove("IsDeleted")
                _d.Columns.Remove("IsDirty")
                _d.Columns.Remove("BrokenRulesCollection")

            Catch ex As Exception

            End Try


            ' Attribute mapping writes each row as a single XML element whose attributes hold the
            ' values.
            For Each _column As DataColumn In _d.Columns
                _column.ColumnMapping = MappingType.Attribute
            Next

            _d.WriteXml(FileName)

            Return _d.Rows.Count

        End Function

        Private Sub New()
            _DTB = velvatixContext.CurrentBECode
        End Sub

        Private Shared _DTB As String = String.Empty
        Private Shared _list As CVInfoList
        Public Shared Function GetCVInfoList() As CVInfoList
            ' The cache is shared by all callers and belongs to one business entity. A change of
            ' entity code, or a cleared cache, triggers a full reload from the database.
            If _list Is Nothing OrElse _DTB <> velvatixContext.CurrentBECode Then
                _DTB = velvatixContext.CurrentBECode
                ' _DTB is set before the fetch because ExecuteFetch passes it as the stored
                ' procedure's database parameter.
                _list = DataPortal.Fetch(Of CVInfoList)(New FilterCriteria())
            End If
            Return _list
        End Function

        Public Shared Function GetFilteredCVInfoList() As Csla.FilteredBindingList(Of CVInfo)
            ' Each call wraps the cached list in a new filtered view, so one caller's ApplyFilter
            ' does not change another caller's view.
            Dim _result As New Csla.FilteredBindingList(Of CVInfo)(GetCVInfoList)

            Return _result

        End Function

        Public Shared Sub InvalidateCache()
            _list = Nothing
        End Sub

        ''' <summary>
        ''' Narrows the list by the key's code segment first, then needs the whole key to match. On
        ''' success, the matching rule is returned through RetInfo.
        ''' </summary>
        Shared Function ContainsCode(ByVal ID As String, Optional ByRef RetInfo As CVInfo = Nothing) As Boolean

            Dim CurrencyCode As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString

            Dim _filtered As Csla.FilteredBindingList(Of CVInfo) = GetFilteredCVInfoList()
            _filtered.ApplyFilter("Code", CurrencyCode)
            For Each _CVInfo As CVInfo In _filtered
                If _CVInfo.ToString = ID Then
                    RetInfo = _CVInfo
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Returns the first rule, in list order, whose code and period match exactly. A rule with
        ''' a blank from-account matches any account. Otherwise the account must equal FromAcct or
        ''' fall above FromAcct and at or below ToAcct, compared as strings. If no rule matches, the
        ''' method throws using the resource message CVRATENOTFOUND.
        ''' </summary>
        Shared Function GetConverter(ByVal code As String, ByVal Period As SmartPeriod, ByVal Acct As String) As CVInfo

            Dim _filtered As Csla.FilteredBindingList(Of CVInfo) = GetFilteredCVInfoList()
            _filtered.ApplyFilter("Code", code)
            For Each c As CVInfo In _filtered
                If c.Code = code And Period = c.Period Then
                    If String.IsNullOrEmpty(c.FromAcct.Trim) Then
                        Return c
                    ElseIf c.FromAcct.Trim = Acct Then
                        Return c
                    ElseIf Acct <= c.ToAcct And Acct > c.FromAcct Then
                        Return c
                    End If                   '//End Else If. This is a range
                End If
            Next

            Throw New Exception(String.Format(SatResourceProxy.ResStr("CVRATENOTFOUND"), code))

        End Function

#End Region

#Region " Data Access Portal "

        <Serializable()> _
        Private Class FilterCriteria

        End Class

        Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

            ' The read-only lock and change notifications are suspended only while rows are added,
            ' and both are restored once the connection closes.
            Me.RaiseListChangedEvents = False
            IsReadOnly = False

            Using cn As New SqlConnection(Database.LanletecConnection)

                cn.Open()
                ExecuteFetch(cn, criteria)

            End Using

            IsReadOnly = True
            Me.RaiseListChangedEvents = True

        End Sub

        Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)

            Using cmd As SqlCommand = cn.CreateCommand
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = "velvatix_CVs_Select"
                cmd.Parameters.AddWithValue("@SUN_DB", _DTB)
                Using dr As New SafeDataReader(cmd.ExecuteReader())
                    ' Each row becomes one rule, added in the order the stored procedure returns
                    ' them. GetConverter depends on that order when several rules overlap.
                    While dr.Read
                        Dim aObj As CVInfo = CVInfo.GetCVInfo(dr)
                        Me.Add(aObj)
                    End While
                End Using
            End Using
        End Sub

#End Region

    End Class

End Namespace
