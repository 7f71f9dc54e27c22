Imports Xunit
Imports velvatix.Helper

Namespace Helper

    Public Class StrUtilitiesTests

        <Fact>
        Public Sub EmptyAndDatabaseNullsTakeTheDefault()
            ' Nz replaces an empty string with the default; DNz also replaces DBNull and Nothing
            ' and turns any other value, such as 12, into its text.
            Assert.Equal("x", StrUtilities.Nz(String.Empty, "x"))
            Assert.Equal("a", StrUtilities.Nz("a", "x"))
            Assert.Equal("x", StrUtilities.DNz(DBNull.Value, "x"))
            Assert.Equal("x", StrUtilities.DNz(Nothing, "x"))
            Assert.Equal("12", StrUtilities.DNz(12, "x"))
        End Sub

        <Fact>
        Public Sub FillWritesAFixedWidthFieldIntoTheRecord()
            ' Fill changes the string variable itself, so it takes the record by reference; the
            ' start is 1-based, so position 3 with width 4 turns CDEF into "xy" padded with
            ' spaces.
            Dim record As String = "ABCDEFGH"
            record.Fill(3, 4, "xy")
            Assert.Equal("ABxy  GH", record)
            ' The value is cut to the width of 4, and the record grows to ten characters because
            ' the field runs past the old end.
            record.Fill(7, 4, "123456")
            Assert.Equal("ABxy  1234", record)
        End Sub

        <Fact>
        Public Sub NodeCodesSplitIntoFamilyAndLeaf()
            ' Family drops the last dot-separated part, Leaf keeps only that part, and Root keeps
            ' the first part; a code with no dot has no family.
            Assert.Equal("CYTERIA.BO.LA.J", "CYTERIA.BO.LA.J.Create".Family())
            Assert.Equal("Create", "CYTERIA.BO.LA.J.Create".Leaf())
            Assert.Equal("CYTERIA", "CYTERIA.BO.LA.J.Create".Root())
            Assert.False("CREATE".hasFamily())
        End Sub
    End Class

End Namespace
