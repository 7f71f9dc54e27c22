' Maps the SQL Server tables dbo.SSRFCVD and dbo.SSRFMSC to LINQ to SQL entity classes, where each
' instance stands for one row. The Storage named in each column attribute points LINQ to SQL at
' the private field, so rows are loaded straight into the fields without going through the
' setters. Code that assigns properties goes through the setters instead. Each setter does nothing
' when the new value matches the stored one. Otherwise it raises PropertyChanging, stores the
' value, then raises PropertyChanged with the property name. That order lets the data context's
' change tracker record the row's old state before the field is overwritten, which it needs to
' build the update statements when changes are submitted.
Option Strict Off
Option Explicit On

Imports System
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions


''' <summary>
''' One row of dbo.SSRFCVD. SUN_DB and CODE together form the primary key, so both must be set
''' before an insert, and the pair identifies the row for updates and deletes.
''' </summary>
<Table(Name:="dbo.SSRFCVD")>  _
Public Class SSRFCVD
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	''' <summary>
	''' One args object with an empty property name is shared by every PropertyChanging event of
	''' every instance. Handlers therefore cannot tell from it which property is about to change;
	''' only PropertyChanged reports the name.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _SUN_DB As String
	
	Private _CODE As String
	
	Private _LOOKUP As String
	
	Private _UPDATED As String
	
	Private _CONV_NAME As String
	
	Private _CURR_NAME As String
	
	Private _USE_DAILY As String
	
	Private _DAY_LIMIT As Integer
	
	Private _NET_ACCT_REAL As String
	
	Private _LOSS_ACCT_REAL As String
	
	Private _GAIN_ACCT_REAL As String
	
	Private _NET_ACCT_NON_REAL As String
	
	Private _LOSS_ACCT_NON_REAL As String
	
	Private _GAIN_ACCT_NON_REAL As String
	
	Private _PAYMENT_AC As String
	
	Private _DEBIT_AC As String
	
	Private _DEC_PLACES As String
	
	Private _CURR_UNIT_NAME As String
	
	Private _CURR_GENDER As String
	
	Private _EURO_ZERO_TOL As String
	
	''' <summary>
	''' Leaves every field at its default: all strings are Nothing and DAY_LIMIT is 0.
	''' </summary>
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SUN_DB", DbType:="Char(3) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property SUN_DB() As String
		Get
			Return Me._SUN_DB
		End Get
		Set
			' String.Equals compares ordinally and treats Nothing as different from the empty
			' string, so any differing value, including "" over Nothing, raises both events.
			If (String.Equals(Me._SUN_DB, value) = false) Then
				' Raised before the assignment so that a listener still sees the old value on the
				' entity.
				Me.SendPropertyChanging
				Me._SUN_DB = value
				Me.SendPropertyChanged("SUN_DB")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CODE", DbType:="Char(5) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property CODE() As String
		Get
			Return Me._CODE
		End Get
		Set
			' Char columns are fixed width and SQL Server pads stored values with trailing spaces.
			' A CODE written as "AB" is loaded back as "AB" followed by three spaces, so assigning
			' "AB" to that loaded row counts as a change here.
			If (String.Equals(Me._CODE, value) = false) Then
				Me.SendPropertyChanging
				Me._CODE = value
				Me.SendPropertyChanged("CODE")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LOOKUP", DbType:="Char(10) NOT NULL", CanBeNull:=false)>  _
	Public Property LOOKUP() As String
		Get
			Return Me._LOOKUP
		End Get
		Set
			If (String.Equals(Me._LOOKUP, value) = false) Then
				Me.SendPropertyChanging
				Me._LOOKUP = value
				Me.SendPropertyChanged("LOOKUP")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UPDATED", DbType:="Char(8) NOT NULL", CanBeNull:=false)>  _
	Public Property UPDATED() As String
		Get
			Return Me._UPDATED
		End Get
		Set
			If (String.Equals(Me._UPDATED, value) = false) Then
				Me.SendPropertyChanging
				Me._UPDATED = value
				Me.SendPropertyChanged("UPDATED")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CONV_NAME", DbType:="Char(30) NOT NULL", CanBeNull:=false)>  _
	Public Property CONV_NAME() As String
		Get
			Return Me._CONV_NAME
		End Get
		Set
			If (String.Equals(Me._CONV_NAME, value) = false) Then
				Me.SendPropertyChanging
				Me._CONV_NAME = value
				Me.SendPropertyChanged("CONV_NAME")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CURR_NAME", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property CURR_NAME() As String
		Get
			Return Me._CURR_NAME
		End Get
		Set
			If (String.Equals(Me._CURR_NAME, value) = false) Then
				Me.SendPropertyChanging
				Me._CURR_NAME = value
				Me.SendPropertyChanged("CURR_NAME")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_USE_DAILY", DbType:="Char(1) NOT NULL")>  _
	Public Property USE_DAILY() As String
		Get
			Return Me._USE_DAILY
		End Get
		Set
			' Unlike the String.Equals checks, VB's <> operator treats Nothing and the empty
			' string as equal. Assigning "" to a new instance, whose field is Nothing, therefore
			' stores nothing and raises no events, and the field stays Nothing.
			If (Me._USE_DAILY <> value) Then
				Me.SendPropertyChanging
				Me._USE_DAILY = value
				Me.SendPropertyChanged("USE_DAILY")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DAY_LIMIT", DbType:="Int NOT NULL")>  _
	Public Property DAY_LIMIT() As Integer
		Get
			Return Me._DAY_LIMIT
		End Get
		Set
			' Plain Integer comparison, so assigning 0 to a new instance is not a change, because
			' the field already defaults to 0.
			If ((Me._DAY_LIMIT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DAY_LIMIT = value
				Me.SendPropertyChanged("DAY_LIMIT")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_NET_ACCT_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property NET_ACCT_REAL() As String
		Get
			Return Me._NET_ACCT_REAL
		End Get
		Set
			If (String.Equals(Me._NET_ACCT_REAL, value) = false) Then
				Me.SendPropertyChanging
				Me._NET_ACCT_REAL = value
				Me.SendPropertyChanged("NET_ACCT_REAL")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LOSS_ACCT_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property LOSS_ACCT_REAL() As String
		Get
			Return Me._LOSS_ACCT_REAL
		End Get
		Set
			If (String.Equals(Me._LOSS_ACCT_REAL, value) = false) Then
				Me.SendPropertyChanging
				Me._LOSS_ACCT_REAL = value
				Me.SendPropertyChanged("LOSS_ACCT_REAL")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_GAIN_ACCT_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property GAIN_ACCT_REAL() As String
		Get
			Return Me._GAIN_ACCT_REAL
		End Get
		Set
			If (String.Equals(Me._GAIN_ACCT_REAL, value) = false) Then
				Me.SendPropertyChanging
				Me._GAIN_ACCT_REAL = value
				Me.SendPropertyChanged("GAIN_ACCT_REAL")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_NET_ACCT_NON_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property NET_ACCT_NON_REAL() As String
		Get
			Return Me._NET_ACCT_NON_REAL
		End Get
		Set
			If (String.Equals(Me._NET_ACCT_NON_REAL, value) = false) Then
				Me.SendPropertyChanging
				Me._NET_ACCT_NON_REAL = value
				Me.SendPropertyChanged("NET_ACCT_NON_REAL")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LOSS_ACCT_NON_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property LOSS_ACCT_NON_REAL() As String
		Get
			Return Me._LOSS_ACCT_NON_REAL
		End Get
		Set
			If (String.Equals(Me._LOSS_ACCT_NON_REAL, value) = false) Then
				Me.SendPropertyChanging
				Me._LOSS_ACCT_NON_REAL = value
				Me.SendPropertyChanged("LOSS_ACCT_NON_REAL")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_GAIN_ACCT_NON_REAL", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property GAIN_ACCT_NON_REAL() As String
		Get
			Return Me._GAIN_ACCT_NON_REAL
		End Get
		Set
			If (String.Equals(Me._GAIN_ACCT_NON_REAL, value) = false) Then
				Me.SendPropertyChanging
				Me._GAIN_ACCT_NON_REAL = value
				Me.SendPropertyChanged("GAIN_ACCT_NON_REAL")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PAYMENT_AC", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property PAYMENT_AC() As String
		Get
			Return Me._PAYMENT_AC
		End Get
		Set
			If (String.Equals(Me._PAYMENT_AC, value) = false) Then
				Me.SendPropertyChanging
				Me._PAYMENT_AC = value
				Me.SendPropertyChanged("PAYMENT_AC")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEBIT_AC", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property DEBIT_AC() As String
		Get
			Return Me._DEBIT_AC
		End Get
		Set
			If (String.Equals(Me._DEBIT_AC, value) = false) Then
				Me.SendPropertyChanging
				Me._DEBIT_AC = value
				Me.SendPropertyChanged("DEBIT_AC")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEC_PLACES", DbType:="Char(1) NOT NULL")>  _
	Public Property DEC_PLACES() As String
		Get
			Return Me._DEC_PLACES
		End Get
		Set
			' Same rule as USE_DAILY: Nothing and "" compare equal under <>, so switching between
			' them is ignored.
			If (Me._DEC_PLACES <> value) Then
				Me.SendPropertyChanging
				Me._DEC_PLACES = value
				Me.SendPropertyChanged("DEC_PLACES")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CURR_UNIT_NAME", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property CURR_UNIT_NAME() As String
		Get
			Return Me._CURR_UNIT_NAME
		End Get
		Set
			If (String.Equals(Me._CURR_UNIT_NAME, value) = false) Then
				Me.SendPropertyChanging
				Me._CURR_UNIT_NAME = value
				Me.SendPropertyChanged("CURR_UNIT_NAME")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CURR_GENDER", DbType:="Char(1) NOT NULL")>  _
	Public Property CURR_GENDER() As String
		Get
			Return Me._CURR_GENDER
		End Get
		Set
			' Also compared with <>, so Nothing and "" count as the same value here.
			If (Me._CURR_GENDER <> value) Then
				Me.SendPropertyChanging
				Me._CURR_GENDER = value
				Me.SendPropertyChanged("CURR_GENDER")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EURO_ZERO_TOL", DbType:="Char(1) NOT NULL")>  _
	Public Property EURO_ZERO_TOL() As String
		Get
			Return Me._EURO_ZERO_TOL
		End Get
		Set
			' The last of the four Char(1) columns compared with <>; the other string columns of
			' this class use String.Equals.
			If (Me._EURO_ZERO_TOL <> value) Then
				Me.SendPropertyChanging
				Me._EURO_ZERO_TOL = value
				Me.SendPropertyChanged("EURO_ZERO_TOL")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Raised, with the shared empty-name args, before any field changes through a setter. LINQ to
	''' SQL listens to it to know when to snapshot an entity it is tracking.
	''' </summary>
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	
	''' <summary>
	''' PropertyChangingEvent is the delegate field VB generates for the PropertyChanging event; it
	''' is Nothing until a handler is added, and in that case nothing is raised. Overridable so a
	''' derived class can add work around every change.
	''' </summary>
	Protected Overridable Sub SendPropertyChanging()
		If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	''' <summary>
	''' Unlike SendPropertyChanging, this creates a new args object on each call, carrying the name
	''' each setter passes, which matches its own property name.
	''' </summary>
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
	
