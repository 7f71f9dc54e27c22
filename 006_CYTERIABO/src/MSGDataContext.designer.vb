Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports System.Reflection


<System.Data.Linq.Mapping.DatabaseAttribute(Name:="LANLETEC")>  _
Partial Public Class MSGDataContext
	Inherits System.Data.Linq.DataContext
	
	Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New AttributeMappingSource
	
	#Region "Extensibility Method Definitions"
	Partial Private Sub OnCreated()
	End Sub
	#End Region
	
	Public Sub New()
		MyBase.New(Global.CYTERIA.BO.My.MySettings.Default.LANLETECConnectionString, mappingSource)
		OnCreated
	End Sub
	
	Public Sub New(ByVal connection As String)
		MyBase.New(connection, mappingSource)
		OnCreated
	End Sub
	
	Public Sub New(ByVal connection As System.Data.IDbConnection)
		MyBase.New(connection, mappingSource)
		OnCreated
	End Sub
	
	Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
		OnCreated
	End Sub
	
	Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
		OnCreated
	End Sub
	
	Public ReadOnly Property psmMSGs() As System.Data.Linq.Table(Of psmMSG)
		Get
			Return Me.GetTable(Of psmMSG)
		End Get
	End Property
	
	<Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.psm_MSG_InsertUpdate")>  _
	Public Function psm_MSG_InsertUpdate(<Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="MSG_ID", DbType:="UniqueIdentifier")> ByVal mSG_ID As System.Nullable(Of System.Guid), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="SENDER", DbType:="Char(15)")> ByVal sENDER As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="RECEIPIENT", DbType:="Char(15)")> ByVal rECEIPIENT As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="SEND_DATE", DbType:="Int")> ByVal sEND_DATE As System.Nullable(Of Integer), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="RESPONSE_DATE", DbType:="Int")> ByVal rESPONSE_DATE As System.Nullable(Of Integer), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="TITLE", DbType:="NVarChar(50)")> ByVal tITLE As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="MESSAGE", DbType:="NVarChar(1000)")> ByVal mESSAGE As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="RESPONSE", DbType:="NVarChar(200)")> ByVal rESPONSE As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ATTACHMENT", DbType:="NText")> ByVal aTTACHMENT As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="MSG_TYPE", DbType:="Char(15)")> ByVal mSG_TYPE As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="STATUS", DbType:="Int")> ByVal sTATUS As System.Nullable(Of Integer)) As Integer
		Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), mSG_ID, sENDER, rECEIPIENT, sEND_DATE, rESPONSE_DATE, tITLE, mESSAGE, rESPONSE, aTTACHMENT, mSG_TYPE, sTATUS)
		Return CType(result.ReturnValue,Integer)
	End Function
End Class
