' Journal lines are collected into a ledger journal, which is then imported from XML or a
' DataTable, exported to XML, held or posted to SQL Server. Lines enter through AddLine, which
' numbers them and stamps the journal source; both Import overloads then run Apply_Multi_Currency
' to fill in missing base or other amounts. Hold, Post and PostRough each check the journal, set
' _status and call Save. Save fills sequence codes from _status and the ledger, and
' DataPortal_Update then picks the next journal number, records it and writes every line on one
' connection. The ledger and business-entity fields chosen at construction steer target checks,
' table names and numbering.
Imports Csla
Imports System.Data.SqlClient
Imports velvatix.Helper
Imports System.IO
Imports FlexCel.Core
Imports FlexCel.XlsAdapter
Imports System.Xml.Linq
Namespace LA
''' <summary>
''' Journal Interface
''' </summary>
''' <remarks></remarks>

<Serializable()> Public Class JI
    Inherits BusinessListBase(Of JI, JILine)
    Implements IQueryWorkSheet

    ''' <summary>
    ''' Business entity code, taken from the context at construction. It must match the current
    ''' entity before posting, and it names the ledger table used for numbering.
    ''' </summary>
    Private _DTB As String = String.Empty
    ''' <summary>
    ''' Ledger code. Hold requires "A" and changes it to "H", and Save changes it to "C" for
    ''' petty-cash postings.
    ''' </summary>
    Private _LDG As String = String.Empty
    ''' <summary>
    ''' Journal source, copied onto each line as it is added; it also chooses the sequence for
    ''' "SYSTM" journal types.
    ''' </summary>
    Friend _JrnalSource As String = String.Empty
    Friend _status As JStatus
    ''' <summary>
    ''' Set by GetJournalNumber during DataPortal_Update and read back from the saved object by
    ''' Post, PostRough and Hold.
    ''' </summary>
    Friend JrnalNo As Integer

    Public Function LDG() As String
        Return _LDG
    End Function
    ''' <summary>
    ''' Returns each distinct period string found on the lines, in first-seen order.
    ''' </summary>
    Public Function Periods() As List(Of String)
        Dim ps = From line In Me
                Select line.Period
                Distinct
        Return ps.ToList
    End Function

    ''' <summary>
    ''' A Nothing line is ignored. Line numbers follow add order, so three adds give 1, 2 and 3. The
    ''' source is stamped at add time, so later changes to _JrnalSource do not reach lines already
    ''' added.
    ''' </summary>
    Public Sub AddLine(ByVal line As JILine)
        If line Is Nothing Then Exit Sub
        line._jrnalLine = Me.Count + 1
        line.JrnalSrce = _JrnalSource

        MyBase.Add(line)

    End Sub

