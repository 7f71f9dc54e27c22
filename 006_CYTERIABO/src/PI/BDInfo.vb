' Reads the settings record of the current business entity from the SSRFMSCs table and decodes its
' values from a packed data string using the field layout of the BD class. A single shared
' instance is cached together with the entity code it was loaded for. It is refetched when the
' context's entity code changes, and cleared on a failed load or by InvalidateCache. Shared
' helpers check periods and dates against the configured open range. Some of them take a target
' and a CSLA RuleArgs, so they can serve as validation rule handlers. Other properties turn
' single-letter codes into booleans or an allocation rule.
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports QuickDBO.Core
Imports psm.BO.ContextManager
Imports Csla
Namespace PI

    <Serializable()> _
    Public Class BDInfo
        Inherits BusinessBase(Of BDInfo)
        ''' <summary>
        ''' Resource key for the message raised when a period number is greater than the configured
        ''' maximum.
        ''' </summary>
        Private Const STR_PERIOD_TOO_BIG As String = "PERIOD_TOO_BIG"
        ''' <summary>
        ''' The table tag that selects the settings rows among the records stored in SSRFMSCs.
        ''' </summary>
        Public Const TBL As String = "LDG"

        ''' <summary>
        ''' One cached instance is shared by every caller in the application domain; _sunDB records
        ''' which entity code it was loaded for.
        ''' </summary>
        Private Shared _ld As BDInfo
        Private _currentPeriod As New SmartPeriod
        Private _maxPeriod As SmartInt32

        ''' <summary>
        ''' Empty or Nothing bounds mean the range is open on that side; ContainsValidPeriod and
        ''' ContainsValidDate test them with String.IsNullOrEmpty.
        ''' </summary>
        Private _fromPeriod, _toPeriod As String

        Private _fromDate, _toDate As String

        Private _convCode As String = String.Empty
        ''' <summary>
        ''' Held as the raw stored letter; IntegerQty is True only for "Y" or "y".
        ''' </summary>
        Private _IntegerQty As String = String.Empty

        Private _LockBalance As String = String.Empty

        Private _StkTakePerYear As String = String.Empty
        Private _DefaultStkTakeCycle As String = String.Empty
        ''' <summary>
        ''' Holds the stored number divided by 1000 after fetch; for example, stored text parsing to
        ''' 2500 gives 2.5.
        ''' </summary>
        Private _StkTakeTolerance As SmartFloat
        Private _StkTakeApproval As String = String.Empty
        Private _AllocationType As String = String.Empty
        Private _ledgerPostingMode As String = String.Empty

        Private Shared _sunDB As String = String.Empty

        ''' <summary>
        ''' The stored period string is parsed again on every read.
        ''' </summary>
        Public ReadOnly Property FromPeriod() As SmartPeriod
            Get
                Return SmartPeriod.StringToPeriod(_fromPeriod)
            End Get
        End Property
        Public ReadOnly Property ToPeriod() As SmartPeriod
            Get
                Return SmartPeriod.StringToPeriod(_toPeriod)
            End Get
        End Property

        Public ReadOnly Property FromDate() As String
            Get
                ' Converts the stored date text through SmartDate on every read and returns its
                ' database value as a string.
                Dim DateText As New SmartDate(_fromDate)
                With DateText
                    Return (.DBValue)
                End With
            End Get
        End Property
        Public ReadOnly Property ToDate() As String
            Get
                Dim DateText As New SmartDate(_toDate)
                With DateText
                    Return (.DBValue)
                End With
            End Get
        End Property

        Public ReadOnly Property ConvCode() As String
            Get
                CanReadProperty("ConvCode", True)
                Return (_convCode)
            End Get
        End Property

        Public ReadOnly Property IntegerQty() As Boolean
            Get
                Return String.Equals(_IntegerQty, "Y", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
        Public ReadOnly Property LockBalance() As Boolean
            Get
                Return String.Equals(_LockBalance, "Y", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        Public ReadOnly Property StkTakePerYear() As String
            Get
                CanReadProperty("StkTakePerYear", True)
                Return (_StkTakePerYear)
            End Get
        End Property

        Public ReadOnly Property DefaultStkTakeCycle() As String
            Get
                CanReadProperty("DefaultStkTakeCycle", True)
                Return (_DefaultStkTakeCycle)
            End Get
        End Property

        Public ReadOnly Property StkTakeTolerance() As String
            Get
                Return _StkTakeTolerance.Text
            End Get
        End Property

        Public ReadOnly Property StkTakeApproval() As String
            Get

                Return _StkTakeApproval
            End Get
        End Property
        Public ReadOnly Property AllocationType() As String
            Get
                Return _AllocationType
            End Get
        End Property
        Public ReadOnly Property LedgerPost_Manual() As Boolean
            Get
                ' Manual posting means the mode is Nothing, empty or only spaces. "P", "R" and "H"
                ' select the other three modes, in any case. Any other letter makes all four
                ' properties False.
                Return String.IsNullOrEmpty(_ledgerPostingMode) OrElse _ledgerPostingMode.Trim() = String.Empty
            End Get
        End Property
        Public ReadOnly Property LedgerPost_Immediately() As Boolean
            Get
                Return String.Equals(_ledgerPostingMode, "P", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
        Public ReadOnly Property LedgerPostRough_Immediately() As Boolean
            Get
                Return String.Equals(_ledgerPostingMode, "R", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
        Public ReadOnly Property LedgerHold_Immediately() As Boolean
            Get
                Return String.Equals(_ledgerPostingMode, "H", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        Protected Overrides Function GetIdValue() As Object
            ' The identity joins the shared entity code and this instance's current period, for
            ' example "E1:" followed by the period text.
            Return String.Format("{0}:{1}", _sunDB, _currentPeriod)
        End Function

        ''' <summary>
        ''' Any exception becomes False, whether the string fails to parse or the period is above
        ''' the maximum.
        ''' </summary>
        Public Shared Function ContainsValidPeriod(ByVal PeriodStr As String) As Boolean
            Try
                Return ContainsValidPeriod(SmartPeriod.StringToPeriod(PeriodStr))
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Shared Function ContainsValidPeriod(ByVal SPeriod As SmartPeriod) As Boolean
            With GetBDInfo()
                ' A period number above the maximum throws rather than returning False; for
                ' example, with a maximum of 12, period 13 throws the PERIOD_TOO_BIG message.
                If SPeriod.Period > ._maxPeriod.Int Then
                    Throw New Exception(SatResourceProxy.ResStr(STR_PERIOD_TOO_BIG))
                End If
                ' Each side is tested separately, so with only ToPeriod set, every period up to
                ' and including ToPeriod passes.
                If String.IsNullOrEmpty(.FromPeriod.Text) Then
                    If String.IsNullOrEmpty(.ToPeriod.Text) Then
                        Return True
                    Else
                        Return SPeriod <= .ToPeriod
                    End If
                Else
                    If String.IsNullOrEmpty(.ToPeriod.Text) Then
                        Return SPeriod >= .FromPeriod
                    Else
                        Return SPeriod >= .FromPeriod And SPeriod <= .ToPeriod
                    End If
                End If
            End With
        End Function

        Public Shared Function ContainsValidPeriod(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
            Dim Prop As New SmartPeriod
            ' CallByName reads the property late-bound, so the target must expose a readable
            ' property with the rule's property name.
            Prop.Text = CallByName(Target, e.PropertyName, CallType.Get)
            Try
                If ContainsValidPeriod(Prop) Then Return True
                e.Description = String.Format(SatResourceProxy.ResStr("PERIODNOTOPEN"))
                Return False
            Catch ex As Exception
                ' An exception from the range check, such as the too-big-period message, becomes
                ' the broken rule's text.
                e.Description = ex.Message
                Return False
            End Try

        End Function


        Public Shared Function ContainsValidDate(ByVal SDate As SmartDate) As Boolean
            Try
                With GetBDInfo()
                    ' Same open-bound logic as the period check, but bounds are tested on the raw
                    ' date fields and values are compared as database values; any exception gives
                    ' False.
                    If String.IsNullOrEmpty(._fromDate) Then
                        If String.IsNullOrEmpty(._toDate) Then
                            Return True
                        Else
                            Return SDate.DBValue <= .ToDate
                        End If
                    Else
                        If String.IsNullOrEmpty(._toDate) Then
                            Return SDate.DBValue >= .FromDate
                        Else
                            Return SDate.DBValue >= .FromDate AndAlso SDate.DBValue <= .ToDate
                        End If
                    End If
                End With
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Shared Function ContainsValidDate(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
            Dim Prop As New SmartDate()
            ' Unlike the period rule, this handler has no catch of its own, so an exception from
            ' CallByName or the Text assignment reaches the caller.
            Prop.Text = CallByName(Target, e.PropertyName, CallType.Get)
            If ContainsValidDate(Prop) Then Return True
            e.Description = String.Format(SatResourceProxy.ResStr("DATENOTOPEN"))
            Return False

        End Function

        Public Shared Function CurrentPeriod() As SmartPeriod
            Return GetBDInfo()._currentPeriod
        End Function
        Public Shared Function CurrentPeriod(ByVal DBCode As String) As SmartPeriod
            Return GetBDInfo()._currentPeriod
        End Function
        Public Shared Function MaxNumOfPeriod() As Integer
            ' Returns the maximum period number of the cached instance, fetching it first when
            ' needed.
            Return GetBDInfo()._maxPeriod.Int
        End Function

        Public ReadOnly Property AllocMeth As IARule
            Get
                ' The match is case-sensitive: "X" and "E" both map to FEFO, and lowercase letters
                ' or an empty code give NoIA.
                Select Case _AllocationType
                    Case "F"
                        Return IARule.FIFO
                    Case "L"
                        Return IARule.LIFO
                    Case "X", "E"
                        Return IARule.FEFO
                    Case "M"
                        Return IARule.Manual
                    Case Else
                        Return IARule.NoIA
                End Select
            End Get
        End Property

        Public Shared Function GetBDInfo() As BDInfo
            Try

                ' Both caches are shared, so alternating between two entity codes refetches on
                ' every switch.
                If _ld Is Nothing Or _sunDB <> velvatixContext.CurrentBECode Then
                    ' Set before the fetch so the cached instance is tagged with the database
                    ' code it is loaded for.
                    _sunDB = velvatixContext.CurrentBECode
                    _ld = DataPortal.Fetch(Of BDInfo)(New Criteria())
                End If
                Return _ld
            Catch ex As Exception
                ' On any failure the cached instance is cleared so the next call fetches again,
                ' and the error is passed on to the caller.
                _ld = Nothing
                Throw

            End Try
        End Function

        Public Shared Function GetBDInfo(ByVal DBCode As Object) As BDInfo
            ' Always fetches a fresh instance for the given code, without reading or updating the
            ' shared cache.
            Return DataPortal.Fetch(Of BDInfo)(New Criteria(DBCode))
        End Function

        Public Shared Sub InvalidateCache()
            ' Only the instance is cleared; _sunDB keeps its value, and the next GetBDInfo
            ' refetches because _ld is Nothing.
            _ld = Nothing
        End Sub

        Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
            Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
                ' The settings row is the one whose key fields equal the entity code itself. If no
                ' row matches, the loop never runs and every field keeps its initial value without
                ' an error.
                Dim query As IQueryable(Of SSRFMSC) = _
                    From row In ctx.DataContext.SSRFMSCs _
                    Where row.SUN_DB = criteria._DTB _
                    And row.KEY_FIELDS = criteria._DTB _
                        And row.SUN_TB = BDInfo.TBL

                For Each r As SSRFMSC In query
                    ' Each value is looked up by its field name in the BD class schema within this
                    ' row's packed data.
                    _currentPeriod.Text = ClassSchema(Of BD).GetSubData("_currentPeriod", r.SUN_DATA)
                    _maxPeriod.Text = ClassSchema(Of BD).GetSubData("_maxPeriod", r.SUN_DATA)

                    _fromPeriod = ClassSchema(Of BD).GetSubData("_fromPeriod", r.SUN_DATA)
                    _toPeriod = ClassSchema(Of BD).GetSubData("_toPeriod", r.SUN_DATA)

                    _fromDate = ClassSchema(Of BD).GetSubData("_fromDate", r.SUN_DATA)
                    _toDate = ClassSchema(Of BD).GetSubData("_toDate", r.SUN_DATA)
                    _convCode = ClassSchema(Of BD).GetSubData("_convCode", r.SUN_DATA)
                    _IntegerQty = ClassSchema(Of BD).GetSubData("_integerQty", r.SUN_DATA)
                    _LockBalance = ClassSchema(Of BD).GetSubData("_lockBalance", r.SUN_DATA)

                    _StkTakePerYear = ClassSchema(Of BD).GetSubData("_stkTakePerYear", r.SUN_DATA)
                    _DefaultStkTakeCycle = ClassSchema(Of BD).GetSubData("_defaultStkTakeCycle", r.SUN_DATA)
                    _StkTakeTolerance.Text = ClassSchema(Of BD).GetSubData("_stkTakeTolerance", r.SUN_DATA)
                    ' The stored tolerance is scaled by 1000, so it is divided after parsing.
                    _StkTakeTolerance.Float /= 1000
                    _StkTakeApproval = ClassSchema(Of BD).GetSubData("_stkTakeApproval", r.SUN_DATA)
                    _AllocationType = ClassSchema(Of BD).GetSubData("_allocationType", r.SUN_DATA)
                    _ledgerPostingMode = ClassSchema(Of BD).GetSubData("_ledgerPostingMode", r.SUN_DATA)

                    ' Only the first matching row is used.
                    Exit For
                Next
            End Using

        End Sub

        <Serializable()> _
        Private Class Criteria
            ''' <summary>
            ''' The parameterless constructor takes the context's current entity code when the
            ''' criteria object is built, before the fetch runs.
            ''' </summary>
            Public _DTB As String = String.Empty
            Public Sub New()
                _DTB = velvatixContext.CurrentBECode()
            End Sub
            Public Sub New(ByVal DBCode As String)
                _DTB = DBCode
            End Sub
        End Class


    End Class

End Namespace
