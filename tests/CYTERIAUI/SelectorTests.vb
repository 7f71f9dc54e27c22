Imports Xunit
Imports CYTERIA.BO
Imports CYTERIA.UI
Imports Janus.Windows.GridEX

Namespace CYTERIAUI

    ''' <summary>The selectors as a user works them: each dialog is driven once it is open.</summary>
    Public Class SelectorTests

        ''' <summary>A record of a pick list, with a name beside its code, key and description (which the selectors hide).</summary>
        Public Class Pick
            Implements velvatix.Helper.IInfo
            Public Sub New(ByVal code As String)
                Me.Code = code
            End Sub
            ''' <summary>
            ''' Only Code is set; LookUp and Description stay Nothing for every pick.
            ''' </summary>
            Public ReadOnly Property Code As String Implements velvatix.Helper.IInfo.Code
            Public ReadOnly Property LookUp As String Implements velvatix.Helper.IInfo.LookUp
            Public ReadOnly Property Description As String Implements velvatix.Helper.IInfo.Description
            ''' <summary>
            ''' Computed from the code, e.g. "Item 200".
            ''' </summary>
            Public ReadOnly Property Name As String
                Get
                    Return "Item " & Code
                End Get
            End Property
            ''' <summary>
            ''' Nothing is cached, so there is nothing to clear.
            ''' </summary>
            Public Sub InvalidateCache() Implements velvatix.Helper.IInfo.InvalidateCache
            End Sub
        End Class

        Private Shared Function Infos(ParamArray codes() As String) As List(Of Pick)
            Return codes.Select(Function(c) New Pick(c)).ToList()
        End Function

        ''' <summary>Runs act on the dialog of type T that show opens, once it is up.</summary>
        Friend Shared Sub WhenOpen(Of T As Form)(ByVal act As Action(Of T), ByVal show As Action)
            ' A Windows Forms timer ticks through the message loop, so it keeps firing while the
            ' dialog opened by show runs its own modal loop, checking every 100 ms.
            Dim tick As New Timer With {.Interval = 100}
            AddHandler tick.Tick, Sub()
                                      Dim dlg As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                      ' Until the dialog is up, each tick does nothing and the
                                      ' timer keeps running.
                                      If dlg Is Nothing Then Return
                                      ' The timer is stopped before act, so act runs only once
                                      ' even if the dialog stays open.
                                      tick.Stop()
                                      act(dlg)
                                  End Sub
            ' Started before show, because show does not return until the dialog closes.
            tick.Start()
            show()
        End Sub

        Private Shared Function Grid(ByVal dlg As Form) As GridEX
            Return CType(dlg.Controls.Find("GridEX1", True).Single(), GridEX)
        End Function

        Private Shared Sub Click(ByVal dlg As Form, ByVal button As String)
            CType(dlg.Controls.Find(button, True).Single(), Button).PerformClick()
        End Sub

        Private Shared Sub Press(ByVal ctl As Control, ByVal key As Keys)
            ' OnKeyDown is protected, so it is invoked by reflection to send the key as if
            ' pressed.
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, New Object() {New KeyEventArgs(key)})
        End Sub

        ''' <summary>Selects the records first to last, as a click and a shift-click do.</summary>
        Private Shared Sub SelectRows(ByVal g As GridEX, ByVal first As Integer, ByVal last As Integer)
            ' For each record, setting Row moves to it and CurrentCellAddress.Y gives its row in
            ' the grid; those rows are selected once the loop is done.
            Dim shown As New List(Of Integer)
            For i As Integer = first To last
                g.Row = i
                shown.Add(g.CurrentCellAddress.Y)
            Next
            shown.ForEach(Sub(i) g.Rows(i).Selected = True)
        End Sub

        <Fact>
        Public Sub ARangeRunsFromTheFirstToTheLastSelectedRowAndCancelKeepsTheCallersRange()
            Dim fromCode As String = "A", toCode As String = "Z"
            WhenOpen(Of RangeSelector)(Sub(dlg)
                                           ' Rows 1 to 3 hold 200, 300 and 400, so the range runs
                                           ' from the first, 200, to the last, 400.
                                           SelectRows(Grid(dlg), 1, 3)
                                           Click(dlg, "btnOK")
                                       End Sub,
                                       Sub() RangeSelector.SelectRangeFromInfoList(Infos("100", "200", "300", "400", "500"), fromCode, toCode))
            Assert.Equal({"200", "400"}, {fromCode, toCode})

            WhenOpen(Of RangeSelector)(Sub(dlg)
                                           SelectRows(Grid(dlg), 0, 4)
                                           ' Everything is selected but then cancelled, so
                                           ' fromCode and toCode stay 200 and 400 from the first
                                           ' run.
                                           Click(dlg, "btnCancel")
                                       End Sub,
                                       Sub() RangeSelector.SelectRangeFromInfoList(Infos("100", "200", "300", "400", "500"), fromCode, toCode))
            Assert.Equal({"200", "400"}, {fromCode, toCode})
        End Sub

        ''' <summary>Runs test with the current period of 2024, then puts the current period back.</summary>
        Private Shared Sub In2024(ByVal test As Action)
            ' The period is saved and the period list cache is cleared on both sides, so the
            ' selector lists 2024 and later code sees the real period again.
            Dim cp As Object = Csla.ApplicationContext.GlobalContext("CP")
            Csla.ApplicationContext.GlobalContext("CP") = "2024003"
            NVL_Period.InvalidateCache()
            Try
                test()
            Finally
                Csla.ApplicationContext.GlobalContext("CP") = cp
                NVL_Period.InvalidateCache()
            End Try
        End Sub

        <Fact>
        Public Sub APeriodRangeIsTakenFromTheSelectedPeriodsOfTheYear()
            Dim fromPeriod As String = "", toPeriod As String = ""
            In2024(Sub() WhenOpen(Of RangeSelectorPeriod)(Sub(dlg)
                                                              ' Row 0 is period 1 of 2024, so rows 2 to 5 give
                                                              ' 2024-003 to 2024-006.
                                                              SelectRows(Grid(dlg), 2, 5)
                                                              Click(dlg, "btnOK")
                                                          End Sub,
                                                          Sub() RangeSelectorPeriod.SelectValue(fromPeriod, toPeriod)))
            Assert.Equal({"2024-003", "2024-006"}, {fromPeriod, toPeriod})
        End Sub

        <Fact>
        Public Sub EnterOnAPeriodReturnsThatPeriodAndCancelReturnsNone()
            Dim picked, cancelled As velvatix.Helper.SmartPeriod
            In2024(Sub()
                       WhenOpen(Of PeriodSelector)(Sub(dlg)
                                                       ' Row 4 is period 5, stored as 2024005.
                                                       Grid(dlg).Row = 4
                                                       Press(dlg, Keys.Enter)
                                                   End Sub, Sub() picked = PeriodSelector.SelectValue())
                       ' Cancel returns an empty period, not the current one.
                       WhenOpen(Of PeriodSelector)(Sub(dlg) Click(dlg, "btnCancel"), Sub() cancelled = PeriodSelector.SelectValue())
                   End Sub)
            Assert.Equal(2024005, picked.DBValue)
            Assert.True(cancelled.IsEmpty)
        End Sub

        <Fact>
        Public Sub AValuePickedByEnterIsItsCodeAndEscapeGivesBackTheOldValue()
            Dim picked, kept As String
            WhenOpen(Of ValueSelector)(Sub(dlg)
                                           ' Row 2 of A1, B2, C3 is C3; Enter on the grid returns
                                           ' its code.
                                           SelectRows(Grid(dlg), 2, 2)
                                           Press(Grid(dlg), Keys.Enter)
                                       End Sub, Sub() picked = ValueSelector.SelectValue(Infos("A1", "B2", "C3"), "", "B2"))
            ' B2 is passed in as the old value, and Escape returns it unchanged.
            WhenOpen(Of ValueSelector)(Sub(dlg) Press(dlg, Keys.Escape), Sub() kept = ValueSelector.SelectValue(Infos("A1", "B2", "C3"), "", "B2"))
            Assert.Equal("C3", picked)
            Assert.Equal("B2", kept)
        End Sub
    End Class

End Namespace
