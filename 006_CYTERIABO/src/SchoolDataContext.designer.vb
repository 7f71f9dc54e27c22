Imports System.Linq.Expressions
Imports System.Reflection
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping


<Global.System.Data.Linq.Mapping.DatabaseAttribute(Name:="LANLETEC")>  _
Partial Public Class SchoolDataContext
    Inherits System.Data.Linq.DataContext
    
    Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New AttributeMappingSource()
    
    #Region "Extensibility Method Definitions"
    Partial Private Sub OnCreated()
    End Sub
    #End Region
    
    Public Sub New()
        MyBase.New(My.MySettings.Default.LANLETECConnectionString, mappingSource)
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
    
    Public ReadOnly Property psm_RFMSCs() As System.Data.Linq.Table(Of psm_RFMSC)
        Get
            Return Me.GetTable(Of psm_RFMSC)
        End Get
    End Property
    
    Public ReadOnly Property psm_Subscriptions() As System.Data.Linq.Table(Of psm_Subscription)
        Get
            Return Me.GetTable(Of psm_Subscription)
        End Get
    End Property
    
    Public ReadOnly Property psm_STs() As System.Data.Linq.Table(Of psm_ST)
        Get
            Return Me.GetTable(Of psm_ST)
        End Get
    End Property
    
    Public ReadOnly Property psmPDXes() As System.Data.Linq.Table(Of psmPDX)
        Get
            Return Me.GetTable(Of psmPDX)
        End Get
    End Property
    
    <Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.psm_RFMSC_InsertUpdate")>  _
    Public Function psm_RFMSC_InsertUpdate(<Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PSM_DB", DbType:="Char(3)")> ByVal pSM_DB As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PSM_TB", DbType:="Char(3)")> ByVal pSM_TB As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="KEY_FIELDS", DbType:="Char(61)")> ByVal kEY_FIELDS As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="LOOKUP", DbType:="Char(10)")> ByVal lOOKUP As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="UPDATED", DbType:="Char(8)")> ByVal uPDATED As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PSM_DATA", DbType:="NChar(939)")> ByVal pSM_DATA As String) As Integer
        Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), pSM_DB, pSM_TB, kEY_FIELDS, lOOKUP, uPDATED, pSM_DATA)
        Return CType(result.ReturnValue,Integer)
    End Function
    
    <Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.psm_ST_InsertUpdate")>  _
    Public Function psm_ST_InsertUpdate(<Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PSM_DB", DbType:="Char(3)")> ByVal pSM_DB As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="STCODE", DbType:="Char(15)")> ByVal sTCODE As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="STUDENT_NAME", DbType:="NChar(30)")> ByVal sTUDENT_NAME As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="STUDENT_FIRST_NAME", DbType:="NChar(30)")> ByVal sTUDENT_FIRST_NAME As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="GENDER", DbType:="Char(1)")> ByVal gENDER As Global.System.Nullable(Of Char), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="DOB", DbType:="Int")> ByVal dOB As Global.System.Nullable(Of Integer), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="UPDATED", DbType:="Char(8)")> ByVal uPDATED As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ADDRESS", DbType:="NVarChar(210)")> ByVal aDDRESS As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="CITY", DbType:="NVarChar(50)")> ByVal cITY As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="COUNTRY", DbType:="NVarChar(50)")> ByVal cOUNTRY As String _
                , <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="NATIONALITY", DbType:="NVarChar(50)")> ByVal nATIONALITY As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="TELEPHONE", DbType:="Char(15)")> ByVal tELEPHONE As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="CONTACT", DbType:="NChar(15)")> ByVal cONTACT As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="E_MAIL", DbType:="Char(124)")> ByVal e_MAIL As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="CURRENT_SCHOOL_ID", DbType:="Char(15)")> ByVal cURRENT_SCHOOL_ID As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="CURRENT_CLASS_ID", DbType:="Char(15)")> ByVal cURRENT_CLASS_ID As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="STATUS", DbType:="Char(1)")> ByVal sTATUS As Global.System.Nullable(Of Char), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="START_REV_PERIOD", DbType:="Char(7)")> ByVal sTART_REV_PERIOD As String _
                , <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="LAST_REV_PERIOD", DbType:="Char(7)")> ByVal lAST_REV_PERIOD As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ACCNT_CODE", DbType:="Char(15)")> ByVal aCCNT_CODE As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ANAL_S0", DbType:="Char(15)")> ByVal aNAL_S0 As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ANAL_S1", DbType:="Char(15)")> ByVal aNAL_S1 As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ANAL_S2", DbType:="Char(15)")> ByVal aNAL_S2 As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ANAL_S3", DbType:="Char(15)")> ByVal aNAL_S3 As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ANAL_S4", DbType:="Char(15)")> ByVal aNAL_S4 As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ANAL_S5", DbType:="Char(15)")> ByVal aNAL_S5 As String _
                , <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ANAL_S6", DbType:="Char(15)")> ByVal aNAL_S6 As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ANAL_S7", DbType:="Char(15)")> ByVal aNAL_S7 As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ANAL_S8", DbType:="Char(15)")> ByVal aNAL_S8 As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ANAL_S9", DbType:="Char(15)")> ByVal aNAL_S9 As String) As Integer
        Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), pSM_DB, sTCODE, sTUDENT_NAME, sTUDENT_FIRST_NAME, gENDER, dOB, uPDATED, aDDRESS, cITY, cOUNTRY _
                    , nATIONALITY, tELEPHONE, cONTACT, e_MAIL, cURRENT_SCHOOL_ID, cURRENT_CLASS_ID, sTATUS, sTART_REV_PERIOD, lAST_REV_PERIOD, aCCNT_CODE _
                    , aNAL_S0, aNAL_S1, aNAL_S2, aNAL_S3, aNAL_S4, aNAL_S5, aNAL_S6, aNAL_S7, aNAL_S8, aNAL_S9)
        Return CType(result.ReturnValue,Integer)
    End Function
    
    <Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.psm_Subscription_InsertUpdate")>  _
    Public Function psm_Subscription_InsertUpdate(<Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PSM_DB", DbType:="Char(3)")> ByVal pSM_DB As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="STCODE", DbType:="Char(15)")> ByVal sTCODE As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ITEM_CODE", DbType:="Char(15)")> ByVal iTEM_CODE As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="SUBSCRIPTION_DATE", DbType:="Char(8)")> ByVal sUBSCRIPTION_DATE As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ENTER_BY", DbType:="Char(3)")> ByVal eNTER_BY As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ENTER_DATE", DbType:="Char(8)")> ByVal eNTER_DATE As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="EFFECTIVE_FROM", DbType:="Char(7)")> ByVal eFFECTIVE_FROM As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="EFFECTIVE_TO", DbType:="Char(7)")> ByVal eFFECTIVE_TO As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="LIVE", DbType:="Bit")> ByVal lIVE As Global.System.Nullable(Of Boolean), <Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="UniqueIdentifier")> ByVal rowguid As Global.System.Nullable(Of System.Guid)) As Integer
        Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), pSM_DB, sTCODE, iTEM_CODE, sUBSCRIPTION_DATE, eNTER_BY, eNTER_DATE, eFFECTIVE_FROM, eFFECTIVE_TO, lIVE _
                    , rowguid)
        Return CType(result.ReturnValue,Integer)
    End Function
    
    <Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.psm_PDX_InsertUpdate")>  _
    Public Function psm_PDX_InsertUpdate(<Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="DTB", DbType:="Char(3)")> ByVal dTB As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="PDX_NO", DbType:="Char(15)")> ByVal pDX_NO As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="SchoolID", DbType:="Char(15)")> ByVal schoolID As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="STCODE", DbType:="Char(15)")> ByVal sTCODE As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="AMOUNT", DbType:="Decimal")> ByVal aMOUNT As Global.System.Nullable(Of Decimal), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="TITLE", DbType:="NVarChar(50)")> ByVal tITLE As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="DESCRIPTN", DbType:="NVarChar(2000)")> ByVal dESCRIPTN As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ENTRY", DbType:="Char(5)")> ByVal eNTRY As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="ENTRY_DATE", DbType:="Int")> ByVal eNTRY_DATE As Global.System.Nullable(Of Integer) _
                , <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="STATUS", DbType:="Int")> ByVal sTATUS As Global.System.Nullable(Of Integer), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="APRROVED", DbType:="Char(5)")> ByVal aPRROVED As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="APPR_DATE", DbType:="Int")> ByVal aPPR_DATE As Global.System.Nullable(Of Integer), <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="APPR_COMMENTS", DbType:="NVarChar(1000)")> ByVal aPPR_COMMENTS As String, <Global.System.Data.Linq.Mapping.ParameterAttribute(Name:="REFERENCE", DbType:="Char(15)")> ByVal rEFERENCE As String) As Integer
        Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), dTB, pDX_NO, schoolID, sTCODE, aMOUNT, tITLE, dESCRIPTN, eNTRY, eNTRY_DATE, sTATUS _
                    , aPRROVED, aPPR_DATE, aPPR_COMMENTS, rEFERENCE)
        Return CType(result.ReturnValue,Integer)
    End Function
