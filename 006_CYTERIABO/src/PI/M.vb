' Models an inventory movement as a CSLA business object: a header with type, period, reference,
' date, location and ten analysis fields, owning a collection of lines that copy those header
' values. Callers create it through the shared factories, add lines, then call Hold or Post, and
' both end in Save. Save costs the lines, sets their status, adds transfer receipt lines, fills an
' automatic reference and numbers the lines before the data portal writes them. The _hold flag set
' by Hold picks hold numbering and skips costing, transfer and ledger steps. Post can also explode
' the movement into a second movement and save or hold it.
Imports Csla
Imports Csla.Data
Imports Csla.Validation
Imports System.Data.SqlClient
Imports System.Text
Imports System.Xml
Imports CYTERIA.BO.PB
Imports CYTERIA.BO.LA
Imports velvatix.Helper
Imports CYTERIA.Helper
Imports velvatix.Helper.Context
Imports velvatix.BO

Namespace PI
<Serializable()> _
Public Class M
    Inherits BusinessBase(Of M)

#Region "Constants"
    ''' <summary>
    ''' Placeholder reference set by NewM(pMvmntType) when the type has a sequence code.
    ''' FillAutoReference swaps it for a real sequence number during Save.
    ''' </summary>
    Public Const AutoReference = "#_Auto_#"
    Public Const _RecType As String = "M"
    Const STR_MD = "MD"
    Const STR_M = "M"
    Const STR_NOHOLDING = "NOHOLDING"
    Const STR_Empty As String = "Empty"
    Const STR_NOEXPLODING = "NOEXPLODING"
    Const STR_EXPLODING = "EXPLODING"
    Const STR_BHELD = "BHELD"
    Const STR_NOPOSTING = "NOPOSTING"
    Const STR_XfileNameIsEmpty As String = "XfileNameIsEmpty"
#End Region

#Region "Business Properties and Methods"

    ''' <summary>
    ''' Suffix appended to every table name in the SQL built here, so "SMMFMOH" plus this value
    ''' names the table. It is taken from the current context in the constructor.
    ''' </summary>
    Friend _DTB As String = String.Empty
    ''' <summary>
    ''' Set only by Hold and never reset here. While true, Save skips cost calculation, transfer
    ''' lines and the ledger interface, and insert draws the number from the hold table instead of
    ''' the movement batch sequence.
    ''' </summary>
    Friend _hold As Boolean = False

    Private _mvmntType As String = String.Empty
    Public Property MvmntType() As String
        Get
            Return _mvmntType
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _mvmntType.Equals(value) Then
                _mvmntType = value
                PropertyHasChanged("MvmntType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Movement-type details drive most decisions here: sequence code, Rit, balance flags and
    ''' explode settings. GRN movements look their type up through a separate GRN lookup, because
    ''' their type is not expected in the normal list.
    ''' </summary>
    Public Function MvmntTypeInfo() As MDInfo
        If _isGRN Then
            Return MDInfo.Get_GRN_MDinfo(_mvmntType)
        End If
        Return MDInfoList.GetMDinfo(_mvmntType)
    End Function

    Private _period As New SmartPeriod
    Public Property Period() As String
        Get
            Return _period.Text
        End Get
        Set(ByVal value As String)
            ' The comparison is made against the SmartPeriod object itself. Only the Text is
            ' replaced, so the same SmartPeriod instance that SPeriod hands out stays in use.
            If Not _period.Equals(value) Then
                _period.Text = value
                PropertyHasChanged("Period")
            End If
        End Set
    End Property

    Public Function SPeriod() As SmartPeriod
        Return _period
    End Function

    Private _status As String = "00"
    Public Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _status.Equals(value) Then
                _status = value
                PropertyHasChanged("Status")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigned only by fetch or by the insert numbering methods, which is why there is no setter.
    ''' </summary>
    Private _batchNo As String = String.Empty
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property BatchNo() As String
        Get
            Return _batchNo
        End Get
    End Property

    Private _analM0 As String = String.Empty
    Public Property AnalM0() As String
        Get
            Return _analM0
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM0.Equals(value) Then
                _analM0 = value
                PropertyHasChanged("AnalM0")
            End If
        End Set
    End Property

    Private _analM1 As String = String.Empty
    Public Property AnalM1() As String
        Get
            Return _analM1
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM1.Equals(value) Then
                _analM1 = value
                PropertyHasChanged("AnalM1")
            End If
        End Set
    End Property

    Private _analM2 As String = String.Empty
    Public Property AnalM2() As String
        Get
            Return _analM2
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM2.Equals(value) Then
                _analM2 = value
                PropertyHasChanged("AnalM2")
            End If
        End Set
    End Property

    Private _analM3 As String = String.Empty
    Public Property AnalM3() As String
        Get
            Return _analM3
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM3.Equals(value) Then
                _analM3 = value
                PropertyHasChanged("AnalM3")
            End If
        End Set
    End Property

    Private _analM4 As String = String.Empty
    Public Property AnalM4() As String
        Get
            Return _analM4
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM4.Equals(value) Then
                _analM4 = value
                PropertyHasChanged("AnalM4")
            End If
        End Set
    End Property

    Private _analM5 As String = String.Empty
    Public Property AnalM5() As String
        Get
            Return _analM5
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM5.Equals(value) Then
                _analM5 = value
                PropertyHasChanged("AnalM5")
            End If
        End Set
    End Property

    Private _analM6 As String = String.Empty
    Public Property AnalM6() As String
        Get
            Return _analM6
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM6.Equals(value) Then
                _analM6 = value
                PropertyHasChanged("AnalM6")
            End If
        End Set
    End Property

    Private _analM7 As String = String.Empty
    Public Property AnalM7() As String
        Get
            Return _analM7
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM7.Equals(value) Then
                _analM7 = value
                PropertyHasChanged("AnalM7")
            End If
        End Set
    End Property

    Private _analM8 As String = String.Empty
    Public Property AnalM8() As String
        Get
            Return _analM8
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM8.Equals(value) Then
                _analM8 = value
                PropertyHasChanged("AnalM8")
            End If
        End Set
    End Property

    Private _analM9 As String = String.Empty
    Public Property AnalM9() As String
        Get
            Return _analM9
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _analM9.Equals(value) Then
                _analM9 = value
                PropertyHasChanged("AnalM9")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lines are created with this movement as their parent. Fetch replaces this collection with
    ''' one read from the database.
    ''' </summary>
    Private _lines As MLines = MLines.NewMLines(Me)
    Public ReadOnly Property Mlines() As MLines
        Get
            Return _lines
        End Get
    End Property

    ''' <summary>
    ''' Set only by GenerateGRN. It bypasses the movement-type rule and both quantity checks. It
    ''' also skips allocation, and Save marks the batch as interfaced instead of running the ledger
    ''' interface.
    ''' </summary>
    Private _isGRN As Boolean = False

    ''' <summary>
    ''' Header rules and every line's rules must both pass. Hold, Post, ExplodeM and BreakDown all
    ''' refuse to run otherwise.
    ''' </summary>
    Public Overrides ReadOnly Property IsValid() As Boolean
        Get
            Return MyBase.IsValid AndAlso _lines.IsValid
        End Get
    End Property

    ''' <summary>
    ''' Line edits count as changes even when no header property changed, so Hold and Post accept a
    ''' movement whose only edits are on its lines.
    ''' </summary>
    Public Overrides ReadOnly Property IsDirty() As Boolean
        Get
            If MyBase.IsDirty Then Return True
            Dim i = Mlines.Where(Function(l) l.IsDirty).Count
            Return i > 0
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        ' The batch number is the identity CSLA uses for this object. New movements have an empty
        ' batch number until insert assigns one.
        Return _batchNo.ToString
    End Function

    ''' <summary>
    ''' Gathers only line-level broken rules, one line per invalid line. It returns an empty string
    ''' when the whole movement is valid.
    ''' </summary>
    Private Function BrokenRulesMsg() As String
        If IsValid Then Return String.Empty
        Dim Msg As String = String.Empty
        For Each l As MLine In _lines
            If Not l.IsValid Then
                Msg += l.BrokenRulesCollection.ToString + Environment.NewLine
            End If
        Next
        Return Msg
    End Function

    ''' <summary>
    ''' Marks the header and every line as old and clean. Post relies on this after a clone of a
    ''' previously held movement has been saved in its place.
    ''' </summary>
    Private Sub MarkMeAsClean()
        MarkOld()
        For Each ml In Mlines
            ml.MarkMeAsClean()
        Next
    End Sub
