' Maps one row of the dbo.SSRFADD table to an object for LINQ to SQL: eighteen non-null
' fixed-width text columns, keyed by SUN_DB and ADD_CODE together. Rows read from the database are
' written straight into the private fields named by each Storage setting, bypassing the setters
' and their events. Every setter compares the new value with String.Equals and acts only when they
' differ. It then raises PropertyChanging, assigns, and raises PropertyChanged naming the column,
' so a change tracker can capture the old value first.
Imports System.Data.Linq.Mapping

''' <summary>
''' Names the table used in generated SQL. Each Column attribute below ties one private field to a
''' column of that table.
''' </summary>
<Table(Name:="dbo.SSRFADD")>
Public Class SSRFADD
    Implements System.ComponentModel.INotifyPropertyChanged,
               System.ComponentModel.INotifyPropertyChanging

    ''' <summary>
    ''' A data context that tracks this object attaches here. The event must fire before a field
    ''' changes for the old values to be captured.
    ''' </summary>
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Shared across all instances and never tied to a property name. Raising PropertyChanging
    ''' therefore costs no allocation, but it tells handlers only which object is changing, not
    ''' which column.
    ''' </summary>
    Private Shared emptyChangingEventArgs As New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Both key fields start as Nothing on a new object, while their columns are NOT NULL and form
    ''' the primary key.
    ''' </summary>
    Private _SUN_DB As String

    Private _ADD_CODE As String

    Private _LOOKUP As String

    Private _UPDATED As String

    Private _ADDRESS_1 As String

    Private _ADDRESS_2 As String

    Private _ADDRESS_3 As String

    Private _ADDRESS_4 As String

    Private _ADDRESS_5 As String

    Private _ADDRESS_6 As String

    Private _TELEPHONE As String

    Private _CONTACT As String

    Private _TELEX As String

    Private _COMMENT_1 As String

    Private _USER_AREA As String

    Private _COMMENT_2 As String

    Private _E_MAIL As String

    Private _WEB_PAGE As String

#Region "Columns"

    ''' <summary>
    ''' Together with ADD_CODE this forms the composite key. LINQ to SQL identifies the row by both
    ''' values, so two objects with the same SUN_DB but different ADD_CODE are different rows.
    ''' </summary>
    <Column(Storage:="_SUN_DB", DbType:="Char(3) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property SUN_DB() As String
        Get
            Return Me._SUN_DB
        End Get
        Set(ByVal value As String)
            ' The static String.Equals is ordinal and handles Nothing on either side, so "abc"
            ' over "ABC", or "" over Nothing, is a change that raises both events.
            If (Not String.Equals(Me._SUN_DB, value)) Then
                Me.SendPropertyChanging()
                ' The assignment sits between the two notifications, so a PropertyChanging handler
                ' still reads the old value and a PropertyChanged handler reads the new one.
                Me._SUN_DB = value
                Me.SendPropertyChanged("SUN_DB")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Char(10) pads: a code saved as "A1" comes back as "A1" plus eight spaces. SQL Server ignores
    ''' trailing spaces when comparing in queries, but this class's ordinal comparison does not.
    ''' </summary>
    <Column(Storage:="_ADD_CODE", DbType:="Char(10) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property ADD_CODE() As String
        Get
            Return Me._ADD_CODE
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ADD_CODE, value)) Then
                Me.SendPropertyChanging()
                Me._ADD_CODE = value
                Me.SendPropertyChanged("ADD_CODE")
            End If
        End Set
    End Property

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

    ''' <summary>
    ''' Six Char(35) columns hold the address lines. Each reads back padded to 35 characters, so
    ''' "ABCDEF" returns with 29 trailing spaces.
    ''' </summary>
    <Column(Storage:="_ADDRESS_1", DbType:="Char(35) NOT NULL", CanBeNull:=False)> _
    Public Property ADDRESS_1() As String
        Get
            Return Me._ADDRESS_1
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ADDRESS_1, value)) Then
                Me.SendPropertyChanging()
                Me._ADDRESS_1 = value
                Me.SendPropertyChanged("ADDRESS_1")
            End If
        End Set
    End Property

    <Column(Storage:="_ADDRESS_2", DbType:="Char(35) NOT NULL", CanBeNull:=False)> _
    Public Property ADDRESS_2() As String
        Get
            Return Me._ADDRESS_2
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ADDRESS_2, value)) Then
                Me.SendPropertyChanging()
                Me._ADDRESS_2 = value
                Me.SendPropertyChanged("ADDRESS_2")
            End If
        End Set
    End Property

    <Column(Storage:="_ADDRESS_3", DbType:="Char(35) NOT NULL", CanBeNull:=False)> _
    Public Property ADDRESS_3() As String
        Get
            Return Me._ADDRESS_3
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ADDRESS_3, value)) Then
                Me.SendPropertyChanging()
                Me._ADDRESS_3 = value
                Me.SendPropertyChanged("ADDRESS_3")
            End If
        End Set
    End Property

    <Column(Storage:="_ADDRESS_4", DbType:="Char(35) NOT NULL", CanBeNull:=False)> _
    Public Property ADDRESS_4() As String
        Get
            Return Me._ADDRESS_4
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ADDRESS_4, value)) Then
                Me.SendPropertyChanging()
                Me._ADDRESS_4 = value
                Me.SendPropertyChanged("ADDRESS_4")
            End If
        End Set
    End Property

    <Column(Storage:="_ADDRESS_5", DbType:="Char(35) NOT NULL", CanBeNull:=False)> _
    Public Property ADDRESS_5() As String
        Get
            Return Me._ADDRESS_5
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ADDRESS_5, value)) Then
                Me.SendPropertyChanging()
                Me._ADDRESS_5 = value
                Me.SendPropertyChanged("ADDRESS_5")
            End If
        End Set
    End Property

    <Column(Storage:="_ADDRESS_6", DbType:="Char(35) NOT NULL", CanBeNull:=False)> _
    Public Property ADDRESS_6() As String
        Get
            Return Me._ADDRESS_6
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._ADDRESS_6, value)) Then
                Me.SendPropertyChanging()
                Me._ADDRESS_6 = value
                Me.SendPropertyChanged("ADDRESS_6")
            End If
        End Set
    End Property

    ''' <summary>
    ''' TELEPHONE, CONTACT and TELEX are each fifteen characters wide. The setter does not check
    ''' length, so fitting a value to the column is left to the caller.
    ''' </summary>
    <Column(Storage:="_TELEPHONE", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property TELEPHONE() As String
        Get
            Return Me._TELEPHONE
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._TELEPHONE, value)) Then
                Me.SendPropertyChanging()
                Me._TELEPHONE = value
                Me.SendPropertyChanged("TELEPHONE")
            End If
        End Set
    End Property

    <Column(Storage:="_CONTACT", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property CONTACT() As String
        Get
            Return Me._CONTACT
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._CONTACT, value)) Then
                Me.SendPropertyChanging()
                Me._CONTACT = value
                Me.SendPropertyChanged("CONTACT")
            End If
        End Set
    End Property

    <Column(Storage:="_TELEX", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property TELEX() As String
        Get
            Return Me._TELEX
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._TELEX, value)) Then
                Me.SendPropertyChanging()
                Me._TELEX = value
                Me.SendPropertyChanged("TELEX")
            End If
        End Set
    End Property

    <Column(Storage:="_COMMENT_1", DbType:="Char(30) NOT NULL", CanBeNull:=False)> _
    Public Property COMMENT_1() As String
        Get
            Return Me._COMMENT_1
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._COMMENT_1, value)) Then
                Me.SendPropertyChanging()
                Me._COMMENT_1 = value
                Me.SendPropertyChanged("COMMENT_1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only three characters wide, the narrowest text column besides SUN_DB.
    ''' </summary>
    <Column(Storage:="_USER_AREA", DbType:="Char(3) NOT NULL", CanBeNull:=False)> _
    Public Property USER_AREA() As String
        Get
            Return Me._USER_AREA
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._USER_AREA, value)) Then
                Me.SendPropertyChanging()
                Me._USER_AREA = value
                Me.SendPropertyChanged("USER_AREA")
            End If
        End Set
    End Property

    <Column(Storage:="_COMMENT_2", DbType:="Char(30) NOT NULL", CanBeNull:=False)> _
    Public Property COMMENT_2() As String
        Get
            Return Me._COMMENT_2
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._COMMENT_2, value)) Then
                Me.SendPropertyChanging()
                Me._COMMENT_2 = value
                Me.SendPropertyChanged("COMMENT_2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' E_MAIL and WEB_PAGE are the widest columns at 124 characters. Being Char rather than
    ''' VarChar, every stored value fills all 124 and reads back padded with spaces.
    ''' </summary>
    <Column(Storage:="_E_MAIL", DbType:="Char(124) NOT NULL", CanBeNull:=False)> _
    Public Property E_MAIL() As String
        Get
            Return Me._E_MAIL
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._E_MAIL, value)) Then
                Me.SendPropertyChanging()
                Me._E_MAIL = value
                Me.SendPropertyChanged("E_MAIL")
            End If
        End Set
    End Property

    <Column(Storage:="_WEB_PAGE", DbType:="Char(124) NOT NULL", CanBeNull:=False)> _
    Public Property WEB_PAGE() As String
        Get
            Return Me._WEB_PAGE
        End Get
        Set(ByVal value As String)
            If (Not String.Equals(Me._WEB_PAGE, value)) Then
                Me.SendPropertyChanging()
                Me._WEB_PAGE = value
                Me.SendPropertyChanged("WEB_PAGE")
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Overridable hook that raises the name-less changing event. Every setter calls it before
    ''' writing the field, so an override has to keep raising the event for change tracking to see
    ''' edits.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not Me.PropertyChangingEvent Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Builds a new args object carrying the property name on each call, because, unlike the
    ''' changing args, it has to say which column changed.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Not Me.PropertyChangedEvent Is Nothing) Then
            ' Checking the hidden PropertyChangedEvent delegate first means no args object is
            ' created when nothing is listening.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