#Region "Forex"
    ''' <summary>
    ''' Sums SAmount and SOtherAmt over the lines into the two ByRef outputs, which are reset to
    ''' zero first; the period and reference variants below add a filter on SPeriod or Treference.
    ''' </summary>
    Private Sub calcJournalBalance(ByRef amount As Decimal, ByRef otherAmt As Decimal)
        amount = 0
        otherAmt = 0
        For Each _line As JILine In Me
            If Not _line.Equals(Me) Then
                amount += _line.SAmount
                otherAmt += _line.SOtherAmt
            End If
        Next
    End Sub
    Private Sub calcPeriodBalance(ByVal Period As SmartPeriod, ByRef amount As Decimal, ByRef otherAmt As Decimal)
        amount = 0
        otherAmt = 0
        For Each _line As JILine In Me
            If Not _line.Equals(Me) And _line.SPeriod = Period Then
                amount += _line.SAmount
                otherAmt += _line.SOtherAmt
            End If
        Next
    End Sub
    Private Sub calcTRefBalance(ByVal Tref As String, ByRef amount As Decimal, ByRef otherAmt As Decimal)
        amount = 0
        otherAmt = 0
        For Each _line As JILine In Me
            If Not _line.Equals(Me) And _line.Treference = Tref Then
                amount += _line.SAmount
                otherAmt += _line.SOtherAmt
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Marking every cloned line as new makes DataPortal_Update insert them rather than update
    ''' existing rows.
    ''' </summary>
    Public Function CloneJI() As JI
        Dim cloned As JI = Me.Clone
        For Each line As JILine In cloned
            line.SetAsNew()
        Next
        cloned.ApplyEdit()
        Return cloned
    End Function
    ''' <summary>
    ''' The ledger and entity are replaced only when the argument is non-empty and differs;
    ''' otherwise the clone keeps the source journal's values.
    ''' </summary>
    Public Function CloneToOtherLedger(ByVal LedgerCode As String, Optional ByVal BusinessEntity As String = "") As JI
        Dim cloned As JI = CloneJI()
        If Not String.IsNullOrEmpty(LedgerCode) AndAlso Not _LDG.Equals(LedgerCode) Then cloned._LDG = LedgerCode
        If Not String.IsNullOrEmpty(BusinessEntity) AndAlso Not _DTB.Equals(BusinessEntity) Then cloned._DTB = BusinessEntity
        Return cloned
    End Function

    Public Sub CheckRules()
        For Each Line As JILine In Me
            Line.CheckRules()
        Next
    End Sub

    ''' <summary>
    ''' Every "row" element at any depth becomes one line through JILine.GetJILine, and AddLine
    ''' drops any that come back as Nothing.
    ''' </summary>
    Public Shared Function Import(ByVal IFile As String) As JI
        If String.IsNullOrEmpty(IFile) Then
            ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("IfileNameIsEmpty"))
        End If
        Dim je As New JI
        Dim xdoc As XDocument = XDocument.Load(IFile)

        For Each sr As XElement In xdoc.Descendants(XName.Get("row"))
            Dim _jl As JILine = JILine.GetJILine(sr)
            je.AddLine(_jl)
        Next

        Call je.Apply_Multi_Currency()
        Return je
    End Function
    ''' <summary>
    ''' Lines for which IsZero is true are not added, so they take no line number.
    ''' </summary>
    Public Shared Function Import(ByVal dt As DataTable) As JI
        If dt Is Nothing Then ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Datatable is empty"))
        Dim je As New JI
        For Each _line In Build_JILines(dt, False)
            If Not _line.IsZero Then
                je.AddLine(_line)
            End If
        Next
        Call je.Apply_Multi_Currency()
        Return je
    End Function

    ''' <summary>
    ''' Writes a LedgerJournal root holding each line's ToXMLRow in line order, the same "row"
    ''' layout the XML Import reads.
    ''' </summary>
    Public Sub Export(ByVal ExportFileName As String)
        If String.IsNullOrEmpty(ExportFileName) Then
            Throw New Exception(SatResourceProxy.ResStr("Export file name is empty"))
        End If

        Dim xdoc As XDocument = New XDocument(New XDeclaration("1.0", Nothing, Nothing))
        xdoc.Add(<LedgerJournal><%= From _line As JILine In Me Select _line.ToXMLRow %></LedgerJournal>)
        xdoc.Save(ExportFileName, SaveOptions.None)
    End Sub

    ''' <summary>
    ''' Clears the converter caches first so the converters below are built from current data.
    ''' </summary>
    Public Sub Apply_Multi_Currency()
        CNInfoList.InvalidateCache()
        CVInfoList.InvalidateCache()
        DCInfoList.InvalidateCache()

        ' Only a foreign amount is present: base Amount will be derived. Each list is built with
        ' ToList before any line is changed, so setting an amount below does not move a line into
        ' another group.
        Dim daLines = (From _line In Me
                     Where _line.SAmount = 0 AndAlso _line.SOtherAmt <> 0 AndAlso Not String.IsNullOrEmpty(_line.ConvCode)
                     Select _line
                     Order By _line.ConvCode).ToList
        ' Only a base amount is present: OtherAmt will be derived.
        Dim dcLines = (From _line In Me
                Where _line.SOtherAmt = 0 AndAlso _line.SAmount <> 0 AndAlso Not String.IsNullOrEmpty(_line.ConvCode)
                Select _line
                Order By _line.ConvCode).ToList
        ' Both amounts are present: only the rate is derived from them. Lines with no ConvCode, or
        ' with both amounts zero, are left untouched.
        Dim NoneZeroLines = (From _line In Me
            Where _line.SOtherAmt <> 0 AndAlso _line.SAmount <> 0 AndAlso Not String.IsNullOrEmpty(_line.ConvCode)
            Select _line
            Order By _line.ConvCode).ToList

        Dim SpotRate As Decimal = 0
        For Each _line In daLines
            Dim converter As ICurrencyConverter = CNInfoList.GetConverter(_line.ConvCode, _line)
            ' A rate already on the line wins; otherwise the converter's default rate is used and
            ' written back to the line so it is stored with it.
            If _line.ConvRate <> 0 Then
                SpotRate = _line.ConvRate
            Else
                SpotRate = converter.DefaultRate
                _line.ConvRate = SpotRate
            End If
            _line.Amount = converter.Convert2BaseAmount(_line.SOtherAmt, SpotRate)
        Next

        For Each _line In dcLines
            Dim converter As ICurrencyConverter = CNInfoList.GetConverter(_line.ConvCode, _line)
            If _line.ConvRate <> 0 Then
                SpotRate = _line.ConvRate
            Else
                SpotRate = converter.DefaultRate
                _line.ConvRate = SpotRate
            End If

            _line.OtherAmt = converter.Convert2OtherAmount(_line.SAmount, SpotRate)
        Next
        For Each _line In NoneZeroLines
            Dim converter As ICurrencyConverter = CNInfoList.GetConverter(_line.ConvCode, _line)
            ' The rate is worked out from the two given amounts rather than taken from the line,
            ' and it overwrites any ConvRate already present.
            SpotRate = converter.SpotRate(_line.SAmount, _line.SOtherAmt)
            _line.ConvRate = SpotRate
        Next
    End Sub
    Private Sub CheckValidBeforeHolding()
        If Not IsValid Then
            Throw New Validation.ValidationException(BrokenRulesMsg)
        End If
    End Sub
    Private Sub CheckTarget()
        If _LDG <> "A" Then
            ExceptionThower.BusinessRuleStop("Only journal for actual ledger can be held")
        End If
    End Sub
    ''' <summary>
    ''' Checks run in order: ledger must be "A", lines must be valid, and status must be Hold or
    ''' NewJ. The toHold status makes FillSequenceNumber skip sequencing. Switching to ledger "H"
    ''' before saving makes numbering and commit use the hold ledger.
    ''' </summary>
    Public Function Hold() As Integer
        CheckTarget()
        CheckValidBeforeHolding()

        If _status <> JStatus.Hold AndAlso _status <> JStatus.NewJ Then
            Throw New Exception(SatResourceProxy.ResStr("NOTHOLDABLE"))
        End If
        PrePostingTask()
        _status = JStatus.toHold
        _LDG = "H"
        Return Save.JrnalNo
    End Function

    Private Sub CheckTargetBeforePosting()
        ' The journal's entity and ledger must match the current context unless the caller passes
        ' overrideTarget.
        If _DTB <> Context.velvatixContext.CurrentBECode Then ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Journal create for Database {0}. You can not post it to current Database {1}"), _DTB, Context.velvatixContext.CurrentBECode)
        If _LDG <> Context.velvatixContext.CurrentLDG Then ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Journal create for Ledger {0}. You can not post it to current ledger {1}"), _LDG, Context.velvatixContext.CurrentLDG)
        If Not IsValid Then
            Throw New Validation.ValidationException(BrokenRulesMsg)
        End If
    End Sub
    ''' <summary>
    ''' Save returns a new object, so the journal number and the after-posting step are taken from
    ''' that result rather than from Me.
    ''' </summary>
    Public Function Post(Optional ByVal overrideTarget As Boolean = False, Optional ByVal overrideBalance As Boolean = False) As Integer
        If Not overrideTarget Then CheckTargetBeforePosting()
        If Not overrideBalance Then CheckBalance()
        PrePostingTask()
        _status = JStatus.toPost
        Dim jx As JI = Save()
        Dim _jrnalNo As Integer = jx.JrnalNo
        jx.AfterPostingTask()
        Return _jrnalNo
    End Function
    ''' <summary>
    ''' Posts against the current target but skips the balance check.
    ''' </summary>
    Public Function zPost() As Integer
        Return Post(False, True)
    End Function
    ''' <summary>
    ''' Same steps as Post, but with the toPostRough status.
    ''' </summary>
    Public Function PostRough(Optional ByVal overrideTarget As Boolean = False, Optional ByVal overrideBalance As Boolean = False) As Integer
        If Not overrideTarget Then CheckTargetBeforePosting()
        If Not overrideBalance Then CheckBalance()
        PrePostingTask()
        _status = JStatus.toPostRough
        Dim jx As JI = Save()
        Dim _jrnalNo As Integer = jx.JrnalNo
        jx.AfterPostingTask()
        Return _jrnalNo
    End Function
    Private Sub CheckBalance()
        If Not IsBalanceByPeriod() Then
            Throw New Exception(SatResourceProxy.ResStr("JISNOTBALANCEBYPERIOD"))
        End If
    End Sub
    ''' <summary>
    ''' Lines whose account type is "M" are left out of the totals. With one period, each amount is
    ''' rounded before summing, so 100.00 and -100.00 give 0 and pass. With more periods, unrounded
    ''' amounts are added period by period, and the rounded running total is tested after each
    ''' period; the first non-zero result returns False.
    ''' </summary>
    Private Function IsBalanceByPeriod() As Boolean
        Dim periodList As New List(Of String)
        Dim total As Decimal = 0
        For Each r As JILine In Me
            If Not periodList.Contains(r.Period) Then periodList.Add(r.Period)
            If r.AccntInfo.AccntType <> "M" Then total += r.SAmount.RoundBA
        Next
        If periodList.Count <= 1 Then
            Return total.RoundBA = 0
        Else
            total = 0
            For Each prd As String In periodList
                For Each r As JILine In Me
                    If r.Period = prd Then
                        If r.AccntInfo.AccntType <> "M" Then total += r.SAmount
                    End If
                Next
                If total.RoundBA <> 0 Then Return False
            Next
            Return True
        End If
    End Function
    Private Sub PrePostingTask()
        ' An empty journal cannot be held or posted.
        If Me.Count = 0 Then
            Throw New Exception(SatResourceProxy.ResStr("NOTHINGTOPOST"))

        End If
        ' A due-date failure on one line is logged and does not stop the others or the save.
        For Each _line As JILine In Me
            Try
                _line.CalculateDueDate()
            Catch ex As Exception
                TextLogger.Log(ex)
                TextLogger.Flush("LanletecCSM")

            End Try
        Next

    End Sub
    Private Sub AfterPostingTask()
    End Sub
    ''' <summary>
    ''' Skipped for held journals and when the ledger has no SequenceND. One number is taken per
    ''' distinct journal type and written to every line of that type, so two lines of the same type
    ''' share one number. Any error is logged and the save goes on without numbers.
    ''' </summary>
    Private Sub FillSequenceNumber()
        Try
            If _status = JStatus.toHold Then Exit Sub
            Dim ND As String = LDInfo.GetLDInfo.SequenceND
            If String.IsNullOrEmpty(ND) Then Exit Sub
            Dim JTypes As List(Of String) = (From ln As JILine In Me Select ln.JrnalType Distinct).ToList
            For Each _jtype As String In JTypes
                Dim _seq As String = TakeSequence(_jtype, True)
                If Not String.IsNullOrEmpty(_seq) Then
                    For Each _line As JILine In Me
                        If _line.JrnalType = _jtype Then
                            _line.Fill_TCode(ND, _seq)
                        End If
                    Next
                End If

            Next
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try

    End Sub

    ''' <summary>
    ''' For "SYSTM" types the sequence depends on the journal source: PAYMT and DEPST each map to a
    ''' ledger sequence, and any other source gets no number. Other types use their journal
    ''' definition, whose LookUp text replaces the "#_JP_#" placeholder in the number taken. Errors
    ''' and unknown codes yield an empty string.
    ''' </summary>
    Private Function TakeSequence(ByVal JType As String, Optional ByVal DoUpdate As Boolean = True) As String
        Try
            If String.IsNullOrEmpty(JType) Then Return String.Empty
            Dim SQNcode As String = String.Empty
            Dim lookup As String = String.Empty
            If JType.Equals("SYSTM") Then
                If _JrnalSource.Equals("PAYMT") Then
                    SQNcode = LDInfo.GetLDInfo.GpSequence
                ElseIf _JrnalSource.Equals("DEPST") Then
                    SQNcode = LDInfo.GetLDInfo.GdSequence
                End If

            Else
                Dim jinfo As JDInfo = JDInfoList.GetJDInfo(JType)
                SQNcode = jinfo.SequenceCode
                lookup = jinfo.LookUp
            End If
            If String.IsNullOrEmpty(SQNcode) Then Return String.Empty
            Dim seqInfo As SQNInfo = Nothing
            If SQNInfoList.ContainsCode(SQNcode, _LDG, seqInfo) Then
                Dim v As String = seqInfo.TakeNumber(DoUpdate)
                Return v.Replace("#_JP_#", lookup)

            End If
            Return String.Empty
        Catch ex As Exception
            TextLogger.Log(ex)
            Return String.Empty
        End Try
    End Function
    Private Sub FillTreferenceForFAJournal()
    End Sub

