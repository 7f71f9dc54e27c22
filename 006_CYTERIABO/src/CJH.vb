Imports velvatix
Imports velvatix.BO
Imports Csla
Imports Csla.Data
Imports velvatix.Security
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Csla.Validation
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports System.Text
Imports System.Text.RegularExpressions
Imports CYTERIA.BO.LA
Imports CYTERIA.BO.PI

''' <summary>
''' nghiep vu phieu thu chi
''' </summary>
''' 
<Serializable()> _
  Public Class CJH
    Inherits BusinessBase(Of CJH)
    Implements velvatix.Helper.IGenPartObject

#Region "Business Methods"

    Private Const LI_JRNALTYPE_CASHJ As String = "CASHJ"
    Public Const LI_JRNALTYPE_ARSJ As String = "ARSJ"

    ''' <summary>
    ''' Set to True only by CloneReversalCJH on the copy it returns.
    ''' </summary>
    Private _isCorrectionJournal As Boolean
    ''' <summary>
    ''' 0=new
    ''' 1=hold
    ''' 2=post
    ''' 
    ''' 3=print
    ''' 4...
    ''' v.v...
    ''' </summary>
    ''' <remarks></remarks>
    Friend toDo As CJAction

    ''' <summary>
    ''' Holds the value previewed with TakeNumber(False). Save compares it with _treference to
    ''' decide whether to take the number for real, then clears it.
    ''' </summary>
    Public _generatedTreference As String 'keep the number taken for trefernce

    Public _LedgerJournal As LA.JI 'ghi pnx theo thong tu chu ko ghi vao mot field nhu co ve bieu dien 


    ''' <summary>
    ''' Sum of every line's Value04, kept by RecalculateTotal and read by TotalCJ, ReturnAmount and
    ''' the rounding routines.
    ''' </summary>
    Private _totalCJ As SmartFloat
    ''' <summary>
    ''' Amount entered through Receiving. ReturnAmount subtracts the total from it.
    ''' </summary>
    Private _Receiving As SmartFloat

    ''' <summary>
    ''' Writes a reversing copy of this stored journal as one SQL batch and returns the new journal
    ''' number. If the batch fails, the error text is appended to tracer and the number is still
    ''' returned, so the caller has to read tracer to tell success from failure.
    ''' </summary>
    Public Function ReverseMe(ByRef tracer As String) As Integer
        Dim NewJrnalNo As Integer

        Dim originTable, lineTable As String
        Dim OriginalJrnalNo As Integer
        Dim studentID As String
        Try
            ' Table names are the fixed prefix with XXX replaced by the current business-entity
            ' code, the same naming the stored procedures use with {XXX}.
            originTable = "psmCJHXXX".Replace("XXX", velvatixContext.CurrentBECode)
            lineTable = "psmCJDXXX".Replace("XXX", velvatixContext.CurrentBECode)
            ' The school code is quote-doubled by SqlText because it is pasted inside a quoted SQL
            ' literal in every statement below.
            studentID = SqlText(SchoolId)
            OriginalJrnalNo = JrnalNo

            ' Uses the main journal maximum plus one, so the reversal is numbered as a posted
            ' journal, not as a hold.
            NewJrnalNo = UseNextCJNo()
            tracer = String.Format("Nhật ký đảo mang số {0}{1}", NewJrnalNo, Environment.NewLine)

            ' The XElement only gathers text. Its Value returns the pieces concatenated, numbers
            ' included, and that string becomes the script.
            Dim Sc As New XElement("Script")
            Sc.Add("
--header
INSERT INTO ")
            Sc.Add(originTable)
            Sc.Add("
                      (JRNAL_NO, JRNAL_TYPE, STCODE, PERIOD, TRANS_DATE, TREFERENCE, DESCRIPTN, STATUS, ENTRY_BY, ENTRY_DATE, PRINTED_BY, 
                      PRINTED_TIME, PRINT_DOC_NUMBER, ANAL_T0, ANAL_T1, ANAL_T2, ANAL_T3, ANAL_T4, ANAL_T5, ANAL_T6, ANAL_T7, ANAL_T8, ANAL_T9)
SELECT     ")
            Sc.Add(NewJrnalNo)
            ' The copied header gets journal type SYSTM and ENTRY_BY cut to its first four
            ' characters. All other columns come over unchanged from the row matching the original
            ' number and school.
            Sc.Add(", 'SYSTM', STCODE, PERIOD, TRANS_DATE, TREFERENCE, DESCRIPTN, STATUS, SUBSTRING(ENTRY_BY, 1, 4), ENTRY_DATE, PRINTED_BY, 
                      PRINTED_TIME, PRINT_DOC_NUMBER, ANAL_T0, ANAL_T1, ANAL_T2, ANAL_T3, ANAL_T4, ANAL_T5, ANAL_T6, ANAL_T7, ANAL_T8, ANAL_T9
FROM         ")
            Sc.Add(originTable)
            Sc.Add("
WHERE     (JRNAL_NO = ")
            Sc.Add(OriginalJrnalNo)
            Sc.Add(") AND (ANAL_T0 = '")
            Sc.Add(studentID)
            Sc.Add("')

--details
INSERT INTO ")
            Sc.Add(lineTable)
            Sc.Add("
                      (JRNAL_NO, LINE_NO, ITEM_CODE, DESCRIPTN, QUANTITY, PRICE, VALUE_01, VALUE_02, VALUE_03, VALUE_04, VALUE_05, VALUE_06, VALUE_07, 
                      VALUE_08, VALUE_09, VALUE_10, ANAL_T0, ANAL_T1, ANAL_T2, ANAL_T3, ANAL_T4, ANAL_T5, ANAL_T6, ANAL_T7, ANAL_T8, ANAL_T9)
SELECT     ")
            Sc.Add(NewJrnalNo)
            ' Line copies negate QUANTITY, VALUE_01, VALUE_03 and VALUE_04 and keep PRICE and the
            ' other values. A line with quantity 2 and VALUE_04 of 50,000 becomes -2 and -50,000,
            ' so it cancels the original in any sum of those columns.
            Sc.Add(", LINE_NO, ITEM_CODE, DESCRIPTN, QUANTITY * -1 , PRICE, VALUE_01 * -1, VALUE_02, VALUE_03*-1, VALUE_04 * -1, VALUE_05, VALUE_06, VALUE_07, 
                      VALUE_08, VALUE_09, VALUE_10, ANAL_T0, ANAL_T1, ANAL_T2, ANAL_T3, ANAL_T4, ANAL_T5, ANAL_T6, ANAL_T7, ANAL_T8, ANAL_T9
FROM         ")
            Sc.Add(lineTable)
            Sc.Add("
WHERE     (JRNAL_NO = ")
            Sc.Add(OriginalJrnalNo)
            Sc.Add(") AND (ANAL_T0 = '")
            Sc.Add(studentID)
            Sc.Add("')

--set status 
UPDATE ")
            Sc.Add(originTable)
            ' The original header is kept and only has its STATUS set to Reversed, so both
            ' journals stay on file.
            Sc.Add(" SET STATUS='Reversed' WHERE (JRNAL_NO = ")
            Sc.Add(OriginalJrnalNo)
            Sc.Add(") AND (ANAL_T0 = '")
            Sc.Add(studentID)
            Sc.Add("') 

                   ")
            Dim CmdScript As String = Sc.Value

            SQLCommander.RunInsertUpdate(CmdScript, "")

        Catch ex As Exception
            ' The tracer keeps the line naming the new number, which was written before the batch
            ' ran, and the exception message is added after it.
            tracer &= ex.Message
        End Try
        Return NewJrnalNo
    End Function

    ''' <summary>
    ''' co sai lech ngay va ky ke toan ko....
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AmbigousDateAndPeriod() As Boolean
        ' True when the month of the transaction date differs from the period value. For example,
        ' a date in March with period 4 gives True.
        Return Not (_transDate.Date.Month = _period.Period)
    End Function

    Public ReadOnly Property StudentInfo() As STInfo
        Get
            ' Looked up again on every read from the current student code, so it follows any
            ' change to Stcode.
            Return STInfoList.GetSTInfo(_stcode)
        End Get
    End Property


    Public ReadOnly Property JrnalTypeInfo() As JSInfo
        Get
            Return JSInfoList.GetJSInfo(_jrnalType)
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string when the voucher and all its lines are valid. Otherwise it returns
    ''' one "RuleName:Description" line per broken rule, header rules first and then the rules of
    ''' each invalid line in order. Save throws this text as its message.
    ''' </summary>
    Public ReadOnly Property BrokenRulesString() As String
        Get
            Dim rtn As String = String.Empty
            If Me.IsValid Then Return rtn
            For Each br As Csla.Validation.BrokenRule In BrokenRulesCollection
                rtn &= String.Format("{0}:{1}", br.RuleName, br.Description) & Environment.NewLine
            Next
            For Each cd As CJDLine In Lines
                If Not cd.IsValid Then
                    For Each br As Csla.Validation.BrokenRule In cd.BrokenRulesCollection
                        rtn &= String.Format("{0}:{1}", br.RuleName, br.Description) & Environment.NewLine
                    Next
                End If
            Next
            Return rtn
        End Get
    End Property

    ''' <summary>
    ''' Asks the user before saving a voucher that has no lines, and throws to abort the save unless
    ''' the user confirms. A voucher with lines passes silently, whatever its amounts.
    ''' </summary>
    Private Sub WarningAboutZeroAmount()
        If Me.Lines.Count = 0 Then

            If ConfirmDialog.Confirm("Phiếu thu/chi chưa có dòng chi tiết nào. Chỉ lưu tiêu đề ?") <> System.Windows.Forms.DialogResult.OK Then
                Throw New Exception("Hủy tác vụ lưu phiếu")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts stored vouchers with the same reference through the query factory, and returns True
    ''' for any count above zero.
    ''' </summary>
    Private Function TreferenceExistsInDB() As Boolean

        Dim cmdScript As String = QDFactory.CashJournals.TreferenceExistsInDB(_treference, True)

        Return SQLCommander.GetScalarInteger(cmdScript, "") > 0

    End Function

    ''' <summary>
    ''' Saves the voucher as posted and returns the saved object, which the caller must use from
    ''' then on. ReturnMsg receives the text of a builder that nothing fills, so it comes back
    ''' empty.
    ''' </summary>
    Public Function Post(Optional ByRef ReturnMsg As String = "") As CJH
        ' A voucher that is already stored and unchanged cannot be posted again. New vouchers and
        ' changed ones pass this check.
        If Not Me.IsDirty AndAlso Not Me.IsNew Then
            ExceptionThower.BusinessRuleStop("Phiếu thu này đã được lưu trước đó")
        End If
        Dim sb = New StringBuilder
        WarningAboutZeroAmount()
        Dim HoldNumberToDelete As Integer = 0
        Dim newPosted As CJH
        ' A held voucher is copied as new so that the save inserts it into the main journal under
        ' a fresh number. The hold row is removed only after that save has succeeded.
        If Status = "Held" Then
            HoldNumberToDelete = Me.JrnalNo
            'remember hold number to delete it
            newPosted = CloneCJH()
        Else

            newPosted = Me
        End If
        ' postCJ is above holdCJ in CJAction, so DataPortal_Insert takes the main journal number
        ' and ExecuteInsert uses the non-HOLD procedure.
        newPosted.toDo = CJAction.postCJ
        ' The entry date is reset to today at posting, whatever date the hold carried.
        newPosted._entryDate.Text = Today.ToSunDate
        newPosted._status = "Posted"

        newPosted.ApplyEdit()

        ' Save checks dirtiness and validity and takes the reference number. An exception here
        ' leaves the hold row in place because the delete below is not reached.
        Dim savedposted = newPosted.Save

        If HoldNumberToDelete <> 0 Then
            ' We only delete the old cj.
            CJH.DeleteHoldCJH(HoldNumberToDelete)
        End If
        ' Clears the new and dirty flags of the object Post was called on, so posting it again
        ' unchanged is refused by the first check.
        Me.MarkOld()
        ReturnMsg = sb.ToString
        TextLogger.Flush("LanletecCSM")

        Return savedposted

    End Function


    ''' <summary>
    ''' Saves the voucher to the hold table with status Held and returns the saved object. It
    ''' inserts under the hold numbering when new, and updates the hold row otherwise.
    ''' </summary>
    Public Function Hold() As CJH
        toDo = CJAction.holdCJ
        Select Case toDo
            Case CJAction.holdCJ
                _status = "Held"

            Case CJAction.postCJ
                _status = "Posted"

        End Select

        Me.ApplyEdit()
        Return Me.Save
    End Function

    ''' <summary>
    ''' Sets the total to the sum of the lines' Value04. For example, lines of 120,000 and 35,500
    ''' give 155,500.
    ''' </summary>
    Public Sub RecalculateTotal()

        If _lines Is Nothing OrElse Me.Lines.Count = 0 Then

            ' With no lines the total is zeroed without a TotalCJ change notice.
            _totalCJ.Float = Decimal.Zero
        Else
            Dim oldtotal = _totalCJ.Float

            _totalCJ.Float = Decimal.Zero
            For Each li As CJDLine In Me.Lines
                _totalCJ.Float += li.Value04
            Next

            ' Notifies only when the sum actually moved, so an unchanged recalculation does not
            ' mark the voucher dirty.
            If (oldtotal <> _totalCJ.Float) Then Me.PropertyHasChanged("TotalCJ")
        End If

    End Sub

    Public ReadOnly Property TotalCJ() As String
        Get
            Return _totalCJ.Text
        End Get

    End Property

    ''' <summary>
    ''' Text of the amount received. Setting it always raises a ReturnAmount change, even when the
    ''' value is the same, so bound change displays refresh.
    ''' </summary>
    Public Property Receiving() As String
        Get
            Return _Receiving.Text
        End Get
        Set(ByVal value As String)
            ' A missing value is replaced by 0 before comparing.
            value = StrUtilities.Nz(value, 0)
            If Not _Receiving.Equals(value) Then
                _Receiving.Text = value
                Me.PropertyHasChanged("Receiving")
            End If
            Me.PropertyHasChanged("ReturnAmount")

        End Set
    End Property

    ''' <summary>
    ''' Amount to hand back: received minus total, never below zero. Receiving 200,000 against a
    ''' total of 155,500 gives 44,500, and receiving 100,000 gives 0.
    ''' </summary>
    Public ReadOnly Property ReturnAmount() As String
        Get
            Dim ReturnAmountValue = New SmartFloat(Decimal.Zero)

            ReturnAmountValue.Float = Math.Max(_Receiving - _totalCJ, Decimal.Zero)
            Return ReturnAmountValue.Text
        End Get
    End Property

    ''' <summary>
    ''' Brings the total to a multiple of 1,000 through a line coded -Rounding. It reads _totalCJ as
    ''' it stands and does not recompute it. A total of 155,500 gets +500 and 155,400 gets -400.
    ''' </summary>
    Public Sub InsertUpdateRoundingLine()
        ' If a rounding line already exists, its value is part of the total, so adding the new
        ' adjustment to it lands the total on the multiple.
        Dim roundingAdjustment = CalcRoundingAdjustment(_totalCJ.Float, 1000)

        If roundingAdjustment <> 0 Then
            Dim roundingLine = CJDLine.NewCJDLine(-1)
            roundingLine.ItemCode = "-Rounding"
            roundingLine.Descriptn = SatResourceProxy.ResStr("Rounding")
            ' HasRoundingLine takes the line ByRef and swaps in the existing rounding line when
            ' there is one. The freshly built line is then dropped, so at most one rounding line
            ' stays in the list.
            If HasRoundingLine(roundingLine) Then
                roundingLine.Value04 += roundingAdjustment
            Else
                roundingLine.Value04 = roundingAdjustment
                Me.Lines.AddNewCJDLine(roundingLine)
            End If
        End If

    End Sub

    ''' <summary>
    ''' True when the current total is not a multiple of 1,000, using the same calculation as
    ''' InsertUpdateRoundingLine.
    ''' </summary>
    Public Function NeedRounding() As Boolean
        Return CalcRoundingAdjustment(_totalCJ.Float, 1000) <> Decimal.Zero
    End Function

    ''' <summary>
    ''' Scans the lines in order and returns the first one coded -Rounding through foundLine.
    ''' foundLine is left untouched when none is found.
    ''' </summary>
    Private Function HasRoundingLine(ByRef foundLine As CJDLine) As Boolean

        For Each item As CJDLine In Lines
            If item.ItemCode = "-Rounding" Then
                foundLine = item
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns the amount to add to Value so that it becomes a multiple of RoundToValue. Halves
    ''' round away from the lower multiple: 1,500 with step 1,000 gives +500, and 1,499 gives -499.
    ''' </summary>
    Private Shared Function CalcRoundingAdjustment(ByVal Value As Decimal, ByVal RoundToValue As Decimal) As Decimal
        Dim remainder As Decimal
        Dim multiFactor As Integer

        ' A zero step would make Mod fail, so it means no rounding at all. A negative step is
        ' treated as its absolute value.
        If RoundToValue = Decimal.Zero Then Return Decimal.Zero

        RoundToValue = Math.Abs(RoundToValue)
        Dim multipliedValue As Decimal = Decimal.Zero
        Dim rtn As Decimal = Decimal.Zero

        ' Decimal Mod keeps the sign of Value, so 1,600 Mod 1,000 is 600 and -1,600 Mod 1,000 is
        ' -600.
        remainder = Value Mod RoundToValue

        If remainder = Decimal.Zero Then Return Decimal.Zero

        ' The remainder is taken off Value before dividing, so the factor counts whole steps
        ' only. For a negative
        ' total the remainder is negative and never reaches half, so the value moves toward
        ' zero: -1600 gives +600, which lands on -1000.
        multiFactor = CLng((Value - remainder) / RoundToValue)

        ' 1,600 gives remainder 600, at least half of 1,000, so the factor goes from 1 to 2. The
        ' result is 2,000 - 1,600 = +400.
        If remainder >= RoundToValue / 2 Then
            multiFactor += 1
        End If
        multipliedValue = multiFactor * RoundToValue
        rtn = multipliedValue - Value

        Return rtn

    End Function

    ''' <summary>
    ''' Builds an OverDue for every line with the voucher's student code and keeps only those whose
    ''' _Overdues is above zero. Lines with nothing overdue give an empty list.
    ''' </summary>
    Public Function GetOverDueItems() As List(Of OverDue)
        Dim networked = (From line In _lines _
                        Select New OverDue(line, Me.Stcode)).ToList
        Dim rtn = (From Aline In networked _
                   Where Aline._Overdues > 0).ToList

        Return rtn
    End Function

    Public Enum CJAction
        newCJ
        holdCJ
        deleteCJ
        postCJ
        printCJ
        Complete
    End Enum

    ''' <summary>
    ''' Returns the current main journal maximum from the query factory plus one. ReverseMe uses it
    ''' for the reversing journal.
    ''' </summary>
    Private Function UseNextCJNo() As Integer


        Dim cmdScript As String = QDFactory.CashJournals.MaxJrnalNo(True)

        Return SQLCommander.GetScalarInteger(cmdScript, "") + 1
    End Function

#Region " Brk bus rules "
    ''' <summary>
    ''' Builds an unsaved receipt voucher (type CR) from selected charge lines of a single student.
    ''' Each charge becomes one line carrying its amount, and a rounding line is added at the end.
    ''' </summary>
    Public Shared Function BuildCJHFromListOfLQ(ByVal thelist As LQList) As CJH
        Dim StcodeInList = (From aline In thelist Select aline.StCode).Distinct

        ' Charges for more than one student stop the build. An empty list has no distinct codes,
        ' passes, and yields a voucher with no lines.
        If StcodeInList.Count > 1 Then
            ExceptionThower.BusinessRuleStop("Hãy chọn 1 học sinh để tạo phiếu thu")
        End If

        Dim rtn = CJH.NewCJH
        rtn.JrnalType = "CR"

        If thelist IsNot Nothing AndAlso thelist.Count > 0 Then
            'get the stcode firwt
            Dim stCode = thelist.Item(0).AnalT6
            rtn.Stcode = stCode 'bring everything along
            rtn.SchoolId = psmContext.SchoolID
            rtn.AnalT1 = rtn.StudentInfo.CurrentClassId
            ' TransDate is set as the text "T", which SmartDate interprets.
            rtn.TransDate = "T"

            ' Only previews the next reference with TakeNumber(False). Save takes it with True if
            ' the reference is still this value when the voucher is saved.
            rtn._generatedTreference = rtn.JrnalTypeInfo.SequenceInfo.TakeNumber(False)
            rtn.Treference = rtn._generatedTreference
            rtn.Descriptn = "Phiếu thu " + thelist.Item(0).Treference
            For Each aChargeLine In thelist
                Dim newLine = rtn.Lines.AddNewCJDLine
                newLine.ItemCode = aChargeLine.AnalT8
                ' Lines whose source journal type is not ARSJ get _suppressCalculation set before
                ' their quantities and values are filled in below.
                If aChargeLine.JrnalType <> LI_JRNALTYPE_ARSJ Then 'dont calculate amount if the source is not from another page in the system ...
                    newLine._suppressCalculation = True
                End If
                Dim lineTotal As Decimal = 0
                ' Quantity is derived from the charge amount and the item's unit price plus tax. A
                ' charge of 300,000 for an item priced 90,000 with 10,000 tax gives quantity 3,
                ' tax value 30,000 and Value04 300,000. A zero unit total falls back to quantity
                ' 1.
                lineTotal = newLine.ItemInfo.NetPrice + newLine.ItemInfo.TaxAmount
                If lineTotal <> Decimal.Zero Then
                    newLine.Quantity = aChargeLine.DCAmount / lineTotal
                Else
                    newLine.Quantity = Decimal.One
                End If

                newLine.Price = newLine.ItemInfo.NetPrice
                newLine.Value03 = newLine.ItemInfo.TaxAmount * newLine.Quantity
                newLine.Value04 = aChargeLine.DCAmount

                newLine.Descriptn = String.Format("{0}:{1}", aChargeLine.Period, aChargeLine.Descriptn)
                ' AnalT9 keeps "journal:line" of the source charge so that each voucher line can
                ' be traced back to it.
                newLine.AnalT9 = String.Format("{0}:{1}", aChargeLine.JrnalNo, aChargeLine.JrnalLine) 'tham chieu neguoc len ts

                newLine._GeneratedFromLQ = True 'i have made this up to avoid smart validation error due to no tax code
            Next

        Else
        End If
        ' Runs after all the lines are added, using the total as it stands at that point.
        rtn.InsertUpdateRoundingLine()
        Return rtn
    End Function

    Public Sub InventoryInterface(ByRef _MI As PI.MI, Optional ByVal Append As Boolean = False)

    End Sub

    ''' <summary>
    ''' Returns 0 when the school differs from the current one or the number is not an integer;
    ''' Nothing for an Integer is 0. Otherwise it returns the result of the update batch.
    ''' </summary>
    Public Shared Function SendData(ByVal pJrnalNo As String, ByVal pSchool As String) As Integer
        If Not psmContext.SchoolID = pSchool.Trim Then Return Nothing

        Dim jrnalNumber As Integer
        If Not Integer.TryParse(pJrnalNo, jrnalNumber) Then Return 0

        Dim cmdScript As String
        Dim Sc As New XElement("script")
        ' Both statements assign ANAL_T9 to itself on the header and line rows of this journal and
        ' school, so the stored values stay the same.
        Sc.Add("
UPDATE    psmCJH")
        Sc.Add(velvatixContext.CurrentBECode)
        Sc.Add("
SET              ANAL_T9 =ANAL_T9 
WHERE     (JRNAL_NO = ")
        Sc.Add(jrnalNumber)
        Sc.Add(") AND (ANAL_T0 = '")
        Sc.Add(SqlText(pSchool))
        Sc.Add("')
UPDATE    psmCJD")
        Sc.Add(velvatixContext.CurrentBECode)
        Sc.Add("
SET              ANAL_T9 =ANAL_T9 
WHERE     (JRNAL_NO = ")
        Sc.Add(jrnalNumber)
        Sc.Add(") AND (ANAL_T0 = '")
        Sc.Add(SqlText(pSchool))
        Sc.Add("')
                      ")
        cmdScript = Sc.Value
        Return SQLCommander.RunInsertUpdate(cmdScript, "")
    End Function
    ''' <summary>
    ''' Stamps the stored header of this voucher with the current time and user. It does nothing if
    ''' no row matches its number and school. The in-memory _printedTime and _printedBy are not
    ''' changed.
    ''' </summary>
    Public Shared Sub MarkedAsPrinted(ByVal _cj As CJH)
        If Not Exists(_cj.JrnalNo, _cj.SchoolId) Then Return

        Dim cmdScript As String
        Dim sc As New XElement("Script")
        sc.Add("
UPDATE psmCJH")
        sc.Add(velvatixContext.CurrentBECode)
        sc.Add(" SET PRINTED_TIME='")
        ' The time is written as invariant-culture text in the yyyy-MM-ddTHH:mm:ss form, so the
        ' local culture cannot alter the format.
        sc.Add(Now.ToString("yyyy-MM-dd'T'HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture))
        sc.Add("',PRINTED_BY='")
        sc.Add(SqlText(velvatixContext.CurrentUserCode))
        sc.Add("'  WHERE JRNAL_NO=")
        sc.Add(_cj.JrnalNo)
        sc.Add(" AND ANAL_T0='")
        sc.Add(SqlText(_cj.SchoolId))
        sc.Add("'
                          ")

        cmdScript = sc.Value.Trim

        SQLCommander.RunInsertUpdate(cmdScript, "")

    End Sub

#End Region

#End Region

#Region "Properties"
    Private WithEvents _lines As CJDLines
    Private _DTB As String
    Private _jrnalNo As Integer
    Private _jrnalType As String
    Private _stcode As String
    Private _period As SmartPeriod
    Private _transDate As velvatix.Helper.SmartDate
    Private _treference As String
    Private _descriptn As String
    Private _status As String
    Private _entryBy As String
    Private _entryDate As velvatix.Helper.SmartDate
    Private _printedBy As String
    Public _printedTime As Csla.SmartDate
    Private _printDocNumber As String
    Private _analT0 As String
    Private _analT1 As String
    Private _analT2 As String
    Private _analT3 As String
    Private _analT4 As String
    Private _analT5 As String
    Private _analT6 As String
    Private _analT7 As String
    Private _analT8 As String
    Private _analT9 As String
    Private _cjhGui As System.Guid

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property JrnalNo() As Integer
        Get
            CanReadProperty("JrnalNo", True)
            Return _jrnalNo
        End Get
    End Property

    Public Property JrnalType() As String
        Get
            CanReadProperty("JrnalType", True)
            Return _jrnalType
        End Get
        Set(ByVal value As String)
            CanWriteProperty("JrnalType", True)
            If value Is Nothing Then value = String.Empty
            ' Fields are kept non-null by the constructor and by this Nothing-to-empty step, so
            ' Equals is safe to call. PropertyHasChanged marks the object dirty and reruns the
            ' rules of JrnalType and of the AnalT0–AnalT9 rules tied to it.
            If _jrnalType.Equals(value) = False Then
                _jrnalType = value
                PropertyHasChanged("JrnalType")
            End If
        End Set
    End Property

    Public Property Stcode() As String
        Get
            CanReadProperty("Stcode", True)
            Return _stcode
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Stcode", True)
            If value Is Nothing Then value = String.Empty
            If _stcode.Equals(value) = False Then
                _stcode = value
                PropertyHasChanged("Stcode")
            End If
        End Set
    End Property

    Friend Function SPeriod() As SmartPeriod
        Return _period
    End Function

    ''' <summary>
    ''' Compared and stored through SmartPeriod's text form. Nothing becomes an empty string first.
    ''' </summary>
    Public Property Period() As String
        Get
            CanReadProperty("Period", True)
            Return _period.Text
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Period", True)
            value = StrUtilities.Nz(value, String.Empty)
            If Not _period.Equals(value) Then
                _period.Text = value
                PropertyHasChanged("Period")
            End If
        End Set
    End Property

    Public Property TransDate() As String
        Get
            CanReadProperty("TransDate", True)
            Return _transDate.Text
        End Get
        Set(ByVal value As String)
            CanWriteProperty("TransDate", True)
            value = StrUtilities.Nz(value, String.Empty)
            If Not _transDate.Equals(value) Then
                _transDate.Text = value
                PropertyHasChanged("TransDate")
            End If
        End Set
    End Property

    Public Property Treference() As String
        Get
            CanReadProperty("Treference", True)
            Return _treference
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Treference", True)
            If value Is Nothing Then value = String.Empty
            If _treference.Equals(value) = False Then
                _treference = value
                PropertyHasChanged("Treference")
            End If
        End Set
    End Property

    Public Property Descriptn() As String
        Get
            CanReadProperty("Descriptn", True)
            Return _descriptn
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Descriptn", True)
            If value Is Nothing Then value = String.Empty
            If _descriptn.Equals(value) = False Then
                _descriptn = value
                PropertyHasChanged("Descriptn")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read-only: only Post, Hold, CloneReversalCJH and FetchObject change _status.
    ''' </summary>
    Public ReadOnly Property Status() As String
        Get
            CanReadProperty("Status", True)
            Return _status
        End Get
    End Property

    Public Property EntryBy() As String
        Get
            CanReadProperty("EntryBy", True)
            Return _entryBy
        End Get
        Set(ByVal value As String)
            CanWriteProperty("EntryBy", True)
            If value Is Nothing Then value = String.Empty
            If _entryBy.Equals(value) = False Then
                _entryBy = value
                PropertyHasChanged("EntryBy")
            End If
        End Set
    End Property

    Public Property EntryDate() As String
        Get
            CanReadProperty("EntryDate", True)
            Return _entryDate.Text
        End Get
        Set(ByVal value As String)
            CanWriteProperty("EntryDate", True)
            value = StrUtilities.Nz(value, String.Empty)
            If Not _entryDate.Equals(value) Then
                _entryDate.Text = value
                PropertyHasChanged("EntryDate")
            End If
        End Set
    End Property

    Public Property PrintedBy() As String
        Get
            CanReadProperty("PrintedBy", True)
            Return _printedBy
        End Get
        Set(ByVal value As String)
            CanWriteProperty("PrintedBy", True)
            If value Is Nothing Then value = String.Empty
            If _printedBy.Equals(value) = False Then
                _printedBy = value
                PropertyHasChanged("PrintedBy")
            End If
        End Set
    End Property

    ''' <summary>
    ''' PrintedTimeString gives the text form of the same SmartDate.
    ''' </summary>
    Public ReadOnly Property PrintedTime() As Date
        Get
            CanReadProperty("PrintedTime", True)
            Return _printedTime.Date
        End Get

    End Property

    Public ReadOnly Property PrintedTimeString() As String
        Get
            CanReadProperty("PrintedTimeString", True)
            Return _printedTime.Text
        End Get

    End Property


    Public Property PrintDocNumber() As String
        Get
            CanReadProperty("PrintDocNumber", True)
            Return _printDocNumber
        End Get
        Set(ByVal value As String)
            CanWriteProperty("PrintDocNumber", True)
            If value Is Nothing Then value = String.Empty
            If _printDocNumber.Equals(value) = False Then
                _printDocNumber = value
                PropertyHasChanged("PrintDocNumber")
            End If
        End Set
    End Property

    Public Property AnalT0() As String
        Get
            CanReadProperty("AnalT0", True)
            Return _analT0
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT0", True)
            If value Is Nothing Then value = String.Empty
            If _analT0.Equals(value) = False Then
                _analT0 = value
                PropertyHasChanged("AnalT0")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the same field as AnalT0 but raises a SchoolId change. Every SQL helper
    ''' filters on this value in ANAL_T0.
    ''' </summary>
    Public Property SchoolId() As String
        Get
            CanReadProperty("SchoolId", True)
            Return _analT0
        End Get
        Set(ByVal value As String)
            CanWriteProperty("SchoolId", True)
            If value Is Nothing Then value = String.Empty
            If _analT0.Equals(value) = False Then
                _analT0 = value
                PropertyHasChanged("SchoolId")
            End If
        End Set
    End Property

    Public Property AnalT1() As String
        Get
            CanReadProperty("AnalT1", True)
            Return _analT1
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT1", True)
            If value Is Nothing Then value = String.Empty
            If _analT1.Equals(value) = False Then
                _analT1 = value
                PropertyHasChanged("AnalT1")
            End If
        End Set
    End Property

    Public Property AnalT2() As String
        Get
            CanReadProperty("AnalT2", True)
            Return _analT2
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT2", True)
            If value Is Nothing Then value = String.Empty
            If _analT2.Equals(value) = False Then
                _analT2 = value
                PropertyHasChanged("AnalT2")
            End If
        End Set
    End Property

    Public Property AnalT3() As String
        Get
            CanReadProperty("AnalT3", True)
            Return _analT3
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT3", True)
            If value Is Nothing Then value = String.Empty
            If _analT3.Equals(value) = False Then
                _analT3 = value
                PropertyHasChanged("AnalT3")
            End If
        End Set
    End Property

    Public Property AnalT4() As String
        Get
            CanReadProperty("AnalT4", True)
            Return _analT4
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT4", True)
            If value Is Nothing Then value = String.Empty
            If _analT4.Equals(value) = False Then
                _analT4 = value
                PropertyHasChanged("AnalT4")
            End If
        End Set
    End Property

    Public Property AnalT5() As String
        Get
            CanReadProperty("AnalT5", True)
            Return _analT5
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT5", True)
            If value Is Nothing Then value = String.Empty
            If _analT5.Equals(value) = False Then
                _analT5 = value
                PropertyHasChanged("AnalT5")
            End If
        End Set
    End Property

    Public Property AnalT6() As String
        Get
            CanReadProperty("AnalT6", True)
            Return _analT6
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT6", True)
            If value Is Nothing Then value = String.Empty
            If _analT6.Equals(value) = False Then
                _analT6 = value
                PropertyHasChanged("AnalT6")
            End If
        End Set
    End Property

    Public Property AnalT7() As String
        Get
            CanReadProperty("AnalT7", True)
            Return _analT7
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT7", True)
            If value Is Nothing Then value = String.Empty
            If _analT7.Equals(value) = False Then
                _analT7 = value
                PropertyHasChanged("AnalT7")
            End If
        End Set
    End Property

    Public Property AnalT8() As String
        Get
            CanReadProperty("AnalT8", True)
            Return _analT8
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT8", True)
            If value Is Nothing Then value = String.Empty
            If _analT8.Equals(value) = False Then
                _analT8 = value
                PropertyHasChanged("AnalT8")
            End If
        End Set
    End Property

    Public Property AnalT9() As String
        Get
            CanReadProperty("AnalT9", True)
            Return _analT9
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT9", True)
            If value Is Nothing Then value = String.Empty
            If _analT9.Equals(value) = False Then
                _analT9 = value
                PropertyHasChanged("AnalT9")
            End If
        End Set
    End Property

    Public ReadOnly Property CjhGui() As Guid
        Get
            CanReadProperty("CjhGui", True)
            Return _cjhGui
        End Get
    End Property

    Public ReadOnly Property Lines() As CJDLines
        Get
            CanReadProperty("Lines", True)
            Return _lines
        End Get
    End Property

    ''' <summary>
    ''' The voucher counts as valid only when its own rules and the whole line collection are valid.
    ''' Save depends on this for its validity check.
    ''' </summary>
    Public Overrides ReadOnly Property IsValid() As Boolean
        Get
            Return MyBase.IsValid AndAlso _lines.IsValid
        End Get
    End Property

    ''' <summary>
    ''' A change in any line makes the whole voucher dirty. DataPortal_Update uses MyBase.IsDirty to
    ''' skip the header when only lines changed.
    ''' </summary>
    Public Overrides ReadOnly Property IsDirty() As Boolean
        Get
            Return MyBase.IsDirty OrElse _lines.IsDirty
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return _jrnalNo
    End Function

    ''' <summary>
    ''' Validates one analysis field. It passes when the journal type does not need the category,
    ''' when the category is unknown, or when it is marked NonValidated. Otherwise the value must
    ''' match the input pattern, if one is set, and must be accepted by NCInfoList.ContainsLiveCode.
    ''' </summary>
    Private Shared Function TValidator(Of T As CJH, R As AnalRuleArg)(ByVal Target As T, ByVal e As R) As Boolean

        Dim categoryID = e.AnalysisCategory

        If Not Target.JrnalTypeInfo.NeedT(categoryID) Then Return True

        ' The property is read by name from the rule argument, so AnalRuleArg("AnalT3", "T3")
        ' reads AnalT3 and checks category T3.
        Dim thevalue As String = CallByName(Target, e.PropertyName, CallType.Get)
        Dim TInfo As NDInfo = Nothing
        If Not NDInfoList.ContainsCode(categoryID, TInfo) Then

            Return True
        End If

        ' An empty InputRule skips the format check. A mismatch returns False with a description
        ' that shows TInfo.Sample as the expected form.
        If Not String.IsNullOrEmpty(TInfo.InputRule) Then
            Dim invalidFormat As Boolean
            invalidFormat = Not thevalue.MatchesRegExp(TInfo.InputRule, False)

            If invalidFormat Then 'authomatically , you can come in here only if rule is not empty...

                e.Description = String.Format("Bạn phải nhập giá trị giống như: {0}", TInfo.Sample)
                Return False
            End If
        End If

        If TInfo.NonValidated Then Return True

        Return NCInfoList.ContainsLiveCode(Target, e)

    End Function

    ''' <summary>
    ''' Requires a journal type, student and reference, checks the type and student codes against
    ''' their lists, and attaches TValidator to each of the ten analysis fields.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "JrnalType")
        ValidationRules.AddRule(AddressOf JSInfoList.ContainsCode, "JrnalType")
        ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "Stcode")
        ' The student code lookup rule gets priority 1, so it runs after the priority 0
        ' required-field rule.
        ValidationRules.AddRule(AddressOf STInfoList.ContainsCode, "Stcode", 1)

        ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "Treference")

        ValidationRules.AddRule(Of CJH, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT0", "T0"))
        ValidationRules.AddRule(Of CJH, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT1", "T1"))
        ValidationRules.AddRule(Of CJH, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT2", "T2"))
        ValidationRules.AddRule(Of CJH, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT3", "T3"))
        ValidationRules.AddRule(Of CJH, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT4", "T4"))
        ValidationRules.AddRule(Of CJH, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT5", "T5"))
        ValidationRules.AddRule(Of CJH, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT6", "T6"))
        ValidationRules.AddRule(Of CJH, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT7", "T7"))
        ValidationRules.AddRule(Of CJH, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT8", "T8"))
        ValidationRules.AddRule(Of CJH, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT9", "T9"))


        ' Which categories are needed depends on the journal type, so changing JrnalType reruns
        ' all ten analysis rules.
        ValidationRules.AddDependantProperty("JrnalType", "AnalT0")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT1")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT2")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT3")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT4")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT5")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT6")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT7")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT8")
        ValidationRules.AddDependantProperty("JrnalType", "AnalT9")

    End Sub

    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub

    Protected Overrides Sub AddAuthorizationRules()

    End Sub

    ''' <summary>
    ''' Permission names are built from the runtime type name. Get uses it alone, while Amend and
    ''' Delete append ".AMEND" and ".DELETE".
    ''' </summary>
    Public Shared Function CanGetObject() As Boolean
        Return Permission.isPermited(GetType(CJH).ToString)
    End Function

    Public Shared Function CanAddObject() As Boolean
        ' The Create permission replaces ".CJH" with ".CJ" in the type name, so a type named X.CJH
        ' checks "X.CJ.CREATE".
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(CJH).ToString.Replace(".CJH", ".CJ"), "Create".ToUpper()))
    End Function

    Public Shared Function CanEditObject() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(CJH).ToString, "Amend".ToUpper))
    End Function

    Public Shared Function CanDeleteHoldCJH() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(CJH).ToString, "Delete".ToUpper))
    End Function

    ''' <summary>
    ''' A new voucher of the current school and period, entered by the current user (four
    ''' characters, as ENTRY_BY keeps them).
    ''' </summary>
    Private Sub New()
        _DTB = velvatixContext.CurrentBECode
        _jrnalType = String.Empty
        _stcode = String.Empty
        _period = SmartPeriod.CurrentPeriod
        _treference = String.Empty
        _descriptn = String.Empty
        _status = String.Empty
        _entryBy = velvatix.Helper.Str.FitRight(velvatixContext.CurrentUserCode, 4, " "c)
        _printedBy = String.Empty
        _printDocNumber = String.Empty
        _analT0 = psmContext.SchoolID
        _analT1 = String.Empty
        _analT2 = String.Empty
        _analT3 = String.Empty
        _analT4 = String.Empty
        _analT5 = String.Empty
        _analT6 = String.Empty
        _analT7 = String.Empty
        _analT8 = String.Empty
        _analT9 = String.Empty
        _lines = CJDLines.NewCJDLines(Me)
    End Sub

    ''' <summary>
    ''' Constructs directly, bypassing DataPortal_Create, so no rules have been checked yet. It is
    ''' declared without a return type, so callers receive Object.
    ''' </summary>
    Public Shared Function BlankCJH()
        Dim rtn As CJH

        rtn = New CJH
        Return rtn

    End Function

#End Region

#Region "Dto and Factory Methods"
    ''' <summary>
    ''' JrnalNo selects the journal, Anal_T0 the school (empty means the current school at fetch),
    ''' and _GetHold picks the HOLD select procedure.
    ''' </summary>
    <Serializable()> _
     Private Class Criteria
        '-for easy
        Public JrnalNo As Integer
        Public Anal_T0 As String = String.Empty
        Public _GetHold As Boolean
        Public Sub New()
        End Sub
        Public Sub New(ByVal jrnalNo As Integer)
            Me.JrnalNo = jrnalNo
        End Sub
        Public Sub New(ByVal jrnalNo As Integer, ByVal GetHold As Boolean)
            Me.JrnalNo = jrnalNo
            Me._GetHold = GetHold
        End Sub


    End Class

    ''' <summary>
    ''' Goes through DataPortal_Create, which runs locally and checks the rules, so a new voucher
    ''' starts with its required-field rules already broken.
    ''' </summary>
    Public Shared Function NewCJH() As CJH
        Return DataPortal.Create(Of CJH)(New Criteria())
    End Function

    Public Shared Function NewBO() As CJH
        Return NewCJH()
    End Function

    ''' <summary>
    ''' An empty SchoolID makes ExecuteFetch use the current school to choose among rows that share
    ''' the journal number.
    ''' </summary>
    Public Shared Function GetCJH(ByVal jrnalNo As Integer, Optional ByVal SchoolID As String = "") As CJH
        Dim clr As Criteria
        clr = New Criteria(jrnalNo)
        clr.Anal_T0 = SchoolID
        Return DataPortal.Fetch(Of CJH)(clr)
    End Function

    ''' <summary>
    ''' Reads from the HOLD select procedure, and always for the current school because Anal_T0
    ''' stays empty.
    ''' </summary>
    Public Shared Function GetHoldCJH(ByVal HoldJrnalNo As Integer) As CJH
        Return DataPortal.Fetch(Of CJH)(New Criteria(HoldJrnalNo, True))
    End Function

    ''' <summary>
    ''' The string ID is converted to Integer when passed to GetCJH, so a non-numeric ID fails
    ''' there.
    ''' </summary>
    Public Shared Function GetBO(ByVal ID As String) As CJH
        Return GetCJH(ID)
    End Function

    Public Shared Sub DeleteHoldCJH(ByVal HoldNo As Integer)
        DataPortal.Delete(New Criteria(HoldNo))
    End Sub


    ''' <summary>
    ''' Checks run in order: not dirty, then invalid (the message lists every broken rule), then not
    ''' savable. The reference number is taken only after all three pass.
    ''' </summary>
    Public Overrides Function Save() As CJH
        If Not IsDirty Then Throw New ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        If Not IsValid Then Throw New Exception(BrokenRulesString)
        If Not Me.IsSavable Then Throw New ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("CJH")))


        ' Only a reference still equal to the previewed one is replaced by a number taken with
        ' TakeNumber(True). A reference the user typed is kept. IsValid above requires a
        ' reference, so _treference is not empty here.
        If _generatedTreference = _treference Then
            _generatedTreference = JrnalTypeInfo.SequenceInfo.TakeNumber(True)
            ' Falls back to the current reference when TakeNumber(True) gives nothing.
            _treference = StrUtilities.Nz(_generatedTreference, _treference)
            ' Cleared so that a later save of the same object does not take another number.
            _generatedTreference = Nothing
        End If

        Return MyBase.Save()
    End Function


    ''' <summary>
    ''' Deep copy that is new along with all its lines, so saving it inserts rows instead of
    ''' updating the original. The rules are rechecked on the copy.
    ''' </summary>
    Public Function CloneCJH() As CJH

        Dim CJNew = Me.Clone

        For Each cjLine In CJNew._lines
            cjLine.SetAsNew()
        Next

        CJNew.MarkNew()
        CJNew.ValidationRules.CheckRules()
        Return CJNew
    End Function

    ''' <summary>
    ''' Copy used for a correcting journal: type SYSTM, no status, correction flag set, and every
    ''' line new with its quantity negated. A quantity of 3 becomes -3.
    ''' </summary>
    Public Function CloneReversalCJH() As CJH

        Dim CJNew = Me.Clone
        CJNew.JrnalType = "SYSTM"
        CJNew._status = String.Empty
        CJNew._isCorrectionJournal = True
        For Each cjLine In CJNew._lines
            ' The line's own PropertyChanged handler is attached before the quantity is changed,
            ' so it reacts to the negation.
            AddHandler cjLine.PropertyChanged, AddressOf cjLine.CJDLine_PropertyChanged

            cjLine.SetAsNew()
            cjLine.Quantity = cjLine.Quantity * -1

        Next
        CJNew.MarkNew()
        CJNew.ValidationRules.CheckRules()
        Return CJNew
    End Function

    ''' <summary>
    ''' RunLocal keeps creation on the client. There is no database call, only the initial rule
    ''' check.
    ''' </summary>
    <RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)

        ValidationRules.CheckRules()
    End Sub

    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)

        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)

        End Using
    End Sub

    ''' <summary>
    ''' The procedure returns header rows first and line rows in the next result set. FetchObject
    ''' must read the header before FetchChildren moves on.
    ''' </summary>
    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)

        Using cm As SqlCommand = cn.CreateCommand()
            cm.CommandType = CommandType.StoredProcedure
            If criteria._GetHold Then
                cm.CommandText = "psm_CJH{XXX}HOLD_Select"
            Else
                cm.CommandText = "psm_CJH{XXX}_Select"
            End If

            cm.CommandText = cm.CommandText.Replace("{XXX}", velvatixContext.CurrentBECode)
            cm.Parameters.AddWithValue("@JRNAL_NO", criteria.JrnalNo)
            Dim anal_t0 = criteria.Anal_T0
            ' An empty school in the criteria falls back to the current school before the header
            ' rows are matched.
            If String.IsNullOrEmpty(anal_t0) Then anal_t0 = psmContext.SchoolID
            Using dr As New SafeDataReader(cm.ExecuteReader)
                FetchObject(dr, anal_t0)
                ' Header rules are checked before the lines are loaded, so they see header values
                ' only.
                ValidationRules.CheckRules()
                FetchChildren(dr)

            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads header rows until one has ANAL_T0 equal to the school, so rows sharing the journal
    ''' number for other schools are skipped. If none matches, the fields keep the last row read.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader, ByVal pSchool As String)

        While dr.Read
            _jrnalNo = dr.GetInt32("JRNAL_NO")
            _jrnalType = dr.GetString("JRNAL_TYPE").Trim
            _stcode = dr.GetString("STCODE").Trim
            _period.Text = dr.GetInt32("PERIOD")
            _transDate.Text = dr.GetInt32("TRANS_DATE")
            _treference = dr.GetString("TREFERENCE").Trim
            _descriptn = dr.GetString("DESCRIPTN").Trim
            _status = dr.GetString("STATUS").Trim
            _entryBy = dr.GetString("ENTRY_BY")

            ' Keeps at most the first four characters. For example, "ADMIN1" becomes "ADMI",
            ' matching the four characters the constructor and ReverseMe use.
            _entryBy = Regex.Match(_entryBy, "^.{0,4}").Value
            _entryDate.Text = dr.GetInt32("ENTRY_DATE")
            _printedBy = dr.GetString("PRINTED_BY").Trim
            ' An empty printed time is taken as the minimum date.
            _printedTime = dr.GetSmartDate("PRINTED_TIME", _printedTime.EmptyIsMin)
            _printDocNumber = dr.GetString("PRINT_DOC_NUMBER").Trim
            _analT0 = dr.GetString("ANAL_T0").Trim
            _analT1 = dr.GetString("ANAL_T1").Trim
            _analT2 = dr.GetString("ANAL_T2").Trim
            _analT3 = dr.GetString("ANAL_T3").Trim
            _analT4 = dr.GetString("ANAL_T4").Trim
            _analT5 = dr.GetString("ANAL_T5").Trim
            _analT6 = dr.GetString("ANAL_T6").Trim
            _analT7 = dr.GetString("ANAL_T7").Trim
            _analT8 = dr.GetString("ANAL_T8").Trim
            _analT9 = dr.GetString("ANAL_T9").Trim
            _cjhGui = dr.GetGuid("CJH_GUI")
            If _analT0.Equals(pSchool.Trim) Then Exit While
        End While

    End Sub

    ''' <summary>
    ''' Moves the reader to the second result set and rebuilds the line collection from it with this
    ''' voucher as parent.
    ''' </summary>
    Private Sub FetchChildren(ByVal dr As SafeDataReader)
        dr.NextResult()
        _lines = CJDLines.GetCJDLines(dr, Me)
    End Sub

    Protected Overrides Sub DataPortal_Insert()

        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()

            ' newCJ and holdCJ take their number from the hold sequence, matching
            ' ExecuteInsert, which sends both to the HOLD insert procedure. Later actions
            ' take the main journal maximum plus one.
            If toDo <= CJAction.holdCJ Then
                GetHoldNumber(cn)
            Else
                GetJournalNumber(cn)
            End If

            ExecuteInsert(cn)
            UpdateChildren(cn)
        End Using
    End Sub
    ''' <summary>
    ''' Main journal maximum plus one. A DBNull result is turned into "0" first, so an empty table
    ''' gives 1.
    ''' </summary>
    Private Sub GetJournalNumber(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand()
            cm.CommandType = CommandType.Text

            cm.CommandText = QDFactory.CashJournals.MaxJrnalNo(True)

            _jrnalNo = CInt(StrUtilities.DNz(cm.ExecuteScalar, CStr(0))) + 1
        End Using
    End Sub

    ''' <summary>
    ''' Same calculation over the hold table.
    ''' </summary>
    Private Sub GetHoldNumber(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand()
            cm.CommandType = CommandType.Text

            cm.CommandText = QDFactory.CashJournals.MaxHoldJrnalNo(True)

            _jrnalNo = CInt(StrUtilities.DNz(cm.ExecuteScalar, CStr(0))) + 1

        End Using
    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlConnection)

        Using cm As SqlCommand = cn.CreateCommand()
            cm.CommandType = CommandType.StoredProcedure

            If toDo <= CJAction.holdCJ Then
                cm.CommandText = "psm_CJH{XXX}HOLD_Insert"
            Else
                cm.CommandText = "psm_CJH{XXX}_Insert"
            End If

            cm.CommandText = cm.CommandText.Replace("{XXX}", velvatixContext.CurrentBECode)

            AddInsertParameters(cm, False)

            cm.ExecuteNonQuery()

        End Using

    End Sub
    ''' <summary>
    ''' Shared by insert and update. An update omits ENTRY_BY and ENTRY_DATE, so the update
    ''' procedures get no new entry stamp.
    ''' </summary>
    Private Sub AddInsertParameters(ByVal cm As SqlCommand, ByVal isupdate As Boolean)

        cm.Parameters.AddWithValue("@JRNAL_NO", _jrnalNo)
        cm.Parameters.AddWithValue("@JRNAL_TYPE", _jrnalType)
        cm.Parameters.AddWithValue("@STCODE", _stcode)
        cm.Parameters.AddWithValue("@PERIOD", _period.DBValue)
        cm.Parameters.AddWithValue("@TRANS_DATE", _transDate.DBValue)
        cm.Parameters.AddWithValue("@TREFERENCE", _treference)
        cm.Parameters.AddWithValue("@DESCRIPTN", _descriptn)
        cm.Parameters.AddWithValue("@STATUS", _status)

        'ENTRY_BY, ENTRY_DATE,
        If Not isupdate Then
            cm.Parameters.AddWithValue("@ENTRY_BY", _entryBy)
            cm.Parameters.AddWithValue("@ENTRY_DATE", _entryDate.DBValue)
        End If

        ' PRINTED_BY is fitted to four characters with space padding, the same width as ENTRY_BY.
        cm.Parameters.AddWithValue("@PRINTED_BY", velvatix.Helper.Str.FitRight(_printedBy, 4, " "c))
        cm.Parameters.AddWithValue("@PRINTED_TIME", _printedTime.DBValue)
        cm.Parameters.AddWithValue("@PRINT_DOC_NUMBER", _printDocNumber)
        cm.Parameters.AddWithValue("@ANAL_T0", _analT0)
        cm.Parameters.AddWithValue("@ANAL_T1", _analT1)
        cm.Parameters.AddWithValue("@ANAL_T2", _analT2)
        cm.Parameters.AddWithValue("@ANAL_T3", _analT3)
        cm.Parameters.AddWithValue("@ANAL_T4", _analT4)
        cm.Parameters.AddWithValue("@ANAL_T5", _analT5)
        cm.Parameters.AddWithValue("@ANAL_T6", _analT6)
        cm.Parameters.AddWithValue("@ANAL_T7", _analT7)
        cm.Parameters.AddWithValue("@ANAL_T8", _analT8)
        cm.Parameters.AddWithValue("@ANAL_T9", _analT9)
    End Sub

    Protected Overrides Sub DataPortal_Update()

        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ' Only the header's own dirtiness triggers the header update. The lines are always
            ' handed to their collection, which decides per line.
            If MyBase.IsDirty Then ExecuteUpdate(cn)
            UpdateChildren(cn)

        End Using
    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlConnection)

        Using cm As SqlCommand = cn.CreateCommand()
            cm.CommandType = CommandType.StoredProcedure
            If toDo <= CJAction.holdCJ Then
                cm.CommandText = "psm_CJH{XXX}HOLD_Update"
            Else
                cm.CommandText = "psm_CJH{XXX}_Update"
            End If

            cm.CommandText = cm.CommandText.Replace("{XXX}", velvatixContext.CurrentBECode)
            AddInsertParameters(cm, True)

            cm.ExecuteNonQuery()
        End Using

    End Sub

    Private Sub UpdateChildren(ByVal cn As SqlConnection)

        _lines.Update(cn, Me)

    End Sub

    ''' <summary>
    ''' Deletes by this voucher's own number, using the same path as DeleteHoldCJH.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()

        DataPortal_Delete(New Criteria(_jrnalNo))
    End Sub

    Private Sub DataPortal_Delete(ByVal criteria As Criteria)

        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using
    End Sub

    Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        ' Only newCJ or holdCJ leads to a delete, and only from the hold table. For any later
        ' action nothing is executed and no error is raised.
        If toDo <= CJAction.holdCJ Then
            Using cm As SqlCommand = cn.CreateCommand()
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "psm_CJH{XXX}HOLD_Delete"
                cm.CommandText = cm.CommandText.Replace("{XXX}", velvatixContext.CurrentBECode)
                cm.Parameters.AddWithValue("@JRNAL_NO", criteria.JrnalNo)
                cm.ExecuteNonQuery()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Doubles single quotes for values pasted into SQL literals, so a'b becomes a''b. Nothing is
    ''' returned as it is.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' True when at least one header row has this number for this school.
    ''' </summary>
    Public Shared Function Exists(ByVal jrnalNo As Integer, ByVal SchoolId As String) As Boolean

        Dim cmdScript As String
        Dim sc As New XElement("Script")
        sc.Add("
                         SELECT COUNT(*) FROM psmCJH")
        sc.Add(velvatixContext.CurrentBECode)
        sc.Add(" WHERE JRNAL_NO=")
        sc.Add(jrnalNo)
        sc.Add(" AND ANAL_T0='")
        sc.Add(SqlText(SchoolId))
        sc.Add("'
                     ")
        cmdScript = sc.Value.Trim
        Return velvatix.BO.SQLCommander.GetScalarInteger(cmdScript, "") <> 0

    End Function

    ''' <summary>
    ''' Counts headers with this reference among SYSTM journals only, the type given to reversals by
    ''' ReverseMe and CloneReversalCJH.
    ''' </summary>
    Public Shared Function ExistsReference(ByVal Reference As String) As Boolean

        Dim cmdScript As String
        Dim sc As New XElement("Script")
        sc.Add("
                          SELECT COUNT(*) FROM psmCJH")
        sc.Add(velvatixContext.CurrentBECode)
        sc.Add(" WHERE [TREFERENCE] = '")
        sc.Add(SqlText(Reference))
        sc.Add("' AND [JRNAL_TYPE] = 'SYSTM'
                      ")

        cmdScript = sc.Value.Trim
        Return SQLCommander.GetScalarInteger(cmdScript, "") > 0

    End Function

    ''' <summary>
    ''' Maps shortcut letters to command names. Both cases of I, C and A map to Print, and an
    ''' unknown shortcut comes back unchanged.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
        Select Case shortcut
            Case "P", "p", "L"
                Return "Post"
            Case "H", "h", "N"
                Return "Hold"
            Case "I", "i"
                Return "Print"
            Case "C", "c", "A", "a"
                Return "Print"
            Case Else
                Return shortcut
        End Select
    End Function

    ''' <summary>
    ''' The string id is converted to Integer by GetCJH's parameter.
    ''' </summary>
    Private Function IGenPartObject_getBO(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO

        Return GetCJH(id)

    End Function

    ''' <summary>
    ''' Five entries, with a "|" entry between Amend and the Post, Hold and Print commands.
    ''' </summary>
    Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands


        Dim rtn(4) As String
        rtn(0) = "Amend"
        rtn(1) = "|"
        rtn(2) = "Post"
        rtn(3) = "Hold"
        rtn(4) = "Print"

        Return rtn
    End Function

    Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
        Return Me.GetType.ToString
    End Function

    Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
        Return "CJH"
    End Function

    ''' <summary>
    ''' Returns Nothing; there is no query list.
    ''' </summary>
    Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
        Return Nothing
    End Function


#End Region


End Class
