Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Reflection


<System.Data.Linq.Mapping.DatabaseAttribute(Name:="LANLETEC_VUS")>  _
Partial Public Class REF_DATADataContext
	Inherits System.Data.Linq.DataContext
	
	Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New System.Data.Linq.Mapping.AttributeMappingSource()
	
	Public Sub New()
		MyBase.New(My.MySettings.Default.LANLETEC_VUSConnectionString, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As String)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As System.Data.IDbConnection)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Public ReadOnly Property velvatix_RFMSCs() As System.Data.Linq.Table(Of velvatix_RFMSC)
		Get
			Return Me.GetTable(Of velvatix_RFMSC)()
		End Get
	End Property
	
	Public ReadOnly Property velvatix_RDLCs() As System.Data.Linq.Table(Of velvatix_RDLC)
		Get
			Return Me.GetTable(Of velvatix_RDLC)()
		End Get
	End Property
	
	Public ReadOnly Property velvatix_QDs() As System.Data.Linq.Table(Of velvatix_QD)
		Get
			Return Me.GetTable(Of velvatix_QD)()
		End Get
	End Property
	
	Public ReadOnly Property velvatix_QDDs() As System.Data.Linq.Table(Of velvatix_QDD)
		Get
			Return Me.GetTable(Of velvatix_QDD)()
		End Get
	End Property
	
	Public ReadOnly Property SSINSTALs() As System.Data.Linq.Table(Of SSINSTAL)
		Get
			Return Me.GetTable(Of SSINSTAL)()
		End Get
	End Property
	
	Public ReadOnly Property SSRFACCs() As System.Data.Linq.Table(Of SSRFACC)
		Get
			Return Me.GetTable(Of SSRFACC)()
		End Get
	End Property
	
	Public ReadOnly Property SSRFADBs() As System.Data.Linq.Table(Of SSRFADB)
		Get
			Return Me.GetTable(Of SSRFADB)()
		End Get
	End Property
	
	Public ReadOnly Property SSRFADDs() As System.Data.Linq.Table(Of SSRFADD)
		Get
			Return Me.GetTable(Of SSRFADD)()
		End Get
	End Property
	
	Public ReadOnly Property SSRFANVs() As System.Data.Linq.Table(Of SSRFANV)
		Get
			Return Me.GetTable(Of SSRFANV)()
		End Get
	End Property
	
	Public ReadOnly Property SSRFBKAs() As System.Data.Linq.Table(Of SSRFBKA)
		Get
			Return Me.GetTable(Of SSRFBKA)()
		End Get
	End Property
	
	Public ReadOnly Property SSRFCATs() As System.Data.Linq.Table(Of SSRFCAT)
		Get
			Return Me.GetTable(Of SSRFCAT)()
		End Get
	End Property
	
	Public ReadOnly Property SSRFCNDs() As System.Data.Linq.Table(Of SSRFCND)
		Get
			Return Me.GetTable(Of SSRFCND)()
		End Get
	End Property
	
	Public ReadOnly Property SSRFCNVs() As System.Data.Linq.Table(Of SSRFCNV)
		Get
			Return Me.GetTable(Of SSRFCNV)()
		End Get
	End Property
	
	Public ReadOnly Property SSRFCVDs() As System.Data.Linq.Table(Of SSRFCVD)
		Get
			Return Me.GetTable(Of SSRFCVD)()
		End Get
	End Property
	
	Public ReadOnly Property SSRFMSCs() As System.Data.Linq.Table(Of SSRFMSC)
		Get
			Return Me.GetTable(Of SSRFMSC)()
		End Get
	End Property
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.velvatix_RFMSC_InsertUpdate")>  _
	Public Function velvatix_RFMSC_InsertUpdate(<Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="VELVATIX_DB", DbType:="Char(3)")> ByVal velvaTix_DB As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="VELVATIX_TB", DbType:="Char(3)")> ByVal velvaTix_TB As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="KEY_FIELDS", DbType:="Char(61)")> ByVal kEY_FIELDS As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="LOOKUP", DbType:="Char(10)")> ByVal lOOKUP As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="UPDATED", DbType:="Char(8)")> ByVal uPDATED As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PSM_DATA", DbType:="NText")> ByVal pSM_DATA As String) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(),MethodInfo), velvaTix_DB, velvaTix_TB, kEY_FIELDS, lOOKUP, uPDATED, pSM_DATA)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.velvatix_SSRFMSC_InsertUpdate")>  _
	Public Function velvatix_SSRFMSC_InsertUpdate(<Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="SUN_DB", DbType:="Char(3)")> ByVal sUN_DB As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="SUN_TB", DbType:="Char(3)")> ByVal sUN_TB As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="KEY_FIELDS", DbType:="Char(61)")> ByVal kEY_FIELDS As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="LOOKUP", DbType:="Char(10)")> ByVal lOOKUP As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="UPDATED", DbType:="Char(8)")> ByVal uPDATED As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="SUN_DATA", DbType:="NChar(939)")> ByVal sUN_DATA As String) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(),MethodInfo), sUN_DB, sUN_TB, kEY_FIELDS, lOOKUP, uPDATED, sUN_DATA)
		Return CType(result.ReturnValue,Integer)
	End Function
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.velvatix_SSINSTAL_InsertUpdate")>  _
	Public Function velvatix_SSINSTAL_InsertUpdate(<Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="INS_TB", DbType:="Char(3)")> ByVal iNS_TB As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="INS_KEY", DbType:="Char(61)")> ByVal iNS_KEY As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="SUN_DATA", DbType:="Char(960)")> ByVal sUN_DATA As String) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod(),MethodInfo), iNS_TB, iNS_KEY, sUN_DATA)
		Return CType(result.ReturnValue,Integer)
	End Function
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.velvatix_RFMSC")>  _
Partial Public Class velvatix_RFMSC
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _VELVATIX_DB As String
	
	Private _VELVATIX_TB As String
	
	Private _KEY_FIELDS As String
	
	Private _LOOKUP As String
	
	Private _UPDATED As String
	
	Private _PSM_DATA As String
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_VELVATIX_DB", DbType:="Char(3) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property VELVATIX_DB() As String
		Get
			Return Me._VELVATIX_DB
		End Get
		Set
			If (String.Equals(Me._VELVATIX_DB, value) = false) Then
				Me.SendPropertyChanging
				Me._VELVATIX_DB = value
				Me.SendPropertyChanged("VELVATIX_DB")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_VELVATIX_TB", DbType:="Char(3) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property VELVATIX_TB() As String
		Get
			Return Me._VELVATIX_TB
		End Get
		Set
			If (String.Equals(Me._VELVATIX_TB, value) = false) Then
				Me.SendPropertyChanging
				Me._VELVATIX_TB = value
				Me.SendPropertyChanged("VELVATIX_TB")
			End If
		End Set
	End Property
	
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PSM_DATA", DbType:="NText NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
	Public Property PSM_DATA() As String
		Get
			Return Me._PSM_DATA
		End Get
		Set
			If (String.Equals(Me._PSM_DATA, value) = false) Then
				Me.SendPropertyChanging
				Me._PSM_DATA = value
				Me.SendPropertyChanged("PSM_DATA")
			End If
		End Set
	End Property
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Me.PropertyChangingEvent Is Nothing)  _
					= false) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If ((Me.PropertyChangedEvent Is Nothing)  _
					= false) Then
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.velvatix_RDLC")>  _
Partial Public Class velvatix_RDLC
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _REPORT_DEFINITION As String
	
	Private _DESCRIPTN As String
	
	Private _LAYOUT_TYPE As String
	
	Private _LAYOUT As String
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_REPORT_DEFINITION", DbType:="Char(10) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property REPORT_DEFINITION() As String
		Get
			Return Me._REPORT_DEFINITION
		End Get
		Set
			If (String.Equals(Me._REPORT_DEFINITION, value) = false) Then
				Me.SendPropertyChanging
				Me._REPORT_DEFINITION = value
				Me.SendPropertyChanged("REPORT_DEFINITION")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DESCRIPTN", DbType:="NChar(50) NOT NULL", CanBeNull:=false)>  _
	Public Property DESCRIPTN() As String
		Get
			Return Me._DESCRIPTN
		End Get
		Set
			If (String.Equals(Me._DESCRIPTN, value) = false) Then
				Me.SendPropertyChanging
				Me._DESCRIPTN = value
				Me.SendPropertyChanged("DESCRIPTN")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LAYOUT_TYPE", DbType:="Char(10) NOT NULL", CanBeNull:=false)>  _
	Public Property LAYOUT_TYPE() As String
		Get
			Return Me._LAYOUT_TYPE
		End Get
		Set
			If (String.Equals(Me._LAYOUT_TYPE, value) = false) Then
				Me.SendPropertyChanging
				Me._LAYOUT_TYPE = value
				Me.SendPropertyChanged("LAYOUT_TYPE")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LAYOUT", DbType:="NText", UpdateCheck:=UpdateCheck.Never)>  _
	Public Property LAYOUT() As String
		Get
			Return Me._LAYOUT
		End Get
		Set
			If (String.Equals(Me._LAYOUT, value) = false) Then
				Me.SendPropertyChanging
				Me._LAYOUT = value
				Me.SendPropertyChanged("LAYOUT")
			End If
		End Set
	End Property
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Me.PropertyChangingEvent Is Nothing)  _
					= false) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If ((Me.PropertyChangedEvent Is Nothing)  _
					= false) Then
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

