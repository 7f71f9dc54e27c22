' Maps one row of the dbo.SSRFADB table to an object that LINQ to SQL can load, track and write
' back. LINQ to SQL fills the private fields directly through each column's Storage setting, so
' loading a row raises no events. Later edits go through the public setters. Each setter skips a
' value equal to the current one; otherwise it raises PropertyChanging, stores the value, then
' raises PropertyChanged with the column's name. SUN_DB and ADB_CODE together form the key that
' identifies the row.
Imports System.Data.Linq.Mapping

''' <summary>
''' The table name is used as written in generated SQL, so each Column attribute below must name a
''' storage field and a DbType that agree with dbo.SSRFADB.
''' </summary>
<Table(Name:="dbo.SSRFADB")>
Public Class SSRFADB
    Implements System.ComponentModel.INotifyPropertyChanged,
               System.ComponentModel.INotifyPropertyChanging

    ''' <summary>
    ''' Raised before a field changes. LINQ to SQL subscribes to this event to keep a copy of the
    ''' entity's original values, which it later compares to decide what to update.
    ''' </summary>
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' One shared instance with an empty property name serves every PropertyChanging call on every
    ''' object, so raising the event allocates nothing, but handlers cannot tell from it which
    ''' column is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Storage for the first key column. It stays Nothing on a new object until set, and LINQ to
    ''' SQL writes it directly when a row is read.
    ''' </summary>
    Private _SUN_DB As String

    Private _ADB_CODE As String

    Private _LOOKUP As String

    Private _UPDATED As String

    Private _ACCNT_CODE As String

    Private _ANAL_ADDR As String

    Private _PICK_METH As String

    Private _PRIORITY As String

    ''' <summary>
    ''' Starts at zero on a new object because Decimal is a value type, unlike the string fields,
    ''' which start as Nothing.
    ''' </summary>
    Private _MIN_ORDER As Decimal

    Private _LAST_TRAN As String

    Private _TRAN_PRES As String

    Private _ANAL_C0 As String

    Private _ANAL_C1 As String

    Private _ANAL_C2 As String

    Private _ANAL_C3 As String

    Private _ANAL_C4 As String

    Private _ANAL_C5 As String

    Private _ANAL_C6 As String

    Private _ANAL_C7 As String

    Private _ANAL_C8 As String

    Private _ANAL_C9 As String

    Private _CRED_LIM_BLOCK As String

    Private _DEF_POD_TYPE As String

