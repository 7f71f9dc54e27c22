' Holds one page of an item's multi-level structure as a CSLA child object, keyed by item code
' plus page number. Each row has nine numbered slots, each with an item code, a location and a
' quantity, plus a SubTotals string. A row is created empty through NewASTC or read from the
' current reader row through GetASTC. It is saved by the owning list, which calls DeleteSelf,
' Insert or Update with an open connection and the parent AST. The parent's _DTB value becomes the
' first parameter of every stored procedure call. Insert and Update send an identical parameter
' set to the same insert-or-update procedure, so both save paths write the row the same way.
Imports System.Data.SqlClient
Imports Csla
Imports Csla.Validation

Namespace PI

<Serializable()> _
Public Class ASTC
    Inherits BusinessBase(Of ASTC)

#Region " Business Methods "


    Public Const RES_SchemaASTC As String = "SCHEMAASTC"

    ''' <summary>
    ''' The save and delete commands do not read this field; they take the database value from
    ''' parent._DTB instead.
    ''' </summary>
    Private _DTB As String = String.Empty 'NOT NULL,
    ''' <summary>
    ''' Together with _page, this forms the row key that GetIdValue and CompareTo are built from. It
    ''' is set only by a constructor or by FetchObject, and no setter exists.
    ''' </summary>
    Private _itemCode As String = String.Empty 'NOT NULL,
    Private _page As Short = 0 'NOT NULL,

    ''' <summary>
    ''' Slots 1 to 9 all follow one pattern: item code, location and quantity for that slot. They
    ''' map to the columns ITEM_CODE_Ln, LOCATION_Ln and QUANTITY_Ln in both FetchObject and
    ''' AddInsertParameters.
    ''' </summary>
    Private _itemCodeL1 As String = String.Empty 'NULL,
    Private _locationL1 As String = String.Empty 'NOT NULL,
    Private _quantityL1 As Decimal = 0 'NULL,

    Private _itemCodeL2 As String = String.Empty 'NULL,
    Private _locationL2 As String = String.Empty 'NOT NULL,
    Private _quantityL2 As Decimal = 0 'NULL,

    Private _itemCodeL3 As String = String.Empty 'NULL,
    Private _locationL3 As String = String.Empty 'NOT NULL,
    Private _quantityL3 As Decimal = 0 'NULL,

    Private _itemCodeL4 As String = String.Empty 'NULL,
    Private _locationL4 As String = String.Empty 'NOT NULL,
    Private _quantityL4 As Decimal = 0 'NULL,

    Private _itemCodeL5 As String = String.Empty 'NULL,
    Private _locationL5 As String = String.Empty 'NOT NULL,
    Private _quantityL5 As Decimal = 0 'NULL,

    Private _itemCodeL6 As String = String.Empty 'NULL,
    Private _locationL6 As String = String.Empty 'NOT NULL,
    Private _quantityL6 As Decimal = 0 'NULL,

    Private _itemCodeL7 As String = String.Empty 'NULL,
    Private _locationL7 As String = String.Empty 'NOT NULL,
    Private _quantityL7 As Decimal = 0 'NULL,

    Private _itemCodeL8 As String = String.Empty 'NULL,
    Private _locationL8 As String = String.Empty 'NOT NULL,
    Private _quantityL8 As Decimal = 0 'NULL,


    Private _itemCodeL9 As String = String.Empty 'NULL,
    Private _locationL9 As String = String.Empty 'NOT NULL,
    Private _quantityL9 As Decimal = 0 'NULL,

    ''' <summary>
    ''' Kept as plain text; nothing in this class sums the slot quantities into it.
    ''' </summary>
    Private _subTotals As String = String.Empty 'NOT NULL,

