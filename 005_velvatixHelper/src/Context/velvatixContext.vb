' Exposes application-wide settings through small accessor functions. Server, host and database
' names come from fields on velvatixSettings. Business-entity codes, budget, period limit, help
' file and display formats are read from CSLA's GlobalContext, LocalContext and ClientContext
' dictionaries under fixed string keys. Only DebugMode and MiniActionBar write to those
' dictionaries, so every other key must be stored elsewhere before its reader returns a useful
' value. CommandTimeout is a plain module field, so every caller shares the same value.
Namespace Context
Public Module velvatixContext
#Region "App Context"

    Public Function ServerName() As String
        Return velvatixSettings._server
    End Function

    Public Function HostName() As String
        Return velvatixSettings._host
    End Function

    Public Function SQLDatabase() As String
        Return velvatixSettings._databaseName
    End Function

    Public Function CurrentBECode() As String
        Return Csla.ApplicationContext.GlobalContext("DTB")
    End Function

    Public Property DebugMode() As Boolean
        Get
            ' A missing key reads as False rather than failing the lookup, so debug mode is off
            ' until something sets it.
            If Not Csla.ApplicationContext.ClientContext.Contains("_DebugMode_") Then
                Return False
            Else
                Return Csla.ApplicationContext.ClientContext("_DebugMode_")
            End If
        End Get
        Set(ByVal value As Boolean)
            ' The first set adds the key and later sets overwrite it, so the property can be
            ' assigned any number of times.
            If Not Csla.ApplicationContext.ClientContext.Contains("_DebugMode_") Then
                Csla.ApplicationContext.ClientContext.Add("_DebugMode_", value)
            Else
                Csla.ApplicationContext.ClientContext("_DebugMode_") = value
            End If
        End Set
    End Property

    Public Function CurrentBusinessEntity() As Object
        Return Csla.ApplicationContext.GlobalContext("DTBInfo")
    End Function

    Public Function CurrentLDG() As String
        Dim v As String = Csla.ApplicationContext.GlobalContext("LDG")
        ' A null or empty "LDG" entry falls back to "A", so callers always get a non-empty code.
        If String.IsNullOrEmpty(v) Then
            Return "A"
        Else
            Return v
        End If

    End Function

    Public Function PrimaryBudgetCode() As String
        Return StrUtilities.Nz(Csla.ApplicationContext.GlobalContext("BUDGET"), String.Empty)

    End Function

    Public Function CurrentUserCode() As String
        Return Csla.ApplicationContext.User.Identity.Name
    End Function

    Public Function FormatStr_FinanceAmount() As String
        Return StrUtilities.Nz(Csla.ApplicationContext.LocalContext("BF"), "-#,###.00;#,###.00;-")
    End Function

    Public Function DecimalPlaces() As Integer
        Return StrUtilities.Nz(Csla.ApplicationContext.LocalContext("DEC"), 2)
    End Function

    Public Function DecimalPlaces_Business() As Integer
        Return StrUtilities.Nz(Csla.ApplicationContext.LocalContext("BDEC"), 5)
    End Function

    Public Function FormatStr_BusinessValue() As String
        Return StrUtilities.Nz(Csla.ApplicationContext.LocalContext("BNF"), "#,##0.#####;-#,##0.#####;-")
    End Function

    Public Function FormatStr_OtherAmount() As String
        Return "-#,###.00;#,###.00;-"
    End Function

    Public Function FormatStr_Date() As String
        Return (Csla.ApplicationContext.LocalContext("DF"))
    End Function

    ''' <summary>
    ''' Recurses down InnerException and appends each message on its own line, outermost first; msg
    ''' is ByRef and accumulates. For example, outer "A" wrapping inner "B" adds "A", newline, "B",
    ''' newline, and the Nothing after the last inner exception ends the recursion.
    ''' </summary>
    Public Sub FillExceptionMsg(ByVal ex As Exception, ByRef msg As String)
        If Not ex Is Nothing Then
            msg &= ex.Message & Environment.NewLine
        Else
            Exit Sub
        End If
        FillExceptionMsg(ex.InnerException, msg)
    End Sub

    Public Function MySerialInfo() As Object
        Return Csla.ApplicationContext.LocalContext("SerialInfo")
    End Function

    Public Function EnableDocLinkTracker() As Boolean
        Return Csla.ApplicationContext.LocalContext("EnableDocLinkTracker")
    End Function
    Public Function MaxNumberOfPeriods() As Integer
        Dim i As Integer
        ' If converting the "MNP" entry to Integer throws, the failure is turned into a
        ' business-rule stop through ExceptionThower instead of propagating.
        Try
            i = Csla.ApplicationContext.GlobalContext("MNP")
        Catch ex As Exception
            ExceptionThower.BusinessRuleStop("Maximum number of period is not defined yet")
        End Try
        Return i
    End Function

    Public Function UseMiniActionBar() As Boolean
        Return Csla.ApplicationContext.LocalContext("MiniActionBar")
    End Function

    Public Function Font_Textbox() As System.Drawing.Font
        Return Csla.ApplicationContext.LocalContext("TextBoxFont")
    End Function

    ''' <summary>
    ''' Writes the key that UseMiniActionBar reads; calling it without an argument turns the mode
    ''' on.
    ''' </summary>
    Public Sub MiniActionBar(Optional ByVal SetMode As Boolean = True)
        Csla.ApplicationContext.LocalContext("MiniActionBar") = SetMode
    End Sub

    Public CommandTimeout As Integer = 600

    Public Function HelpFileName() As String
        ' Convert.ToString turns a missing entry into an empty string, so both an absent and an
        ' empty "HelpFile" entry fall back to "PSMHelp".
        If String.IsNullOrEmpty(Convert.ToString(Csla.ApplicationContext.LocalContext("HelpFile"))) Then
            Return "PSMHelp"
        Else
            Return Csla.ApplicationContext.LocalContext("HelpFile").ToString
        End If
    End Function
#End Region

End Module

End Namespace