#End Region

#Region "Factory"
    ''' <summary>
    ''' All three guards throw ValidationException before _hold is set, so a rejected call leaves
    ''' the object unflagged. On success, the batch number returned comes from the hold table
    ''' sequence.
    ''' </summary>
    Public Function Hold() As String
        If Not IsDirty Then
            Throw New ValidationException(ResStr("NOTDIRTY"))
        End If

        If Not IsValid Then
            Throw New ValidationException(BrokenRulesMsg)
        End If

        If _lines Is Nothing OrElse _lines.Count = 0 Then
            Throw New ValidationException(ResStr(STR_Empty))
        End If
        _hold = True
        Return Save.BatchNo
    End Function

    ''' <summary>
    ''' Each distinct item and location pair is refreshed once, however many lines share it. This
    ''' runs before saving, so the balances that costing reads are current.
    ''' </summary>
    Private Sub BeforePosting()

        Dim imbals = (From ml In _lines _
                      Select ml.ItemCode, ml.Location).Distinct

        For Each imbal In imbals
            'Update Physical Qty 
            IBInfo.Update_PhysicalQty_Bal(imbal.ItemCode, imbal.Location)
        Next imbal
    End Sub

    ''' <summary>
    ''' A movement that is not new was loaded as a hold. It is cloned as new and saved under a fresh
    ''' batch number, and the old hold row is then deleted. A new movement is saved directly. Either
    ''' way, when the type explodes, the exploded movement is saved or held as well. Its message, or
    ''' the text of any exception, is appended to the returned string instead of being thrown, so
    ''' the caller may get a batch number followed by extra text.
    ''' </summary>
    Public Function Post() As String
        If Not IsDirty Then
            Throw New ValidationException(ResStr("NOTDIRTY"))
        End If

        If Not IsValid Then
            Throw New ValidationException(BrokenRulesMsg)
        End If

        If _lines Is Nothing OrElse _lines.Count = 0 Then
            Throw New ValidationException(ResStr(STR_Empty))
        End If

        BeforePosting()

        Dim BnoPosted As String = String.Empty

        'explode / save this m if it is NOT NEW.
        'for some M previously saved, but exploding taken place after Movement Posting.
        'then we have to save exploding M,since movment Posting only save the Master M
        If Not IsNew Then
            ' CloneM marks the copy and all its lines new. This makes Save take the insert path
            ' and assign a posting batch number rather than reuse the hold number.
            Dim clonedM = CloneM()
            BnoPosted = clonedM.Save.BatchNo

            'delete the hold movement
            DeleteHoldMovement(_batchNo)

            If ExplodingMe Then
                Try
                    'explode master once saved, then save exploded M
                    Dim exploded_M As M = clonedM.ExplodeM
                    BnoPosted += exploded_M.SaveExplodedM(clonedM.MvmntTypeInfo.ExplodePosting)
                Catch ex As Exception
                    BnoPosted += ex.Message
                End Try
            End If
            ' This instance was not itself saved, so it is marked clean to stop a second Post from
            ' saving it again.
            MarkMeAsClean()
        Else
            'saving the M will also save the exploded M
            'if ExplodeMvmntTypeCode not blank 
            'and ExplodePostingCode is not blank 
            BnoPosted = Save.BatchNo

            If ExplodingMe Then
                Try
                    'explode master once saved, then save exploded M
                    Dim exploded_M As M = ExplodeM()
                    BnoPosted += exploded_M.SaveExplodedM(MvmntTypeInfo.ExplodePosting)
                Catch ex As Exception
                    BnoPosted += ex.Message
                End Try
            End If
        End If
        Return BnoPosted

    End Function

    ''' <summary>
    ''' Does nothing for a null movement or a GRN. Failures are logged and swallowed, so allocation
    ''' errors never stop the caller.
    ''' </summary>
    Private Shared Sub ProcessAllocation(ByVal _pM As M)
        If _pM Is Nothing Then
            Return
        End If

        If _pM._isGRN Then Return

        Try
            Dim pBatchNo As String = _pM.BatchNo
            Dim Errmsg As StringBuilder = Nothing

            IAList.ProcessAllocation(pBatchNo, Errmsg)
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub 'ProcessAllocation

    ''' <summary>
    ''' The ledger settings are tested in order: post, then hold, then rough post, and only the
    ''' first one that is on applies. Rough posting also needs RoughMode "2". In each branch the
    ''' batch is marked as interfaced even when the converted journal has no lines. When none of the
    ''' settings is on, nothing happens. Exceptions are logged, not rethrown, so a ledger failure
    ''' does not undo or fail the save.
    ''' </summary>
    Friend Shared Sub ProcessLedgerInterface(ByVal BatchNo As String)
        'check Param
        If String.IsNullOrEmpty(BatchNo) Then Return

        Try
            'then we do posting
            ' 1. post immediately or 2. hold immediately
            If BDInfo.GetBDInfo.LedgerPost_Immediately Then
                Dim ajieM As CYTERIA.BO.LA.JI = CYTERIA.BO.LA.LI.IC2LA(BatchNo)
                If ajieM.Count > 0 Then ajieM.Post(False, False)

                Dim AICs(0) As String
                AICs(0) = BatchNo
                CYTERIA.BO.LA.LI.MarkICAsInterfaced(AICs)

            ElseIf BDInfo.GetBDInfo.LedgerHold_Immediately Then
                Dim ajieM As CYTERIA.BO.LA.JI = CYTERIA.BO.LA.LI.IC2LA(BatchNo)
                If ajieM.Count > 0 Then ajieM.Hold()

                Dim AICs(0) As String
                AICs(0) = BatchNo
                CYTERIA.BO.LA.LI.MarkICAsInterfaced(AICs)

            ElseIf BDInfo.GetBDInfo.LedgerPostRough_Immediately Then
                If LDInfo.GetLDInfo.RoughMode = "2" Then
                    Dim ajieM As CYTERIA.BO.LA.JI = CYTERIA.BO.LA.LI.IC2LA(BatchNo)
                    If ajieM.Count > 0 Then ajieM.PostRough(False, False)

                    Dim AICs(0) As String
                    AICs(0) = BatchNo
                    CYTERIA.BO.LA.LI.MarkICAsInterfaced(AICs)
                End If
            End If
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters. Costing and status come first. Transfer receipt lines are then added so
    ''' they get numbered too. The auto reference is filled before numbering, because numbering
    ''' looks up the last line stored for each real reference. The audit trail is written from the
    ''' object returned by the base Save, which carries the assigned batch number.
    ''' </summary>
    Public Overrides Function Save() As M

        TextLogger.Flush("LanletecCSM")

        'We should have All the applicable cost by now since the IBDynamicInfo in the query 1. we may have negative stock.
        'I and other value is applicable since more than one line can be allocated to the same 
        'physical reduction, and IBDynamicInfo will not be updated during a save.
        CostingProcess()
        SetLineStatus()

        If Not _hold Then ProcessTransferMovement() 'just insert an IT movement to make it a transfer.

        FillAutoReference()

        ProcessMovementLineNumber()

        ' Commits any open edit level so the base Save does not reject the object for still being
        ' in an edit.
        ApplyEdit()
        Dim UpdatedM As M = MyBase.Save
        If Not _hold Then
            ' GRN batches are only marked as interfaced. No journal is built for them.
            If _isGRN Then
                Dim AICs(0) As String
                AICs(0) = UpdatedM.BatchNo
                CYTERIA.BO.LA.LI.MarkICAsInterfaced(AICs)
            Else
                ProcessLedgerInterface(UpdatedM.BatchNo)
            End If
        End If

        UpdatedM.UpdateAuditTrail()
        Return UpdatedM
    End Function 'Save

    ''' <summary>
    ''' Runs only when the audit setting for movement lines is on. It writes one entry per line,
    ''' tagged "Hold" or "Post" from _hold. Any failure is logged and does not reach the caller of
    ''' Save.
    ''' </summary>
    Private Sub UpdateAuditTrail()
        Try
            If Not AUDInfo.GetAUDInfo.AudMline Then Return
            Dim Action As String = String.Empty
            If _hold Then
                Action = "Hold"
            Else
                Action = "Post"
            End If

            For Each ml In Mlines
                'write log
                ALOG.Log(ml, Action)
            Next
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works on a clone, so the caller's movement keeps its state. Line numbers and statuses are
    ''' only recomputed for new movements, because a fetched movement already has stored values.
    ''' </summary>
    Public Function GetReportableM() As M
        'performs anything that Save/Post do, except saving it to database 
        Dim reportM As M = Clone()
        reportM.CostingProcess()
        If reportM.IsNew Then
            reportM.ProcessMovementLineNumber()
            reportM.SetLineStatus()
        End If
        Return reportM
    End Function

    'may perform tests besides setting line-status
    Private Sub SetLineStatus()
        ' Writes the line's status field directly, so the line's own property-change handling is
        ' not triggered.
        For Each l As MLine In Mlines
            l._status = ICContext.GetStatus(l)
        Next
    End Sub

    ''' <summary>
    ''' Applies only to types whose Rit is "T". Receipt clones are collected first and added after
    ''' the loop, so the loop never enumerates the lines it is adding and each original line gets
    ''' exactly one receipt line.
    ''' </summary>
    Private Sub ProcessTransferMovement()
        If MvmntTypeInfo.Rit <> "T" Then Return

        Dim tempList As New List(Of MLine)
        For Each L As MLine In _lines
            tempList.Add(L.CloneTransferReceiptLine)
        Next
        For Each L In tempList
            _lines.AddNewLine(L)
        Next
    End Sub
    ''' <summary>
    ''' Lines are sorted by reference descending, so lines that share a reference are visited
    ''' together. The first line of each group continues from the highest stored line below 5000,
    ''' and the next ones count on from there. Example: reference "A" with stored maximum 7 and
    ''' three new lines gives 8, 9 and 10.
    ''' </summary>
    Private Sub ProcessMovementLineNumber()
        'we should never place line number between 4000 - 5000
        'pre-exploding line 1 - 3999
        'post-exploding line 5000 - 9999
        Dim _count As Integer = 0
        Dim lineMvmntRef As String = String.Empty
        For Each l In _lines.OrderByDescending(Function(line) line.MvmntRef)
            If Not l.MvmntRef = lineMvmntRef Then
                lineMvmntRef = l.MvmntRef
                l.MvmntLine = GetLastLineOfMvmntRef(lineMvmntRef) + 1
            Else
                l.MvmntLine = _count + 1
            End If
            _count = l.MvmntLine
        Next
    End Sub

    Private Sub CostingProcess()

        ' Clears cached balances so each line's mapping and cost read the stock state as it is
        ' now, not as it was when the cache was filled.
        IBDynamicInfo.InvalidateCache()
        For Each aMLine In _lines
            'Ratio is now calculated immediately after entry, so that later stage of processes, e.g. explodin, reservation, etc could use together calculated value

            aMLine.MapMovementLineValue()

            ' Held movements keep their mapped values but get no new cost. Cost is calculated when
            ' the movement is finally posted.
            If Not _hold Then
                aMLine.CalculateNewIRCost()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Produces a copy that Save will insert as a new movement. Both the header and every line are
    ''' marked new, and ApplyEdit leaves no open edit level on the copy.
    ''' </summary>
    Public Function CloneM() As M
        Dim cloned = Clone()
        cloned.MarkNew()
        For Each ml As MLine In cloned._lines
            ml.SetAsNew()
        Next
        cloned.ApplyEdit()
        Return cloned
    End Function

#End Region

#Region "Data Access"

    ''' <summary>
    ''' Returns the number of rows affected. An input that does not parse as a Long returns 0
    ''' without any database call. The statement targets the hold table for the current context.
    ''' </summary>
    Public Shared Function DeleteHoldMovement(ByVal HoldNumber As String) As Integer
        'hold numbers are numeric, anything else is never pasted into the script
        Dim holdNo As Long
        If Not Long.TryParse(HoldNumber, holdNo) Then Return 0

        'remove the hold from data
        Dim sqlDeleteHoldMovement As New XElement("Script")
        sqlDeleteHoldMovement.Add("DELETE FROM SMMFMOH")
        sqlDeleteHoldMovement.Add(velvatixContext.CurrentBECode)
        sqlDeleteHoldMovement.Add(" WHERE [BATCH_NO] = ")
        sqlDeleteHoldMovement.Add(HoldNumber) 'batch no or hold number
        Dim Script As String = (sqlDeleteHoldMovement.Value.Trim)
        Return SQLCommander.RunInsertUpdate(Script, "")
    End Function
#End Region

#Region "Validation Rules"
    ''' <summary>
    ''' GRN movements pass without a lookup. All others must have a type code found in the movement
    ''' type list.
    ''' </summary>
    Private Shared Function MovementTypeValidator(ByVal target As Object, ByVal e As RuleArgs) As Boolean
        Dim mv As M = DirectCast(target, M)
        If mv._isGRN Then
            Return True
        End If
        Return MDInfoList.ContainsCode(target, e)
    End Function
    ''' <summary>
    ''' Type and period must both be non-empty and must pass their lookups. Each property carries
    ''' two rules.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        With ValidationRules
            .AddRule(AddressOf CommonRules.StringRequired, "MvmntType")
            .AddRule(AddressOf MovementTypeValidator, "MvmntType")

            .AddRule(AddressOf CommonRules.StringRequired, "Period")
            .AddRule(AddressOf LDInfo.ContainsValidPeriod, "Period")
        End With
    End Sub

    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()

    End Sub