#Region " Properties and Methods "

    ''' <summary>
    ''' Marks the key as a primary key and not an identity column for data-binding designers. There
    ''' is no setter, so the key cannot change after creation.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property ItemCode() As String
        Get
            ' With the second argument True, CSLA throws a security exception instead of returning
            ' False when the current user may not read the property.
            CanReadProperty("ItemCode", True)
            Return _itemCode
        End Get
    End Property

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Page() As Short
        Get
            CanReadProperty("Page", True)
            Return _page
        End Get
    End Property

    Public Property ItemCodeL1() As String
        Get
            CanReadProperty("ItemCodeL1", True)
            Return _itemCodeL1
        End Get
        Set(ByVal Value As String)
            ' Throws on a denied write before any field changes, so a refused assignment leaves
            ' the object untouched.
            CanWriteProperty("ItemCodeL1", True)
            ' Nothing is turned into an empty string so that the Equals call below never runs on a
            ' null and the stored value stays non-null.
            If Value Is Nothing Then Value = String.Empty
            ' PropertyHasChanged runs only on a real change. It marks the object dirty, rechecks
            ' rules for this property and raises change notification. Assigning the current value
            ' leaves IsDirty alone, so Insert and Update will still skip the row.
            If Not _itemCodeL1.Equals(Value) Then
                _itemCodeL1 = Value
                PropertyHasChanged("ItemCodeL1")
            End If
        End Set
    End Property


    Public Property LocationL1() As String
        Get
            CanReadProperty("LocationL1", True)
            Return _locationL1
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("LocationL1", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _locationL1.Equals(Value) Then
                _locationL1 = Value
                PropertyHasChanged("LocationL1")
            End If
        End Set
    End Property

    Public Property QuantityL1() As Decimal
        Get
            CanReadProperty("QuantityL1", True)
            Return _quantityL1
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("QuantityL1", True)
            ' Decimal is a value type, so no null check is needed. Equals compares numerically:
            ' setting 1.00 when 1.0 is stored counts as no change, and the stored value keeps its
            ' old scale.
            If Not _quantityL1.Equals(Value) Then
                _quantityL1 = Value
                PropertyHasChanged("QuantityL1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Slot 2 uses the same rules as slot 1: authorization check, null turned into empty, and a
    ''' change event only on a differing value.
    ''' </summary>
    Public Property ItemCodeL2() As String
        Get
            CanReadProperty("ItemCodeL2", True)
            Return _itemCodeL2
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ItemCodeL2", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _itemCodeL2.Equals(Value) Then
                _itemCodeL2 = Value
                PropertyHasChanged("ItemCodeL2")
            End If
        End Set
    End Property

    Public Property LocationL2() As String
        Get
            CanReadProperty("LocationL2", True)
            Return _locationL2
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("LocationL2", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _locationL2.Equals(Value) Then
                _locationL2 = Value
                PropertyHasChanged("LocationL2")
            End If
        End Set
    End Property

    Public Property QuantityL2() As Decimal
        Get
            CanReadProperty("QuantityL2", True)
            Return _quantityL2
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("QuantityL2", True)
            If Not _quantityL2.Equals(Value) Then
                _quantityL2 = Value
                PropertyHasChanged("QuantityL2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Slot 3; its setters differ from slot 1 only in field and property names.
    ''' </summary>
    Public Property ItemCodeL3() As String
        Get
            CanReadProperty("ItemCodeL3", True)
            Return _itemCodeL3
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ItemCodeL3", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _itemCodeL3.Equals(Value) Then
                _itemCodeL3 = Value
                PropertyHasChanged("ItemCodeL3")
            End If
        End Set
    End Property

    Public Property LocationL3() As String
        Get
            CanReadProperty("LocationL3", True)
            Return _locationL3
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("LocationL3", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _locationL3.Equals(Value) Then
                _locationL3 = Value
                PropertyHasChanged("LocationL3")
            End If
        End Set
    End Property

    Public Property QuantityL3() As Decimal
        Get
            CanReadProperty("QuantityL3", True)
            Return _quantityL3
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("QuantityL3", True)
            If Not _quantityL3.Equals(Value) Then
                _quantityL3 = Value
                PropertyHasChanged("QuantityL3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Slot 4; the property name passed to the CSLA calls must match the property itself for
    ''' authorization and rule lookups to work.
    ''' </summary>
    Public Property ItemCodeL4() As String
        Get
            CanReadProperty("ItemCodeL4", True)
            Return _itemCodeL4
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ItemCodeL4", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _itemCodeL4.Equals(Value) Then
                _itemCodeL4 = Value
                PropertyHasChanged("ItemCodeL4")
            End If
        End Set
    End Property

    Public Property LocationL4() As String
        Get
            CanReadProperty("LocationL4", True)
            Return _locationL4
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("LocationL4", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _locationL4.Equals(Value) Then
                _locationL4 = Value
                PropertyHasChanged("LocationL4")
            End If
        End Set
    End Property

    Public Property QuantityL4() As Decimal
        Get
            CanReadProperty("QuantityL4", True)
            Return _quantityL4
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("QuantityL4", True)
            If Not _quantityL4.Equals(Value) Then
                _quantityL4 = Value
                PropertyHasChanged("QuantityL4")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Slot 5, same pattern as slot 1.
    ''' </summary>
    Public Property ItemCodeL5() As String
        Get
            CanReadProperty("ItemCodeL5", True)
            Return _itemCodeL5
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ItemCodeL5", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _itemCodeL5.Equals(Value) Then
                _itemCodeL5 = Value
                PropertyHasChanged("ItemCodeL5")
            End If
        End Set
    End Property

    Public Property LocationL5() As String
        Get
            CanReadProperty("LocationL5", True)
            Return _locationL5
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("LocationL5", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _locationL5.Equals(Value) Then
                _locationL5 = Value
                PropertyHasChanged("LocationL5")
            End If
        End Set
    End Property

    Public Property QuantityL5() As Decimal
        Get
            CanReadProperty("QuantityL5", True)
            Return _quantityL5
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("QuantityL5", True)
            If Not _quantityL5.Equals(Value) Then
                _quantityL5 = Value
                PropertyHasChanged("QuantityL5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Slot 6, same pattern as slot 1.
    ''' </summary>
    Public Property ItemCodeL6() As String
        Get
            CanReadProperty("ItemCodeL6", True)
            Return _itemCodeL6
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ItemCodeL6", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _itemCodeL6.Equals(Value) Then
                _itemCodeL6 = Value
                PropertyHasChanged("ItemCodeL6")
            End If
        End Set
    End Property

    Public Property LocationL6() As String
        Get
            CanReadProperty("LocationL6", True)
            Return _locationL6
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("LocationL6", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _locationL6.Equals(Value) Then
                _locationL6 = Value
                PropertyHasChanged("LocationL6")
            End If
        End Set
    End Property

    Public Property QuantityL6() As Decimal
        Get
            CanReadProperty("QuantityL6", True)
            Return _quantityL6
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("QuantityL6", True)
            If Not _quantityL6.Equals(Value) Then
                _quantityL6 = Value
                PropertyHasChanged("QuantityL6")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Slot 7, same pattern as slot 1.
    ''' </summary>
    Public Property ItemCodeL7() As String
        Get
            CanReadProperty("ItemCodeL7", True)
            Return _itemCodeL7
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ItemCodeL7", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _itemCodeL7.Equals(Value) Then
                _itemCodeL7 = Value
                PropertyHasChanged("ItemCodeL7")
            End If
        End Set
    End Property

    Public Property LocationL7() As String
        Get
            CanReadProperty("LocationL7", True)
            Return _locationL7
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("LocationL7", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _locationL7.Equals(Value) Then
                _locationL7 = Value
                PropertyHasChanged("LocationL7")
            End If
        End Set
    End Property

    Public Property QuantityL7() As Decimal
        Get
            CanReadProperty("QuantityL7", True)
            Return _quantityL7
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("QuantityL7", True)
            If Not _quantityL7.Equals(Value) Then
                _quantityL7 = Value
                PropertyHasChanged("QuantityL7")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Slot 8, same pattern as slot 1.
    ''' </summary>
    Public Property ItemCodeL8() As String
        Get
            CanReadProperty("ItemCodeL8", True)
            Return _itemCodeL8
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ItemCodeL8", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _itemCodeL8.Equals(Value) Then
                _itemCodeL8 = Value
                PropertyHasChanged("ItemCodeL8")
            End If
        End Set
    End Property

    Public Property LocationL8() As String
        Get
            CanReadProperty("LocationL8", True)
            Return _locationL8
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("LocationL8", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _locationL8.Equals(Value) Then
                _locationL8 = Value
                PropertyHasChanged("LocationL8")
            End If
        End Set
    End Property

    Public Property QuantityL8() As Decimal
        Get
            CanReadProperty("QuantityL8", True)
            Return _quantityL8
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("QuantityL8", True)
            If Not _quantityL8.Equals(Value) Then
                _quantityL8 = Value
                PropertyHasChanged("QuantityL8")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Slot 9 is the last slot; FetchObject, AddInsertParameters and the table columns all stop at
    ''' this level.
    ''' </summary>
    Public Property ItemCodeL9() As String
        Get
            CanReadProperty("ItemCodeL9", True)
            Return _itemCodeL9
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ItemCodeL9", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _itemCodeL9.Equals(Value) Then
                _itemCodeL9 = Value
                PropertyHasChanged("ItemCodeL9")
            End If
        End Set
    End Property

    Public Property LocationL9() As String
        Get
            CanReadProperty("LocationL9", True)
            Return _locationL9
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("LocationL9", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _locationL9.Equals(Value) Then
                _locationL9 = Value
                PropertyHasChanged("LocationL9")
            End If
        End Set
    End Property

    Public Property QuantityL9() As Decimal
        Get
            CanReadProperty("QuantityL9", True)
            Return _quantityL9
        End Get
        Set(ByVal Value As Decimal)
            CanWriteProperty("QuantityL9", True)
            If Not _quantityL9.Equals(Value) Then
                _quantityL9 = Value
                PropertyHasChanged("QuantityL9")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The row's last string column; it follows the same null and change rules as the slot strings.
    ''' </summary>
    Public Property SubTotals() As String
        Get
            CanReadProperty("SubTotals", True)
            Return _subTotals
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("SubTotals", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _subTotals.Equals(Value) Then
                _subTotals = Value
                PropertyHasChanged("SubTotals")
            End If
        End Set
    End Property

#End Region

#End Region

    Protected Overrides Function GetIdValue() As Object
        ' Builds the identity text from the key. For example, item "A100" on page 3 gives
        ' "A100:3". CSLA uses this value for Equals and GetHashCode, so two rows with the same
        ' item and page count as the same object.
        Return String.Format("{0}:{1}", _itemCode, _page)

    End Function

    Public Function CompareTo(ByVal ID As Object) As Integer
        ' The first match is the text before the first colon (the ^[^\:]* branch). For "A100:3"
        ' this is "A100".
        Dim OtherKey1 As String = Text.RegularExpressions.Regex.Match _
               (ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString

        ' NextMatch picks up the text following the colon (the lookbehind branch). For "A100:3"
        ' this is "3". The ID is expected in the same form that GetIdValue produces.
        Dim OtherKey2 As String = Text.RegularExpressions.Regex.Match _
               (ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch().ToString

        ' Orders by item code first, using VB string comparison, and looks at the page only when
        ' the codes are equal.
        If _itemCode < OtherKey1 Then
            Return -1
        ElseIf _itemCode > OtherKey1 Then
            Return 1
        ElseIf _page < OtherKey2 Then
            Return -1
        ElseIf _page > OtherKey2 Then
            Return 1
        Else
            Return 0
        End If
    End Function

#Region " Validation Rules "

    Private Sub AddSharedCommonRules()
    End Sub

    Protected Overrides Sub AddBusinessRules()
        ' Adds this class's rules before calling the base, so both sets are registered when CSLA
        ' prepares validation for the type.
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub

#End Region

#Region " Factory Methods "

    ''' <summary>
    ''' Friend, so only code in this assembly can create rows. By CSLA default a new row starts out
    ''' new and dirty, so the list's next Update sends it through Insert.
    ''' </summary>
    Friend Shared Function NewASTC(ByVal itemCode As String, ByVal page As Short) As ASTC
        Return New ASTC(itemCode, page)
    End Function

    Friend Shared Function GetASTC(ByVal dr As Data.SafeDataReader) As ASTC
        Return New ASTC(dr)
    End Function

    Private Sub New(ByVal itemCode As String, ByVal page As Short)
        _itemCode = itemCode
        _page = page
        ' Rules are checked as soon as the key is set, so a bound form sees the broken-rule state
        ' of a fresh row right away.
        ValidationRules.CheckRules()
        ' As a child, the row cannot be saved on its own; its save is driven by ASTCList.Update.
        MarkAsChild()
    End Sub

    Private Sub New(ByVal dr As Data.SafeDataReader)
        ' Marked as a child before loading, so the loaded row is never treated as a stand-alone
        ' root object.
        MarkAsChild()
        Fetch(dr)
    End Sub
    
    Private Sub Fetch(ByVal dr As Data.SafeDataReader)
        ' FetchObject writes the fields directly, skipping the setters, so loading raises no
        ' change events.
        FetchObject(dr)
        ' MarkOld clears the new and dirty flags set on construction. A freshly read row is then
        ' written back only if a setter later changes it.
        MarkOld()
        ' Rules run after loading so that broken-rule state reflects the stored values.
        ValidationRules.CheckRules()
    End Sub

    Private Sub FetchObject(ByVal dr As Data.SafeDataReader)
        ' Reads only the reader's current row; the caller must already have advanced the reader
        ' with Read. Strings are trimmed so setters and CompareTo work with the bare codes;
        ' numeric columns are taken as they are.
        _itemCode = dr.GetString("ITEM_CODE").Trim
        _page = dr.GetInt16("PAGE")

        _itemCodeL1 = dr.GetString("ITEM_CODE_L1").Trim
        _locationL1 = dr.GetString("LOCATION_L1").Trim
        _quantityL1 = dr.GetDecimal("QUANTITY_L1")

        _itemCodeL2 = dr.GetString("ITEM_CODE_L2").Trim
        _locationL2 = dr.GetString("LOCATION_L2").Trim
        _quantityL2 = dr.GetDecimal("QUANTITY_L2")

        _itemCodeL3 = dr.GetString("ITEM_CODE_L3").Trim
        _locationL3 = dr.GetString("LOCATION_L3").Trim
        _quantityL3 = dr.GetDecimal("QUANTITY_L3")

        _itemCodeL4 = dr.GetString("ITEM_CODE_L4").Trim
        _locationL4 = dr.GetString("LOCATION_L4").Trim
        _quantityL4 = dr.GetDecimal("QUANTITY_L4")

        _itemCodeL5 = dr.GetString("ITEM_CODE_L5").Trim
        _locationL5 = dr.GetString("LOCATION_L5").Trim
        _quantityL5 = dr.GetDecimal("QUANTITY_L5")

        _itemCodeL6 = dr.GetString("ITEM_CODE_L6").Trim
        _locationL6 = dr.GetString("LOCATION_L6").Trim
        _quantityL6 = dr.GetDecimal("QUANTITY_L6")

        _itemCodeL7 = dr.GetString("ITEM_CODE_L7").Trim
        _locationL7 = dr.GetString("LOCATION_L7").Trim
        _quantityL7 = dr.GetDecimal("QUANTITY_L7")

        _itemCodeL8 = dr.GetString("ITEM_CODE_L8").Trim
        _locationL8 = dr.GetString("LOCATION_L8").Trim
        _quantityL8 = dr.GetDecimal("QUANTITY_L8")

        _itemCodeL9 = dr.GetString("ITEM_CODE_L9").Trim
        _locationL9 = dr.GetString("LOCATION_L9").Trim
        _quantityL9 = dr.GetDecimal("QUANTITY_L9")

        _subTotals = dr.GetString("SUB_TOTALS").Trim
    End Sub


    Friend Sub Insert(ByVal cn As SqlConnection, ByVal parent As AST)
        ' A row that is not dirty sends no command.
        If Not Me.IsDirty Then Return
        ExecuteInsert(cn, parent)
        ' Reached only after ExecuteNonQuery succeeds. If the command throws, the row stays new
        ' and dirty and is sent again on the next save.
        MarkOld()
    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlConnection, ByVal parent As AST)
        ' Runs on the caller's open connection. Using disposes only the command, and the
        ' connection stays open for the list's remaining rows.
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_AS_InsertUpdate"
            AddInsertParameters(cm, parent)

            cm.ExecuteNonQuery()
        End Using

    End Sub

    Private Sub AddInsertParameters(ByVal cm As SqlCommand, ByVal parent As AST)
        ' AddWithValue takes the SQL type from each .NET value: strings go as text, _page as a
        ' 16-bit integer and quantities as decimal. The database value comes from the parent, not
        ' from this row, so every child of one parent writes to the same database.
        cm.Parameters.AddWithValue("@SUN_DB", parent._DTB)
        cm.Parameters.AddWithValue("@ITEM_CODE", _itemCode)
        cm.Parameters.AddWithValue("@PAGE", _page)

        cm.Parameters.AddWithValue("@ITEM_CODE_L1", _itemCodeL1)
        cm.Parameters.AddWithValue("@LOCATION_L1", _locationL1)
        cm.Parameters.AddWithValue("@QUANTITY_L1", _quantityL1)

        cm.Parameters.AddWithValue("@ITEM_CODE_L2", _itemCodeL2)
        cm.Parameters.AddWithValue("@LOCATION_L2", _locationL2)
        cm.Parameters.AddWithValue("@QUANTITY_L2", _quantityL2)

        cm.Parameters.AddWithValue("@ITEM_CODE_L3", _itemCodeL3)
        cm.Parameters.AddWithValue("@LOCATION_L3", _locationL3)
        cm.Parameters.AddWithValue("@QUANTITY_L3", _quantityL3)

        cm.Parameters.AddWithValue("@ITEM_CODE_L4", _itemCodeL4)
        cm.Parameters.AddWithValue("@LOCATION_L4", _locationL4)
        cm.Parameters.AddWithValue("@QUANTITY_L4", _quantityL4)

        cm.Parameters.AddWithValue("@ITEM_CODE_L5", _itemCodeL5)
        cm.Parameters.AddWithValue("@LOCATION_L5", _locationL5)
        cm.Parameters.AddWithValue("@QUANTITY_L5", _quantityL5)

        cm.Parameters.AddWithValue("@ITEM_CODE_L6", _itemCodeL6)
        cm.Parameters.AddWithValue("@LOCATION_L6", _locationL6)
        cm.Parameters.AddWithValue("@QUANTITY_L6", _quantityL6)

        cm.Parameters.AddWithValue("@ITEM_CODE_L7", _itemCodeL7)
        cm.Parameters.AddWithValue("@LOCATION_L7", _locationL7)
        cm.Parameters.AddWithValue("@QUANTITY_L7", _quantityL7)

        cm.Parameters.AddWithValue("@ITEM_CODE_L8", _itemCodeL8)
        cm.Parameters.AddWithValue("@LOCATION_L8", _locationL8)
        cm.Parameters.AddWithValue("@QUANTITY_L8", _quantityL8)

        cm.Parameters.AddWithValue("@ITEM_CODE_L9", _itemCodeL9)
        cm.Parameters.AddWithValue("@LOCATION_L9", _locationL9)
        cm.Parameters.AddWithValue("@QUANTITY_L9", _quantityL9)
        cm.Parameters.AddWithValue("@SUB_TOTALS", _subTotals)

    End Sub


    Friend Sub Update(ByVal cn As SqlConnection, ByVal parent As AST)
        If Not Me.IsDirty Then Return
        If Me.IsDirty Then
            ExecuteUpdate(cn, parent)
            ' After the write, MarkOld clears the dirty flag so an unchanged row is skipped on the
            ' next save.
            MarkOld()
        End If
    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlConnection, ByVal parent As AST)
        ' Uses the same procedure and the same parameters as ExecuteInsert; the two paths send
        ' identical calls.
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_AS_InsertUpdate"
            AddInsertParameters(cm, parent)

            cm.ExecuteNonQuery()
        End Using

    End Sub

    Friend Sub DeleteSelf(ByVal cn As SqlConnection, ByVal parent As AST)
        ' if we're not dirty then don't update the database
        If Not Me.IsDirty Then Return

        ' if we are new then don't update the database
        If Me.IsNew Then Return
        ExecuteDelete(cn, parent)
        ' MarkNew records that the row is no longer stored. If it is added back, the list will
        ' send it through Insert.
        MarkNew()
    End Sub

    Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal parent As AST)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_AS_Delete"
            ' The delete is keyed only by the parent's database value, the item code and the page;
            ' the slot values are not sent.
            cm.Parameters.AddWithValue("@SUN_DB", parent._DTB)

            cm.Parameters.AddWithValue("@ITEM_CODE", _itemCode)
            cm.Parameters.AddWithValue("@PAGE", _page)

            cm.ExecuteNonQuery()
        End Using
    End Sub




#End Region
End Class
End Namespace
