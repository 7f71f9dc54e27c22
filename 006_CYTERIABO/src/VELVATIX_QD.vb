' Maps the velvatix_QD table for LINQ to SQL: one row per definition, identified by the DTB and
' QD_ID pair, with a description, owner, sharing flag, layout, ten fixed-width ANAL_Q slots and
' three optional text blocks. Every setter follows the same order: skip if the value is unchanged,
' raise PropertyChanging, store the field, then raise PropertyChanged with the column name. That
' order lets a DataContext capture original values on the changing notice before the first write;
' storing first would leave the captured copy already holding the new value. No association to
' velvatix_QDD rows is declared here, so those rows are linked only by holding matching DTB and
' QD_ID values.
Imports System
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

<Table(Name:="dbo.velvatix_QD")> _
Public Class velvatix_QD
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	#Region "Private fields for table columns"
	Private _DTB As String
	
	Private _QD_ID As String
	
	Private _DESCRIPTN As String
	
       Private _OWNER As String

	Private _SHARED as Boolean

	Private _LAYOUT As String
	
	Private _ANAL_Q0 as String
	
	Private _ANAL_Q9 as String
	
	Private _ANAL_Q8 as String
	
	Private _ANAL_Q7 as String
	
	Private _ANAL_Q6 as String
	
	Private _ANAL_Q5 as String
	
	Private _ANAL_Q4 as String
	
	Private _ANAL_Q3 as String
	
	Private _ANAL_Q2 as String
	
	Private _ANAL_Q1 as String
	
	Private _SQL_TEXT As String
	
	Private _HEADER_TEXT As String
	
	Private _FOOTER_TEXT As String
	#End Region

       ''' <summary>
       ''' Char(5) and Char(10) pad with trailing spaces, so a DTB of "AB" is read back as "AB" plus
       ''' three spaces. String.Equals here is exact and ordinal, so callers comparing or building
       ''' keys must pad or trim consistently.
       ''' </summary>
       <Column(Storage:="_DTB", DbType:="Char(5) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
       Public Property DTB() As String
		Get
               Return Me._DTB
		End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._DTB, value) Then
                   Me.SendPropertyChanging()
                   Me._DTB = value
                   Me.SendPropertyChanged("DTB")
               End If
           End Set
       End Property

       ''' <summary>
       ''' QD_ID is the second half of the composite key; a velvatix_QD row is located only by the
       ''' DTB and QD_ID pair, not by QD_ID alone.
       ''' </summary>
       <Column(Storage:="_QD_ID", DbType:="Char(10) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
       Public Property QD_ID() As String
           Get
               Return Me._QD_ID
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._QD_ID, value) Then
                   Me.SendPropertyChanging()
                   Me._QD_ID = value
                   Me.SendPropertyChanged("QD_ID")
               End If
           End Set
       End Property

       ''' <summary>
       ''' DESCRIPTN is Char(60) here, wider than the NChar(50) DESCRIPTN of velvatix_QDD, so a
       ''' description copied from here into a field row may not fit.
       ''' </summary>
       <Column(Storage:="_DESCRIPTN", DbType:="Char(60) NOT NULL", CanBeNull:=False)> _
       Public Property DESCRIPTN() As String
           Get
               Return Me._DESCRIPTN
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._DESCRIPTN, value) Then
                   Me.SendPropertyChanging()
                   Me._DESCRIPTN = value
                   Me.SendPropertyChanged("DESCRIPTN")
               End If
           End Set
       End Property

       <Column(Storage:="_OWNER", DbType:="Char(10) NOT NULL", CanBeNull:=False)> _
       Public Property OWNER() As String
           Get
               Return Me._OWNER
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._OWNER, value) Then
                   Me.SendPropertyChanging()
                   Me._OWNER = value
                   Me.SendPropertyChanged("OWNER")
               End If
           End Set
       End Property

	''' <summary>
	''' Name is given explicitly. SHARED is a VB keyword, so the property must be written in
	''' brackets, and the attribute pins the mapped column to SHARED.
	''' </summary>
	<Column(Name:="SHARED", Storage:="_SHARED", DbType:="Bit NOT NULL")> _
	Public Property [SHARED]() As Boolean
		Get
			Return Me._SHARED
		End Get
		Set(ByVal value As Boolean)
			' Comparing the equality result against False is the same test as Not (a = b). Events
			' fire only when the flag actually flips, for example from True to False.
			If ((Me._SHARED = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._SHARED = value
				Me.SendPropertyChanged("SHARED")
			End If
		End Set
	End Property

       ''' <summary>
       ''' UpdateCheck.Never keeps this Text column out of the WHERE clause that LINQ to SQL builds
       ''' for optimistic concurrency, because SQL Server cannot compare text values with =. A
       ''' concurrent change to LAYOUT alone therefore raises no conflict.
       ''' </summary>
       <Column(Storage:="_LAYOUT", DbType:="Text NOT NULL", CanBeNull:=False, UpdateCheck:=UpdateCheck.Never)> _
       Public Property LAYOUT() As String
           Get
               Return Me._LAYOUT
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._LAYOUT, value) Then
                   Me.SendPropertyChanging()
                   Me._LAYOUT = value
                   Me.SendPropertyChanged("LAYOUT")
               End If
           End Set
       End Property

       ''' <summary>
       ''' The ten ANAL_Q columns share the same Char(15) NOT NULL shape and setter pattern. They
       ''' are declared in the order Q0, then Q9 down to Q1. Their order in the class does not
       ''' affect the mapping, since each column binds by name through its Storage field.
       ''' </summary>
       <Column(Storage:="_ANAL_Q0", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
       Public Property ANAL_Q0() As String
           Get
               Return Me._ANAL_Q0
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ANAL_Q0, value) Then
                   Me.SendPropertyChanging()
                   Me._ANAL_Q0 = value
                   Me.SendPropertyChanged("ANAL_Q0")
               End If
           End Set
       End Property

       <Column(Storage:="_ANAL_Q9", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
       Public Property ANAL_Q9() As String
           Get
               Return Me._ANAL_Q9
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ANAL_Q9, value) Then
                   Me.SendPropertyChanging()
                   Me._ANAL_Q9 = value
                   Me.SendPropertyChanged("ANAL_Q9")
               End If
           End Set
       End Property

       <Column(Storage:="_ANAL_Q8", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
       Public Property ANAL_Q8() As String
           Get
               Return Me._ANAL_Q8
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ANAL_Q8, value) Then
                   Me.SendPropertyChanging()
                   Me._ANAL_Q8 = value
                   Me.SendPropertyChanged("ANAL_Q8")
               End If
           End Set
       End Property

       <Column(Storage:="_ANAL_Q7", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
       Public Property ANAL_Q7() As String
           Get
               Return Me._ANAL_Q7
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ANAL_Q7, value) Then
                   Me.SendPropertyChanging()
                   Me._ANAL_Q7 = value
                   Me.SendPropertyChanged("ANAL_Q7")
               End If
           End Set
       End Property

       <Column(Storage:="_ANAL_Q6", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
       Public Property ANAL_Q6() As String
           Get
               Return Me._ANAL_Q6
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ANAL_Q6, value) Then
                   Me.SendPropertyChanging()
                   Me._ANAL_Q6 = value
                   Me.SendPropertyChanged("ANAL_Q6")
               End If
           End Set
       End Property

       <Column(Storage:="_ANAL_Q5", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
       Public Property ANAL_Q5() As String
           Get
               Return Me._ANAL_Q5
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ANAL_Q5, value) Then
                   Me.SendPropertyChanging()
                   Me._ANAL_Q5 = value
                   Me.SendPropertyChanged("ANAL_Q5")
               End If
           End Set
       End Property

       <Column(Storage:="_ANAL_Q4", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
       Public Property ANAL_Q4() As String
           Get
               Return Me._ANAL_Q4
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ANAL_Q4, value) Then
                   Me.SendPropertyChanging()
                   Me._ANAL_Q4 = value
                   Me.SendPropertyChanged("ANAL_Q4")
               End If
           End Set
       End Property

       <Column(Storage:="_ANAL_Q3", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
       Public Property ANAL_Q3() As String
           Get
               Return Me._ANAL_Q3
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ANAL_Q3, value) Then
                   Me.SendPropertyChanging()
                   Me._ANAL_Q3 = value
                   Me.SendPropertyChanged("ANAL_Q3")
               End If
           End Set
       End Property

       <Column(Storage:="_ANAL_Q2", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
       Public Property ANAL_Q2() As String
           Get
               Return Me._ANAL_Q2
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ANAL_Q2, value) Then
                   Me.SendPropertyChanging()
                   Me._ANAL_Q2 = value
                   Me.SendPropertyChanged("ANAL_Q2")
               End If
           End Set
       End Property

       ''' <summary>
       ''' ANAL_Q1 is the last of the ten slots. Because each slot is NOT NULL, every one needs a
       ''' value other than Nothing before the row is inserted.
       ''' </summary>
       <Column(Storage:="_ANAL_Q1", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
       Public Property ANAL_Q1() As String
           Get
               Return Me._ANAL_Q1
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._ANAL_Q1, value) Then
                   Me.SendPropertyChanging()
                   Me._ANAL_Q1 = value
                   Me.SendPropertyChanged("ANAL_Q1")
               End If
           End Set
       End Property

       ''' <summary>
       ''' SQL_TEXT, HEADER_TEXT and FOOTER_TEXT omit NOT NULL and CanBeNull, so Nothing is stored
       ''' as NULL. Like LAYOUT, they are excluded from the concurrency check.
       ''' </summary>
       <Column(Storage:="_SQL_TEXT", DbType:="Text", UpdateCheck:=UpdateCheck.Never)> _
       Public Property SQL_TEXT() As String
           Get
               Return Me._SQL_TEXT
           End Get
           Set(ByVal value As String)
               ' The shared String.Equals accepts Nothing on either side. Setting Nothing over
               ' Nothing raises no events, while changing Nothing to a value raises both.
               If Not String.Equals(Me._SQL_TEXT, value) Then
                   Me.SendPropertyChanging()
                   Me._SQL_TEXT = value
                   Me.SendPropertyChanged("SQL_TEXT")
               End If
           End Set
       End Property

       <Column(Storage:="_HEADER_TEXT", DbType:="Text", UpdateCheck:=UpdateCheck.Never)> _
       Public Property HEADER_TEXT() As String
           Get
               Return Me._HEADER_TEXT
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._HEADER_TEXT, value) Then
                   Me.SendPropertyChanging()
                   Me._HEADER_TEXT = value
                   Me.SendPropertyChanged("HEADER_TEXT")
               End If
           End Set
       End Property

       <Column(Storage:="_FOOTER_TEXT", DbType:="Text", UpdateCheck:=UpdateCheck.Never)> _
       Public Property FOOTER_TEXT() As String
           Get
               Return Me._FOOTER_TEXT
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._FOOTER_TEXT, value) Then
                   Me.SendPropertyChanging()
                   Me._FOOTER_TEXT = value
                   Me.SendPropertyChanged("FOOTER_TEXT")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Each declared event gets a hidden backing field, PropertyChangingEvent or
       ''' PropertyChangedEvent, which the helper methods below test for Nothing.
       ''' </summary>
       Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
       Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

       ''' <summary>
       ''' Raises the notice before a field is overwritten. When nothing is subscribed, the setter
       ''' simply stores the value without raising anything.
       ''' </summary>
       Protected Overridable Sub SendPropertyChanging()
           If (Not (Me.PropertyChangingEvent) Is Nothing) Then
               RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
           End If
       End Sub

       ''' <summary>
       ''' Builds a new args object on each call, carrying the literal name the setter passes. A
       ''' renamed property needs its literal updated too, or listeners receive a stale name.
       ''' </summary>
       Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
           If (Not (Me.PropertyChangedEvent) Is Nothing) Then
               RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
           End If
       End Sub

       ''' <summary>
       ''' Shared across all velvatix_QD instances. PropertyChangingEventArgs carries only a name,
       ''' so one empty-named instance serves every setter with no allocation per change.
       ''' </summary>
       Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

   End Class