#Region "ConstructorAndFactory"
    ''' <summary>
    ''' Defaults the entity, ledger and source from the current context; the factories below may
    ''' then override the source or ledger.
    ''' </summary>
    Private Sub New()
        _DTB = Context.velvatixContext.CurrentBECode
        _LDG = Context.velvatixContext.CurrentLDG
        _JrnalSource = Context.velvatixContext.CurrentUserCode
    End Sub
    Public Shared Function NewSystemGeneratedJI(ByVal JrnalSource As String) As JI
        Dim je As JI = JI.NewJI
        je._JrnalSource = JrnalSource
        Return je
    End Function
    ''' <summary>
    ''' An empty Ledger keeps the context's ledger.
    ''' </summary>
    Public Shared Function NewSystemGeneratedJIForLedger(ByVal JrnalSource As String, ByVal Ledger As String) As JI
        Dim je As JI = JI.NewJI
        je._JrnalSource = JrnalSource
        If Not String.IsNullOrEmpty(Ledger) Then je._LDG = Ledger
        Return je
    End Function
    Public Shared Function NewJI() As JI
        Return New JI
    End Function
    Public Shared Function GetJI() As JI
        Return New JI()
    End Function
#End Region

    ''' <summary>
    ''' Sequence numbers are filled before JCA.ProcessJI runs.
    ''' </summary>
    Public Overrides Function Save() As JI
        LedgerPosting.CheckTemporaryTable()
        FillSequenceNumber()
        FillTreferenceForFAJournal()
        JCA.ProcessJI(Me)
        JInfoTable.InvalidateCache()
        ' When posting, any line whose journal type is petty cash moves the whole journal to
        ' ledger "C" and stamps the school ID into AnalT0 on every line.
        If (_status = JStatus.toPost OrElse _status = JStatus.toPostRough) Then
            Dim petty As Integer = Aggregate ln In Me Where ln.GetJrnalTypeInfo.PettyCashJournal Into Count()
            Dim Ente = cyteriaContext.SchoolID
            If petty > 0 Then
                _LDG = "C"
                For Each _ln In Me
                    _ln.AnalT0 = Ente
                Next
            End If
        End If
        ApplyEdit()
        Return MyBase.Save()
    End Function
    ''' <summary>
    ''' Builds a two-line entry for each invalid line: the line number, then its broken rules.
    ''' </summary>
    Public Function BrokenRulesMsg() As String
        If IsValid Then Return String.Empty
        Dim sb As New Text.StringBuilder
        For Each line As JILine In Me
            If Not line.IsValid Then
                sb.AppendFormat(SatResourceProxy.ResStr("Line {0} contains invalid data :"), line.JrnalLine)
                sb.AppendLine()
                sb.AppendFormat("---- {0}", line.BrokenRulesCollection.ToString)
                sb.AppendLine()
            End If
        Next
        Return sb.ToString
    End Function

#Region "DataPortal"
    <Serializable()> Private Class FilterCriteria

    End Class

    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

    End Sub

    ''' <summary>
    ''' Numbering, the high-water-mark update, all line writes and the final commit share one open
    ''' connection, in that order. List-changed events are turned off while lines are written.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
        Me.RaiseListChangedEvents = False
        Using cn As SqlClient.SqlConnection = New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            Call GetJournalNumber(cn)
            Call UpdateLastJournalNum(cn)
            For Each _line As JILine In Me
                If _line.IsNew Then
                    _line.Insert(cn, Me)
                Else
                    _line.Update(cn, Me)
                End If
            Next

            LedgerPosting.CommitInsert(_DTB, _LDG, cn)
        End Using
        Me.RaiseListChangedEvents = True
    End Sub

    ''' <summary>
    ''' The next number is one above the larger of the stored HIGH_JRNAL and the ledger table's
    ''' MAX(JRNAL_NO), with 0 passed as the DNz fallback for a missing value. For example, stored
    ''' "0000041" and a maximum of 45 give 46.
    ''' </summary>
    Private Sub GetJournalNumber(ByVal cn As SqlConnection)
        Dim GetHighJrnalNoString As String = _
        <Script>SELECT [HIGH_JRNAL]  FROM [SALFMSC] WHERE ([D_BASE] = @DTB)AND([A_B]= @LDG)</Script>.Value

        ' The table name is built from the ledger and business entity, with every "A" in the
        ' ledger code replaced by "L". For example, ledger "A" and entity "VELVATIX" give SALFLDGPBS.
        Dim GetMaxJrnalNoString As String = <Script>SELECT MAX(JRNAL_NO) FROM SA<%= _LDG.Replace("A", "L") %>FLDG<%= _DTB %></Script>.Value

        Dim cmd As SqlCommand = cn.CreateCommand()
        Using cmd
            cmd.CommandType = CommandType.Text
            cmd.CommandText = GetHighJrnalNoString.Trim
            cmd.CommandTimeout = Context.velvatixContext.CommandTimeout
            cmd.Parameters.AddWithValue("@DTB", _DTB)
            cmd.Parameters.AddWithValue("@LDG", _LDG)
            Dim hJrnal As Object = cmd.ExecuteScalar()

            'compare Journal number with SA<Ldg>FLDQXXXXXXX
            cmd.CommandText = GetMaxJrnalNoString.Trim
            Dim JrnalNum As Object = cmd.ExecuteScalar()
            Me.JrnalNo = Math.Max(CInt(StrUtilities.DNz(hJrnal, 0).Trim), CInt(StrUtilities.DNz(JrnalNum, 0).Trim)) + 1
        End Using
    End Sub
    ''' <summary>
    ''' Updates the row for this entity and ledger, or inserts it if there is none. The number is
    ''' zero-padded to seven digits, so 46 is stored as "0000046".
    ''' </summary>
    Private Sub UpdateLastJournalNum(ByVal cn As SqlConnection)
        Dim SQLUpdate As String = _
<script>
IF EXISTS (SELECT [D_BASE] FROM [SALFMSC] WHERE ([D_BASE] = @DTB) AND ([A_B] = @LDG))
	BEGIN
		UPDATE    SALFMSC
		SET              HIGH_JRNAL = @HIGHJRNAL
		WHERE     ([D_BASE] =  @DTB) AND ([A_B] = @LDG) 
	END
ELSE
	BEGIN
		INSERT INTO [SALFMSC] 
		([D_BASE], [A_B], [HIGH_JRNAL], [HIGH_CLRDN], [VERSION], [LANG_CODE], [FIRST_ROUGH_JNL])
		VALUES
		(@DTB,@LDG,  @HIGHJRNAL, '00000', '420', '01', '')
	END
</script>.Value
        Dim cmd As SqlCommand = cn.CreateCommand()
        Using cmd
            cmd.CommandType = CommandType.Text
            cmd.CommandText = SQLUpdate.Trim
            cmd.CommandTimeout = Context.velvatixContext.CommandTimeout
            cmd.Parameters.AddWithValue("@DTB", _DTB)
            cmd.Parameters.AddWithValue("@LDG", _LDG)
            cmd.Parameters.AddWithValue("@HIGHJRNAL", String.Format("{0:0000000}", JrnalNo))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

#End Region

#Region "IQueryWorkSheet"

    Public Function CommandOf(ByVal shortcut As String) As String Implements IQueryWorkSheet.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
        Return ""
    End Function

    Public Function IconName() As String Implements IQueryWorkSheet.IconName
        Return "JIUI"
    End Function

    Public Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
        Return "JournalImport"
    End Function

    Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
        ' These command names match the public methods Hold, PostRough and Post of this class.
        Return New String() {"Import", "|", "Hold", "PostRough", "Post"}
    End Function

    Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
        Return Me.GetType.ToString
    End Function

    ''' <summary>
    ''' Always returns 0, whatever option is passed.
    ''' </summary>
    Public Function PostRevision(Optional ByVal zPostOption As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
        Return 0
    End Function

    Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll

    End Sub
#End Region


End Class

End Namespace