#Region "Columns"

    ''' <summary>
    ''' IsPrimaryKey on both SUN_DB and ADB_CODE makes a composite key: the pair, not either value
    ''' alone, identifies a row, and LINQ to SQL uses both to find the row when it updates or
    ''' deletes this entity. Char(3) is fixed width, so shorter stored values come back padded with
    ''' trailing spaces.
    ''' </summary>
    <Column(Storage:="_SUN_DB", DbType:="Char(3) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property SUN_DB() As String
        Get
            Return Me._SUN_DB
        End Get
        Set(ByVal value As String)
            ' The static String.Equals is ordinal, case-sensitive and accepts Nothing on either
            ' side. So Nothing versus "" counts as a change, and so does a value that differs only
            ' in case or trailing spaces.
            If (Not String.Equals(Me._SUN_DB, value)) Then
                ' The changing notification comes before the assignment so that the copy LINQ to
                ' SQL takes as the original still holds the old value.
                Me.SendPropertyChanging()
                Me._SUN_DB = value
                Me.SendPropertyChanged("SUN_DB")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second half of the composite key, ten characters wide. Codes shorter than ten come back from
    ''' the database padded with spaces.
    ''' </summary>
    <Column(Storage:="_ADB_CODE", DbType:="Char(10) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property ADB_CODE() As String
        Get
            Return Me._ADB_CODE
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ADB_CODE, value)) Then
                Me.SendPropertyChanging()
                Me._ADB_CODE = value
                Me.SendPropertyChanged("ADB_CODE")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Char(10) is fixed width: "ABC" reads back as "ABC" followed by seven spaces. Because the
    ''' setter compares ordinally, assigning "ABC" again to a loaded object counts as a change and
    ''' raises both events.
    ''' </summary>
    <Column(Storage:="_LOOKUP", DbType:="Char(10) NOT NULL", CanBeNull:=False)> _
    Public Property LOOKUP() As String
        Get
            Return Me._LOOKUP
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._LOOKUP, value)) Then
                Me.SendPropertyChanging()
                Me._LOOKUP = value
                Me.SendPropertyChanged("LOOKUP")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as an eight-character string rather than a date type, so any ordering or parsing of it
    ''' is left to callers.
    ''' </summary>
    <Column(Storage:="_UPDATED", DbType:="Char(8) NOT NULL", CanBeNull:=False)> _
    Public Property UPDATED() As String
        Get
            Return Me._UPDATED
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._UPDATED, value)) Then
                Me.SendPropertyChanging()
                Me._UPDATED = value
                Me.SendPropertyChanged("UPDATED")
            End If
        End Set
    End Property

    <Column(Storage:="_ACCNT_CODE", DbType:="Char(10) NOT NULL", CanBeNull:=False)> _
    Public Property ACCNT_CODE() As String
        Get
            Return Me._ACCNT_CODE
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ACCNT_CODE, value)) Then
                Me.SendPropertyChanging()
                Me._ACCNT_CODE = value
                Me.SendPropertyChanged("ACCNT_CODE")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This mapping gives no CanBeNull, so LINQ to SQL applies its default for a String member, and
    ''' the setter compares with the VB operator instead of String.Equals.
    ''' </summary>
    <Column(Storage:="_ANAL_ADDR", DbType:="Char(1) NOT NULL")> _
    Public Property ANAL_ADDR() As String
        Get
            Return Me._ANAL_ADDR
        End Get
        Set(ByVal value As String)
            ' VB's string inequality treats Nothing as an empty string and follows the file's
            ' Option Compare mode. So assigning "" when the field holds Nothing counts as no
            ' change: the field stays Nothing and no events are raised.
            If (Me._ANAL_ADDR <> value) Then
                Me.SendPropertyChanging()
                Me._ANAL_ADDR = value
                Me.SendPropertyChanged("ANAL_ADDR")
            End If
        End Set
    End Property

    <Column(Storage:="_PICK_METH", DbType:="Char(1) NOT NULL")> _
    Public Property PICK_METH() As String
        Get
            Return Me._PICK_METH
        End Get
        Set(ByVal value As String)
            If (Me._PICK_METH <> value) Then
                Me.SendPropertyChanging()
                Me._PICK_METH = value
                Me.SendPropertyChanged("PICK_METH")
            End If
        End Set
    End Property

    <Column(Storage:="_PRIORITY", DbType:="Char(1) NOT NULL")> _
    Public Property PRIORITY() As String
        Get
            Return Me._PRIORITY
        End Get
        Set(ByVal value As String)
            If (Me._PRIORITY <> value) Then
                Me.SendPropertyChanging()
                Me._PRIORITY = value
                Me.SendPropertyChanged("PRIORITY")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The column holds up to thirteen digits before the point and five after it.
    ''' </summary>
    <Column(Storage:="_MIN_ORDER", DbType:="Decimal(18,5) NOT NULL")> _
    Public Property MIN_ORDER() As Decimal
        Get
            Return Me._MIN_ORDER
        End Get
        Set(ByVal value As Decimal)
            ' Decimal comparison is by value, so 1.5 and 1.50000 are equal, and setting one over
            ' the other raises no events even though their scales differ.
            If (Me._MIN_ORDER <> value) Then
                Me.SendPropertyChanging()
                Me._MIN_ORDER = value
                Me.SendPropertyChanged("MIN_ORDER")
            End If
        End Set
    End Property

    <Column(Storage:="_LAST_TRAN", DbType:="Char(8) NOT NULL", CanBeNull:=False)> _
    Public Property LAST_TRAN() As String
        Get
            Return Me._LAST_TRAN
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._LAST_TRAN, value)) Then
                Me.SendPropertyChanging()
                Me._LAST_TRAN = value
                Me.SendPropertyChanged("LAST_TRAN")
            End If
        End Set
    End Property

    <Column(Storage:="_TRAN_PRES", DbType:="Char(1) NOT NULL")> _
    Public Property TRAN_PRES() As String
        Get
            Return Me._TRAN_PRES
        End Get
        Set(ByVal value As String)
            If (Me._TRAN_PRES <> value) Then
                Me.SendPropertyChanging()
                Me._TRAN_PRES = value
                Me.SendPropertyChanged("TRAN_PRES")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ANAL_C0 through ANAL_C9 all share one shape: fifteen fixed-width characters, non-null, with
    ''' the same ordinal compare-and-notify setter. A value stored in any of them reads back padded
    ''' to fifteen characters.
    ''' </summary>
    <Column(Storage:="_ANAL_C0", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property ANAL_C0() As String
        Get
            Return Me._ANAL_C0
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ANAL_C0, value)) Then
                Me.SendPropertyChanging()
                Me._ANAL_C0 = value
                Me.SendPropertyChanged("ANAL_C0")
            End If
        End Set
    End Property

    <Column(Storage:="_ANAL_C1", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property ANAL_C1() As String
        Get
            Return Me._ANAL_C1
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ANAL_C1, value)) Then
                Me.SendPropertyChanging()
                Me._ANAL_C1 = value
                Me.SendPropertyChanged("ANAL_C1")
            End If
        End Set
    End Property

    <Column(Storage:="_ANAL_C2", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property ANAL_C2() As String
        Get
            Return Me._ANAL_C2
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ANAL_C2, value)) Then
                Me.SendPropertyChanging()
                Me._ANAL_C2 = value
                Me.SendPropertyChanged("ANAL_C2")
            End If
        End Set
    End Property

    <Column(Storage:="_ANAL_C3", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property ANAL_C3() As String
        Get
            Return Me._ANAL_C3
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ANAL_C3, value)) Then
                Me.SendPropertyChanging()
                Me._ANAL_C3 = value
                Me.SendPropertyChanged("ANAL_C3")
            End If
        End Set
    End Property

    <Column(Storage:="_ANAL_C4", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property ANAL_C4() As String
        Get
            Return Me._ANAL_C4
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ANAL_C4, value)) Then
                Me.SendPropertyChanging()
                Me._ANAL_C4 = value
                Me.SendPropertyChanged("ANAL_C4")
            End If
        End Set
    End Property

    <Column(Storage:="_ANAL_C5", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property ANAL_C5() As String
        Get
            Return Me._ANAL_C5
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ANAL_C5, value)) Then
                Me.SendPropertyChanging()
                Me._ANAL_C5 = value
                Me.SendPropertyChanged("ANAL_C5")
            End If
        End Set
    End Property

    <Column(Storage:="_ANAL_C6", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property ANAL_C6() As String
        Get
            Return Me._ANAL_C6
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ANAL_C6, value)) Then
                Me.SendPropertyChanging()
                Me._ANAL_C6 = value
                Me.SendPropertyChanged("ANAL_C6")
            End If
        End Set
    End Property

    <Column(Storage:="_ANAL_C7", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property ANAL_C7() As String
        Get
            Return Me._ANAL_C7
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ANAL_C7, value)) Then
                Me.SendPropertyChanging()
                Me._ANAL_C7 = value
                Me.SendPropertyChanged("ANAL_C7")
            End If
        End Set
    End Property

    <Column(Storage:="_ANAL_C8", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property ANAL_C8() As String
        Get
            Return Me._ANAL_C8
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ANAL_C8, value)) Then
                Me.SendPropertyChanging()
                Me._ANAL_C8 = value
                Me.SendPropertyChanged("ANAL_C8")
            End If
        End Set
    End Property

    <Column(Storage:="_ANAL_C9", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property ANAL_C9() As String
        Get
            Return Me._ANAL_C9
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ANAL_C9, value)) Then
                Me.SendPropertyChanging()
                Me._ANAL_C9 = value
                Me.SendPropertyChanged("ANAL_C9")
            End If
        End Set
    End Property

    <Column(Storage:="_CRED_LIM_BLOCK", DbType:="Char(1) NOT NULL")> _
    Public Property CRED_LIM_BLOCK() As String
        Get
            Return Me._CRED_LIM_BLOCK
        End Get
        Set(ByVal value As String)
            ' Like the other single-character columns, this setter uses the VB operator, so
            ' Nothing and "" are not told apart here.
            If (Me._CRED_LIM_BLOCK <> value) Then
                Me.SendPropertyChanging()
                Me._CRED_LIM_BLOCK = value
                Me.SendPropertyChanged("CRED_LIM_BLOCK")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Five characters wide and compared ordinally. A padded value read from the database and the
    ''' same text assigned without padding therefore count as different.
    ''' </summary>
    <Column(Storage:="_DEF_POD_TYPE", DbType:="Char(5) NOT NULL", CanBeNull:=False)> _
    Public Property DEF_POD_TYPE() As String
        Get
            Return Me._DEF_POD_TYPE
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._DEF_POD_TYPE, value)) Then
                Me.SendPropertyChanging()
                Me._DEF_POD_TYPE = value
                Me.SendPropertyChanged("DEF_POD_TYPE")
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Raises the shared, name-less changing event. It is Overridable so a subclass can add work,
    ''' but every setter relies on it to notify listeners before the field is written.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the hidden delegate field VB generates for the event. It is
        ' Nothing when no handler is attached, and then nothing is raised.
        If (Not Me.PropertyChangingEvent Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Passes the column's property name so listeners can refresh just that value. Every setter
    ''' calls it only after the field already holds the new value.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Not Me.PropertyChangedEvent Is Nothing) Then
            ' Unlike the changing event, a new args object is built on each call because each one
            ' carries the name of the property that changed. When no handler is attached, none is
            ' created.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
