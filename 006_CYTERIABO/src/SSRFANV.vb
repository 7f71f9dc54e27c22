' Maps each row of the dbo.SSRFANV table to one object for LINQ to SQL and reports every real
' change to a column value through the two notification events. A row is identified by the three
' key columns SUN_DB, CATEGORY and CODE together. Each property setter first compares the new
' value with the stored one. Only when they differ does it call SendPropertyChanging, write the
' field, then call SendPropertyChanged with the property name. The only state is the column fields
' and the shared empty argument object.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions

<Table(Name:="dbo.SSRFANV")> _
Public Class SSRFANV
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance with an empty property name is raised for every pending change on every
    ''' object. PropertyChanging listeners therefore learn that some column is about to change, but
    ''' not which one, and no argument object is allocated per assignment.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _SUN_DB As String

    Private _CATEGORY As String

    Private _CODE As String

    Private _LOOKUP As String

    Private _UPDATED As String

    Private _NAME As String

    Private _PROHB_POST As String

    Private _BUDGET_CHECK As String

    Private _BUDGET_STOP As String

    Private _DATA_1 As String

    ''' <summary>
    ''' A parameterless constructor lets LINQ to SQL create instances when it materializes query
    ''' results. It fills the private fields named by each Storage setting directly, so loading a
    ''' row raises no events.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Char columns come back from SQL Server padded with spaces to their full width. A value read
    ''' back as "AB " in this Char(3) column does not equal "AB" under String.Equals, so assigning
    ''' "AB" would raise both events and mark the row changed.
    ''' </summary>
    <Column(Storage:="_SUN_DB", DbType:="Char(3) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property SUN_DB() As String
        Get
            Return Me._SUN_DB
        End Get
        Set(ByVal value As String)
            ' String.Equals compares ordinally and case-sensitively, so a change of letter case
            ' alone counts as a change, and so does Nothing against an empty string.
            If (String.Equals(Me._SUN_DB, value) = False) Then
                ' PropertyChanging is raised before the field is written so that a change tracker
                ' listening to it can still capture the old value; raising it after the assignment
                ' would lose the original.
                Me.SendPropertyChanging()
                Me._SUN_DB = value
                Me.SendPropertyChanged("SUN_DB")
            End If
        End Set
    End Property

    <Column(Storage:="_CATEGORY", DbType:="Char(2) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property CATEGORY() As String
        Get
            Return Me._CATEGORY
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CATEGORY, value) = False) Then
                Me.SendPropertyChanging()
                Me._CATEGORY = value
                Me.SendPropertyChanged("CATEGORY")
            End If
        End Set
    End Property

    <Column(Storage:="_CODE", DbType:="Char(15) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property CODE() As String
        Get
            Return Me._CODE
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CODE, value) = False) Then
                Me.SendPropertyChanging()
                Me._CODE = value
                Me.SendPropertyChanged("CODE")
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

    <Column(Storage:="_NAME", DbType:="Char(30) NOT NULL", CanBeNull:=False)> _
    Public Property NAME() As String
        Get
            Return Me._NAME
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._NAME, value) = False) Then
                Me.SendPropertyChanging()
                Me._NAME = value
                Me.SendPropertyChanged("NAME")
            End If
        End Set
    End Property

    <Column(Storage:="_PROHB_POST", DbType:="Char(1) NOT NULL")> _
    Public Property PROHB_POST() As String
        Get
            Return Me._PROHB_POST
        End Get
        Set(ByVal value As String)
            ' Unlike the String.Equals setters, the VB <> operator treats Nothing as an empty
            ' string. Assigning "" over Nothing, or the reverse, is therefore seen as no change:
            ' no events are raised and the field keeps its old value. Case sensitivity here
            ' follows the project's Option Compare setting.
            If (Me._PROHB_POST <> value) Then
                Me.SendPropertyChanging()
                Me._PROHB_POST = value
                Me.SendPropertyChanged("PROHB_POST")
            End If
        End Set
    End Property

    <Column(Storage:="_BUDGET_CHECK", DbType:="Char(1) NOT NULL")> _
    Public Property BUDGET_CHECK() As String
        Get
            Return Me._BUDGET_CHECK
        End Get
        Set(ByVal value As String)
            If (Me._BUDGET_CHECK <> value) Then
                Me.SendPropertyChanging()
                Me._BUDGET_CHECK = value
                Me.SendPropertyChanged("BUDGET_CHECK")
            End If
        End Set
    End Property

    <Column(Storage:="_BUDGET_STOP", DbType:="Char(1) NOT NULL")> _
    Public Property BUDGET_STOP() As String
        Get
            Return Me._BUDGET_STOP
        End Get
        Set(ByVal value As String)
            If (Me._BUDGET_STOP <> value) Then
                Me.SendPropertyChanging()
                Me._BUDGET_STOP = value
                Me.SendPropertyChanged("BUDGET_STOP")
            End If
        End Set
    End Property

    <Column(Storage:="_DATA_1", DbType:="Char(5) NOT NULL", CanBeNull:=False)> _
    Public Property DATA_1() As String
        Get
            Return Me._DATA_1
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._DATA_1, value) = False) Then
                Me.SendPropertyChanging()
                Me._DATA_1 = value
                Me.SendPropertyChanged("DATA_1")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every setter calls this before it assigns. An override that does not call
    ''' MyBase.SendPropertyChanging stops the event from being raised for all properties.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Fresh arguments carrying the property name are created for each change, so PropertyChanged
    ''' listeners, unlike PropertyChanging ones, can tell which property was updated.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