''' <summary>
''' One ledger account of a business entity.
''' </summary>
<Table(Name:="dbo.SSRFACC")>
Partial Public Class SSRFACC
    <Column(DbType:="Char(3) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> Public Property SUN_DB As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> Public Property ACCNT_CODE As String
    <Column(DbType:="NChar(10) NOT NULL", CanBeNull:=False)> Public Property LOOKUP As String
    <Column(DbType:="Char(8) NOT NULL", CanBeNull:=False)> Public Property UPDATED As String
    <Column(DbType:="NChar(30) NOT NULL", CanBeNull:=False)> Public Property ACCNT_NAME As String
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property ACCNT_TYPE As String
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property BALNCE_OPN As String
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property SUSPEND As String
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property CONV_CNTRL As String
    <Column(DbType:="Char(5) NOT NULL", CanBeNull:=False)> Public Property CONV_CODE As String
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property SUPP_REVAL As String
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property COMMIT_ACC As String
    <Column(DbType:="NChar(20) NOT NULL", CanBeNull:=False)> Public Property COMMENTS As String
    <Column(DbType:="Char(10) NOT NULL", CanBeNull:=False)> Public Property ENTER_ANAL As String
    <Column(DbType:="Char(10) NOT NULL", CanBeNull:=False)> Public Property ADD_CODE As String
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property DIRECT_DB As String
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property PRIORITY As String
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property PAY_METHOD As String
    <Column(DbType:="Decimal(18,3) NOT NULL")> Public Property CREDIT_LIM As Decimal
    <Column(DbType:="SmallInt NOT NULL")> Public Property PAYMNT_DAY As Short
    <Column(DbType:="Char(3) NOT NULL", CanBeNull:=False)> Public Property PAYMNT_TRM As String
    <Column(DbType:="SmallInt NOT NULL")> Public Property DISC_DAYS As Short
    <Column(DbType:="Decimal(18,5) NOT NULL")> Public Property DISCOUNT As Decimal
    <Column(DbType:="SmallInt NOT NULL")> Public Property DISC_DAYS2 As Short
    <Column(DbType:="Decimal(18,5) NOT NULL")> Public Property DISCOUNT_2 As Decimal
    <Column(DbType:="Char(8) NOT NULL", CanBeNull:=False)> Public Property LAST_TRANS As String
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property TRANS_PRES As String
    <Column(DbType:="Decimal(18,3) NOT NULL")> Public Property ACC_BALNCE As Decimal
    <Column(DbType:="Decimal(18,3) NOT NULL")> Public Property ORD_BALNCE As Decimal
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property ALLOC_PROG As String
    <Column(DbType:="NChar(30) NOT NULL", CanBeNull:=False)> Public Property USER_AREA As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_A0 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_A1 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_A2 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_A3 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_A4 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_A5 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_A6 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_A7 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_A8 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_A9 As String
    <Column(DbType:="Char(20) NOT NULL", CanBeNull:=False)> Public Property TAX_CODE As String
    <Column(DbType:="Char(5) NOT NULL", CanBeNull:=False)> Public Property DATA_1 As String
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property SETTLEMENT As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property LINK_ACC As String
    <Column(DbType:="Char(5) NOT NULL", CanBeNull:=False)> Public Property DEF_BANK_CODE As String
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property OVER_TOL_IND As String
    <Column(DbType:="SmallInt NOT NULL")> Public Property TOL_DAYS As Short
End Class