End Class

''' <summary>
''' School reference records (schools, classes, number sequences, school years ...): PSM_TB names the kind, PSM_DATA holds the rest by its SCHEMA resource.
''' </summary>
<Table(Name:="dbo.psm_RFMSC")>
Partial Public Class psm_RFMSC
    <Column(DbType:="Char(3) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> Public Property PSM_DB As String
    <Column(DbType:="Char(3) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> Public Property PSM_TB As String
    <Column(DbType:="Char(61) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> Public Property KEY_FIELDS As String
    <Column(DbType:="NChar(10) NOT NULL", CanBeNull:=False)> Public Property LOOKUP As String
    <Column(DbType:="Char(8) NOT NULL", CanBeNull:=False)> Public Property UPDATED As String
    <Column(DbType:="NChar(939) NOT NULL", CanBeNull:=False)> Public Property PSM_DATA As String
End Class

''' <summary>
''' One student.
''' </summary>
<Table(Name:="dbo.psm_ST")>
Partial Public Class psm_ST
    <Column(DbType:="Char(3) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> Public Property PSM_DB As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> Public Property STCODE As String
    <Column(DbType:="NChar(30) NOT NULL", CanBeNull:=False)> Public Property STUDENT_NAME As String
    <Column(DbType:="NChar(30) NOT NULL", CanBeNull:=False)> Public Property STUDENT_FIRST_NAME As String
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property GENDER As String
    <Column(DbType:="Int NOT NULL")> Public Property DOB As Integer
    <Column(DbType:="Char(8) NOT NULL", CanBeNull:=False)> Public Property UPDATED As String
    <Column(DbType:="NVarChar(210) NOT NULL", CanBeNull:=False)> Public Property ADDRESS As String
    <Column(DbType:="NVarChar(50) NOT NULL", CanBeNull:=False)> Public Property CITY As String
    <Column(DbType:="NVarChar(50) NOT NULL", CanBeNull:=False)> Public Property COUNTRY As String
    <Column(DbType:="NVarChar(50) NOT NULL", CanBeNull:=False)> Public Property NATIONALITY As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property TELEPHONE As String
    <Column(DbType:="NChar(15) NOT NULL", CanBeNull:=False)> Public Property CONTACT As String
    <Column(DbType:="Char(124) NOT NULL", CanBeNull:=False)> Public Property E_MAIL As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property CURRENT_SCHOOL_ID As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property CURRENT_CLASS_ID As String
    <Column(DbType:="Char(1) NOT NULL", CanBeNull:=False)> Public Property STATUS As String
    <Column(DbType:="Char(7) NOT NULL", CanBeNull:=False)> Public Property START_REV_PERIOD As String
    <Column(DbType:="Char(7) NOT NULL", CanBeNull:=False)> Public Property LAST_REV_PERIOD As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ACCNT_CODE As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_S0 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_S1 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_S2 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_S3 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_S4 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_S5 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_S6 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_S7 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_S8 As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ANAL_S9 As String
End Class

''' <summary>
''' A student's subscription to a fee item for a range of periods.
''' </summary>
<Table(Name:="dbo.psm_Subscription")>
Partial Public Class psm_Subscription
    <Column(DbType:="Char(3) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> Public Property PSM_DB As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> Public Property STCODE As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> Public Property ITEM_CODE As String
    <Column(DbType:="Char(8) NOT NULL", CanBeNull:=False)> Public Property SUBSCRIPTION_DATE As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ENTER_BY As String
    <Column(DbType:="Char(8) NOT NULL", CanBeNull:=False)> Public Property ENTER_DATE As String
    <Column(DbType:="Char(7) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> Public Property EFFECTIVE_FROM As String
    <Column(DbType:="Char(7) NOT NULL", CanBeNull:=False)> Public Property EFFECTIVE_TO As String
    <Column(DbType:="Bit NOT NULL")> Public Property LIVE As Boolean
    <Column(DbType:="UniqueIdentifier NOT NULL")> Public Property rowguid As Guid
End Class

''' <summary>
''' A payment request (physical document exchange) of a student.
''' </summary>
<Table(Name:="dbo.psmPDX")>
Partial Public Class psmPDX
    <Column(DbType:="Char(3) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> Public Property DTB As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> Public Property PDX_NO As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property SchoolID As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property STCODE As String
    <Column(DbType:="Decimal(18, 3) NOT NULL")> Public Property AMOUNT As Decimal
    <Column(DbType:="NVarChar(50) NOT NULL", CanBeNull:=False)> Public Property TITLE As String
    <Column(DbType:="NVarChar(2000) NOT NULL", CanBeNull:=False)> Public Property DESCRIPTN As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property ENTRY As String
    <Column(DbType:="Int NOT NULL")> Public Property ENTRY_DATE As Integer
    <Column(DbType:="Int NOT NULL")> Public Property STATUS As Integer
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property APRROVED As String
    <Column(DbType:="Int NOT NULL")> Public Property APPR_DATE As Integer
    <Column(DbType:="NVarChar(1000) NOT NULL", CanBeNull:=False)> Public Property APPR_COMMENTS As String
    <Column(DbType:="Char(15) NOT NULL", CanBeNull:=False)> Public Property REFERENCE As String
End Class
