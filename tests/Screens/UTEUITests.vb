' The user table screens, opened by their codes as the main window opens them: a table defined on
' its screen (UTD), and the entries of a table (UTE), against the SQL Server stand-in.
Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.UI
Imports CYTERIA.BO

Namespace Screens

    ''' <summary>
    ''' Collection("SqlServer") ties this class to the fixture that starts one database server.
    ''' xUnit passes that fixture to the constructor and runs the classes of one collection one
    ''' after another, so they share one server and one database file.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class UTEUITests
        Implements IDisposable

        ''' <summary>
        ''' xUnit makes a new instance for each test, so this setup runs before every test. The
        ''' connection is stored first, and the steps after it run against that server. Then the
        ''' database objects are checked or repaired, the super user logs in, and database UT1 is
        ''' chosen through GlobalContext.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            DBO.VeryfyingAndRepair_All_DBOs()
            velvatixPrincipal.Logout()
            ' Logging out first makes Login start with no user. The Assert stops the test here if
            ' the super user is refused.
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Csla.ApplicationContext.GlobalContext("DTB") = "UT1"
        End Sub

        ''' <summary>
        ''' Leaves no user logged in for the next test of the collection, whatever class it belongs
        ''' to.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            velvatixPrincipal.Logout()
        End Sub

        ''' <summary>A rate table: a code as its key, then a name and a numeric price.</summary>
        Private Shared Sub DefineTable(ByVal code As String, ByVal allowInsert As Boolean)
            ' A definition already stored under this code is kept as it is, so a second run
            ' against the same database does not try to save a duplicate key.
            If TM.UTD.KeyDuplicated(code) Then Exit Sub
            Dim def As TM.UTD = TM.UTD.NewUTD(code)
            def.Descriptn = "Bảng giá"
            def.AllowInsert = allowInsert
            ' CODE, at positions 1 to 5, is the key. NAME starts at 1 for 20 characters and PRICE
            ' at 21 for 10, so the stored data is NAME padded to 20 followed by PRICE, as the
            ' first test checks. PRICE accepts digits only. ToString turns the XML literal into
            ' the text saved.
            def.UtdSchema = <UtdSchema>
                                <field fieldId="CODE" caption="Mã" start="1" len="5" IsPK="Y"/>
                                <field fieldId="NAME" caption="Tên" start="1" len="20"/>
                                <field fieldId="PRICE" caption="Giá" start="21" len="10" validationRegex="^[0-9]+$" sample="1500"/>
                            </UtdSchema>.ToString
            def.Save()
        End Sub

        ''' <summary>What the user types into the box of a field, or into the table code.</summary>
        Private Shared Sub Type(ByVal part As UIPart, ByVal field As String, ByVal text As String)
            ' Finds the box named field & "TextBox" anywhere under the screen. Single throws when
            ' there is no match or more than one, so a renamed or duplicated box fails the test at
            ' once.
            CType(part.Controls.Find(field & "TextBox", True).Single(), TextBox).Text = text
        End Sub

        ''' <summary>A command of the action bar with the table and key typed and confirmed (F7).</summary>
        Private Shared Sub Run(ByVal part As UIPart, ByVal cmd As String, ByVal table As String, ByVal code As String)
            ' Route puts the screen in the command's mode. Then the table code and key are typed
            ' and F7 confirms them, as a user would.
            CYTERIAUI.Screens.Route(part, cmd)
            Type(part, "UtdCode", table)
            Type(part, "CODE", code)
            part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
        End Sub

        <Fact>
        Public Sub AnEntryTypedIntoTheFieldsOfItsTableIsSavedAndExaminedAgain()
            ' RATES allows inserts, so Create is available on it.
            DefineTable("RATES", True)
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("UTE", Nothing)
                Run(part, "Create", "RATES", "A1")
                Type(part, "NAME", "Học phí")
                Type(part, "PRICE", "1500")
                ' This second F7 saves the entry typed into NAME and PRICE.
                part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
                Assert.Empty(host.Errors)
                Assert.Equal(PartStages.Ready, CYTERIAUI.Screens.Stage(part))
            End Using
            ' Read straight from the table after the screen is gone. "Học phí" has 7 characters,
            ' so it is padded with 13 spaces to 20, then "1500" follows: 24 characters in all.
            Assert.Equal("Học phí".PadRight(20) & "1500", TM.UTE.GetUTE("RATES", "A1").Data)
            ' A new host and screen, so the values shown come from the database and not from the
            ' first screen.
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("UTE", Nothing)
                Run(part, "Examine", "RATES", "A1")
                Assert.Empty(host.Errors)
                Assert.Equal("Học phí", CType(part.Controls.Find("NAMETextBox", True).Single(), TextBox).Text)
                Assert.Equal("1500", CType(part.Controls.Find("PRICETextBox", True).Single(), TextBox).Text)
            End Using
        End Sub

        ''' <summary>What the user types into a box of the UTD screen, written to the definition as leaving the box writes it.</summary>
        Private Shared Sub Enter(ByVal part As UIPart, ByVal box As String, ByVal text As String)
            ' Setting Text alone leaves the value in the control. WriteValue pushes it into the
            ' bound definition now, as leaving the box would, so the save sees it. Unbound
            ' controls only get the text.
            Dim c As Control = part.Controls.Find(box, True).Single()
            c.Text = text
            If c.DataBindings.Count > 0 Then c.DataBindings(0).WriteValue()
        End Sub

        <Fact>
        Public Sub ATableDefinedOnItsScreenIsSavedWithItsSchemaAndExaminedAgain()
            Const schema As String = "<UtdSchema><field fieldId=""CODE"" caption=""Mã"" start=""1"" len=""5"" IsPK=""Y""/></UtdSchema>"
            ' Removes a FEES left by an earlier run, so Create starts from a code not yet stored.
            If TM.UTD.KeyDuplicated("FEES") Then TM.UTD.DeleteUTD("FEES")
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("UTD", Nothing)
                CYTERIAUI.Screens.Route(part, "Create")
                Enter(part, "UtdCodeKryptonTextBox", "FEES")
                ' This F7 confirms the code. The description, schema and flag are entered only
                ' after it.
                part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
                Enter(part, "DescriptnKryptonTextBox", "Biểu phí")
                Enter(part, "UtdSchemaKryptonTextBox", schema)
                ' The check box is written through its binding, like the text boxes, because Enter
                ' only sets Text.
                Dim allowInsert As CheckBox = CType(part.Controls.Find("AllowInsertKryptonCheckBox", True).Single(), CheckBox)
                allowInsert.Checked = True
                allowInsert.DataBindings(0).WriteValue()
                ' The second F7 saves the definition.
                part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
                Assert.Empty(host.Errors)
                Assert.Equal(PartStages.Ready, CYTERIAUI.Screens.Stage(part))
            End Using
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("UTD", Nothing)
                CYTERIAUI.Screens.Route(part, "Examine")
                Enter(part, "UtdCodeKryptonTextBox", "FEES")
                part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
                ' Examine must give back the schema as exactly the same text that was entered.
                Assert.Equal(schema, part.Controls.Find("UtdSchemaKryptonTextBox", True).Single().Text)
                Assert.True(CType(part.Controls.Find("AllowInsertKryptonCheckBox", True).Single(), CheckBox).Checked)
                Assert.Empty(host.Errors)
            End Using
            ' Read through the definition object after both screens are closed.
            Assert.Equal("Biểu phí", TM.UTD.GetUTD("FEES").Descriptn)
        End Sub

        <Fact>
        Public Sub ATableThatAllowsNoInsertRefusesANewEntry()
            ' FIXED is defined with AllowInsert False.
            DefineTable("FIXED", False)
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("UTE", Nothing)
                Run(part, "Create", "FIXED", "B1")
                ' The refusal is the CMDISNOTAVAILABLE resource text with the command name put in
                ' its placeholder, among the messages the host collected.
                Assert.Contains(String.Format(SatResourceProxy.ResStr("CMDISNOTAVAILABLE"), "Create"), host.Messages)
                ' Amend is the stage in which the new entry would be edited.
                Assert.NotEqual(PartStages.Amend, CYTERIAUI.Screens.Stage(part))
            End Using
            ' No B1 record reached the table either.
            Assert.False(TM.UTE.KeyDuplicated("FIXED", "B1"))
        End Sub
    End Class

End Namespace