#End Region

#Region "Factory Method"
    ''' <summary>
    ''' Private, so instances come only from the shared factories in this class or from the data
    ''' portal.
    ''' </summary>
    Private Sub New()
        'disallow creating instance of this class in outside scope.
        _DTB = velvatixContext.CurrentBECode
    End Sub

    ''' <summary>
    ''' Creates an instance without the data portal, so no validation rules have been checked on it
    ''' yet.
    ''' </summary>
    Public Shared Function BlankM()
        Return New M
    End Function

    ''' <summary>
    ''' obsolete
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function NewM() As M
        ' Create runs DataPortal_Create, which checks rules, so the new movement starts with its
        ' required-field rules broken. Location is set through the field because the Location
        ' setter ignores values unless SchoolID is "00".
        Dim newMv As M = DataPortal.Create(Of M)(New Criteria)
        newMv._analM0 = cyteriaContext.SchoolID
        newMv._location = cyteriaContext.SchoolID '2.0.67
        Return newMv
    End Function

    ''' <summary>
    ''' The type is set through its property, which re-runs its rules. The placeholder reference is
    ''' used only when the type's sequence code exists in the sequence list, otherwise the reference
    ''' stays empty.
    ''' </summary>
    Public Shared Function NewM(ByVal pMvmntType As String) As M
        Dim newMv As M = NewM()
        newMv.MvmntType = pMvmntType

        Dim sqType As String = newMv.MvmntTypeInfo.SequenceCode
        If Not String.IsNullOrEmpty(sqType) AndAlso SQNInfoList.ContainsCode(sqType) Then
            newMv._mvmntRef = AutoReference
        End If

        Return newMv
    End Function

    Public Shared Function GenerateGRN(ByVal pTransType As String) As M
        ' Built directly rather than through the data portal, and the type is written to the
        ' field, so no rules run until something checks them. GRN mode changes the type lookup and
        ' skips the checks described at _isGRN.
        Dim grn As New M
        grn._mvmntType = pTransType
        grn._isGRN = True
        Return grn
    End Function

    'AUTO11,T02,T03 flow for SuperMarket Transaction
    'create new Mmaster like an auto-generated M
    Public Shared Function NewSystemM() As M
        ' "SYSTM" is the type for which TakeTreference never looks up a sequence code.
        Dim systemM As M = DataPortal.Create(Of M)(New Criteria)
        systemM._mvmntType = "SYSTM"
        systemM._analM0 = cyteriaContext.SchoolID
        systemM._location = cyteriaContext.SchoolID
        Return systemM
    End Function

    Public Shared Function GetHoldMovement(ByVal batchNo As String) As M
        ' Fetch loads the header and lines from the hold table. Each line then restores its stored
        ' values after loading.
        Dim holdM As M = DataPortal.Fetch(Of M)(New Criteria(batchNo))

        'Reloading value to all MLine
        'For Retaining the ReadOnlyVal 
        For Each line As MLine In holdM._lines
            line.restoreDBValue()
        Next
        Return holdM
    End Function

    Public Shared Sub DeleteM(ByVal batchNo As String)
        DataPortal.Delete(New Criteria(batchNo))
    End Sub

    ''' <summary>
    ''' obsolete
    ''' </summary>
    ''' <param name="IFile"> the physical Xml file transferred from the client. The full filename within the server </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Import(ByVal IFile As String) As M
        ' Only elements named "row" are read. Each one becomes a line through MLine.GetMLine and
        ' is appended. Header fields, including the type and period, are left at their defaults.
        ' Setting XmlResolver to Nothing stops the reader from resolving external resources named
        ' in the file.
        If String.IsNullOrEmpty(IFile) Then
            Throw New Exception(ResStr(STR_XfileNameIsEmpty))
        End If

        Dim importM As New M
        Using lXR As New XmlTextReader(IFile)
            lXR.XmlResolver = Nothing
            While lXR.Read
                If lXR.NodeType = XmlNodeType.Element And _
                   lXR.Name = "row" Then
                    Dim line As MLine = MLine.GetMLine(lXR)
                    importM._lines.AddNewLine(line)
                End If
            End While
        End Using
        Return importM
    End Function

    ''' <summary>
    ''' export all M Lines within. Only Lines in stock of this M.batchNo
    ''' </summary>
    ''' <param name="ExportFileName">The full name of the exported xml file</param>
    ''' <returns>Return the no of lines exported</returns>
    ''' <remarks></remarks>
    Public Function Export(ByVal ExportFileName As String) As Integer

        ' Only the version is given in the declaration. Encoding and standalone are left out of
        ' the written header.
        Dim xDoc As New XDocument(
                New XDeclaration("1.0", Nothing, Nothing))

        Dim root As New XElement("InventoryMovement")
        ' One row element per line, with each line value written as an attribute. The returned
        ' count equals the number of rows written.
        root.Add( _
            From line In _lines _
            Select <row
                       MvmntType=<%= line.MvmntType %>
                       Period=<%= line.SPeriod.DBValue %>
                       MvmntDate=<%= line.SDate.DBValue %>
                       BatchLine=<%= line.BatchLine %>
                       MvmntRef=<%= line.MvmntRef %>
                       RecptRef=<%= line.RecptRef %>
                       Location=<%= line.Location %>
                       ItemCode=<%= line.ItemCode %>
                       Units=<%= line.Units %>
                       Quantity=<%= line.Quantity %>
                       Cost1=<%= line.Cost1 %>
                       StdValue=<%= line.Value1 %>
                       LatValue=<%= line.Value2 %>
                       AveValue=<%= line.Value3 %>
                       AuditDate=<%= line.AuditDateDBValue %>
                       AccntCode=<%= line.AccntCode %>
                       AssetCode=<%= line.AssetCode %>
                       AssetSub=<%= line.AssetSub %>
                       AnalM0=<%= line.AnalM0 %>
                       AnalM1=<%= line.AnalM1 %>
                       AnalM2=<%= line.AnalM2 %>
                       AnalM3=<%= line.AnalM3 %>
                       AnalM4=<%= line.AnalM4 %>
                       AnalM5=<%= line.AnalM5 %>
                       AnalM6=<%= line.AnalM6 %>
                       AnalM7=<%= line.AnalM7 %>
                       AnalM8=<%= line.AnalM8 %>
                       AnalM9=<%= line.AnalM9 %>
                   />)
        xDoc.Add(root)

        xDoc.Save(ExportFileName)
        Return _lines.Count
    End Function

#Region "Class Criteria"

    <Serializable()> _
    Private Class Criteria
        Private _crBatchNo As String = String.Empty
        Sub New(ByVal batchNo As String)
            _crBatchNo = batchNo
        End Sub
        Sub New()
        End Sub

        Friend Function BatchNo() As String
            ' Pads short batch numbers to five digits, for example "12" becomes "00012". Longer
            ' values pass through unchanged. Every query here compares against this padded form.
            Return _crBatchNo.PadLeft(5, "0"c)
        End Function
    End Class
#End Region

#Region "Data Portal Methods"
    ''' <summary>
    ''' Runs on the client, without a server round trip. Checking rules marks the still-empty
    ''' required fields as broken from the start.
    ''' </summary>
    <RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
        ValidationRules.CheckRules()
    End Sub

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using cn As SqlConnection = (New SqlConnection(Database.LanletecConnection))
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub

    ''' <summary>
    ''' Both queries read the same hold table. The first row supplies the header fields and the full
    ''' result becomes the lines, so header values exist only as columns on the line rows. Quotes in
    ''' the batch number are doubled before it is placed in the SQL text.
    ''' </summary>
    Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text

            Dim SqlText As String

            Dim sqlCmdText As New XElement("Script")
            sqlCmdText.Add("SELECT TOP 1 * FROM SMMFMOH")
            sqlCmdText.Add(_DTB)
            sqlCmdText.Add(" WHERE [BATCH_NO] = '")
            sqlCmdText.Add(criteria.BatchNo.Replace("'", "''"))
            sqlCmdText.Add("' ")
            SqlText = sqlCmdText.Value
            cm.CommandText = SqlText.Trim

            Using dr As New SafeDataReader(cm.ExecuteReader)
                FetchObject(dr)
            End Using

            sqlCmdText = New XElement("Script")
            sqlCmdText.Add("SELECT * FROM SMMFMOH")
            sqlCmdText.Add(_DTB)
            sqlCmdText.Add(" WHERE [BATCH_NO] = '")
            sqlCmdText.Add(criteria.BatchNo.Replace("'", "''"))
            sqlCmdText.Add("' ")
            SqlText = sqlCmdText.Value
            cm.CommandText = SqlText.Trim

            Using dr As New SafeDataReader(cm.ExecuteReader)
                FetchChildren(dr)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the first row only. Rules are re-checked so the loaded type and period are validated
    ''' at once.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader)
        dr.Read()
        _status = dr.GetString("STATUS").Trim
        _batchNo = dr.GetString("BATCH_NO").Trim
        _period.Text = CStr(dr.GetInt32("PERIOD"))
        _mvmntType = dr.GetString("MVMNT_TYPE").Trim
        ValidationRules.CheckRules()
    End Sub

    Private Sub FetchChildren(ByVal dr As SafeDataReader)
        _lines = MLines.GetMLines(dr, Me)
    End Sub

    ''' <summary>
    ''' The batch number must be assigned before UpdateChildren, because the lines are written on
    ''' the same connection and under that number.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()
        Using cn As SqlConnection = (New SqlConnection(Database.LanletecConnection))
            cn.Open()
            ExecuteInsert(cn)
            UpdateChildren(cn)
        End Using
    End Sub

    Private Overloads Sub ExecuteInsert(ByVal cn As SqlConnection)
        If _hold Then
            'only for MovementHold
            GetMaxHoldNumber(cn)
        Else
            GetBatchNumber(cn)
            UpdateLastBatchNum(cn)
        End If
    End Sub

    ''' <summary>
    ''' _batchNo is set within this func
    ''' </summary>
    ''' <param name="cn"></param>
    ''' <remarks></remarks>
    Private Sub GetMaxHoldNumber(ByVal cn As SqlConnection)
        ' Takes the highest stored hold number plus one, or 1 when the table is empty. Example: a
        ' maximum of "00012" becomes "13". Criteria and UpdateLastBatchNum pad it again to five
        ' digits where needed.
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text

            Dim sqlCmdText = New XElement("Script")
            sqlCmdText.Add("SELECT MAX(BATCH_NO) FROM SMMFMOH")
            sqlCmdText.Add(_DTB)
            cm.CommandText = sqlCmdText.Value.Trim
            Dim obj As Object = cm.ExecuteScalar()
            If IsDBNull(obj) Then
                'if obj is DBNull, reset BatchNo to 1
                _batchNo = CStr(1)
            Else
                _batchNo = CStr(CInt(obj) + 1)
            End If

        End Using 'cm
    End Sub

    ''' <summary>
    ''' The new batch number is one more than the larger of two values: the recorded high batch for
    ''' this context, and the highest batch already in the movement table. Example: high batch 120
    ''' and table maximum 118 give "121". Taking both guards against either source lagging.
    ''' </summary>
    Private Sub GetBatchNumber(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            'release 2.0.91 November 2012
            'changing GetBatchNum route:
            'Instead of using Most-NValue(0580/1400023 on Smartstat),
            'just reading the High_Batch of the current PhyTransactions (from New High Water Mark for PhyTransactions Module)
            'taken from line batchline of the last written Movement Line.

            Dim SqlText As String

            Dim sqlCmdText As New XElement("Script")
            sqlCmdText.Add("SELECT MAX(HIGH_BATCH) FROM SMMFMSC WHERE ([D_BASE] = '")
            sqlCmdText.Add(_DTB.Replace("'", "''"))
            sqlCmdText.Add("')")
            SqlText = (sqlCmdText.Value.Trim)
            cm.CommandText = SqlText
            Dim nVal0580_uMVMNT As Integer = DNz(cm.ExecuteScalar(), 0)

            cm.CommandType = CommandType.Text
            Dim MVMNT_magX = New XElement("Script")
            MVMNT_magX.Add("SELECT MAX(BATCH_NO) FROM SMMFMOV")
            MVMNT_magX.Add(_DTB)
            cm.CommandText = (MVMNT_magX.Value.Trim)

            Dim nVal0580_MVMNT_magX As Integer = DNz(cm.ExecuteScalar(), 0)

            ' Batchno is one more than the highest MVMNT_magX, 580/1400023
            _batchNo = CStr(Math.Max(nVal0580_uMVMNT, nVal0580_MVMNT_magX) + 1)
        End Using 'cm
    End Sub

    ''' <summary>
    ''' after saved and fetch SQN, lastBatchNum has to updated to the last batch num
    ''' </summary>
    ''' <param name="cn"></param>
    ''' <remarks></remarks>
    Private Sub UpdateLastBatchNum(ByVal cn As SqlConnection)
        ' Fills the placeholders in the shared update script with the table suffix and the
        ' five-digit batch number. This must follow GetBatchNumber so the stored high mark matches
        ' the number just used.
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            Dim Script As String = QDFactory.Movement.BuildSQL_UpdateNewBatchNumber
            Script = Script.Replace("{XXX}", _DTB)
            Script = Script.Replace("{@BN}", _batchNo.PadLeft(5, "0"c))
            cm.CommandText = Script.Trim
            cm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' An update writes only the lines, because the header fields are stored on the line rows.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
        Using cn As SqlConnection = (New SqlConnection(Database.LanletecConnection))
            cn.Open()
            UpdateChildren(cn)
        End Using
    End Sub

    Private Sub UpdateChildren(ByVal cn As SqlConnection)
        _lines.Update(cn, Me)
    End Sub

    ''' <summary>
    ''' Deletes by the batch number currently held, using the same criteria path as the shared
    ''' DeleteM.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria(_batchNo))
    End Sub

    Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using cn As SqlConnection = (New SqlConnection(Database.LanletecConnection))
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using
    End Sub

    Private Overloads Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        'DO NOT USE THIS.
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            Dim SqlText As String

            Dim sqlCmdText As New XElement("Script")
            sqlCmdText.Add("DELETE FROM SMMFMOH")
            sqlCmdText.Add(_DTB)
            sqlCmdText.Add(" WHERE [BATCH_NO] = '")
            sqlCmdText.Add(criteria.BatchNo.Replace("'", "''"))
            sqlCmdText.Add("'")
            SqlText = sqlCmdText.Value
            cm.CommandText = SqlText.Trim

            cm.ExecuteNonQuery()
        End Using
    End Sub

