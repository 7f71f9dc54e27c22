' The user-defined tables (UTD) and their entries (UTE) against the SQL Server stand-in.
Imports System.Security.Principal
Imports Xunit
Imports velvatix.Helper
Imports CYTERIA.BO

Namespace TMBO

    <Collection("SqlServer")>
    Public Class TMDatabaseTests
        Private Const Entity As String = "TM1"

        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            Csla.ApplicationContext.User = New GenericPrincipal(New GenericIdentity("VELVATIX"), New String() {})
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            DBO.VeryfyingAndRepair_All_DBOs()
        End Sub

        ''' <summary>A price table: a 5-character code as its key, a numeric price and a start date.</summary>
        Private Shared Function PriceTable(ByVal code As String) As TM.UTDInfo
            ' The definition is saved only when the code is free, so calling this twice for one
            ' code returns the same table.
            If Not TM.UTD.KeyDuplicated(code) Then
                Dim def As TM.UTD = TM.UTD.NewUTD(code)
                def.Descriptn = "Bảng giá"
                ' CODE covers positions 1–5 and is the key. PRICE must match digits only. FROM has
                ' type "SD" and starts at position 11.
                def.UtdSchema = <UtdSchema>
                                    <field fieldId="CODE" caption="Mã" start="1" len="5" IsPK="Y"/>
                                    <field fieldId="PRICE" caption="Giá" start="1" len="10" validationRegex="^[0-9]+$" sample="1500"/>
                                    <field fieldId="FROM" fieldType="SD" caption="Từ ngày" start="11" len="10"/>
                                </UtdSchema>.ToString
                def.Save()
            End If
            Return TM.UTDInfoList.GetUTDInfo(code)
        End Function

        <Fact>
        Public Sub ATableDefinitionGivesTheTableOfItsEntries()
            Dim info As TM.UTDInfo = PriceTable("PRICES")
            ' The table's columns come from the definition, so NewRow gives a row with CODE, PRICE
            ' and FROM to fill.
            Dim table As DataTable = TM.UTEInfoList.GetDataTable("PRICES")
            Dim row As DataRow = table.NewRow()
            row("CODE") = "A1"
            row("PRICE") = "1500"
            row("FROM") = "20240901"
            TM.UTE.NewUTE(info, row).Save()

            Dim back As DataTable = TM.UTEInfoList.GetDataTable("PRICES")
            ' The columns come back in schema order, and FROM, entered as "20240901", is read back
            ' as "2024-09-01".
            Assert.Equal(New String() {"CODE", "PRICE", "FROM"}, (From c As DataColumn In back.Columns Select c.ColumnName).ToArray())
            Assert.Equal(1, back.Rows.Count)
            Assert.Equal("A1", back.Rows(0)("CODE"))
            Assert.Equal("1500", back.Rows(0)("PRICE"))
            Assert.Equal("2024-09-01", back.Rows(0)("FROM"))
            ' The entry is found by table code and key joined with a colon.
            Assert.True(TM.UTE.Exists("PRICES:A1"))
        End Sub

        <Fact>
        Public Sub AnEntryRefusedByItsFieldPatternIsNotSaved()
            Dim info As TM.UTDInfo = PriceTable("PRICES2")
            Dim row As DataRow = TM.UTEInfoList.GetDataTable("PRICES2").NewRow()
            row("CODE") = "B1"
            ' "abc" fails the pattern ^[0-9]+$, so the entry is invalid, Save throws, and no key
            ' is stored.
            row("PRICE") = "abc"
            Dim entry As TM.UTE = TM.UTE.NewUTE(info, row)

            Assert.False(entry.IsValid)
            Assert.ThrowsAny(Of Exception)(Sub() entry.Save())
            Assert.False(TM.UTE.KeyDuplicated("PRICES2", info.GetKeys(row)))
        End Sub

        <Fact>
        Public Sub ATableHoldsNoEntryOfATableWhoseCodeBeginsWithItsCode()
            ' The codes "RATE" and "RATES" share a prefix. An entry saved in "RATES" must not show
            ' up in "RATE", so entries are matched on the whole code.
            PriceTable("RATE")
            Dim info As TM.UTDInfo = PriceTable("RATES")
            Dim row As DataRow = TM.UTEInfoList.GetDataTable("RATES").NewRow()
            row("CODE") = "C1"
            row("PRICE") = "900"
            row("FROM") = "20240901"
            TM.UTE.NewUTE(info, row).Save()

            Assert.Equal(0, TM.UTEInfoList.GetDataTable("RATE").Rows.Count)
            Assert.Equal(1, TM.UTEInfoList.GetDataTable("RATES").Rows.Count)
        End Sub

        <Fact>
        Public Sub ADefinitionIsNotCopiedOverAnExistingCode()
            PriceTable("COPYA")
            PriceTable("COPYB")
            Dim source As TM.UTD = TM.UTD.GetUTD("COPYB")
            source.Descriptn = "Bảng sao"

            ' Cloning onto the existing code "COPYA" is expected to throw, and COPYA keeps its own
            ' description.
            Assert.ThrowsAny(Of Exception)(Sub() source.CloneUTD("COPYA").Save())
            Assert.Equal("Bảng giá", TM.UTD.GetUTD("COPYA").Descriptn)
        End Sub
    End Class

End Namespace
