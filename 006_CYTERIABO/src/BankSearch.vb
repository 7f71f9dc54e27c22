' Maps three SQL Server tables, dbo.SSRFCAT, dbo.SSRFCND and dbo.SSRFCNV, onto plain classes that
' LINQ to SQL can fill from query results, using the attribute mapping imported here. Each class
' pairs private backing fields with public properties, and every Column attribute names its field
' in Storage. Rows read from the database are therefore written straight into the fields without
' passing through the setters. The setters run only when code changes an object after it is built;
' they compare the new value with the current one and assign only when the two differ, with no
' change notification. No column is marked IsPrimaryKey, so a DataContext can query these tables
' through the classes but rejects inserts, updates and deletes made through them, and the three
' classes share no state or base type.
Imports System.Data.Linq.Mapping

''' <summary>
''' Row of dbo.SSRFCAT. Wherever the Column attribute gives no Name, the property name is used as
''' the column name. The THRESH, VALUE and PRA columns come in numbered sets 1 to 8, but nothing in
''' the class ties a THRESH to the VALUE or PRA with the same number.
''' </summary>
<Table(Name:="dbo.SSRFCAT")> _
Public Class SSRFCAT
    ''' <summary>
    ''' LINQ to SQL fills these backing fields through the Storage setting, so on a loaded row they
    ''' hold exactly what the database returned, including the trailing spaces of Char columns.
    ''' </summary>
    Private _SUN_DB As [String]

    Private _NAME As [String]

    Private _CATEGORY_1 As [String]

    Private _CODE_1 As [String]

    Private _CATEGORY_2 As [String]

    Private _CODE_2 As [String]

    Private _LOOKUP As [String]

    Private _UPDATED As [String]

    ''' <summary>
    ''' THRESH_1 to THRESH_8 are Decimal(13,0): up to 13 integer digits and no fraction, so
    ''' 9999999999999 is the largest value the column holds, and a value such as 12.5 cannot be
    ''' stored as given.
    ''' </summary>
    Private _THRESH_1 As Decimal

    Private _THRESH_2 As Decimal

    Private _THRESH_3 As Decimal

    Private _THRESH_4 As Decimal

    Private _THRESH_5 As Decimal

    Private _THRESH_6 As Decimal

    Private _THRESH_7 As Decimal

    Private _THRESH_8 As Decimal

    ''' <summary>
    ''' VALUE_1 to VALUE_8 are Decimal(18,5), which leaves 13 digits before the point and 5 after;
    ''' 1234567890123.12345 is the widest value that fits, and 0.1234567 carries two more fraction
    ''' digits than the column keeps.
    ''' </summary>
    Private _VALUE_1 As Decimal

    Private _VALUE_2 As Decimal

    Private _VALUE_3 As Decimal

    Private _VALUE_4 As Decimal

    Private _VALUE_5 As Decimal

    Private _VALUE_6 As Decimal

    Private _VALUE_7 As Decimal

    Private _VALUE_8 As Decimal

    ''' <summary>
    ''' DESCRIPTN and RANGE_OF are the only text columns of this table outside the category, code
    ''' and PRA groups that are not shared with the conversion tables below.
    ''' </summary>
    Private _DESCRIPTN As [String]

    Private _RANGE_OF As [String]

    Private _PRA_1 As [String]

    Private _PRA_2 As [String]

    Private _PRA_3 As [String]

    Private _PRA_4 As [String]

    Private _PRA_5 As [String]

    Private _PRA_6 As [String]

    Private _PRA_7 As [String]

    Private _PRA_8 As [String]

    ''' <summary>
    ''' LINQ to SQL needs a public parameterless constructor so it can create one instance per row
    ''' before writing the column values into the fields. Until then, the String fields are Nothing
    ''' and the Decimal fields are 0.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Char(3) is fixed length in SQL Server, so a stored "AB" reads back as "AB" followed by one
    ''' space, and comparisons against this property must allow for that padding. CanBeNull:=False
    ''' tells LINQ to SQL that the column never holds NULL.
    ''' </summary>
    <Column(Storage:="_SUN_DB", DbType:="Char(3) NOT NULL", CanBeNull:=False)> _
    Public Property SUN_DB() As [String]
        Get
            Return Me._SUN_DB
        End Get
        Set(ByVal value As [String])
            ' The shared String.Equals compares ordinally and case-sensitively, and it treats two
            ' Nothing values as equal. Assigning "ab" therefore replaces "AB", while assigning the
            ' same text again leaves the field as it is.
            If [String].Equals(Me._SUN_DB, value) = False Then
                Me._SUN_DB = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' NAME is Char(5) here, unlike the Char(30) NAME columns of the two conversion tables, so a
    ''' value of "AB" comes back as five characters: "AB" and three spaces.
    ''' </summary>
    <Column(Storage:="_NAME", DbType:="Char(5) NOT NULL", CanBeNull:=False)> _
    Public Property NAME() As [String]
        Get
            Return Me._NAME
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._NAME, value) = False Then
                Me._NAME = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' CATEGORY_1 with CODE_1 and CATEGORY_2 with CODE_2 form two pairs with identical widths,
    ''' Char(2) and Char(15). A code of 15 characters fills its column with no padding.
    ''' </summary>
    <Column(Storage:="_CATEGORY_1", DbType:="Char(2) NOT NULL", CanBeNull:=False)> _
    Public Property CATEGORY_1() As [String]
        Get
            Return Me._CATEGORY_1
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._CATEGORY_1, value) = False Then
                Me._CATEGORY_1 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because of the fixed width, a CODE_1 read back as "A1" plus thirteen spaces is not equal
    ''' under String.Equals to "A1". Setting the trimmed text therefore replaces the padded value.
    ''' </summary>
    <Column(Storage:="_CODE_1", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property CODE_1() As [String]
        Get
            Return Me._CODE_1
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._CODE_1, value) = False Then
                Me._CODE_1 = value
            End If
        End Set
    End Property

    <Column(Storage:="_CATEGORY_2", DbType:="Char(2) NOT NULL", CanBeNull:=False)> _
    Public Property CATEGORY_2() As [String]
        Get
            Return Me._CATEGORY_2
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._CATEGORY_2, value) = False Then
                Me._CATEGORY_2 = value
            End If
        End Set
    End Property

    <Column(Storage:="_CODE_2", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property CODE_2() As [String]
        Get
            Return Me._CODE_2
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._CODE_2, value) = False Then
                Me._CODE_2 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' LOOKUP is defined identically as Char(10) in all three classes, and UPDATED below is Char(8)
    ''' in all three.
    ''' </summary>
    <Column(Storage:="_LOOKUP", DbType:="Char(10) NOT NULL", CanBeNull:=False)> _
    Public Property LOOKUP() As [String]
        Get
            Return Me._LOOKUP
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._LOOKUP, value) = False Then
                Me._LOOKUP = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' UPDATED is mapped as an eight-character String, not a date type, so any ordering of it done
    ''' through this property is by text, character by character.
    ''' </summary>
    <Column(Storage:="_UPDATED", DbType:="Char(8) NOT NULL", CanBeNull:=False)> _
    Public Property UPDATED() As [String]
        Get
            Return Me._UPDATED
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._UPDATED, value) = False Then
                Me._UPDATED = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Decimal setters use the numeric &lt;&gt; operator, which compares by value and ignores
    ''' scale. Setting 5.0 when the field holds 5 counts as no change, so the field keeps 5.
    ''' </summary>
    <Column(Storage:="_THRESH_1", DbType:="Decimal(13,0) NOT NULL")> _
    Public Property THRESH_1() As Decimal
        Get
            Return Me._THRESH_1
        End Get
        Set(ByVal value As Decimal)
            If Me._THRESH_1 <> value Then
                Me._THRESH_1 = value
            End If
        End Set
    End Property

    <Column(Storage:="_THRESH_2", DbType:="Decimal(13,0) NOT NULL")> _
    Public Property THRESH_2() As Decimal
        Get
            Return Me._THRESH_2
        End Get
        Set(ByVal value As Decimal)
            If Me._THRESH_2 <> value Then
                Me._THRESH_2 = value
            End If
        End Set
    End Property

    <Column(Storage:="_THRESH_3", DbType:="Decimal(13,0) NOT NULL")> _
    Public Property THRESH_3() As Decimal
        Get
            Return Me._THRESH_3
        End Get
        Set(ByVal value As Decimal)
            If Me._THRESH_3 <> value Then
                Me._THRESH_3 = value
            End If
        End Set
    End Property

    <Column(Storage:="_THRESH_4", DbType:="Decimal(13,0) NOT NULL")> _
    Public Property THRESH_4() As Decimal
        Get
            Return Me._THRESH_4
        End Get
        Set(ByVal value As Decimal)
            If Me._THRESH_4 <> value Then
                Me._THRESH_4 = value
            End If
        End Set
    End Property

    <Column(Storage:="_THRESH_5", DbType:="Decimal(13,0) NOT NULL")> _
    Public Property THRESH_5() As Decimal
        Get
            Return Me._THRESH_5
        End Get
        Set(ByVal value As Decimal)
            If Me._THRESH_5 <> value Then
                Me._THRESH_5 = value
            End If
        End Set
    End Property

    <Column(Storage:="_THRESH_6", DbType:="Decimal(13,0) NOT NULL")> _
    Public Property THRESH_6() As Decimal
        Get
            Return Me._THRESH_6
        End Get
        Set(ByVal value As Decimal)
            If Me._THRESH_6 <> value Then
                Me._THRESH_6 = value
            End If
        End Set
    End Property

    <Column(Storage:="_THRESH_7", DbType:="Decimal(13,0) NOT NULL")> _
    Public Property THRESH_7() As Decimal
        Get
            Return Me._THRESH_7
        End Get
        Set(ByVal value As Decimal)
            If Me._THRESH_7 <> value Then
                Me._THRESH_7 = value
            End If
        End Set
    End Property

    <Column(Storage:="_THRESH_8", DbType:="Decimal(13,0) NOT NULL")> _
    Public Property THRESH_8() As Decimal
        Get
            Return Me._THRESH_8
        End Get
        Set(ByVal value As Decimal)
            If Me._THRESH_8 <> value Then
                Me._THRESH_8 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter applies no range check. A Decimal wider than Decimal(18,5) is held in the field
    ''' unchanged and differs from what the column can represent.
    ''' </summary>
    <Column(Storage:="_VALUE_1", DbType:="Decimal(18,5) NOT NULL")> _
    Public Property VALUE_1() As Decimal
        Get
            Return Me._VALUE_1
        End Get
        Set(ByVal value As Decimal)
            If Me._VALUE_1 <> value Then
                Me._VALUE_1 = value
            End If
        End Set
    End Property

    <Column(Storage:="_VALUE_2", DbType:="Decimal(18,5) NOT NULL")> _
    Public Property VALUE_2() As Decimal
        Get
            Return Me._VALUE_2
        End Get
        Set(ByVal value As Decimal)
            If Me._VALUE_2 <> value Then
                Me._VALUE_2 = value
            End If
        End Set
    End Property

    <Column(Storage:="_VALUE_3", DbType:="Decimal(18,5) NOT NULL")> _
    Public Property VALUE_3() As Decimal
        Get
            Return Me._VALUE_3
        End Get
        Set(ByVal value As Decimal)
            If Me._VALUE_3 <> value Then
                Me._VALUE_3 = value
            End If
        End Set
    End Property

    <Column(Storage:="_VALUE_4", DbType:="Decimal(18,5) NOT NULL")> _
    Public Property VALUE_4() As Decimal
        Get
            Return Me._VALUE_4
        End Get
        Set(ByVal value As Decimal)
            If Me._VALUE_4 <> value Then
                Me._VALUE_4 = value
            End If
        End Set
    End Property

    <Column(Storage:="_VALUE_5", DbType:="Decimal(18,5) NOT NULL")> _
    Public Property VALUE_5() As Decimal
        Get
            Return Me._VALUE_5
        End Get
        Set(ByVal value As Decimal)
            If Me._VALUE_5 <> value Then
                Me._VALUE_5 = value
            End If
        End Set
    End Property

    <Column(Storage:="_VALUE_6", DbType:="Decimal(18,5) NOT NULL")> _
    Public Property VALUE_6() As Decimal
        Get
            Return Me._VALUE_6
        End Get
        Set(ByVal value As Decimal)
            If Me._VALUE_6 <> value Then
                Me._VALUE_6 = value
            End If
        End Set
    End Property

    <Column(Storage:="_VALUE_7", DbType:="Decimal(18,5) NOT NULL")> _
    Public Property VALUE_7() As Decimal
        Get
            Return Me._VALUE_7
        End Get
        Set(ByVal value As Decimal)
            If Me._VALUE_7 <> value Then
                Me._VALUE_7 = value
            End If
        End Set
    End Property

    <Column(Storage:="_VALUE_8", DbType:="Decimal(18,5) NOT NULL")> _
    Public Property VALUE_8() As Decimal
        Get
            Return Me._VALUE_8
        End Get
        Set(ByVal value As Decimal)
            If Me._VALUE_8 <> value Then
                Me._VALUE_8 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' DESCRIPTN is Char(30), so a 12-character description reads back followed by 18 spaces and
    ''' should be trimmed before display or comparison.
    ''' </summary>
    <Column(Storage:="_DESCRIPTN", DbType:="Char(30) NOT NULL", CanBeNull:=False)> _
    Public Property DESCRIPTN() As [String]
        Get
            Return Me._DESCRIPTN
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._DESCRIPTN, value) = False Then
                Me._DESCRIPTN = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' RANGE_OF shares the Char(3) width of SUN_DB, so the padding rule above applies to values
    ''' shorter than three characters.
    ''' </summary>
    <Column(Storage:="_RANGE_OF", DbType:="Char(3) NOT NULL", CanBeNull:=False)> _
    Public Property RANGE_OF() As [String]
        Get
            Return Me._RANGE_OF
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._RANGE_OF, value) = False Then
                Me._RANGE_OF = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each PRA column holds a single character, so text longer than one character set on the
    ''' property has no exact place in the column.
    ''' </summary>
    <Column(Storage:="_PRA_1", DbType:="Char(1) NOT NULL")> _
    Public Property PRA_1() As [String]
        Get
            Return Me._PRA_1
        End Get
        Set(ByVal value As [String])
            ' Visual Basic's <> on strings treats Nothing and "" as equal and follows the
            ' project's Option Compare setting. Assigning "" while the field is Nothing leaves it
            ' Nothing, and under Option Compare Text a change of case alone is not stored.
            If Me._PRA_1 <> value Then
                Me._PRA_1 = value
            End If
        End Set
    End Property

    <Column(Storage:="_PRA_2", DbType:="Char(1) NOT NULL")> _
    Public Property PRA_2() As [String]
        Get
            Return Me._PRA_2
        End Get
        Set(ByVal value As [String])
            If Me._PRA_2 <> value Then
                Me._PRA_2 = value
            End If
        End Set
    End Property

    <Column(Storage:="_PRA_3", DbType:="Char(1) NOT NULL")> _
    Public Property PRA_3() As [String]
        Get
            Return Me._PRA_3
        End Get
        Set(ByVal value As [String])
            If Me._PRA_3 <> value Then
                Me._PRA_3 = value
            End If
        End Set
    End Property

    <Column(Storage:="_PRA_4", DbType:="Char(1) NOT NULL")> _
    Public Property PRA_4() As [String]
        Get
            Return Me._PRA_4
        End Get
        Set(ByVal value As [String])
            If Me._PRA_4 <> value Then
                Me._PRA_4 = value
            End If
        End Set
    End Property

    <Column(Storage:="_PRA_5", DbType:="Char(1) NOT NULL")> _
    Public Property PRA_5() As [String]
        Get
            Return Me._PRA_5
        End Get
        Set(ByVal value As [String])
            If Me._PRA_5 <> value Then
                Me._PRA_5 = value
            End If
        End Set
    End Property

    <Column(Storage:="_PRA_6", DbType:="Char(1) NOT NULL")> _
    Public Property PRA_6() As [String]
        Get
            Return Me._PRA_6
        End Get
        Set(ByVal value As [String])
            If Me._PRA_6 <> value Then
                Me._PRA_6 = value
            End If
        End Set
    End Property

    <Column(Storage:="_PRA_7", DbType:="Char(1) NOT NULL")> _
    Public Property PRA_7() As [String]
        Get
            Return Me._PRA_7
        End Get
        Set(ByVal value As [String])
            If Me._PRA_7 <> value Then
                Me._PRA_7 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' PRA_8 closes the set of eight one-character flags, and its setter follows the same Visual
    ''' Basic comparison rules as PRA_1.
    ''' </summary>
    <Column(Storage:="_PRA_8", DbType:="Char(1) NOT NULL")> _
    Public Property PRA_8() As [String]
        Get
            Return Me._PRA_8
        End Get
        Set(ByVal value As [String])
            If Me._PRA_8 <> value Then
                Me._PRA_8 = value
            End If
        End Set
    End Property