#End Region

#End Region

#Region "Explosion"
    ''' <summary>
    ''' True whenever the movement type names an explode type. Post uses it to decide whether to
    ''' explode after saving.
    ''' </summary>
    Friend ReadOnly Property ExplodingMe() As Boolean
        Get
            Return Not String.IsNullOrEmpty(MvmntTypeInfo.ExplodeType)
        End Get
    End Property

    ''' <summary>
    ''' Requires a valid movement of an exploding type. The result is a new, unsaved movement with
    ''' the same header under the explode type, holding every line's exploded lines. The source
    ''' movement is not changed.
    ''' </summary>
    Public Function ExplodeM() As M
        If Not IsValid Then
            Throw New ValidationException(BrokenRulesMsg)
        End If

        If Not ExplodingMe Then
            Throw New Exception(ResStr(STR_NOEXPLODING))
        End If

        Dim eM As M = CloneMovementHeader(MvmntTypeInfo.ExplodeType)

        'enabled for each exploding ICmaster
        ASTInfoList.InvalidateCache()

        For Each l As MLine In _lines
            For Each L2 As MLine In l.Explode
                eM._lines.AddNewLine(L2)
            Next
        Next
        Return eM
    End Function

    ''' <summary>
    ''' Header fields are copied by Clone. The type is written to the field, bypassing the setter
    ''' and its change tracking, then the lines are dropped and the copy is marked new so Save
    ''' inserts it.
    ''' </summary>
    Private Function CloneMovementHeader(ByVal ExplType As String) As M

        'basically copy movement key from originalM with documentNo.
        Dim newM As M = Clone()
        newM._mvmntType = ExplType

        newM._lines.Clear()
        newM.MarkNew()
        newM.ApplyEdit()

        Return newM
    End Function

    ''' <summary>
    ''' "P" saves the exploded movement when it is new. "H" holds it, and Hold's guards may throw,
    ''' which Post turns into message text. Matching ignores case. Any other destination, or a
    ''' movement with no lines, yields an empty string.
    ''' </summary>
    Private Function SaveExplodedM(ByVal Destination As String) As String

        Select Case Destination.ToUpper
            Case "P"
                If _lines Is Nothing OrElse _lines.Count = 0 Then
                    Return String.Empty
                End If
                Dim bNo As String = String.Empty 'Exploded M is always posted, then no batchNo available/not store
                If Me.IsNew Then bNo = Save.BatchNo
                Return String.Format(ResStr(STR_EXPLODING), bNo)


            Case "H"
                If _lines Is Nothing OrElse _lines.Count = 0 Then
                    Return String.Empty
                End If
                Dim bhNo As String = Hold()
                Return String.Format(ResStr(STR_BHELD), bhNo)

        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' Replacement lines are gathered first and the collection is changed only afterwards, because
    ''' removing from a collection while iterating it would break the For Each. The replacements are
    ''' appended at the end rather than put in place of the originals. Returns True when at least
    ''' one line was broken down.
    ''' </summary>
    Public Function BreakDown() As Boolean
        If Not IsValid Then
            Throw New ValidationException(BrokenRulesMsg)
        End If

        Dim lLines As New Dictionary(Of MLine, List(Of MLine))

        'to avoid using caching on 2.0.126
        ASTInfoList.InvalidateCache()
        'enabled for each declomposing ICmaster

        For Each l As MLine In _lines
            Dim l2s = l.BreakDown
            If (l2s.Count) > 0 Then
                lLines.Add(l, l2s)
            End If
        Next

        For Each l As MLine In lLines.Keys
            Mlines.Remove(l)
            For Each l2 In lLines.Item(l)
                Mlines.AddNewLine(l2)
            Next
        Next

        Return lLines.Keys.Count > 0
    End Function

    Public Function Explodable() As Boolean
        ' True when any line's item has ProcessComp "P", meaning it can be broken into components.
        Dim count = Mlines.Where(Function(line) line.ItemInfo.ProcessComp = "P").Count
        Return count > 0
    End Function

#End Region

#Region "Body Movement"  'PrivateFunc

    ''' <summary>
    ''' Only lines below 5000 are counted, so exploded lines numbered from 5000 up never move the
    ''' numbering of ordinary lines. A reference with no stored lines is treated as 0 elsewhere in
    ''' this class.
    ''' </summary>
    Public Shared Function GetLastLineOfMvmntRef(ByVal mvmntRef As String) As Integer
        Dim Script As XElement = New XElement("Script")
        Script.Add("SELECT MAX([MVMNT_LINE]) FROM SMMFMOV")
        Script.Add(velvatixContext.CurrentBECode)
        Script.Add(vbLf & "                              WHERE [MVMNT_REF]='")
        Script.Add(mvmntRef.Replace("'", "''"))
        Script.Add("' AND [MVMNT_LINE]<'5000'")
        Dim SqlCmd As String = Script.Value.Trim

        Return SQLCommander.GetScalarInteger(SqlCmd, "")
    End Function

    ''' <summary>
    ''' Returns each distinct line reference once, or an empty list when there are no lines.
    ''' </summary>
    Private Function GetMyMvmntRefs() As List(Of String)
        If _lines Is Nothing OrElse _lines.Count = 0 Then
            Return New List(Of String)
        End If
        Dim oMh As IEnumerable(Of String) = (From line As MLine In _lines _
                Select line.MvmntRef).Distinct

        Return oMh.ToList
    End Function

    ''' <summary>
    ''' Trailing spaces are trimmed on both sides, so a padded stored reference still matches.
    ''' </summary>
    Public Function GetLineCountByMvmntRef(ByVal pMvmntRef As String) As Integer
        'lines for exploding movement is beyond line# 5000
        Return (From l As MLine In _lines Where l.MvmntRef.TrimEnd = pMvmntRef.TrimEnd).Count
    End Function

    ''' <summary>
    ''' Keeps only references that already have stored lines, meaning new lines would be appended
    ''' after them. This makes one database query per distinct reference.
    ''' </summary>
    Public Function GetRefs_ToBeAppendTo() As List(Of String)
        'might be one or more ICrefs
        Dim ICrefs_ToBeAppendTo As New List(Of String)
        Dim ICrefs As List(Of String) = GetMyMvmntRefs()

        For Each anIC As String In ICrefs
            If GetLastLineOfMvmntRef(anIC) <> 0 Then
                ICrefs_ToBeAppendTo.Add(anIC)
            End If
        Next anIC

        Return ICrefs_ToBeAppendTo

    End Function

    ''' <summary>
    ''' Move from uSeq.Net to Lanletec. 2.0.108
    ''' For easy update of the counter other than uSeq.
    ''' </summary>
    ''' <param name="DoUpdate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TakeTreference(Optional ByVal DoUpdate As Boolean = True) As String
        ' Returns an empty string when there is no type, when the type is "SYSTM", when the type
        ' has no sequence code, or when that code is not in the sequence list. Otherwise the
        ' sequence hands out the number, with DoUpdate passed through.
        Dim SeqCode As String = String.Empty
        If String.IsNullOrEmpty(_mvmntType) Then
            Return String.Empty
        End If
        If Not _mvmntType.Equals("SYSTM") Then
            Dim typeInfo As MDInfo = MvmntTypeInfo()
            SeqCode = typeInfo.SequenceCode
        End If
        If String.IsNullOrEmpty(SeqCode) Then
            Return String.Empty
        End If

        Dim sqInfo As SQNInfo = Nothing
        If SQNInfoList.ContainsCode(SeqCode, sqInfo) Then
            Return sqInfo.TakeNumber(DoUpdate)
        Else
            Return String.Empty
        End If
    End Function

    'end Body Movement
#End Region

    Public Function IsQuantityValid(ByRef msg As String) As Boolean
        ' An empty movement passes without touching msg. Otherwise msg is reset to the heading
        ' before the checks append to it. AndAlso means the on-order check and its messages are
        ' skipped when the physical check already fails.
        If _lines.Count = 0 Then Return True
        'List of Items that can reduced the stock physically
        msg = ResStr(".:|Please check movement quantity of line(s) listed below|:.")

        If IsPhysicalQuantityValid(msg) AndAlso IsOnOrderQuantityValid(msg) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Skipped for GRNs, receipts (Rit "R") and types that do not track physical balance. For each
    ''' item and location, the free balance plus the summed SQuantity of its lines must not round
    ''' below zero. Example: free 10 with line quantities -4 and -8 gives -2, which is reported.
    ''' </summary>
    Private Function IsPhysicalQuantityValid(ByRef msg As String) As Boolean
        If _isGRN Then Return True  'no physical stock quantity, no concept of on order
        If MvmntTypeInfo.Rit = "R" Then
            Return True
        End If

        If Not MvmntTypeInfo.PhBalance Then
            Return True
        End If

        Dim IsValid As Boolean = True
        If msg Is Nothing Then
            msg = String.Empty
        End If

        ' UnitStock is carried only for the message text. It comes from the item, so it does not
        ' split one item and location into extra groups.
        Dim imbals = (From line In _lines Select line.ItemCode, line.ItemInfo.UnitStock, line.Location).Distinct
        For Each imbal In imbals
            Dim ibdInfo = IBDynamicInfo.GetIBDynamicInfo(imbal.ItemCode, imbal.Location, True)
            Dim fb = ibdInfo.Free
            Dim tempStockQty = Aggregate line In _lines _
                               Where (line.ItemCode = imbal.ItemCode AndAlso line.Location = imbal.Location) _
                               Into Sum(line.SQuantity)
            If (fb + tempStockQty).RoundBV < 0 Then
                'for exploding movement, All movementline qty is reduced accordingly
                msg += Environment.NewLine
                msg += String.Format(ResStr("Insufficent quantity. At {1}, Item {0} remains only {2} {3}"), _
                          imbal.ItemCode, imbal.Location, fb, imbal.UnitStock)
                IsValid = False
            End If
        Next
        If Not IsValid Then
            msg += Environment.NewLine
            msg += ResStr("Posting this movement may cause negative balance")
        End If
        'end for each line

        Return IsValid
    End Function

    ''' <summary>
    ''' Skipped for GRNs, Rit "I" types and types without on-order tracking. For each item and
    ''' location the summed SQuantity must not exceed the on-order balance. Example: on order 5 with
    ''' lines totalling 7 is reported.
    ''' </summary>
    Private Function IsOnOrderQuantityValid(ByRef msg As String) As Boolean

        If _isGRN Then Return True 'no physical stock quantity, no concept of on order

        If MvmntTypeInfo.Rit = "I" Then
            'type I will increase OnOrder balance
            Return True
        End If

        If Not MvmntTypeInfo.OrderBalance Then
            Return True
        End If

        Dim IsValid As Boolean = True
        If msg Is Nothing Then
            msg = String.Empty
        End If

        Dim imbals = (From line In _lines Select line.ItemCode, line.ItemInfo.UnitStock, line.Location).Distinct
        For Each imbal In imbals
            Dim ibdInfo = IBDynamicInfo.GetIBDynamicInfo(imbal.ItemCode, imbal.Location, True)
            Dim OnOrder As Decimal = ibdInfo.OnOrder
            Dim tempStockQty = Aggregate line In _lines _
                               Where (line.ItemCode = imbal.ItemCode AndAlso line.Location = imbal.Location) _
                               Into Sum(line.SQuantity)
            If OnOrder < tempStockQty Then
                'for exploding movement, All movementline qty is reduced accordingly
                msg += Environment.NewLine
                msg += String.Format(ResStr("EXCEEDS_ON_ORDER_BALANCE"), OnOrder)
                IsValid = False
            End If
        Next
        'end for each line

        Return IsValid
    End Function

#Region "Master Properties and Methods"
#Region "MvmntHead Members"
    Private _mvmntRef As String = String.Empty

    Public Property MvmntRef() As String
        Get
            ' With True, CSLA throws instead of returning False when the user may not read the
            ' property. The same applies to the write checks below.
            Me.CanReadProperty("MvmntRef", True)
            Return _mvmntRef
        End Get
        Set(ByVal Value As String)
            Me.CanWriteProperty("MvmntRef", True)
            If Value Is Nothing Then
                Value = String.Empty
            End If
            If Not _mvmntRef.Equals(Value) Then
                _mvmntRef = Value
                PropertyHasChanged("MvmntRef")
            End If
        End Set
    End Property

    Private _mvmntDate As velvatix.Helper.SmartDate

    Public Property MvmntDate() As String
        Get
            Me.CanReadProperty("MvmntDate", True)
            Return _mvmntDate.Text
        End Get
        Set(ByVal Value As String)
            Me.CanWriteProperty("MvmntDate", True)
            ' Nothing becomes an empty string before the date text is compared and stored.
            Value = Nz(Value, String.Empty)
            If Not _mvmntDate.Equals(Value) Then
                _mvmntDate.Text = Value
                PropertyHasChanged("MvmntDate")
            End If
        End Set
    End Property

    Private _recptRef As String = String.Empty
    Public Property RecptRef() As String
        Get
            Me.CanReadProperty("RecptRef", True)
            Return _recptRef
        End Get
        Set(ByVal Value As String)
            Me.CanWriteProperty("RecptRef", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _recptRef.Equals(Value) Then
                _recptRef = Value
                PropertyHasChanged("RecptRef")
            End If
        End Set
    End Property

    Private _location As String = String.Empty
    Public Property Location() As String
        Get
            Me.CanReadProperty("Location", True)
            Return _location
        End Get
        Set(ByVal Value As String)
            Me.CanWriteProperty("Location", True)
            ' Writes are silently ignored unless SchoolID is "00". The factories set the field
            ' directly to get round this.
            If cyteriaContext.SchoolID <> "00" Then
                'do nothing
            Else
                If Value Is Nothing Then Value = String.Empty
                If Not _location.Equals(Value) Then
                    _location = Value
                    PropertyHasChanged("Location")
                End If
            End If
        End Set
    End Property
#End Region

#Region "Master Events"
    ''' <summary>
    ''' Makes one new line per item code. Each line is added to the collection first, then given the
    ''' header's reference, date, receipt reference, location and all ten analysis values. Header
    ''' edits made later are not copied to existing lines.
    ''' </summary>
    Public Sub AddSelectedItems(ByVal thelist As IEnumerable(Of String))
        For Each anItem In thelist
            Dim ml As MLine = MLine.NewMLine(_mvmntType, _period.toSunPeriod)
            Mlines.AddNewLine(ml)
            ml.MvmntRef = _mvmntRef
            ml.MvmntDate = _mvmntDate.ToSunDate
            ml.RecptRef = _recptRef
            ml.ItemCode = anItem
            ml.Location = _location

            ml.AnalM0 = _analM0
            ml.AnalM1 = _analM1
            ml.AnalM2 = _analM2
            ml.AnalM3 = _analM3
            ml.AnalM4 = _analM4
            ml.AnalM5 = _analM5
            ml.AnalM6 = _analM6
            ml.AnalM7 = _analM7
            ml.AnalM8 = _analM8
            ml.AnalM9 = _analM9

        Next
    End Sub


    'Just pass the gist of CRItem to the Server, so that we have a common interface between 
    'csd and crd module, regadless what happen in the future of the design

    Public Sub AddCRItems(ByVal thelist As IEnumerable(Of CRItem))
        For Each anItem In thelist

            Dim ml As MLine = MLine.NewMLine(_mvmntType, _period.toSunPeriod)
            Mlines.AddNewLine(ml)
            ml.MvmntRef = _mvmntRef
            ml.MvmntDate = _mvmntDate.ToSunDate
            ml.RecptRef = anItem.Treference

            ml.ItemCode = anItem.ItemCode
            ml.Quantity = anItem.Qty

            ml.Location = _location

            ml.AnalM0 = _analM0
            ml.AnalM1 = _analM1
            ml.AnalM2 = _analM2
            ml.AnalM3 = _analM3
            ml.AnalM4 = _analM4
            ml.AnalM5 = _analM5
            ml.AnalM6 = anItem.Stcode
            ml.AnalM7 = _analM7
            ml.AnalM8 = _analM8
            ml.AnalM9 = _analM9

            If anItem.ProcessComp.Equals("P") AndAlso anItem._children.Count > 0 Then
                Dim newL As MLine
                For Each comp In anItem._children
                    newL = ml.CloneExploding
                    newL.ItemCode = comp.ComponentIRCode
                    If String.IsNullOrEmpty(comp.Location) Then
                        newL.Location = ml.Location
                    Else
                        newL.Location = comp.Location
                    End If
                    'exploding line qty = comp qty * movement line qty
                    newL.Quantity = comp.Quantity * ml.SQuantity
                    Mlines.AddNewLine(newL)
                Next comp
                Mlines.Remove(ml)
            End If
        Next
    End Sub
#End Region

#Region "rules"

    ''' <summary>
    ''' Movement Reference hanya di isi auto bila MovementType SequenceCode relevant
    ''' dan statusnya 00. Bila status baru periksa resources lebih lanjut
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillAutoReference()
        ' Only a header still holding the placeholder draws a number, taking it and advancing the
        ' sequence. Lines that carry the placeholder get the same number, while lines with their
        ' own reference keep it.
        If _mvmntRef.Equals(AutoReference) Then
            'take new treference from SQN
            MvmntRef = SQNInfoList.GetSQInfoByCode(MvmntTypeInfo.SequenceCode).TakeNumber(True)

            For Each line As MLine In Mlines
                If line.MvmntRef.Equals(AutoReference) Then line.MvmntRef = MvmntRef
            Next
        End If
    End Sub

#End Region
#End Region
End Class
End Namespace
