' Collects stock movement lines from an XML file, a DataTable or a list of IA entries, checks
' them, and saves them either to a hold table or as posted movements under a new batch number.
' Every builder runs the same steps after adding lines: it numbers the batch lines, checks each
' line's rules, sets Holdable and Postable from validity, then works out running quantities per
' item and location and checks each line against them. Save numbers the movement lines and hands
' off to the data portal, whose DataPortal_Update writes the batch number and every line inside
' one serializable transaction held in _tr. After a post, stock balances and average values are
' refreshed and the ledger interface is called for the new batch.
Imports System.Xml
Imports Csla
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.BO
Imports CYTERIA.BO.PB

Namespace PI
<Serializable()> _
Public Class MI
    Inherits BusinessListBase(Of MI, MILine)
    Implements IQueryWorkSheet

    Public ReadOnly Property BatchNo() As String
        Get
            ' Pads to at least five digits, so 42 becomes "00042"; a number of six or more digits
            ' is shown unchanged.
            Return String.Format("{0:00000}", _BatchNo)
        End Get
    End Property
    Friend ReadOnly Property ImportDestination() As MIDest
        Get
            Return _importDestination
        End Get
    End Property
    Public Shared Function CanOverrideInsufficientStock() As Boolean
        ' The permission key is the type's full name, a dot, then "OVERRIDENEGATIVEBALANCE".
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(MI).ToString(), "OverrideNegativeBalance".ToUpper))
    End Function

#Region " Constant String "
    Private Const STR_Row As String = "row"
    Private Const STR_XfileNameIsEmpty As String = "XfileNameIsEmpty"
    Private Const STR_NotValid As String = "NotValid"
    Private Const STR_NotDirty As String = "NotDirty"
#End Region

#Region " Business Properties "
    Friend _DTB As String = String.Empty
    ''' <summary>
    ''' Hold and PostRevision set this before saving; UpdateBatchNumber and UpdateAuditTrail branch
    ''' on it.
    ''' </summary>
    Private _importDestination As MIDest = MIDest.Hold
    ''' <summary>
    ''' Stays 0 until DataPortal_Update assigns the hold or batch number.
    ''' </summary>
    Public _BatchNo As Integer
    ' The transaction of the running save, which every command of the save joins.
    <NonSerialized()> Friend _tr As SqlClient.SqlTransaction
    Private _importFileName As String = String.Empty
    ''' <summary>
    ''' Both flags are overwritten by every builder once its lines are checked.
    ''' </summary>
    Private _holdable As Boolean = True
    Private _postable As Boolean = True
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Instances come only from EmptyMI and the shared builders in this class, so _DTB always
    ''' reflects the context at creation.
    ''' </summary>
    Private Sub New()
        _DTB = Context.velvatixContext.CurrentBECode()
    End Sub
#End Region

#Region " Business Methods --"
    Public Shared Function EmptyMI() As MI
        Return New MI
    End Function
#End Region

#Region " Running Qty "
    ''' <summary>
    ''' The cache is invalidated first so balances are read fresh; only one lookup is made per
    ''' distinct ItemLocationKey, and repeated keys are skipped.
    ''' </summary>
    Private Function OpenningBalancesBeforeImporting() As Dictionary(Of String, Decimal)
        Dim dic As New Dictionary(Of String, Decimal)

        IBInfoList.InvalidateCache()

        For Each ca As MILine In Me
            Dim key As String = ca.ItemLocationKey
            If Not dic.ContainsKey(key) Then
                Dim bal As Decimal = IBInfoList.GetPhysicalQtyByKey(key)
                dic.Add(key, bal)
            End If
        Next
        Return dic
    End Function

    Private Sub FillRunningQtyOfChilds()
        Dim openingBalances As Dictionary(Of String, Decimal) = OpenningBalancesBeforeImporting()

        For Each Linee As MILine In Me
            Try
                ' Each line adds its SQuantity to the running balance of its key, and the result
                ' is stored back so the next line with that key continues from it. With an opening
                ' balance of 10 and lines of -4 and -8, the running quantities are 6 and then -2,
                ' so the order of lines matters.
                Linee._runningQty = Linee.SQuantity + openingBalances(Linee.ItemLocationKey())
                openingBalances(Linee.ItemLocationKey()) = Linee._runningQty
            Catch ex As Exception
                ' An error is shown and the loop moves on, leaving that line's _runningQty
                ' unchanged.
                velvatix.Helper.ConfirmDialog.ShowError(ex)
            End Try
        Next
    End Sub