End Class

''' <summary>
''' One row of dbo.SSRFMSC, keyed by SUN_DB, SUN_TB and KEY_FIELDS together. The setters and
''' notifications follow the same pattern as SSRFCVD, but through this class's own events and shared
''' args.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.SSRFMSC")>  _
Public Class SSRFMSC
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	''' <summary>
	''' Kept apart from the SSRFCVD instance but used the same way: one empty-name args object for
	''' all rows of this class.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _SUN_DB As String
	
	Private _SUN_TB As String
	
	Private _KEY_FIELDS As String
	
	Private _LOOKUP As String
	
	Private _UPDATED As String
	
	Private _SUN_DATA As String
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SUN_DB", DbType:="Char(3) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property SUN_DB() As String
		Get
			Return Me._SUN_DB
		End Get
		Set
			If (String.Equals(Me._SUN_DB, value) = false) Then
				Me.SendPropertyChanging
				Me._SUN_DB = value
				Me.SendPropertyChanged("SUN_DB")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SUN_TB", DbType:="Char(3) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property SUN_TB() As String
		Get
			Return Me._SUN_TB
		End Get
		Set
			If (String.Equals(Me._SUN_TB, value) = false) Then
				Me.SendPropertyChanging
				Me._SUN_TB = value
				Me.SendPropertyChanged("SUN_TB")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Part of the three-column key. SQL Server ignores trailing spaces when comparing char values
	''' in queries, but values read back carry the padding up to 61 characters, so String.Equals in
	''' .NET sees those spaces.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_KEY_FIELDS", DbType:="Char(61) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property KEY_FIELDS() As String
		Get
			Return Me._KEY_FIELDS
		End Get
		Set
			If (String.Equals(Me._KEY_FIELDS, value) = false) Then
				Me.SendPropertyChanging
				Me._KEY_FIELDS = value
				Me.SendPropertyChanged("KEY_FIELDS")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LOOKUP", DbType:="Char(10) NOT NULL", CanBeNull:=false)>  _
	Public Property LOOKUP() As String
		Get
			Return Me._LOOKUP
		End Get
		Set
			If (String.Equals(Me._LOOKUP, value) = false) Then
				Me.SendPropertyChanging
				Me._LOOKUP = value
				Me.SendPropertyChanged("LOOKUP")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UPDATED", DbType:="Char(8) NOT NULL", CanBeNull:=false)>  _
	Public Property UPDATED() As String
		Get
			Return Me._UPDATED
		End Get
		Set
			If (String.Equals(Me._UPDATED, value) = false) Then
				Me.SendPropertyChanging
				Me._UPDATED = value
				Me.SendPropertyChanged("UPDATED")
			End If
		End Set
	End Property
	
	''' <summary>
	''' At 939 characters this is the widest column; this class keeps it as one padded string and
	''' never splits it into parts.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SUN_DATA", DbType:="Char(939) NOT NULL", CanBeNull:=false)>  _
	Public Property SUN_DATA() As String
		Get
			Return Me._SUN_DATA
		End Get
		Set
			' All six setters in this class use String.Equals, so, unlike the Char(1) properties
			' of SSRFCVD, an empty string over Nothing counts as a change here.
			If (String.Equals(Me._SUN_DATA, value) = false) Then
				Me.SendPropertyChanging
				Me._SUN_DATA = value
				Me.SendPropertyChanged("SUN_DATA")
			End If
		End Set
	End Property
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		' Same check as in SSRFCVD: nothing is raised until some handler has subscribed to
		' PropertyChanging.
		If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
					= true) Then
			' Fires only after the field already holds the new value, so handlers reading the
			' property see the updated data.
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
	
End Class
