' Maps the velvatix_QDD table for LINQ to SQL. Each row holds one field entry with a code,
' description, type, sort and aggregate settings, a filter range with an on/off flag, and a
' free-form expression. The setters share one pattern: return early on an equal value, otherwise
' raise PropertyChanging, assign, and raise PropertyChanged with the column name. Change tracking
' therefore sees each value as it was before the write.
Imports System
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

''' <summary>
''' Maps one field row of a query definition, keyed by DTB, QD_ID and QDD_ID. DTB and QD_ID
''' carry the values of the owning velvatix_QD row. Here they are NChar rather than Char, but both
''' pad to the same widths of 5 and 10.
''' </summary>
<Table(Name:="dbo.velvatix_QDD")> _
Public Class velvatix_QDD
	Implements INotifyPropertyChanging, INotifyPropertyChanged

	#Region "Private fields for table columns"
	Private _DTB As String
	
	Private _QD_ID As String
	
	Private _QDD_ID As Integer
	
	Private _CODE As String
	
	Private _DESCRIPTN As String
	
	Private _F_TYPE As String
	
	Private _SORTING As String
	
	Private _AGREGATE As String
	
	Private _FILTER_FROM As String
	
	Private _FILTER_TO As String
		
	Private _IS_FILTER As Boolean
	
	Private _EXPRESSION As String
	#End Region

       <Column(Storage:="_DTB", DbType:="NChar(5) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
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
       ''' Matching QD_ID against a velvatix_QD row in memory must treat padding the same way on
       ''' both sides. "Q1" read from the database is "Q1" followed by eight spaces.
       ''' </summary>
       <Column(Storage:="_QD_ID", DbType:="NChar(10) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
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
       ''' QDD_ID is the third key part. As an Integer it defaults to 0 on a new object, so two new
       ''' field rows of the same definition share one key unless each is given a distinct QDD_ID
       ''' before insert.
       ''' </summary>
       <Column(Storage:="_QDD_ID", DbType:="Int NOT NULL", IsPrimaryKey:=True)> _
       Public Property QDD_ID() As Integer
           Get
               Return Me._QDD_ID
           End Get
           Set(ByVal value As Integer)
               If (Me._QDD_ID <> value) Then
                   Me.SendPropertyChanging()
                   Me._QDD_ID = value
                   Me.SendPropertyChanged("QDD_ID")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Every NChar column here is NOT NULL with CanBeNull False, so each of these string
       ''' properties needs a value before insert. The setters do no length check; widths such as
       ''' 100 for CODE are enforced only by the database.
       ''' </summary>
       <Column(Storage:="_CODE", DbType:="NChar(100) NOT NULL", CanBeNull:=False)> _
       Public Property CODE() As String
           Get
               Return Me._CODE
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._CODE, value) Then
                   Me.SendPropertyChanging()
                   Me._CODE = value
                   Me.SendPropertyChanged("CODE")
               End If
           End Set
       End Property

       <Column(Storage:="_DESCRIPTN", DbType:="NChar(50) NOT NULL", CanBeNull:=False)> _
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

       <Column(Storage:="_F_TYPE", DbType:="NChar(10) NOT NULL", CanBeNull:=False)> _
       Public Property F_TYPE() As String
           Get
               Return Me._F_TYPE
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._F_TYPE, value) Then
                   Me.SendPropertyChanging()
                   Me._F_TYPE = value
                   Me.SendPropertyChanged("F_TYPE")
               End If
           End Set
       End Property

       ''' <summary>
       ''' SORTING holds at most 3 characters. A 1-character value is read back with 2 trailing
       ''' spaces, so code testing it should trim first.
       ''' </summary>
       <Column(Storage:="_SORTING", DbType:="NChar(3) NOT NULL", CanBeNull:=False)> _
       Public Property SORTING() As String
           Get
               Return Me._SORTING
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._SORTING, value) Then
                   Me.SendPropertyChanging()
                   Me._SORTING = value
                   Me.SendPropertyChanged("SORTING")
               End If
           End Set
       End Property

       <Column(Storage:="_AGREGATE", DbType:="NChar(10) NOT NULL", CanBeNull:=False)> _
       Public Property AGREGATE() As String
           Get
               Return Me._AGREGATE
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._AGREGATE, value) Then
                   Me.SendPropertyChanging()
                   Me._AGREGATE = value
                   Me.SendPropertyChanged("AGREGATE")
               End If
           End Set
       End Property

       ''' <summary>
       ''' The filter bounds are fixed-width NChar(30) strings, so a bound of "10" returns as "10"
       ''' followed by 28 spaces. Comparing two bounds as strings works on text, where "9" sorts
       ''' after "10".
       ''' </summary>
       <Column(Storage:="_FILTER_FROM", DbType:="NChar(30) NOT NULL", CanBeNull:=False)> _
       Public Property FILTER_FROM() As String
           Get
               Return Me._FILTER_FROM
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._FILTER_FROM, value) Then
                   Me.SendPropertyChanging()
                   Me._FILTER_FROM = value
                   Me.SendPropertyChanged("FILTER_FROM")
               End If
           End Set
       End Property

       <Column(Storage:="_FILTER_TO", DbType:="NChar(30) NOT NULL", CanBeNull:=False)> _
       Public Property FILTER_TO() As String
           Get
               Return Me._FILTER_TO
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._FILTER_TO, value) Then
                   Me.SendPropertyChanging()
                   Me._FILTER_TO = value
                   Me.SendPropertyChanged("FILTER_TO")
               End If
           End Set
       End Property

	''' <summary>
	''' IS_FILTER is a separate Bit, so setting it to False leaves FILTER_FROM and FILTER_TO
	''' untouched. The setter raises events only when the flag actually flips.
	''' </summary>
	<Column(Storage:="_IS_FILTER", DbType:="Bit NOT NULL")> _
	Public Property IS_FILTER() As Boolean
		Get
			Return Me._IS_FILTER
		End Get
		Set(ByVal value As Boolean)
			If Not (Me._IS_FILTER = value) Then
				Me.SendPropertyChanging
				Me._IS_FILTER = value
				Me.SendPropertyChanged("IS_FILTER")
			End If
		End Set
	End Property
	
       ''' <summary>
       ''' EXPRESSION is the only column here that allows NULL. As a Text column it is excluded from
       ''' concurrency checks by UpdateCheck.Never, so simultaneous edits to it alone do not
       ''' conflict.
       ''' </summary>
       <Column(Storage:="_EXPRESSION", DbType:="Text", UpdateCheck:=UpdateCheck.Never)> _
       Public Property EXPRESSION() As String
           Get
               Return Me._EXPRESSION
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._EXPRESSION, value) Then
                   Me.SendPropertyChanging()
                   Me._EXPRESSION = value
                   Me.SendPropertyChanged("EXPRESSION")
               End If
           End Set
       End Property
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	Protected Overridable Sub SendPropertyChanging()
		If (Not (Me.PropertyChangingEvent) Is Nothing) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	''' <summary>
	''' Raised after the field already holds the new value, so a PropertyChanged handler that reads
	''' the property sees the update.
	''' </summary>
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If (Not (Me.PropertyChangedEvent) Is Nothing) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
	
	''' <summary>
	''' One empty-named args object is shared by every instance and setter, so PropertyChanging
	''' handlers cannot tell which column is about to change.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
End Class