#End Region

    Private Sub CheckQuantity()
        ' Running quantities must be filled before any line runs its own quantity check.
        FillRunningQtyOfChilds()
        For Each Line As MILine In Me
            Line.CheckQuantity()
        Next
    End Sub
    ''' <summary>
    ''' Reads _runningQty as last computed, so a line that dipped below zero counts even when a
    ''' later line for the same key brings the balance back up.
    ''' </summary>
    Public Function isNegativeQuantity() As Boolean
        For Each line As MILine In Me
            If line._runningQty < 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Hold always calls this; PostRevision calls it only when asked to ignore negative balances.
    ''' </summary>
    Public Sub SuppressNegativeQuatityBrokenRule()
        For Each Line As MILine In Me
            Line.SuppressNegativeQuatityBrokenRule()
        Next
    End Sub
    Private Sub CheckRules()
        For Each Line As MILine In Me
            Line.CheckRules()
        Next
    End Sub


    ''' <summary>
    ''' Create MI from Reciept list
    ''' </summary>
    Public Shared Function BuildMIFromIAList(ByVal pMvmntType As String, ByVal pDate As String, ByVal thelist As IAList) As MI
        ' The date text gives every line the same Period and MvmntDate, while AuditDate and the
        ' other fields come from each item.
        Dim localMI As New MI

        For Each item As IA In thelist
            Dim newline As New MILine
            newline.MvmntType = pMvmntType
            Dim MVDate As New velvatix.Helper.SmartDate(pDate)
            newline.Period = MVDate.Date.ToSunPeriod
            newline.MvmntRef = item.MvmntRef
            newline.MvmntDate = MVDate.ToSunDate
            newline.RecptRef = item.RecptRef
            newline.AuditDate = item.GetAuditDate.ToSunDate
            newline.ItemCode = item.ItemCode
            newline.Location = item.Location
            newline.Quantity = item.Quantity
            newline.Cost1 = item.Cost1
            newline.StdValue = item.StdValue
            newline.LatValue = item.LatValue
            newline.AveValue = item.AveValue
            newline.AccntCode = item.AccntCode
            newline.AssetCode = item.AssetCode
            newline.AssetSub = item.AssetSub
            newline.AnalM0 = item.AnalM0
            newline.AnalM1 = item.AnalM1
            newline.AnalM2 = item.AnalM2
            newline.AnalM3 = item.AnalM3
            newline.AnalM4 = item.AnalM4
            newline.AnalM5 = item.AnalM5
            newline.AnalM6 = item.AnalM6
            newline.AnalM7 = item.AnalM7
            newline.AnalM8 = item.AnalM8
            newline.AnalM9 = item.AnalM9

            localMI.Add(newline)
        Next
        localMI.FillingBatchLine()
        localMI.CheckRules()
        ' Holdable and Postable take validity before CheckQuantity runs, so the quantity check
        ' does not change them; Postable is then kept only if the user has the override
        ' permission.
        localMI._holdable = localMI.IsValid
        localMI._postable = localMI.IsValid
        localMI.CheckQuantity()
        localMI._postable = localMI._postable And CanOverrideInsufficientStock()
        Return localMI
    End Function

    Public ReadOnly Property Holdable() As Boolean
        Get
            Return _holdable
        End Get
    End Property
    Public ReadOnly Property Postable() As Boolean
        Get
            Return _postable
        End Get
    End Property
    Public Shared Function Import(ByVal IFileName As String) As MI
        If String.IsNullOrEmpty(IFileName) Then
            ' The message is looked up by resource key, so its text depends on the current
            ' resources.
            Throw New Exception(SatResourceProxy.ResStr(STR_XfileNameIsEmpty))
        End If

        Dim localMI As New MI

        Using reader As XmlTextReader = New XmlTextReader(IFileName)
            ' With no resolver, external DTDs and entities in the file are not fetched.
            reader.XmlResolver = Nothing
            Do While reader.Read()
                ' Only detect start elements.
                If reader.NodeType = XmlNodeType.Element _
                    And reader.Name = STR_Row Then
                    ' Every element named "row", at any depth, becomes one line, kept in document
                    ' order.
                    Dim row As MILine = MILine.GetMILine(reader)
                    localMI.Add(row)
                End If
            Loop
        End Using
        localMI.FillingBatchLine()
        localMI.CheckRules()
        localMI._holdable = localMI.IsValid
        localMI._postable = localMI.IsValid
        localMI.CheckQuantity()
        localMI._postable = localMI._postable And CanOverrideInsufficientStock()

        Return localMI

    End Function

