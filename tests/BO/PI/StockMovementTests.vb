' The stock movement rules through the program's own classes (M and MLine as the movement entry
' saves them, MI and MILine as the movement import checks them, IAList as the average cost update
' revalues them), against the SQL Server stand-in. Each test moves its own item, so the balances
' of one test never meet another's.
Imports Xunit
Imports velvatix.Helper
Imports CYTERIA.BO
Imports CYTERIA.BO.PI

Namespace Stock

    <Collection("SqlServer")>
    Public Class StockMovementTests
        Private Const Entity As String = "MVT"
        ''' <summary>
        ''' The period is written as text with a three-digit period and the year; CalculateIss
        ''' receives it converted through SmartPeriod.toSunPeriod.
        ''' </summary>
        Private Const Period As String = "001/2024"
        Private Const Store As String = "KHO1"

        ''' <summary>
        ''' Each setup step checks Exists before saving. This constructor runs again for every test,
        ''' so without those checks the definitions, values, types and store would be saved more
        ''' than once.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            DBO.VeryfyingAndRepair_All_DBOs()
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            ' The head office ("00") may choose a movement's location.
            Dim school As GP = CType(GP.BlankGP(), GP)
            school.MySchoolID = "00"
            Csla.ApplicationContext.GlobalContext("SCHOOL") = school

            If Not BD.Exists() Then
                Dim definition As BD = BD.NewBD()
                ' The entity allows 12 periods, and the current period is the same one that every
                ' movement below uses.
                definition.MaxPeriod = "12"
                definition.CurrentPeriod = Period
                definition.Save()
            End If
            If Not MV.Exists() Then
                Dim values As MV = MV.NewMV()
                values.Value1 = "STD"
                values.Value2 = "C1"
                values.Value3 = "AVE"
                values.Save()
            End If
            ' Both types move physical stock. "NK" is a receipt ("R") in the "P" group. "XK" is an
            ' issue ("I") with no group.
            SaveType("NK", "R", "P")
            SaveType("XK", "I", String.Empty)
            If Not PB.LO.Exists(Store) Then
                Dim lo As PB.LO = PB.LO.NewLO(Store)
                lo.Descriptn = "Kho chính"
                lo.Save()
                ' The store list is cached, so the cache is cleared right after the save and later
                ' lookups can find KHO1.
                PB.LOInfoList.InvalidateCache()
            End If
        End Sub

        ''' <summary>A movement type that moves physical stock; a receipt keeps the cost entered.</summary>
        Private Shared Sub SaveType(ByVal code As String, ByVal rit As String, ByVal group As String)
            ' Returns early when the code already exists, so the first definition saved is kept
            ' unchanged across tests.
            If MD.Exists(code) Then Return
            Dim definition As MD = MD.NewMD(code)
            definition.Descriptn = code
            definition.Rit = rit
            definition.PhBalance = True
            ' Cost1Ctrl is set only for "R" types, and PurchMvmnt is true only for group "P". Of
            ' the two types saved here, only "NK" gets either.
            If rit = "R" Then definition.Cost1Ctrl = "Y"
            definition.PurchMvmnt = (group = "P")
            definition.Save()
        End Sub

        Private Shared Sub SaveItem(ByVal code As String)
            ' Saves the item only when the list does not hold its code yet, because the same item
            ' code can reach this helper from several tests.
            If PB.IRInfoList.ContainsCode(code, Nothing) Then Return
            Dim ir As PB.IR = PB.IR.NewIR(code)
            ir.Descriptn = code
            ir.Save()
        End Sub

        ''' <summary>A movement of the type at the store, one line per item, quantity and unit cost.</summary>
        Private Shared Function NewMovement(ByVal type As String, ByVal item As String, ByVal ParamArray quantityAndCost() As Decimal) As M
            SaveItem(item)
            Dim movement As M = M.NewM(type)
            movement.Period = Period
            movement.MvmntDate = New SmartDate(New Date(2024, 1, 15)).Text
            movement.MvmntRef = type & "01"
            movement.Location = Store
            ' quantityAndCost is read in pairs: quantity at even indexes, unit cost at odd ones.
            ' An odd count puts quantityAndCost(i + 1) out of range on the last pass.
            For i As Integer = 0 To quantityAndCost.Length - 1 Step 2
                ' AddSelectedItems appends a line, and the loop takes the last line each time. For
                ' example, (10, 3, 10, 5) gives two lines: 10 at 3 and 10 at 5.
                movement.AddSelectedItems({item})
                Dim line As MLine = movement.Mlines(movement.Mlines.Count - 1)
                ' The quantity is written as invariant-culture text, so "10" never picks up the
                ' machine's decimal separator.
                line.Quantity = quantityAndCost(i).ToString(Globalization.CultureInfo.InvariantCulture)
                line.Cost1 = quantityAndCost(i + 1)
            Next
            Return movement
        End Function

        Private Shared Function Physical(ByVal item As String) As Decimal
            Return PB.IBDynamicInfo.GetIBDynamicInfo(item, Store, True).Physical
        End Function

        ''' <summary>What the program has written to today's log, where TextLogger writes it.</summary>
        Private Shared Function LogText() As String
            ' Reads the day's log under My Documents. It returns an empty string when the file
            ' does not exist yet, so comparing the log's length before and after a step still
            ' works on a fresh machine.
            Dim file As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "LanletecCSM", "Log", Today.ToSunDate & "_Log.txt")
            Return If(IO.File.Exists(file), IO.File.ReadAllText(file), String.Empty)
        End Function

        <Fact>
        Public Sub ALineTakesTheSignOfItsMovementTypeAndSplitsItsValueInProportion()
            Dim receipt As MLine = NewMovement("NK", "IT1", 10D, 3D).Mlines(0)
            Dim issue As MLine = NewMovement("XK", "IT1", 10D, 3D).Mlines(0)

            ' SQuantity carries the sign of the movement type: +10 on the "NK" receipt and -10 on
            ' the "XK" issue. Value1 is 10 × 3 = 30.
            Assert.Equal(10D, receipt.SQuantity)
            Assert.Equal(-10D, issue.SQuantity)
            Assert.Equal(30D, receipt.Value1)

            ' Splitting 4 off a 10-unit line gives the new part 4/10 of 30 = 12. The original line
            ' keeps 6 units and 18.
            Dim part As MLine = receipt.SplitLine(4D)
            Assert.Equal(4D, part.AbsQuantity())
            Assert.Equal(12D, part.Value1)
            Assert.Equal(6D, receipt.AbsQuantity())
            Assert.Equal(18D, receipt.Value1)
        End Sub

        <Fact>
        Public Sub ATwoLineReceiptIsPostedAndListedAndRaisesTheStock()
            Dim batchNo As String = NewMovement("NK", "IT2", 10D, 3D, 10D, 5D).Post()

            Dim lines As IAList = IAList.GetIAListByBatchNo(batchNo)
            Assert.Equal(2, lines.Count)
            ' Posting returns the batch number. The two listed lines are worth 10 × 3 + 10 × 5 =
            ' 80, and the stock is 10 + 10 = 20.
            Assert.Equal(80D, lines.Sum(Function(l As IA) l.SValue2()))
            ' Both batch numbers are compared as Integer, so two texts that differ only in padding
            ' still match.
            Assert.Contains(MInfoList.GetInterfaceableMovements(), Function(i As MInfo) CInt(i.BatchNo) = CInt(batchNo))
            Assert.Equal(20D, Physical("IT2"))
        End Sub

        <Fact>
        Public Sub AStockRecordReadAgainAfterAnItemWithoutOneKeepsItsOwnBalance()
            NewMovement("NK", "IT8", 3D, 2D).Post()
            Assert.Equal(3D, Physical("IT8"))
            ' IT8X has no balance record. Reading it between two reads of IT8 checks that the
            ' empty result does not carry over into the next read of IT8, which must still be 3.
            Assert.Equal(0D, PB.IBDynamicInfo.GetIBDynamicInfo("IT8X", Store).Physical)
            Assert.Equal(3D, PB.IBDynamicInfo.GetIBDynamicInfo("IT8", Store).Physical)
        End Sub

        <Fact>
        Public Sub AReceiptAndAnIssueLeaveTheBalanceRecordAtTheirDifferenceAndLogNothing()
            ' The log's length is taken before posting, so only text written during this test is
            ' compared.
            Dim logged As Integer = LogText().Length
            NewMovement("NK", "IT6", 10D, 5D).Post()
            NewMovement("XK", "IT6", 4D, 0D).Post()

            ' The balance is 10 received minus 4 issued = 6.
            Assert.Equal(6D, PB.IB.GetIB("IT6", Store).Physical)
            Assert.Equal(String.Empty, LogText().Substring(logged))
        End Sub

        <Fact>
        Public Sub AnIssueBeyondTheStockIsRefusedAndOneWithinIsPosted()
            NewMovement("NK", "IT3", 6D, 2D).Post()

            Dim msg As String = Nothing
            ' An issue of 7 against the 6 in stock is refused. An issue of 4 fits, and posting it
            ' leaves 6 - 4 = 2.
            Assert.False(NewMovement("XK", "IT3", 7D, 0D).IsQuantityValid(msg))
            Dim issue As M = NewMovement("XK", "IT3", 4D, 0D)
            Assert.True(issue.IsQuantityValid(msg))
            issue.Post()
            Assert.Equal(2D, Physical("IT3"))
        End Sub

        <Fact>
        Public Sub TheAverageCostUpdateValuesIssuesAtThePeriodsPurchaseAverage()
            NewMovement("NK", "IT4", 10D, 3D).Post()
            Dim issued As String = NewMovement("XK", "IT4", 8D, 0D).Post()
            ' At the time of the issue, stock stands at 10 units at 3, so the issue of 8 is valued
            ' at 8 × 3 = -24.
            Assert.Equal(-24D, IAList.GetIAListByBatchNo(issued).Sum(Function(l As IA) l.SValue2()))
            NewMovement("NK", "IT4", 10D, 5D).Post()

            ' Recalculates the period's issues from its "NK" and "XK" movements. The purchase
            ' average becomes (10 × 3 + 10 × 5) / 20 = 4, so the same issue becomes 8 × 4 = -32.
            IAList.GetItemMvmntByPeriod("IT4", New SmartPeriod(Period).toSunPeriod, {"NK", "XK"}).CalculateIss(New SmartPeriod(Period).toSunPeriod, "IT4")

            Assert.Equal(-32D, IAList.GetIAListByBatchNo(issued).Sum(Function(l As IA) l.SValue2()))
        End Sub

        <Fact>
        Public Sub AnImportedIssueIsCheckedAgainstTheStockBeforeItsLinesAreFollowed()
            ' There are 5 units in stock, and the two imported issue lines ask for 3 and then 4,
            ' which is 7 in all.
            NewMovement("NK", "IT5", 5D, 2D).Post()
            Dim table As New DataTable()
            For Each column In {"MvmntType", "Period", "MvmntRef", "MvmntDate", "ItemCode", "Location", "Quantity"}
                table.Columns.Add(column)
            Next
            table.Rows.Add("XK", Period, "XK02", New SmartDate(New Date(2024, 1, 20)).Text, "IT5", Store, "3")
            table.Rows.Add("XK", Period, "XK02", New SmartDate(New Date(2024, 1, 20)).Text, "IT5", Store, "4")

            Dim import As MI = MI.Import(table)

            ' The import is expected to report the shortfall. The first line is valid because 3 ≤
            ' 5. The second is not, because 3 + 4 = 7 goes past 5.
            Assert.True(import.isNegativeQuantity())
            Assert.True(import(0).IsValid)
            Assert.False(import(1).IsValid)
        End Sub

        ''' <summary>A line's value formula that fails (an empty Value3) leaves that line unbound, so the next line's C1 is its own.</summary>
        <Fact>
        Public Sub AFailedFormulaLeavesNoLineBoundForTheNext()
            Dim first As MLine = NewMovement("NK", "IT6", 10D, 5D).Mlines(0)
            Dim second As MLine = NewMovement("NK", "IT6", 10D, 7D).Mlines(0)
            ' The empty formula is expected to give 0 for the first line. "C1" on the second line
            ' then gives 10 × 7 = 70, its own value rather than the first line's 50.
            Assert.Equal(0D, ICContext.getValue(String.Empty, first))
            Assert.Equal(70D, ICContext.getValue("C1", second))
        End Sub

        <Fact>
        Public Sub AnImportedIssueIsStoredWithANegativeValue()
            NewMovement("NK", "IT7", 5D, 2D).Post()
            Dim table As New DataTable()
            For Each column In {"MvmntType", "Period", "MvmntRef", "MvmntDate", "ItemCode", "Location", "Quantity", "StdValue"}
                table.Columns.Add(column)
            Next
            ' The issue is imported with a positive StdValue of "10".
            table.Rows.Add("XK", Period, "XK07", New SmartDate(New Date(2024, 1, 20)).Text, "IT7", Store, "2", "10")

            MI.Import(table).PostRevision()

            ' The stored value is -10, signed like the issue type, and it is read straight from
            ' the table by its reference XK07.
            Assert.Equal(-10D, velvatix.BO.SQLCommander.GetScalarDecimal("SELECT STD_VALUE FROM SMMFMOVMVT WHERE MVMNT_REF = 'XK07'", ""))
        End Sub

        <Fact>
        Public Sub AnIssueLineSplitForAllocationSharesItsValueBetweenBothParts()
            NewMovement("NK", "IT9", 10D, 3D).Post()
            ' Issuing 8 from 10 at 3 gives the line -24.
            Dim issue As IA = IAList.GetIAListByBatchNo(NewMovement("XK", "IT9", 8D, 0D).Post())(0)

            ' Splitting 2 off gives the part -6 (2 × 3). The line keeps 6 units at -18.
            Dim part As IA = issue.SplitIA(2D)

            Assert.Equal(-6D, part.SValue2())
            Assert.Equal(-18D, issue.SValue2())
        End Sub

        <Fact>
        Public Sub AnImportedLineWithAnEmptyValueCellTakesAZeroValue()
            Dim table As New DataTable()
            For Each column In {"MvmntType", "Period", "MvmntRef", "MvmntDate", "ItemCode", "Location", "Quantity", "StdValue"}
                table.Columns.Add(column)
            Next
            ' The StdValue cell is left empty, and the imported line is expected to get 0 rather
            ' than fail.
            table.Rows.Add("NK", Period, "NK08", New SmartDate(New Date(2024, 1, 20)).Text, "IT8", Store, "2", Nothing)

            Assert.Equal(0D, MI.Import(table)(0).StdValue)
        End Sub

        <Fact>
        Public Sub AnImportedLineAtAnUnknownLocationIsInvalid()
            ' The item is saved first, so the second line's only fault is the store "KHO9", which
            ' the constructor never creates.
            SaveItem("IT8")
            Dim table As New DataTable()
            For Each column In {"MvmntType", "Period", "MvmntRef", "MvmntDate", "ItemCode", "Location", "Quantity"}
                table.Columns.Add(column)
            Next
            table.Rows.Add("NK", Period, "NK09", New SmartDate(New Date(2024, 1, 20)).Text, "IT8", Store, "1")
            table.Rows.Add("NK", Period, "NK09", New SmartDate(New Date(2024, 1, 20)).Text, "IT8", "KHO9", "1")

            Dim import As MI = MI.Import(table)

            Assert.True(import(0).IsValid)
            Assert.False(import(1).IsValid)
        End Sub
    End Class

End Namespace
