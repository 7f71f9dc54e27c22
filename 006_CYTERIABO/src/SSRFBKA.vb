' Maps each row of the dbo.SSRFBKA table to one object for LINQ to SQL. A row is identified by
' SUN_DB, BANK_CODE and BANK_SEQUENCE together, so one BANK_CODE can occur in several rows that
' differ only in BANK_SEQUENCE. Every column is text except TRANS_LIMIT, which is a decimal. Each
' setter compares old and new value, then raises PropertyChanging through SendPropertyChanging,
' writes the field, and raises PropertyChanged with the property name through SendPropertyChanged;
' an equal value skips all three steps. Rows loaded by LINQ to SQL go straight into the private
' fields named in each Storage setting, so loading raises no events.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions

<Table(Name:="dbo.SSRFBKA")> _
Public Class SSRFBKA
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' This single name-less argument object is reused for every PropertyChanging notification of
    ''' every instance. As a result, listeners cannot tell which column is about to change, and no
    ''' allocation happens per assignment.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _SUN_DB As String

    Private _BANK_CODE As String

    Private _BANK_SEQUENCE As String

    Private _LOOKUP As String

    Private _UPDATED As String

    Private _BANK As String

    Private _BRANCH As String

    Private _SORT_CODE As String

    Private _ACC_NAME As String

    Private _ACC_NUM As String

    ''' <summary>
    ''' This is the only value-type field, so a new object starts with 0 rather than Nothing. That 0
    ''' is what gets inserted if TRANS_LIMIT is never assigned.
    ''' </summary>
    Private _TRANS_LIMIT As Decimal

    Private _TRANS_REF As String

    Private _FIRST_PAYMENT As String

    Private _COMMENTS As String

    Private _ADDRESS_CODE As String

    ''' <summary>
    ''' LINQ to SQL needs this parameterless constructor to build one object per row returned by a
    ''' query.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Char columns are returned padded with trailing spaces to their declared width. A key such as
    ''' "AB" comes back from this Char(3) column as "AB ", so lookups and comparisons in code must
    ''' allow for the padding.
    ''' </summary>
    <Column(Storage:="_SUN_DB", DbType:="Char(3) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property SUN_DB() As String
        Get
            Return Me._SUN_DB
        End Get
        Set(ByVal value As String)
            ' A field that is still Nothing and an empty string compare unequal here, so a first
            ' assignment of "" on a new object still raises both events.
            If (String.Equals(Me._SUN_DB, value) = False) Then
                ' The changing notification must come before the field is written so a tracker
                ' listening to it can still copy the old value; reversing the order would lose the
                ' original.
                Me.SendPropertyChanging()
                Me._SUN_DB = value
                Me.SendPropertyChanged("SUN_DB")
            End If
        End Set
    End Property

    <Column(Storage:="_BANK_CODE", DbType:="Char(15) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property BANK_CODE() As String
        Get
            Return Me._BANK_CODE
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._BANK_CODE, value) = False) Then
                Me.SendPropertyChanging()
                Me._BANK_CODE = value
                Me.SendPropertyChanged("BANK_CODE")
            End If
        End Set
    End Property

    ''' <summary>
    ''' BANK_SEQUENCE is text, so it sorts by characters: "10" comes before "9" unless the values
    ''' are padded to equal width.
    ''' </summary>
    <Column(Storage:="_BANK_SEQUENCE", DbType:="Char(5) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property BANK_SEQUENCE() As String
        Get
            Return Me._BANK_SEQUENCE
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._BANK_SEQUENCE, value) = False) Then
                Me.SendPropertyChanging()
                Me._BANK_SEQUENCE = value
                Me.SendPropertyChanged("BANK_SEQUENCE")
            End If
        End Set
    End Property

    <Column(Storage:="_LOOKUP", DbType:="Char(10) NOT NULL", CanBeNull:=False)> _
    Public Property LOOKUP() As String
        Get
            Return Me._LOOKUP
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._LOOKUP, value) = False) Then
                Me.SendPropertyChanging()
                Me._LOOKUP = value
                Me.SendPropertyChanged("LOOKUP")
            End If
        End Set
    End Property

    <Column(Storage:="_UPDATED", DbType:="Char(8) NOT NULL", CanBeNull:=False)> _
    Public Property UPDATED() As String
        Get
            Return Me._UPDATED
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._UPDATED, value) = False) Then
                Me.SendPropertyChanging()
                Me._UPDATED = value
                Me.SendPropertyChanged("UPDATED")
            End If
        End Set
    End Property

    <Column(Storage:="_BANK", DbType:="Char(25) NOT NULL", CanBeNull:=False)> _
    Public Property BANK() As String
        Get
            Return Me._BANK
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._BANK, value) = False) Then
                Me.SendPropertyChanging()
                Me._BANK = value
                Me.SendPropertyChanged("BANK")
            End If
        End Set
    End Property

    <Column(Storage:="_BRANCH", DbType:="Char(25) NOT NULL", CanBeNull:=False)> _
    Public Property BRANCH() As String
        Get
            Return Me._BRANCH
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._BRANCH, value) = False) Then
                Me.SendPropertyChanging()
                Me._BRANCH = value
                Me.SendPropertyChanged("BRANCH")
            End If
        End Set
    End Property

    <Column(Storage:="_SORT_CODE", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property SORT_CODE() As String
        Get
            Return Me._SORT_CODE
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._SORT_CODE, value) = False) Then
                Me.SendPropertyChanging()
                Me._SORT_CODE = value
                Me.SendPropertyChanged("SORT_CODE")
            End If
        End Set
    End Property

    <Column(Storage:="_ACC_NAME", DbType:="Char(35) NOT NULL", CanBeNull:=False)> _
    Public Property ACC_NAME() As String
        Get
            Return Me._ACC_NAME
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ACC_NAME, value) = False) Then
                Me.SendPropertyChanging()
                Me._ACC_NAME = value
                Me.SendPropertyChanged("ACC_NAME")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts a string of any length and does not check it against the Char(34) width;
    ''' only the comparison with the stored value decides whether events fire.
    ''' </summary>
    <Column(Storage:="_ACC_NUM", DbType:="Char(34) NOT NULL", CanBeNull:=False)> _
    Public Property ACC_NUM() As String
        Get
            Return Me._ACC_NUM
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ACC_NUM, value) = False) Then
                Me.SendPropertyChanging()
                Me._ACC_NUM = value
                Me.SendPropertyChanged("ACC_NUM")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal(18,3) keeps three decimal places, so a value of 12.3456 is stored by SQL Server as
    ''' 12.346. The object keeps 12.3456 until it is loaded again.
    ''' </summary>
    <Column(Storage:="_TRANS_LIMIT", DbType:="Decimal(18,3) NOT NULL")> _
    Public Property TRANS_LIMIT() As Decimal
        Get
            Return Me._TRANS_LIMIT
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality ignores trailing zeros, so assigning 5.0 over a stored 5.000 is no
            ' change and raises no events.
            If ((Me._TRANS_LIMIT = value) = False) Then
                Me.SendPropertyChanging()
                Me._TRANS_LIMIT = value
                Me.SendPropertyChanged("TRANS_LIMIT")
            End If
        End Set
    End Property

    <Column(Storage:="_TRANS_REF", DbType:="Char(18) NOT NULL", CanBeNull:=False)> _
    Public Property TRANS_REF() As String
        Get
            Return Me._TRANS_REF
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._TRANS_REF, value) = False) Then
                Me.SendPropertyChanging()
                Me._TRANS_REF = value
                Me.SendPropertyChanged("TRANS_REF")
            End If
        End Set
    End Property

    <Column(Storage:="_FIRST_PAYMENT", DbType:="Char(1) NOT NULL")> _
    Public Property FIRST_PAYMENT() As String
        Get
            Return Me._FIRST_PAYMENT
        End Get
        Set(ByVal value As String)
            ' The VB <> operator treats Nothing and "" as equal, so switching between them leaves
            ' the field untouched and raises nothing. The String.Equals setters in this class
            ' treat the same switch as a change.
            If (Me._FIRST_PAYMENT <> value) Then
                Me.SendPropertyChanging()
                Me._FIRST_PAYMENT = value
                Me.SendPropertyChanged("FIRST_PAYMENT")
            End If
        End Set
    End Property

    <Column(Storage:="_COMMENTS", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property COMMENTS() As String
        Get
            Return Me._COMMENTS
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._COMMENTS, value) = False) Then
                Me.SendPropertyChanging()
                Me._COMMENTS = value
                Me.SendPropertyChanged("COMMENTS")
            End If
        End Set
    End Property

    <Column(Storage:="_ADDRESS_CODE", DbType:="Char(10) NOT NULL", CanBeNull:=False)> _
    Public Property ADDRESS_CODE() As String
        Get
            Return Me._ADDRESS_CODE
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ADDRESS_CODE, value) = False) Then
                Me.SendPropertyChanging()
                Me._ADDRESS_CODE = value
                Me.SendPropertyChanged("ADDRESS_CODE")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every setter calls this before assigning. An override that leaves out
    ''' MyBase.SendPropertyChanging silences PropertyChanging for all properties.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Each call builds new arguments naming the changed property. PropertyChanged listeners can
    ''' therefore react to single columns, which the shared empty PropertyChanging arguments do not
    ''' allow.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
