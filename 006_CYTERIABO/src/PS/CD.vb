Imports velvatix.Helper

''' <summary>
''' Change Database: makes a business entity of DB the current one, as the start and the CD screen
''' ask, installs the database objects it lacks, and keeps its parameters in the context that
''' velvatixContext reads (DTB, DTBInfo, BUDGET, DEC, BDEC).
''' </summary>
Public NotInheritable Class CD

    Private Sub New()
    End Sub

    Public Shared Sub ChangeDB(ByVal dbCode As String)
        Dim info As PS.DBInfo = Nothing
        PS.DBInfoList.InvalidateCache()
        If Not PS.DBInfoList.ContainsCode(dbCode, info) OrElse info Is Nothing Then
            ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("DB"), dbCode)
        End If
        DBO.Install_Entity_DBOs_If_Needed(info.Code)
        SetGlobalParameters(info.Code)
        ' The entity's ledger definition gives its number of periods (MNP) and, unless the period
        ' follows today (AUTOPERIOD), its current period: the start read them before any entity.
        Dim period As SmartPeriod = LA.LDInfo.CurrentPeriod()
        If Not period.IsEmpty AndAlso Not "1".Equals(Csla.ApplicationContext.LocalContext("AUTOPERIOD")) Then Csla.ApplicationContext.GlobalContext("CP") = period.toSunPeriod.ToString
    End Sub

    ''' <summary>
    ''' An empty code stands for the current business entity.
    ''' </summary>
    Public Shared Sub SetGlobalParameters(ByVal dbCode As String)
        If String.IsNullOrEmpty(dbCode) Then dbCode = Context.velvatixContext.CurrentBECode()
        Dim info As PS.DBInfo = PS.DBInfoList.GetDBInfo(dbCode)
        Csla.ApplicationContext.GlobalContext("DTB") = dbCode
        Csla.ApplicationContext.GlobalContext("DTBInfo") = info
        Csla.ApplicationContext.GlobalContext("BUDGET") = info.PrimaryBudget
        Csla.ApplicationContext.LocalContext("DEC") = info.DecimalPlaces
        Csla.ApplicationContext.LocalContext("BDEC") = info.SunbusinessDecimalPlaces
    End Sub

End Class