End Class

''' <summary>
''' Row of dbo.SSRFCND. Its columns match SSRFCNV below, except that it has the integer CONV_DATE
''' where SSRFCNV has PERIOD. It also has a single RATE, with no RATE_2 to RATE_6, no CURRENCY and
''' no NON_REAL account columns.
''' </summary>
<Table(Name:="dbo.SSRFCND")> _
Public Class SSRFCND
    Private _SUN_DB As [String]

    Private _CODE As [String]

    ''' <summary>
    ''' CONV_DATE is kept as a plain Integer, so this class gives its digits no date meaning. A new
    ''' object holds 0 here until the field is set.
    ''' </summary>
    Private _CONV_DATE As Integer

    Private _FROM_ACCT As [String]

    Private _LOOKUP As [String]

    Private _UPDATED As [String]

    Private _TO_ACCT As [String]

    Private _NAME As [String]

    Private _OPERATOR As [String]

    ''' <summary>
    ''' RATE and EURO_RATE below are both Decimal(18,9), with nine digits on each side of the point.
    ''' A rate of 1.2345678901 has one fraction digit more than the column keeps.
    ''' </summary>
    Private _RATE As Decimal

    Private _DEC_PLACES As [String]

    Private _NET_ACCT_REAL As [String]

    Private _LOSS_ACCT_REAL As [String]

    Private _GAIN_ACCT_REAL As [String]

    Private _EURO_RATE As Decimal


    Public Sub New()

    End Sub


    ''' <summary>
    ''' SUN_DB has the same Char(3) mapping as in SSRFCAT. A value set in one class can be compared
    ''' with the other only after both are padded or both are trimmed.
    ''' </summary>
    <Column(Storage:="_SUN_DB", DbType:="Char(3) NOT NULL", CanBeNull:=False)> _
    Public Property SUN_DB() As [String]
        Get
            Return Me._SUN_DB
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._SUN_DB, value) = False Then
                Me._SUN_DB = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' CODE is Char(5), so a shorter code comes back with trailing spaces, and the ordinal
    ''' String.Equals in the setter treats "C1" and "C1" with three spaces as different.
    ''' </summary>
    <Column(Storage:="_CODE", DbType:="Char(5) NOT NULL", CanBeNull:=False)> _
    Public Property CODE() As [String]
        Get
            Return Me._CODE
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._CODE, value) = False Then
                Me._CODE = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Integer setter compares numerically, so assigning the value already held leaves the
    ''' field untouched.
    ''' </summary>
    <Column(Storage:="_CONV_DATE", DbType:="Int NOT NULL")> _
    Public Property CONV_DATE() As Integer
        Get
            Return Me._CONV_DATE
        End Get
        Set(ByVal value As Integer)
            If Me._CONV_DATE <> value Then
                Me._CONV_DATE = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' FROM_ACCT, TO_ACCT and the NET, LOSS and GAIN account columns all use Char(15), so any
    ''' account code of up to 15 characters round-trips, padded with spaces to that width.
    ''' </summary>
    <Column(Storage:="_FROM_ACCT", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property FROM_ACCT() As [String]
        Get
            Return Me._FROM_ACCT
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._FROM_ACCT, value) = False Then
                Me._FROM_ACCT = value
            End If
        End Set
    End Property

    <Column(Storage:="_LOOKUP", DbType:="Char(10) NOT NULL", CanBeNull:=False)> _
    Public Property LOOKUP() As [String]
        Get
            Return Me._LOOKUP
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._LOOKUP, value) = False Then
                Me._LOOKUP = value
            End If
        End Set
    End Property

    <Column(Storage:="_UPDATED", DbType:="Char(8) NOT NULL", CanBeNull:=False)> _
    Public Property UPDATED() As [String]
        Get
            Return Me._UPDATED
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._UPDATED, value) = False Then
                Me._UPDATED = value
            End If
        End Set
    End Property

    <Column(Storage:="_TO_ACCT", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property TO_ACCT() As [String]
        Get
            Return Me._TO_ACCT
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._TO_ACCT, value) = False Then
                Me._TO_ACCT = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' NAME here is Char(30), six times the width of SSRFCAT's NAME, so the two classes' NAME
    ''' values cannot be compared directly without trimming.
    ''' </summary>
    <Column(Storage:="_NAME", DbType:="Char(30) NOT NULL", CanBeNull:=False)> _
    Public Property NAME() As [String]
        Get
            Return Me._NAME
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._NAME, value) = False Then
                Me._NAME = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Operator is a reserved word in Visual Basic, so the property name is bracketed.
    ''' Name:="OPERATOR" in the attribute fixes the mapped column name to exactly that text.
    ''' </summary>
    <Column(Name:="OPERATOR", Storage:="_OPERATOR", DbType:="Char(1) NOT NULL")> _
    Public Property [OPERATOR]() As [String]
        Get
            Return Me._OPERATOR
        End Get
        Set(ByVal value As [String])
            ' OPERATOR uses Visual Basic's <> rather than String.Equals, so Nothing and "" count
            ' as the same value and case handling depends on Option Compare.
            If Me._OPERATOR <> value Then
                Me._OPERATOR = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter compares by value, so 1.5 and 1.500000000 count as equal and the held value is
    ''' kept.
    ''' </summary>
    <Column(Storage:="_RATE", DbType:="Decimal(18,9) NOT NULL")> _
    Public Property RATE() As Decimal
        Get
            Return Me._RATE
        End Get
        Set(ByVal value As Decimal)
            If Me._RATE <> value Then
                Me._RATE = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' DEC_PLACES is a one-character String, not a number, so arithmetic on it needs a conversion
    ''' first. For example, CInt("2") gives 2, while CInt(" ") throws.
    ''' </summary>
    <Column(Storage:="_DEC_PLACES", DbType:="Char(1) NOT NULL")> _
    Public Property DEC_PLACES() As [String]
        Get
            Return Me._DEC_PLACES
        End Get
        Set(ByVal value As [String])
            If Me._DEC_PLACES <> value Then
                Me._DEC_PLACES = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' NET_ACCT_REAL, LOSS_ACCT_REAL and GAIN_ACCT_REAL are three independent account codes.
    ''' Nothing in the class requires them to differ or to be filled.
    ''' </summary>
    <Column(Storage:="_NET_ACCT_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property NET_ACCT_REAL() As [String]
        Get
            Return Me._NET_ACCT_REAL
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._NET_ACCT_REAL, value) = False Then
                Me._NET_ACCT_REAL = value
            End If
        End Set
    End Property

    <Column(Storage:="_LOSS_ACCT_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property LOSS_ACCT_REAL() As [String]
        Get
            Return Me._LOSS_ACCT_REAL
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._LOSS_ACCT_REAL, value) = False Then
                Me._LOSS_ACCT_REAL = value
            End If
        End Set
    End Property

    <Column(Storage:="_GAIN_ACCT_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property GAIN_ACCT_REAL() As [String]
        Get
            Return Me._GAIN_ACCT_REAL
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._GAIN_ACCT_REAL, value) = False Then
                Me._GAIN_ACCT_REAL = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' EURO_RATE is kept separately from RATE at the same precision. Setting one never changes the
    ''' other.
    ''' </summary>
    <Column(Storage:="_EURO_RATE", DbType:="Decimal(18,9) NOT NULL")> _
    Public Property EURO_RATE() As Decimal
        Get
            Return Me._EURO_RATE
        End Get
        Set(ByVal value As Decimal)
            If Me._EURO_RATE <> value Then
                Me._EURO_RATE = value
            End If
        End Set
    End Property
End Class

''' <summary>
''' Row of dbo.SSRFCNV. It carries every column of SSRFCND except CONV_DATE, plus PERIOD, RATE_2 to
''' RATE_6, CURRENCY, and a second set of NET, LOSS and GAIN accounts with the NON_REAL suffix. The
''' classes share no base type, so code handling both reads each one's properties separately.
''' </summary>
<Table(Name:="dbo.SSRFCNV")> _
Public Class SSRFCNV
    Private _SUN_DB As [String]

    Private _CODE As [String]

    ''' <summary>
    ''' PERIOD is an Integer and takes the place that CONV_DATE has in SSRFCND. No conversion
    ''' between the two exists in these classes.
    ''' </summary>
    Private _PERIOD As Integer

    Private _FROM_ACCT As [String]

    Private _LOOKUP As [String]

    Private _UPDATED As [String]

    Private _TO_ACCT As [String]

    Private _NAME As [String]

    Private _OPERATOR As [String]

    Private _RATE As Decimal

    Private _DEC_PLACES As [String]

    Private _NET_ACCT_REAL As [String]

    Private _LOSS_ACCT_REAL As [String]

    Private _GAIN_ACCT_REAL As [String]

    ''' <summary>
    ''' RATE_2 to RATE_6 add five rates alongside RATE, all with the same Decimal(18,9) mapping. The
    ''' class does not relate them to each other or to RATE.
    ''' </summary>
    Private _RATE_2 As Decimal

    Private _RATE_3 As Decimal

    Private _RATE_4 As Decimal

    Private _RATE_5 As Decimal

    Private _RATE_6 As Decimal

    ''' <summary>
    ''' CURRENCY is mapped as Char(15), the same width as the account columns, so a three-letter
    ''' value reads back followed by twelve spaces.
    ''' </summary>
    Private _CURRENCY As [String]

    ''' <summary>
    ''' The NON_REAL account fields mirror the three REAL ones above with the same width. They are
    ''' filled and set independently of them.
    ''' </summary>
    Private _NET_ACCT_NON_REAL As [String]

    Private _LOSS_ACCT_NON_REAL As [String]

    Private _GAIN_ACCT_NON_REAL As [String]

    Private _EURO_RATE As Decimal


    ''' <summary>
    ''' The empty constructor serves the same purpose as in the other two classes: LINQ to SQL
    ''' creates the object first and then writes the fields through Storage.
    ''' </summary>
    Public Sub New()

    End Sub


    <Column(Storage:="_SUN_DB", DbType:="Char(3) NOT NULL", CanBeNull:=False)> _
    Public Property SUN_DB() As [String]
        Get
            Return Me._SUN_DB
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._SUN_DB, value) = False Then
                Me._SUN_DB = value
            End If
        End Set
    End Property

    <Column(Storage:="_CODE", DbType:="Char(5) NOT NULL", CanBeNull:=False)> _
    Public Property CODE() As [String]
        Get
            Return Me._CODE
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._CODE, value) = False Then
                Me._CODE = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' PERIOD maps to Int NOT NULL, so every loaded row yields a number. The Integer setter stores
    ''' a new value only when it differs numerically.
    ''' </summary>
    <Column(Storage:="_PERIOD", DbType:="Int NOT NULL")> _
    Public Property PERIOD() As Integer
        Get
            Return Me._PERIOD
        End Get
        Set(ByVal value As Integer)
            If Me._PERIOD <> value Then
                Me._PERIOD = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' As in SSRFCND, FROM_ACCT and TO_ACCT are Char(15), and trailing spaces on values read back
    ''' make them unequal to trimmed text under the ordinal comparison.
    ''' </summary>
    <Column(Storage:="_FROM_ACCT", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property FROM_ACCT() As [String]
        Get
            Return Me._FROM_ACCT
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._FROM_ACCT, value) = False Then
                Me._FROM_ACCT = value
            End If
        End Set
    End Property

    <Column(Storage:="_LOOKUP", DbType:="Char(10) NOT NULL", CanBeNull:=False)> _
    Public Property LOOKUP() As [String]
        Get
            Return Me._LOOKUP
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._LOOKUP, value) = False Then
                Me._LOOKUP = value
            End If
        End Set
    End Property

    <Column(Storage:="_UPDATED", DbType:="Char(8) NOT NULL", CanBeNull:=False)> _
    Public Property UPDATED() As [String]
        Get
            Return Me._UPDATED
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._UPDATED, value) = False Then
                Me._UPDATED = value
            End If
        End Set
    End Property

    <Column(Storage:="_TO_ACCT", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property TO_ACCT() As [String]
        Get
            Return Me._TO_ACCT
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._TO_ACCT, value) = False Then
                Me._TO_ACCT = value
            End If
        End Set
    End Property

    <Column(Storage:="_NAME", DbType:="Char(30) NOT NULL", CanBeNull:=False)> _
    Public Property NAME() As [String]
        Get
            Return Me._NAME
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._NAME, value) = False Then
                Me._NAME = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' OPERATOR here has the same bracketed name, explicit column Name and Visual Basic string
    ''' comparison as in SSRFCND.
    ''' </summary>
    <Column(Name:="OPERATOR", Storage:="_OPERATOR", DbType:="Char(1) NOT NULL")> _
    Public Property [OPERATOR]() As [String]
        Get
            Return Me._OPERATOR
        End Get
        Set(ByVal value As [String])
            If Me._OPERATOR <> value Then
                Me._OPERATOR = value
            End If
        End Set
    End Property

    <Column(Storage:="_RATE", DbType:="Decimal(18,9) NOT NULL")> _
    Public Property RATE() As Decimal
        Get
            Return Me._RATE
        End Get
        Set(ByVal value As Decimal)
            If Me._RATE <> value Then
                Me._RATE = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' DEC_PLACES follows the same one-character text rules as in SSRFCND and needs conversion
    ''' before any numeric use.
    ''' </summary>
    <Column(Storage:="_DEC_PLACES", DbType:="Char(1) NOT NULL")> _
    Public Property DEC_PLACES() As [String]
        Get
            Return Me._DEC_PLACES
        End Get
        Set(ByVal value As [String])
            If Me._DEC_PLACES <> value Then
                Me._DEC_PLACES = value
            End If
        End Set
    End Property

    <Column(Storage:="_NET_ACCT_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property NET_ACCT_REAL() As [String]
        Get
            Return Me._NET_ACCT_REAL
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._NET_ACCT_REAL, value) = False Then
                Me._NET_ACCT_REAL = value
            End If
        End Set
    End Property

    <Column(Storage:="_LOSS_ACCT_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property LOSS_ACCT_REAL() As [String]
        Get
            Return Me._LOSS_ACCT_REAL
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._LOSS_ACCT_REAL, value) = False Then
                Me._LOSS_ACCT_REAL = value
            End If
        End Set
    End Property

    <Column(Storage:="_GAIN_ACCT_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property GAIN_ACCT_REAL() As [String]
        Get
            Return Me._GAIN_ACCT_REAL
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._GAIN_ACCT_REAL, value) = False Then
                Me._GAIN_ACCT_REAL = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each of RATE_2 to RATE_6 uses the numeric &lt;&gt; operator, so 2 and 2.000 count as the
    ''' same rate and the setter keeps whichever was held first.
    ''' </summary>
    <Column(Storage:="_RATE_2", DbType:="Decimal(18,9) NOT NULL")> _
    Public Property RATE_2() As Decimal
        Get
            Return Me._RATE_2
        End Get
        Set(ByVal value As Decimal)
            If Me._RATE_2 <> value Then
                Me._RATE_2 = value
            End If
        End Set
    End Property

    <Column(Storage:="_RATE_3", DbType:="Decimal(18,9) NOT NULL")> _
    Public Property RATE_3() As Decimal
        Get
            Return Me._RATE_3
        End Get
        Set(ByVal value As Decimal)
            If Me._RATE_3 <> value Then
                Me._RATE_3 = value
            End If
        End Set
    End Property

    <Column(Storage:="_RATE_4", DbType:="Decimal(18,9) NOT NULL")> _
    Public Property RATE_4() As Decimal
        Get
            Return Me._RATE_4
        End Get
        Set(ByVal value As Decimal)
            If Me._RATE_4 <> value Then
                Me._RATE_4 = value
            End If
        End Set
    End Property

    <Column(Storage:="_RATE_5", DbType:="Decimal(18,9) NOT NULL")> _
    Public Property RATE_5() As Decimal
        Get
            Return Me._RATE_5
        End Get
        Set(ByVal value As Decimal)
            If Me._RATE_5 <> value Then
                Me._RATE_5 = value
            End If
        End Set
    End Property

    <Column(Storage:="_RATE_6", DbType:="Decimal(18,9) NOT NULL")> _
    Public Property RATE_6() As Decimal
        Get
            Return Me._RATE_6
        End Get
        Set(ByVal value As Decimal)
            If Me._RATE_6 <> value Then
                Me._RATE_6 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' CURRENCY is compared ordinally in the setter, so "eur" and "EUR" count as different and the
    ''' new casing is stored.
    ''' </summary>
    <Column(Storage:="_CURRENCY", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property CURRENCY() As [String]
        Get
            Return Me._CURRENCY
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._CURRENCY, value) = False Then
                Me._CURRENCY = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' NET_ACCT_NON_REAL, LOSS_ACCT_NON_REAL and GAIN_ACCT_NON_REAL follow the same Char(15)
    ''' padding and setter rules as their REAL counterparts.
    ''' </summary>
    <Column(Storage:="_NET_ACCT_NON_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property NET_ACCT_NON_REAL() As [String]
        Get
            Return Me._NET_ACCT_NON_REAL
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._NET_ACCT_NON_REAL, value) = False Then
                Me._NET_ACCT_NON_REAL = value
            End If
        End Set
    End Property

    <Column(Storage:="_LOSS_ACCT_NON_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property LOSS_ACCT_NON_REAL() As [String]
        Get
            Return Me._LOSS_ACCT_NON_REAL
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._LOSS_ACCT_NON_REAL, value) = False Then
                Me._LOSS_ACCT_NON_REAL = value
            End If
        End Set
    End Property

    <Column(Storage:="_GAIN_ACCT_NON_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property GAIN_ACCT_NON_REAL() As [String]
        Get
            Return Me._GAIN_ACCT_NON_REAL
        End Get
        Set(ByVal value As [String])
            If [String].Equals(Me._GAIN_ACCT_NON_REAL, value) = False Then
                Me._GAIN_ACCT_NON_REAL = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' EURO_RATE has the same Decimal(18,9) mapping in both conversion classes, so a value copied
    ''' from an SSRFCND row to an SSRFCNV row keeps all nine fraction digits.
    ''' </summary>
    <Column(Storage:="_EURO_RATE", DbType:="Decimal(18,9) NOT NULL")> _
    Public Property EURO_RATE() As Decimal
        Get
            Return Me._EURO_RATE
        End Get
        Set(ByVal value As Decimal)
            If Me._EURO_RATE <> value Then
                Me._EURO_RATE = value
            End If
        End Set
    End Property
End Class
