' Maps rows of the SSINSTAL table for LINQ to SQL, with INS_TB and INS_KEY together forming the
' key and SUN_DATA holding a fixed-width 960-character payload. Every setter checks for a change,
' raises PropertyChanging, stores the value, then raises PropertyChanged, so a DataContext
' listening for changes can capture original values before the first edit.
Imports System
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

<Table(Name:="dbo.SSINSTAL")> _
Public Class SSINSTAL
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	#Region "Private fields for table columns"
	Private _INS_TB As String
	
	Private _INS_KEY As String
	
	Private _SUN_DATA As String
	#End Region

       ''' <summary>
       ''' INS_TB and INS_KEY form a composite key, so a row is found only by the pair. Char(3) pads
       ''' with spaces, so "AB" is read back as "AB " and no longer equals the unpadded string.
       ''' </summary>
       <Column(Storage:="_INS_TB", DbType:="Char(3) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
       Public Property INS_TB() As String
           Get
               Return Me._INS_TB
           End Get
           Set(ByVal value As String)
               ' Assigning the current value raises neither event, so a no-op assignment does not
               ' look like an edit to listeners.
               If Not String.Equals(Me._INS_TB, value) Then
                   Me.SendPropertyChanging()
                   Me._INS_TB = value
                   Me.SendPropertyChanged("INS_TB")
               End If
           End Set
       End Property

       <Column(Storage:="_INS_KEY", DbType:="Char(61) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
       Public Property INS_KEY() As String
           Get
               Return Me._INS_KEY
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._INS_KEY, value) Then
                   Me.SendPropertyChanging()
                   Me._INS_KEY = value
                   Me.SendPropertyChanged("INS_KEY")
               End If
           End Set
       End Property

       <Column(Storage:="_SUN_DATA", DbType:="Char(960) NOT NULL", CanBeNull:=False)> _
       Public Property SUN_DATA() As String
           Get
               Return Me._SUN_DATA
           End Get
           Set(ByVal value As String)
               If Not String.Equals(Me._SUN_DATA, value) Then
                   Me.SendPropertyChanging()
                   Me._SUN_DATA = value
                   Me.SendPropertyChanged("SUN_DATA")
               End If
           End Set
       End Property
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	''' <summary>
	''' Overridable so a subclass can add side effects. It reuses one shared args instance with an
	''' empty property name, so listeners learn only that some column is about to change.
	''' </summary>
	Protected Overridable Sub SendPropertyChanging()
		If (Not (Me.PropertyChangingEvent) Is Nothing) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If (Not (Me.PropertyChangedEvent) Is Nothing) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
	
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
End Class