#Region "Import from Data Table"
    Public Shared Function Import(ByVal dt As DataTable) As MI
        Dim myMI As MI = EmptyMI()
        ' A column missing from the table leaves that property at its MILine default. A DBNull
        ' cell becomes an empty string, or "0" for Quantity, Cost1 and the value columns.
        Dim colsIndex As IDictionary(Of String, Integer) = MyColumns(dt)
        ' One line per row, in table order, which sets both the batch line numbers and the running
        ' quantities.
        For Each r As DataRow In dt.Rows
            Dim newline As New MILine

            If colsIndex.ContainsKey("MvmntType") Then
                newline.MvmntType = DNz(r(colsIndex("MvmntType")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("Period") Then
                newline.Period = DNz(r(colsIndex("Period")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("MvmntRef") Then
                newline.MvmntRef = DNz(r(colsIndex("MvmntRef")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("MvmntDate") Then
                newline.MvmntDate = DNz(r(colsIndex("MvmntDate")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("RecptRef") Then
                newline.RecptRef = DNz(r(colsIndex("RecptRef")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("AuditDate") Then
                newline.AuditDate = DNz(r(colsIndex("AuditDate")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("ItemCode") Then
                newline.ItemCode = DNz(r(colsIndex("ItemCode")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("Location") Then
                newline.Location = DNz(r(colsIndex("Location")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("Quantity") Then
                ' Quantity and Cost1 take the cell value as returned by DNz, while the three value
                ' columns are converted with CDec.
                newline.Quantity = DNz(r(colsIndex("Quantity")), "0")
            End If
            If colsIndex.ContainsKey("Cost1") Then
                newline.Cost1 = DNz(r(colsIndex("Cost1")), "0")
            End If
            If colsIndex.ContainsKey("StdValue") Then
                newline.StdValue = CDec(DNz(r(colsIndex("StdValue")), "0"))
            End If
            If colsIndex.ContainsKey("LatValue") Then
                newline.LatValue = CDec(DNz(r(colsIndex("LatValue")), "0"))
            End If
            If colsIndex.ContainsKey("AveValue") Then
                newline.AveValue = CDec(DNz(r(colsIndex("AveValue")), "0"))
            End If
            If colsIndex.ContainsKey("AccntCode") Then
                newline.AccntCode = DNz(r(colsIndex("AccntCode")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("AssetCode") Then
                newline.AssetCode = DNz(r(colsIndex("AssetCode")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("AssetSub") Then
                newline.AssetSub = DNz(r(colsIndex("AssetSub")), String.Empty).Trim
            End If

            If colsIndex.ContainsKey("AnalM0") Then
                newline.AnalM0 = DNz(r(colsIndex("AnalM0")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("AnalM1") Then
                newline.AnalM1 = DNz(r(colsIndex("AnalM1")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("AnalM2") Then
                newline.AnalM2 = DNz(r(colsIndex("AnalM2")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("AnalM3") Then
                newline.AnalM3 = DNz(r(colsIndex("AnalM3")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("AnalM4") Then
                newline.AnalM4 = DNz(r(colsIndex("AnalM4")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("AnalM5") Then
                newline.AnalM5 = DNz(r(colsIndex("AnalM5")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("AnalM6") Then
                newline.AnalM6 = DNz(r(colsIndex("AnalM6")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("AnalM7") Then
                newline.AnalM7 = DNz(r(colsIndex("AnalM7")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("AnalM8") Then
                newline.AnalM8 = DNz(r(colsIndex("AnalM8")), String.Empty).Trim
            End If
            If colsIndex.ContainsKey("AnalM9") Then
                newline.AnalM9 = DNz(r(colsIndex("AnalM9")), String.Empty).Trim
            End If

            myMI.Add(newline)
        Next
        myMI.FillingBatchLine()
        myMI.CheckRules()
        myMI._holdable = myMI.IsValid
        myMI._postable = myMI.IsValid
        myMI.CheckQuantity()
        myMI._postable = myMI._postable And CanOverrideInsufficientStock()
        Return myMI

    End Function
#End Region

    Public Function Hold() As MI
        ' The negative-quantity rule is lifted on every line, so running balances below zero do
        ' not block the hold save.
        SuppressNegativeQuatityBrokenRule()
        _importDestination = MIDest.Hold
        Return Save()
    End Function

    Public Function PostRevision(Optional ByVal IgnoreNegativeBalance As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
        If IgnoreNegativeBalance Then SuppressNegativeQuatityBrokenRule()
        _importDestination = MIDest.Movement
        ' Save returns the saved object, so the follow-up steps run on myNewMI and not on Me.
        Dim myNewMI As MI = Save()

        myNewMI.AfterPosting()
        Try
            ' Interface issues batch to ledgerlinks >>>
            M.ProcessLedgerInterface(myNewMI.BatchNo)
            ' Interface issues batch to ledgerlinks <<<
        Catch ex As Exception
            ' A failure in the ledger interface is only logged; the posted batch stays saved and
            ' is still returned.
            TextLogger.Log(ex)
        End Try

        Return myNewMI

    End Function
    Private Sub AfterPosting()
        ' One balance refresh per distinct item and location pair, then one average value update
        ' per distinct item code.
        For Each Temp In (From ml As MILine In Me Select ml.ItemCode, ml.Location).Distinct
            IBInfo.Update_On_Order_Bal(Temp.ItemCode, Temp.Location)
            IBInfo.Update_PhysicalQty_Bal(Temp.ItemCode, Temp.Location)
        Next
        For Each Temp In ((From ml As MILine In Me Select ml.ItemCode).Distinct)
            IRInfo.Update_IR_AVE_Value(Temp)
        Next

    End Sub

    Public Overrides Function Save() As MI

        ' Both checks throw with a resource message before anything is prepared or written.
        If Not Me.IsValid Then
            Throw New Exception(SatResourceProxy.ResStr(STR_NotValid))
        End If

        If Not Me.IsDirty Then
            Throw New Exception(SatResourceProxy.ResStr(STR_NotDirty))
        End If

        ' Database values and movement line numbers are set before ApplyEdit and the base save, so
        ' the data portal receives them already filled.
        prepareDBValues()
        FillingMvmntLine()
        Me.ApplyEdit()
        Dim retObj As MI = MyBase.Save()

        ' The audit runs on the returned object, whose lines carry the assigned batch numbers.
        retObj.UpdateAuditTrail()
        Return retObj

    End Function
    Private Sub UpdateAuditTrail()
        Try
            ' Auditing stops here when the audit setting for these lines is off; any error in
            ' auditing is logged and does not undo the save.
            If Not AUDInfo.GetAUDInfo.AudMILine Then
                Exit Sub
            End If
            Dim commandId As String = String.Empty
            If _importDestination = MIDest.Hold Then
                commandId = "Import-Hold"
            Else
                commandId = "Import-Post"
            End If
            For Each line As MILine In Me
                ALOG.Log(line, commandId)
            Next
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub

    Protected Overrides Sub DataPortal_Update()
        ' List change events are paused while lines are written and turned back on after the
        ' commit.
        Me.RaiseListChangedEvents = False
        Using cn As New SqlClient.SqlConnection(velvatix.Helper.Database.LanletecConnection)
            cn.Open()
            ' The batch number and the lines are written in one serializable transaction, so a
            ' line that fails leaves nothing stored and two saves cannot store one batch number.
            _tr = cn.BeginTransaction(IsolationLevel.Serializable)
            Using _tr
                ' The batch number is taken first so each line insert and update can use it within
                ' the same transaction.
                UpdateBatchNumber(cn)
                For Each wl As MILine In Me
                    If wl.IsNew Then
                        wl.Insert(cn, Me)
                    Else
                        wl.Update(cn, Me)
                    End If
                Next
                _tr.Commit()
            End Using
        End Using

        Me.RaiseListChangedEvents = True
    End Sub

    Private Sub UpdateBatchNumber(ByVal cn As SqlClient.SqlConnection)
        ' A hold takes the next number from the hold table; a post takes the next high batch
        ' number and then writes it back.
        If ImportDestination = MIDest.Hold Then
            GetMaxHoldNumber(cn)
        Else
            GetBatchNumber(cn)
            UpdateLastBatchNum(cn)
        End If
        Dim i As Integer = 0
        For i = 0 To Me.Count - 1
            Me.Item(i)._batchLine = i + 1
        Next
    End Sub

    Private Sub GetMaxHoldNumber(ByVal cn As SqlClient.SqlConnection)
        Using cmd As SqlClient.SqlCommand = cn.CreateCommand
            cmd.CommandType = CommandType.Text
            cmd.Transaction = _tr
            ' The table name is built by appending _DTB to SMMFMOH.
            cmd.CommandText = <Script>SELECT MAX(BATCH_NO) FROM SMMFMOH<%= _DTB %></Script>.Value.Trim
            Dim obj As Object = cmd.ExecuteScalar
            ' An empty table gives DBNull and starts at 1; otherwise the maximum plus one is used,
            ' so 41 gives 42.
            If IsDBNull(obj) Then
                _BatchNo = 1
            Else
                _BatchNo = CInt(obj) + 1
            End If

        End Using
    End Sub

    Private Sub GetBatchNumber(ByVal cn As SqlClient.SqlConnection)
        Using cmd As SqlClient.SqlCommand = cn.CreateCommand
            cmd.CommandType = CommandType.Text
            cmd.Transaction = _tr
            ' Same rule as the hold number, but filtered on the current code through the @DBASE
            ' parameter.
            cmd.CommandText = <Script>SELECT MAX(HIGH_BATCH) FROM SMMFMSC WHERE ([D_BASE] = @DBASE)</Script>.Value.Trim
            cmd.Parameters.AddWithValue("@DBASE", _DTB)
            Dim obj As Object = cmd.ExecuteScalar
            If IsDBNull(obj) Then
                _BatchNo = 1
            Else
                _BatchNo = CInt(obj) + 1
            End If

        End Using
    End Sub

    Private Sub UpdateLastBatchNum(ByVal cn As SqlClient.SqlConnection)
        Using cmd As SqlClient.SqlCommand = cn.CreateCommand
            cmd.CommandType = CommandType.Text
            cmd.Transaction = _tr
            Dim temp As String = QDFactory.Movement.BuildSQL_UpdateNewBatchNumber
            temp = temp.Replace("{XXX}", _DTB)
            ' {XXX} becomes _DTB and {@BN} becomes the padded BatchNo, such as "00042".
            temp = temp.Replace("{@BN}", BatchNo)
            cmd.CommandText = temp.Trim
            cmd.ExecuteNonQuery()
        End Using

    End Sub
#Region " IQueryWorkSheet "

    Public Function CommandOf(ByVal shortcut As String) As String Implements IQueryWorkSheet.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
        Return _importFileName
    End Function

    Public Function IconName() As String Implements IQueryWorkSheet.IconName
        Return jalratoExtensions.Leaf(GetType(MI).ToString)
    End Function

    Public Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
        Return "InventoryImportPreview"
    End Function

    Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
        ' "|" sits between Import and the Post and Hold commands.
        Dim aryCommand() As String = {"Import", "|", "Post", "Hold"}
        Return aryCommand
    End Function

    Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
        Return GetType(MI).ToString
    End Function

    Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll
    End Sub

#End Region

    ''' <summary>
    ''' The first line of each MvmntRef continues after the last stored line for that reference, and
    ''' later lines in this list count on from there. If the stored last line is 3, three new lines
    ''' get 4, 5 and 6. The dictionary keeps it to one lookup per reference.
    ''' </summary>
    Private Sub FillingMvmntLine()
        Dim tmpDic As New Dictionary(Of String, Integer)
        For Each ml As MILine In Me
            If tmpDic.ContainsKey(ml.MvmntRef) Then
                ml._mvmntLine = tmpDic.Item(ml.MvmntRef) + 1
                tmpDic.Item(ml.MvmntRef) = ml._mvmntLine
            Else
                Dim asis As Integer = M.GetLastLineOfMvmntRef(ml.MvmntRef) + 1
                ml._mvmntLine = asis
                tmpDic.Add(ml.MvmntRef, asis)
            End If
        Next
    End Sub

    Private Sub FillingBatchLine()
        Dim i As Integer = 0
        For i = 0 To Me.Count - 1
            Me.Item(i)._batchLine = i + 1
        Next
    End Sub

    Private Sub prepareDBValues()
        For Each wl As MILine In Me
            wl.prepareDBValues(Me)
        Next
    End Sub

    Private Function GetMyMvmntRefs() As List(Of String)

        ' An empty list returns an empty result without running the query.
        If Me.Count = 0 Then
            Return New List(Of String)
        End If

        ' Distinct keeps each reference once, in the order it first appears.
        Return (From ml As MILine In Me Select ml.MvmntRef).Distinct.ToList
    End Function

    Public Function GetRefs_ToBeAppendTo() As List(Of String)
        Dim ToBeUsed As New List(Of String)
        Dim allmyMvmntRef As List(Of String) = GetMyMvmntRefs()
        For Each Refer As String In allmyMvmntRef
            ' A nonzero last line means the reference already has stored lines, so this import
            ' would append to it.
            If M.GetLastLineOfMvmntRef(Refer) <> 0 Then
                ToBeUsed.Add(Refer)
            End If
        Next
        Return ToBeUsed
    End Function

    Public Function isMultiType() As Boolean

        Dim groupByType = (From line As MILine In Me Select line.MvmntType).Distinct

        ' True only when at least two different MvmntType values appear.
        Return groupByType.Count > 1
    End Function

    Public Function SubSetsOfMIByType() As List(Of MI)
        Dim result As New List(Of MI)
        If isMultiType() Then

            ' Each distinct MvmntType becomes its own list, keeping the lines in their original
            ' order within each group.
            Dim listOfGroupMI = From line As MILine In Me _
                                Group line By _
                                        line.MvmntType _
                                        Into Group

            For Each aTypeGroup In listOfGroupMI
                Dim localMI As MI = MI.EmptyMI

                For Each aLine In aTypeGroup.Group
                    localMI.Add(aLine)
                Next

                result.Add(localMI)
            Next

        Else
            ' With one type, the result holds this same instance rather than a new list.
            result.Add(Me)
        End If

        Return result

    End Function

    Public Shared Function PostHold_Partial(ByVal _HoldIA As IEnumerable(Of IA)) As Integer
        ' An empty input returns 0 without posting anything.
        If _HoldIA.Count = 0 Then
            Return 0
        End If

        Dim _MIofHoldIA As MI = MI.EmptyMI

        For Each holdItem As IA In _HoldIA
            _MIofHoldIA.Add(MILine.GetMILine(holdItem))
        Next

        ' Posting runs before the hold rows are cleared, so if posting throws, the hold rows
        ' remain.
        Dim x As MI = _MIofHoldIA.PostRevision

        MI.ClearHold(_HoldIA)

        ' BatchNo is text, so "00042" becomes the integer 42 on return.
        Return x.BatchNo

    End Function

    Public Shared Sub ClearHold(ByVal _HoldIA As IEnumerable(Of IA))
        If _HoldIA.Count = 0 Then
            Return
        End If

        Dim arrOfX = (From _ia As IA In _HoldIA Select String.Format("'{0}-{1}'", Replace(CStr(_ia.BatchNo), "'", "''"), Replace(CStr(_ia.BatchLine), "'", "''"))).ToArray
        Dim str As String = String.Join(",", arrOfX)

        Dim SQLX As String = <Script>
          		DELETE SMMFMOH<%= Context.velvatixContext.CurrentBECode() %> WHERE BATCH_NO + '-' + BATCH_LINE IN (<%= str %>)
          		                          </Script>.Value

        SQLCommander.RunInsertUpdate(SQLX, "")

    End Sub

    Public Shared Function ExplodeIA(ByVal _ia As IA) As MI
        Dim assemb As New MI
        ' The line built from the assembly is only a template; it is cloned for each component and
        ' is not itself added to the result.
        Dim assemLine As MILine = MILine.GetMILine(_ia)

        Dim alist As List(Of ASTComponent) = ASTInfoList.GetASTChildOfMasterIR(_ia.ItemCode)

        ' Each component's ratio is its standard value divided by the sum of all of them. With 2
        ' and 6 the ratios are 0.25 and 0.75, so a latest value of 100 splits into 25 and 75. When
        ' the sum is 0, no ratio is assigned here.
        Dim CountOfStdValue As Decimal = (From itm As ASTComponent In alist Select itm.ComponentStdValue).Sum
        If CountOfStdValue <> 0 Then
            For Each itm As ASTComponent In alist
                itm._valueRatio = itm.ComponentStdValue / CountOfStdValue
            Next
        End If

        For Each itm As ASTComponent In alist
            Dim tmp As MILine = assemLine.CloneLine

            tmp.ItemCode = itm.ComponentIRCode
            ' Component quantity is the assembly's SQuantity times the component quantity per
            ' assembly, so 3 assemblies needing 2 each give 6.
            tmp.Quantity = assemLine.SQuantity * itm.Quantity

            ' The standard value comes from the component's own standard value times the assembly
            ' quantity, while the latest and average values are rounded shares of the assembly's
            ' values.
            tmp._stdValue.Float = CDec(assemLine.SQuantity) * itm.ComponentStdValue
            tmp._latValue.Float = (assemLine.LatValue * itm._valueRatio).RoundBV
            tmp._aveValue.Float = (assemLine.AveValue * itm._valueRatio).RoundBV

            assemb.Add(tmp)
        Next
        Return assemb
    End Function

    Public Function Explodable() As Boolean
        ' True when any line's item has ProcessComp equal to "P".
        Return (From line As MILine In Me Where line.ItemInfo.ProcessComp = "P").Count > 0
    End Function

End Class
End Namespace
