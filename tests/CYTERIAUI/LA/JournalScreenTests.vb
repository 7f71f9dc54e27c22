' The journal and account screens of LA (JEUI, CAUI), opened by their codes as the main window
' opens them, against the SQL Server stand-in.
Imports Xunit
Imports velvatix.Helper
Imports velvatix.UI
Imports CYTERIA.BO

Namespace CYTERIAUI.LA

    ''' <summary>
    ''' xUnit runs the classes of the "SqlServer" collection one after another, never in parallel,
    ''' and passes that collection's SqlServerFixture to the constructor.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class JournalScreenTests
        ''' <summary>
        ''' The entity the constructor puts in the context under "DTB" and installs the tables for;
        ''' the accounts and journals below are created in it.
        ''' </summary>
        Private Const Entity As String = "ABC"

        ''' <summary>
        ''' xUnit creates a new instance for each test, so this setup runs before every Fact and
        ''' must tolerate a database already set up by an earlier run.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            Csla.ApplicationContext.GlobalContext("LDG") = "A"
            DBO.VeryfyingAndRepair_All_DBOs()
            DBO.Install_Entity_DBOs_If_Needed(Entity)
        End Sub

        ''' <summary>
        ''' Returns early when the code is already stored, so NewJournal can be called by several
        ''' tests, or across runs, without a duplicate-key failure.
        ''' </summary>
        Private Shared Sub SaveAccount(ByVal code As String)
            If CYTERIA.BO.LA.CA.KeyDuplicated(code) Then Return
            Dim ca As CYTERIA.BO.LA.CA = CYTERIA.BO.LA.CA.NewCA(code)
            ca.AccntName = code
            ' Type "B" is also the value that hides the address panel in
            ' TheAddressPanelShowsOnlyForTradeAccounts.
            ca.AccntType = "B"
            ca.BalnceOpn = "O"
            ca.Save()
        End Sub

        ''' <summary>A receipt journal of two lines, as JEJD hands it on to JED.</summary>
        Private Shared Function NewJournal() As CYTERIA.BO.LA.J
            SaveAccount("111")
            SaveAccount("131")
            ' The "PT" journal type is created only once for the same reason as SaveAccount.
            If Not CYTERIA.BO.LA.JD.Exists("PT") Then
                Dim jd As CYTERIA.BO.LA.JD = CYTERIA.BO.LA.JD.NewJD("PT")
                jd.JournalName = "Phiếu thu"
                jd.Save()
            End If
            Dim journal As CYTERIA.BO.LA.J = CYTERIA.BO.LA.J.NewJ("PT")
            ' Each entry is "account:side". "111:D" becomes a debit of 250 on 111 and "131:C" a
            ' credit of 250 on 131, so the journal balances at 250 a side.
            For Each side In {"111:D", "131:C"}
                Dim line As CYTERIA.BO.LA.JLine = journal.Lines.AddNew()
                line.AccntCode = side.Split(":"c)(0)
                line.Period = SmartPeriod.CurrentPeriod().Text
                line.TransDate = New SmartDate(Today).Text
                line.Treference = "PT0001"
                line.Descriptn = "Thu học phí"
                If side.EndsWith("D") Then line.Debit = 250D Else line.Credit = 250D
            Next
            Return journal
        End Function

        <Fact>
        Public Sub AnAllocatedLineIsNeitherAmendedNorDeleted()
            Dim journal As CYTERIA.BO.LA.J = NewJournal()
            ' Only the first line is allocated; the test expects Delete and Amend to refuse the
            ' journal because of that one line.
            journal.Lines(0).Allocation = "A"
            Using host As New UI.PartHostForm
                Dim part As UIPart = Screens.Open(host, "JED", New velvatixCmdArgs("JED", journal))

                Screens.Route(part, "Delete")
                Screens.Route(part, "Amend")

                ' Two lines left and the stage still Ready show that neither command deleted a
                ' line or put the screen into an editing stage.
                Assert.Equal(2, journal.Lines.Count)
                Assert.Equal(PartStages.Ready, Screens.Stage(part))
            End Using
        End Sub

        ''' <summary>JE: a petty-cash type and then an ordinary one; the analysis lookups go back from the cash codes to T0-T9.</summary>
        <Fact>
        Public Sub AnOrdinaryTypeAfterAPettyCashOneLooksUpTheAnalysisCodesAgain()
            ' Called only for its side effects (accounts 111, 131 and type "PT"); the returned
            ' journal is discarded.
            NewJournal()
            If Not CYTERIA.BO.LA.JD.Exists("PC") Then
                Dim jd As CYTERIA.BO.LA.JD = CYTERIA.BO.LA.JD.NewJD("PC")
                jd.JournalName = "Phiếu chi quỹ"
                jd.PettyCashJournal = True
                jd.Save()
            End If
            ' "C0" is the analysis code the petty-cash type's lookups point to; it is created only
            ' if absent.
            If Not CYTERIA.BO.LA.ND.Exists("C0", "") Then
                Dim nd As CYTERIA.BO.LA.ND = CYTERIA.BO.LA.ND.NewND("C0", "")
                nd.Description = "Quỹ"
                nd.ShortDesc = "Q"
                nd.Save()
            End If
            ' Both lists are cached, so they are cleared to let the screen see the "PC" type and
            ' "C0" code just saved.
            CYTERIA.BO.LA.JDInfoList.InvalidateCache()
            CYTERIA.BO.LA.NDInfoList.InvalidateCache()
            Using host As New UI.PartHostForm
                Dim part As UIPart = Screens.Open(host, "JE", Nothing)
                For Each type As String In {"PC", "PT"}
                    CType(Screens.Member(part, "JournalTypeTextBox"), TextBox).Text = type
                    ' Setting Text does not raise Validated, so the private handler is invoked by
                    ' reflection with a null sender and null event args, once after each type.
                    part.GetType().GetMethod("JournalTypeTextBox_Validated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(part, New Object() {Nothing, Nothing})
                Next
                ' After "PC" then "PT", the T0 link must be back on "T0" rather than on a cash
                ' code.
                Assert.Equal("T0", CType(Screens.Member(part, "T0Link"), CYTERIA.UI.QueryLink).LinkSourceCode)
            End Using
        End Sub

        <Fact>
        Public Sub TheAddressPanelShowsOnlyForTradeAccounts()
            Using host As New UI.PartHostForm
                Dim part As UIPart = Screens.Open(host, "CA", Nothing)
                Dim account As CYTERIA.BO.LA.CA = CYTERIA.BO.LA.CA.NewCA("331")
                ' Screens.SetMember looks up a property, so "_CA" has to be a property of the
                ' screen, not a field.
                Screens.SetMember(part, "_CA", account)
                Dim panel As Control = CType(Screens.Member(part, "AddressPanel"), Control)

                ' The panel follows the account's type as soon as it changes: "C" shows it, "B"
                ' hides it, with no refresh in between.
                account.AccntType = "C"
                Assert.True(panel.Visible)
                account.AccntType = "B"
                Assert.False(panel.Visible)
            End Using
        End Sub
    End Class

End Namespace
