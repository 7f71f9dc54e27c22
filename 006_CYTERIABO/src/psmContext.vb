' Reads settings held in the CSLA GlobalContext under "SCHOOL", which must already contain a GP
' object, and supplies fixed numeric format strings.
Imports System
Imports System.Security.Principal
Imports Csla
Imports Csla.ApplicationContext
Imports velvatix.Security.PS
''' <summary>
''' Store Custom Info in Context
''' </summary>
Public Class psmContext
    Public Const HeadOfficeID As String = "00"
    Public Shared Function GPInfo() As Object
        Return GlobalContext("SCHOOL")
    End Function

    Public Shared Function CurrentShoolYear() As String
        ' If the entry is missing, the cast yields Nothing and reading the property then throws
        ' NullReferenceException.
        Return CType(GlobalContext("SCHOOL"), GP).SchoolYear
    End Function
    Public Shared Function SchoolID() As String
        Return CType(GlobalContext("SCHOOL"), GP).SchoolID
    End Function
    Public Shared Function WebAddress() As String
        Return CType(GlobalContext("SCHOOL"), GP).WebQueryAddress
    End Function

    Public Shared Function SchoolInfo() As SCInfo
        Return SCInfoList.GetSCInfo(SchoolID)
    End Function

    Public Shared Function FormatStr_FinanceAmount() As String
        ' Format sections for positive, negative and zero: 1234 gives "1,234", -1234 gives
        ' "-1,234" and 0 gives "-".
        Return "#,###;-#,###;" + "-"
    End Function

    Public Shared Function FormatStr_QTY() As String
        Return "#,###;-#,###;" + "-"
    End Function
End Class
