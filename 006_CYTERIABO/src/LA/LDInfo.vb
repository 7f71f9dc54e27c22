Imports Csla
Imports System.Data.SqlClient
Imports velvatix.Helper
Imports velvatix.Helper.Context

Namespace LA

    ''' <summary>
    ''' Read-only ledger definition (LD) of the current business entity: the SSRFMSC row of table
    ''' LDG keyed by the entity code, read at the positions SCHEMALD gives. One instance is cached
    ''' per entity; its open periods and dates are the rules that every posting line checks.
    ''' </summary>
    <Serializable()> _
    Public Class LDInfo
        Inherits ReadOnlyBase(Of LDInfo)

        Private Const STR_PERIOD_TOO_BIG As String = "PERIOD_TOO_BIG"

        ''' <summary>
        ''' Shared cache of the definition, plus the entity code it was fetched for; GetLDInfo
        ''' compares that code with the current business entity to decide whether to fetch again.
        ''' </summary>
        Private Shared _ld As LDInfo
        Private Shared _sunDB As String = String.Empty

        ''' <summary>
        ''' Parsed once in DataPortal_Fetch, as is _maxPeriod, which bounds ContainsValidPeriod;
        ''' every other field is sliced from _data each time it is read.
        ''' </summary>
        Private _currentPeriod As New SmartPeriod
        Private _maxPeriod As SmartInt32
        ''' <summary>
        ''' Raw SUN_DATA text, right-trimmed at fetch; when no row exists it is empty, so every
        ''' field read from it is empty too.
        ''' </summary>
        Private _data As String = String.Empty

        ''' <summary>
        ''' Slices the named field out of _data by the LD schema and trims it, so padding never
        ''' reaches tests such as the Y and R checks below. Each public property calls it on every
        ''' read and keeps no parsed copy.
        ''' </summary>
        Private Function FieldOf(ByVal fieldId As String) As String
            Return ClassSchema(Of LD).GetSubData(fieldId, _data).Trim
        End Function

        Public ReadOnly Property FromPeriod() As SmartPeriod
            Get
                ' Re-parsed on each get; ContainsValidPeriod reads it once into a local before
                ' comparing.
                Return SmartPeriod.StringToPeriod(FieldOf("_fromPeriod"))
            End Get
        End Property

        Public ReadOnly Property ToPeriod() As SmartPeriod
            Get
                Return SmartPeriod.StringToPeriod(FieldOf("_toPeriod"))
            End Get
        End Property

        Public ReadOnly Property FromDate() As String
            Get
                ' The SmartDate's DBValue is turned into a string, so callers such as
                ' ContainsValidDate compare dates as text.
                Return CStr(New SmartDate(FieldOf("_fromDate")).DBValue)
            End Get
        End Property

        Public ReadOnly Property ToDate() As String
            Get
                Return CStr(New SmartDate(FieldOf("_toDate")).DBValue)
            End Get
        End Property

        Public ReadOnly Property SequenceND() As String
            Get
                Return FieldOf("_sequenceND")
            End Get
        End Property

        Public ReadOnly Property GpSequence() As String
            Get
                Return FieldOf("_gpSequence")
            End Get
        End Property

        Public ReadOnly Property GdSequence() As String
            Get
                Return FieldOf("_gdSequence")
            End Get
        End Property

        Public ReadOnly Property ConvTolerance() As Decimal
            Get
                Return New SmartFloat(FieldOf("_convTolerance")).Float
            End Get
        End Property

        ''' <summary>
        ''' "P": a posted journal's lines all take the posting user as their source.
        ''' </summary>
        Public ReadOnly Property ForceJS() As String
            Get
                Return FieldOf("_forceJS")
            End Get
        End Property

        ''' <summary>
        ''' A posted journal is printed (journal listing) at once.
        ''' </summary>
        Public ReadOnly Property ForceJL() As Boolean
            Get
                ' Case-insensitive, so y and Y both count; any other text, empty included, gives
                ' False.
                Return FieldOf("_forceJL").Equals("Y", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        ''' <summary>
        ''' Balance by "R"eference: each transaction reference of a journal must balance.
        ''' </summary>
        Public ReadOnly Property NeedBalanceByRF() As Boolean
            Get
                ' Any value other than R or r, empty included, leaves balancing by reference off.
                Return FieldOf("_balanceBy").Equals("R", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        Public ReadOnly Property RoughMode() As String
            Get
                Return FieldOf("_roughMode")
            End Get
        End Property

        ''' <summary>
        ''' Each of the nine PcT properties returns its field's trimmed text without parsing it.
        ''' </summary>
        Public ReadOnly Property PcT1() As String
            Get
                Return FieldOf("_pcT1")
            End Get
        End Property
        Public ReadOnly Property PcT2() As String
            Get
                Return FieldOf("_pcT2")
            End Get
        End Property
        Public ReadOnly Property PcT3() As String
            Get
                Return FieldOf("_pcT3")
            End Get
        End Property
        Public ReadOnly Property PcT4() As String
            Get
                Return FieldOf("_pcT4")
            End Get
        End Property
        Public ReadOnly Property PcT5() As String
            Get
                Return FieldOf("_pcT5")
            End Get
        End Property
        Public ReadOnly Property PcT6() As String
            Get
                Return FieldOf("_pcT6")
            End Get
        End Property
        Public ReadOnly Property PcT7() As String
            Get
                Return FieldOf("_pcT7")
            End Get
        End Property
        Public ReadOnly Property PcT8() As String
            Get
                Return FieldOf("_pcT8")
            End Get
        End Property
        Public ReadOnly Property PcT9() As String
            Get
                Return FieldOf("_pcT9")
            End Get
        End Property

        Protected Overrides Function GetIdValue() As Object
            ' _sunDB is shared, so the id pairs the entity code last cached with this instance's
            ' current period.
            Return String.Format("{0}:{1}", _sunDB, _currentPeriod)
        End Function

#Region " Open periods and dates "

        ''' <summary>
        ''' Example with bounds 3 and 9 and a maximum of 12: period 9 passes and 10 fails; with an
        ''' empty from bound, periods 1 to 9 pass.
        ''' </summary>
        Public Shared Function ContainsValidPeriod(ByVal SPeriod As SmartPeriod) As Boolean
            With GetLDInfo()
                ' A period above the ledger maximum throws; the rule overload shows the message.
                If SPeriod.Period > ._maxPeriod.Int Then
                    ' Thrown before the bounds are read, so a period over the maximum never
                    ' reaches the open-period test.
                    Throw New Exception(SatResourceProxy.ResStr(STR_PERIOD_TOO_BIG))
                End If
                ' An empty bound leaves that side open. Both bounds are inclusive.
                Dim fromP As SmartPeriod = .FromPeriod
                Dim toP As SmartPeriod = .ToPeriod
                Return (fromP.IsEmpty OrElse SPeriod >= fromP) AndAlso (toP.IsEmpty OrElse SPeriod <= toP)
            End With
        End Function

        ''' <summary>
        ''' Validation-rule form: reads the property named in e.PropertyName from Target by late
        ''' binding and uses it as the SmartPeriod text. A closed period gives PERIODNOTOPEN. Any
        ''' exception, including PERIOD_TOO_BIG and a failed read or parse, puts the exception's own
        ''' message in the description.
        ''' </summary>
        Public Shared Function ContainsValidPeriod(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
            Dim Prop As New SmartPeriod
            Try
                Prop.Text = CallByName(Target, e.PropertyName, CallType.Get)
                If ContainsValidPeriod(Prop) Then Return True
                e.Description = SatResourceProxy.ResStr("PERIODNOTOPEN")
                Return False
            Catch ex As Exception
                e.Description = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Each side is tested only when its raw field has text, and OrElse short-circuits, so
        ''' FromDate or ToDate is converted only then. Dates compare as the strings CStr gives for
        ''' their DBValue, not as date values.
        ''' </summary>
        Public Shared Function ContainsValidDate(ByVal SDate As SmartDate) As Boolean
            With GetLDInfo()
                Dim fromD As String = .FieldOf("_fromDate")
                Dim toD As String = .FieldOf("_toDate")
                Dim d As String = CStr(SDate.DBValue)
                Return (String.IsNullOrEmpty(fromD) OrElse d >= .FromDate) AndAlso _
                       (String.IsNullOrEmpty(toD) OrElse d <= .ToDate)
            End With
        End Function

        ''' <summary>
        ''' Unlike the period rule, exceptions are swallowed: a failed read or parse and an
        ''' out-of-range date both end with DATENOTOPEN.
        ''' </summary>
        Public Shared Function ContainsValidDate(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
            Dim Prop As New SmartDate()
            Try
                Prop.Text = CallByName(Target, e.PropertyName, CallType.Get)
                If ContainsValidDate(Prop) Then Return True
            Catch ex As Exception
            End Try
            e.Description = SatResourceProxy.ResStr("DATENOTOPEN")
            Return False
        End Function

        ''' <summary>
        ''' Both accessors go through GetLDInfo, so they fetch again when the business entity has
        ''' changed.
        ''' </summary>
        Public Shared Function CurrentPeriod() As SmartPeriod
            Return GetLDInfo()._currentPeriod
        End Function

        Public Shared Function MaxNumOfPeriod() As Integer
            Return GetLDInfo()._maxPeriod.Int
        End Function

#End Region

#Region " Factory Methods "

        ''' <summary>
        ''' The definition of the current business entity, fetched again after InvalidateCache or
        ''' when the entity changes. Fetching it publishes its number of periods as "MNP", which
        ''' SmartPeriod counts with.
        ''' </summary>
        Public Shared Function GetLDInfo() As LDInfo
            ' Fetches when nothing is cached or the current entity code differs from the cached
            ' one; otherwise it returns the same instance. _sunDB is updated before the fetch
            ' runs.
            If _ld Is Nothing OrElse _sunDB <> velvatixContext.CurrentBECode Then
                _sunDB = velvatixContext.CurrentBECode
                _ld = DataPortal.Fetch(Of LDInfo)(New Criteria(_sunDB))
                ' Only a positive maximum is published; a zero maximum leaves any earlier MNP
                ' value in GlobalContext unchanged.
                If _ld._maxPeriod.Int > 0 Then ApplicationContext.GlobalContext("MNP") = _ld._maxPeriod.Int
            End If
            Return _ld
        End Function

        ''' <summary>
        ''' Clears only the instance and keeps _sunDB; because _ld is Nothing, the next GetLDInfo
        ''' fetches again for the current entity.
        ''' </summary>
        Public Shared Sub InvalidateCache()
            _ld = Nothing
        End Sub

        ''' <summary>
        ''' Private, so instances come only from DataPortal.Fetch through GetLDInfo.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Carries the entity code to DataPortal_Fetch; it is Serializable so the data portal can
        ''' pass it.
        ''' </summary>
        <Serializable()> _
        Private Class Criteria
            Public _DTB As String = String.Empty
            Public Sub New(ByVal DTB As String)
                _DTB = DTB
            End Sub
        End Class

        Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                Using cm As SqlCommand = cn.CreateCommand
                    ' @SUN_DB is bound once but used twice, so the row is both in the entity's own
                    ' area and keyed by the entity code itself, within table LD.TBL.
                    cm.CommandText = "SELECT SUN_DATA FROM SSRFMSC WHERE SUN_DB = @SUN_DB AND SUN_TB = @SUN_TB AND KEY_FIELDS = @SUN_DB"
                    cm.Parameters.AddWithValue("@SUN_DB", criteria._DTB)
                    cm.Parameters.AddWithValue("@SUN_TB", LD.TBL)
                    ' Without a row every field stays empty: all periods and dates are open.
                    _data = StrUtilities.DNz(cm.ExecuteScalar, String.Empty).TrimEnd
                End Using
            End Using
            ' Parsed from _data after the connection has closed; with no row, both get empty text.
            _currentPeriod.Text = FieldOf("_currentPeriod")
            _maxPeriod.Text = FieldOf("_maxPeriod")
        End Sub

#End Region

    End Class

End Namespace
