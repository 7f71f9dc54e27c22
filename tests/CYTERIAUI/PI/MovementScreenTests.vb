' The stock screens of PI (MEUI, AVEUPDUI), opened by their codes as the main window opens them,
' against the SQL Server stand-in. Each test moves its own item.
Imports Xunit
Imports velvatix.Helper
Imports velvatix.UI
Imports velvatix.Security
Imports CYTERIA.BO
Imports CYTERIA.BO.PI

Namespace CYTERIAUI.PI

    ''' <summary>
    ''' Runs serially with the other "SqlServer" classes and shares their fixture.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class MovementScreenTests
        Implements IDisposable

        Private Const Entity As String = "MVU"
        Private Const Period As String = "001/2024"
        Private Const Store As String = "KHO1"
        ''' <summary>
        ''' Read before the constructor sets "CP", so Dispose can restore the period the tests
        ''' found.
        ''' </summary>
        Private ReadOnly _cp As Object = Csla.ApplicationContext.GlobalContext("CP")

        ''' <summary>
        ''' Every record is created only if absent, because this runs before each test against the
        ''' same database.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            Csla.ApplicationContext.GlobalContext("CP") = "2024001"
            DBO.VeryfyingAndRepair_All_DBOs()
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            Dim school As GP = CType(GP.BlankGP(), GP)
            school.MySchoolID = "00"
            Csla.ApplicationContext.GlobalContext("SCHOOL") = school
            If Not BD.Exists() Then
                Dim definition As BD = BD.NewBD()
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
            ' "NK" is a receipt marked as a purchase and "XK" an issue that is not; the average
            ' calculation below depends on that split.
            SaveType("NK", "R", True)
            SaveType("XK", "I", False)
            If Not CYTERIA.BO.PB.LO.Exists(Store) Then
                Dim lo As CYTERIA.BO.PB.LO = CYTERIA.BO.PB.LO.NewLO(Store)
                lo.Descriptn = "Kho chính"
                lo.Save()
            End If
        End Sub

        ''' <summary>
        ''' Restores only the period; the test that logs in as another user logs out itself.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Csla.ApplicationContext.GlobalContext("CP") = _cp
        End Sub

        ''' <summary>
        ''' An existing code is left as stored, so a later call with a different document format for
        ''' the same code changes nothing.
        ''' </summary>
        Private Shared Sub SaveType(ByVal code As String, ByVal rit As String, ByVal purchase As Boolean, Optional ByVal docFormat As String = "")
            If MD.Exists(code) Then Return
            Dim type As MD = MD.NewMD(code)
            type.Descriptn = code
            type.DocFormat = docFormat
            type.Rit = rit
            type.PhBalance = True
            ' Cost control is turned on only for receipt types.
            If rit = "R" Then type.Cost1Ctrl = "Y"
            type.PurchMvmnt = purchase
            type.Save()
        End Sub

        ''' <summary>A movement of the type at the store, one line per quantity and unit cost.</summary>
        Private Shared Function NewMovement(ByVal type As String, ByVal item As String, ByVal ParamArray quantityAndCost() As Decimal) As M
            ' The item is created on first use, so each test can name its own item.
            If Not CYTERIA.BO.PB.IRInfoList.ContainsCode(item, Nothing) Then
                Dim ir As CYTERIA.BO.PB.IR = CYTERIA.BO.PB.IR.NewIR(item)
                ir.Descriptn = item
                ir.Save()
            End If
            Dim m As M = M.NewM(type)
            m.Period = Period
            ' A fixed date inside period 001/2024, the period the constructor makes current.
            m.MvmntDate = New SmartDate(New Date(2024, 1, 15)).Text
            ' The reference is the type code plus "01", e.g. "NK01"; PostAs replaces it where
            ' tests need distinct references.
            m.MvmntRef = type & "01"
            m.Location = Store
            ' The values come in pairs: (3, 2, 4, 2) gives i = 0 (quantity 3, cost 2) and i = 2
            ' (quantity 4, cost 2), two lines; an odd count would index past the end at i + 1.
            For i As Integer = 0 To quantityAndCost.Length - 1 Step 2
                ' AddSelectedItems appends a line, so the new line is the last one.
                m.AddSelectedItems({item})
                Dim line As MLine = m.Mlines(m.Mlines.Count - 1)
                ' Invariant culture keeps the decimal point, e.g. 2.5 becomes "2.5" whatever the
                ' machine's culture.
                line.Quantity = quantityAndCost(i).ToString(Globalization.CultureInfo.InvariantCulture)
                line.Cost1 = quantityAndCost(i + 1)
            Next
            Return m
        End Function

        <Fact>
        Public Sub AHeldMovementOpensByTheFirstNumberInItsCode()
            ' Hold returns the number the movement is held under; two lines are held.
            Dim held As Integer = CInt(NewMovement("NK", "IU1", 3D, 2D, 4D, 2D).Hold())
            Using host As New UI.PartHostForm
                ' The argument is "H", the held number and "-1", e.g. "H7-1" for held number 7;
                ' both lines must load.
                Dim part As UIPart = Screens.Open(host, "MED", New velvatixCmdArgs("MED", "H" & held & "-1"))

                Dim lines As BindingSource = CType(Screens.Member(part, "MlinesBindingSource"), BindingSource)
                Assert.Equal(2, lines.Count)
                Assert.Equal("IU1", CType(lines(0), MLine).ItemCode.Trim)
            End Using
        End Sub

        <Fact>
        Public Sub TheSheetOfAnItemValuesItsIssuesAtThePeriodsPurchaseAverage()
            ' Two purchase receipts of 10 at cost 3 and 10 at cost 5 give a period purchase
            ' average of (30 + 50) / 20 = 4.
            NewMovement("NK", "IU2", 10D, 3D, 10D, 5D).Post()
            ' The issue of 8 is entered at cost 0, so any value it ends with comes from the
            ' calculation.
            Dim issued As String = NewMovement("XK", "IU2", 8D, 0D).Post()
            Using host As New UI.PartHostForm
                Dim part As UIPart = Screens.Open(host, "AVE", New velvatixCmdArgs("AVE", "IU2"))

                Screens.Route(part, "CalculateIss")
            End Using

            ' 8 issued at the average 4 is 32, summed as -32 over the issue batch's lines.
            Assert.Equal(-32D, IAList.GetIAListByBatchNo(issued).Sum(Function(l As IA) l.SValue2()))
        End Sub

        <Fact>
        Public Sub PreviousOnTheSheetOfAnItemMovesToTheItemBeforeIt()
            ' IU7 is posted alongside IU8 so that the item before IU8 exists.
            NewMovement("NK", "IU7", 1D, 2D).Post()
            NewMovement("NK", "IU8", 1D, 2D).Post()
            Using host As New UI.PartHostForm
                Dim part As UIPart = Screens.Open(host, "AVE", New velvatixCmdArgs("AVE", "IU8"))

                CType(Screens.Member(part, "btnPrevItem"), ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup).PerformClick()

                ' "_itemCode" is read by name from the screen; it must hold IU7 after Previous.
                Assert.Equal("IU7", CStr(Screens.Member(part, "_itemCode")).Trim)
            End Using
        End Sub

        <Fact>
        Public Sub TheMovementLinePickerGivesBackTheLineChosenWithOK()
            ' Two lines (quantity 1 cost 2, quantity 3 cost 4), so row 1 is the second.
            Dim m As M = NewMovement("NK", "IU9", 1D, 2D, 3D, 4D)
            Dim picked As MLine = Nothing
            SelectorTests.WhenOpen(Of CYTERIA.UI.MEGRID)(Sub(dlg)
                                                             CType(dlg.Controls.Find("GridEX1", True).Single(), Janus.Windows.GridEX.GridEX).Row = 1
                                                             CType(dlg.Controls.Find("btnOK", True).Single(), Button).PerformClick()
                                                         End Sub, Sub() picked = CYTERIA.UI.MEGRID.ShowMovementGrid(m))
            ' Assert.Same checks the very line object of the movement is returned, not a copy.
            Assert.Same(m.Mlines(1), picked)
        End Sub

        ''' <summary>The movement posted under the reference, its lines carrying the same.</summary>
        Private Shared Sub PostAs(ByVal ref As String, ByVal m As M)
            ' The reference is set on the header and on every line, because the movement query
            ' looks movements up by this value.
            m.MvmntRef = ref
            For Each line As MLine In m.Mlines
                line.MvmntRef = ref
            Next
            m.Post()
        End Sub

        <Fact>
        Public Sub TheMovementQueryShowsTheLinesOfEachMovementPickedInTurn()
            ' MQ01 has one IU3 line and MQ02 two IU4 lines.
            PostAs("MQ01", NewMovement("NK", "IU3", 2D, 4D))
            PostAs("MQ02", NewMovement("NK", "IU4", 5D, 1D, 6D, 1D))
            Using host As New UI.PartHostForm
                Dim part As UIPart = Screens.Open(host, "MQ", Nothing)

                ' Each entry is "reference:expected items"; MQ02 is picked before MQ01, so the
                ' second query must replace the first's lines rather than add to them.
                For Each picked In {"MQ02:IU4,IU4", "MQ01:IU3"}
                    Dim ref As String = picked.Split(":"c)(0)
                    SelectorTests.WhenOpen(Of CYTERIA.UI.ValueSelector)(
                        Sub(dlg)
                            Dim g As Janus.Windows.GridEX.GridEX = CType(dlg.Controls.Find("GridEX1", True).Single(), Janus.Windows.GridEX.GridEX)
                            ' Moves to the record whose code is the reference; FindIndex gives -1
                            ' if it is not listed.
                            g.Row = Array.FindIndex(g.GetRows(), Function(r) CType(r.DataRow, IInfo).Code = ref)
                            ' The current record's display row is then selected, which OK takes as
                            ' the pick.
                            g.Rows(g.CurrentCellAddress.Y).Selected = True
                            CType(dlg.Controls.Find("btnOK", True).Single(), Button).PerformClick()
                        End Sub, Sub() Screens.Route(part, "Query"))

                    Dim lines As IAList = CType(Screens.Member(part, "_List"), IAList)
                    Assert.Equal(picked.Split(":"c)(1), String.Join(",", lines.Select(Function(l As IA) l.ItemCode.Trim)))
                Next
            End Using
        End Sub

        <Fact>
        Public Sub AmendOnTheMovementQueryLeavesTheCostColumnLockedThatTheRoleRefuses()
            PostAs("MQ05", NewMovement("NK", "IU6", 2D, 3D))
            ' Creating roles and users needs the superuser, and the entity is set again after the
            ' login.
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            Dim og As velvatix.Security.PS.OG = velvatix.Security.PS.OG.NewOG("RMQ")
            og.RoleName = "Thủ kho"
            og.Save()
            velvatix.Security.PS.OGInfoList.InvalidateCache()
            Dim op As velvatix.Security.PS.OP = velvatix.Security.PS.OP.NewOP("RMQ", Entity)
            ' The role allows everything by default except the one cost-setting permission; Single
            ' throws if that permission row is not there.
            op.DefaultPermission = "Y"
            op.OPDList.Single(Function(row) row.Id = "velvatix.BO.PI.MQ.SetLATCost").Permission = "N"
            op.Save()
            Dim od As velvatix.Security.PS.OD = velvatix.Security.PS.OD.NewOD("UMQ")
            od.Name = "Trần Văn Kho"
            od.RoleId = "RMQ"
            od.Password = "pw"
            od.Save()
            velvatixPrincipal.Logout()
            Try
                Assert.True(velvatixPrincipal.Login("UMQ", "pw"))
                Csla.ApplicationContext.GlobalContext("DTB") = Entity
                ' Permissions are cached, so they are cleared before the new user's screen reads
                ' them.
                Permission.InvalidateCache()
                Using host As New UI.PartHostForm
                    Dim part As UIPart = Screens.Open(host, "MQ", New velvatixCmdArgs("MQ", "MQ05"))
                    Screens.Route(part, "Amend")

                    Dim grid As Janus.Windows.GridEX.GridEX = CType(Screens.Member(part, "GridEX1"), Janus.Windows.GridEX.GridEX)
                    ' After Amend the cost column stays locked for this role while the receipt
                    ' reference column can be edited.
                    Assert.Equal(Janus.Windows.GridEX.EditType.NoEdit, grid.RootTable.Columns("LatCost").EditType)
                    Assert.Equal(Janus.Windows.GridEX.EditType.TextBox, grid.RootTable.Columns("RecptRef").EditType)
                End Using
            Finally
                velvatixPrincipal.Logout()
                ' Runs even when an assertion fails. AND binds before OR, so this deletes three
                ' pairs: user UMQ, role RMQ and RMQ's permission row for this entity.
                velvatix.BO.SQLCommander.RunInsertUpdate("DELETE FROM [SSINSTAL] WHERE [INS_TB] = 'POD' AND [INS_KEY] = 'UMQ' OR [INS_TB] = 'POG' AND [INS_KEY] = 'RMQ' OR [INS_TB] = 'POP' AND [INS_KEY] = 'RMQ  " & Entity & "'", "")
            End Try
        End Sub

        <Fact>
        Public Sub ReportPreviewsTheMovementInItsTypesLayoutAndACancelledLayoutChoiceSaysSo()
            ' "NT" is a receipt type with document format "MQDOC"; "NK" was saved with none.
            SaveType("NT", "R", True, "MQDOC")
            PostAs("MQ03", NewMovement("NT", "IU5", 3D, 2D))
            PostAs("MQ04", NewMovement("NK", "IU5", 1D, 2D))
            Using host As New Global.CYTERIA.Tests.Screens.ScreenHost
                ' Report on MQ03 launches the "DGUI" screen once with a parameter bag for the
                ' type's "MQDOC" layout.
                Screens.Route(host.Open("MQ", New velvatixCmdArgs("MQ", "MQ03")), "Report")
                Dim preview As CYTERIA.UI.RD_ParamsBag = CType(Assert.Single(host.Launched, Function(a) a.ShortCut = "DGUI").BO, CYTERIA.UI.RD_ParamsBag)
                Assert.Equal("MQDOC", preview.RdCode)
                ' The first data table holds only MQ03's rows, not MQ04's of the same item.
                Assert.Equal({"MQ03"}, CType(preview.Data, List(Of DataTable))(0).Rows.Cast(Of DataRow).Select(Function(r) r("MVMNT_REF").ToString.Trim).ToArray)

                Dim part As UIPart = host.Open("MQ", New velvatixCmdArgs("MQ", "MQ04"))
                ' MQ04's type has no document format, so Report opens a selector; Cancel there
                ' ends with the cancel message and no second launch.
                SelectorTests.WhenOpen(Of CYTERIA.UI.ValueSelector)(
                    Sub(dlg) CType(dlg.Controls.Find("btnCancel", True).Single(), Button).PerformClick(), Sub() Screens.Route(part, "Report"))
                Assert.Equal("Hủy tác vụ", host.Messages.Last)
                Assert.Single(host.Launched)
                Assert.Empty(host.Errors)
            End Using
        End Sub
    End Class

End Namespace
