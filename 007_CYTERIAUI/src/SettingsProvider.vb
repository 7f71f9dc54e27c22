' Loads startup settings from an XML document kept in the file repository into shared fields the
' first time the class is used, and writes them back through StoreSettings. The integrity-check,
' highest-post-number and SQL-debug flags work once per setting: when any is set, the file is
' rewritten with all three False while this run keeps the loaded values. The Null2EmptyText and
' SqlTimeOut setters pass their values on to the reporter and the data context. If loading fails,
' the current field values are written out instead.
Imports velvatix.Helper
Imports System
Imports System.Xml.Linq

Public Class SettingsProvider
    Public Shared _debugMode As Boolean = False
    Public Shared _isolatedStorageMode As Boolean = False
    Public Shared _Check_Integrity_On_Start As Boolean = True
    Public Shared _Set_Highest_Post_Number_On_Start As Boolean = False
    Public Shared _SQLDebugMode As Boolean = False
    Private Shared _Null2EmptyText As Boolean = False
    Private Shared _sqlTimeOut As Integer = 60

    Shared Sub New()

        Try
            Dim rep As New FileRepository
            Dim elem As XElement = XElement.Parse(rep.LoadFromRepository("StartUpSettings", True))
            ' Text that isn't a valid Boolean raises an exception here, which sends control to the
            ' Catch below.
            _debugMode = elem.Elements(XName.Get("DebugMode")).Value
            _isolatedStorageMode = elem.Elements(XName.Get("IsolatedStorageMode")).Value
            _Check_Integrity_On_Start = elem.Elements(XName.Get("Check_Integrity_On_Start")).Value
            _Set_Highest_Post_Number_On_Start = elem.Elements(XName.Get("Set_Highest_Post_Number_On_Start")).Value
            _SQLDebugMode = elem.Elements(XName.Get("SQLDebugMode")).Value
            ' Assigning through the property updates the context timeout only if the loaded value
            ' differs from the current 60.
            SqlTimeOut = Nz(elem.Elements(XName.Get("SQLTimeOut")).Value, 600)
            ' Snapshot the flags so they can be cleared for storage and then restored for this
            ' run.
            Dim a As Boolean = _Check_Integrity_On_Start
            Dim b As Boolean = _Set_Highest_Post_Number_On_Start
            Dim c As Boolean = _SQLDebugMode

            ' Descendants also finds the element when it is nested.
            Null2EmptyText = DNz(elem.Descendants(XName.Get("Null2EmptyText")).Value, False)

            ' Example: Check_Integrity_On_Start is True on disk, so False is saved, but this run
            ' still checks integrity; the next start reads False.
            If (a OrElse b OrElse c) Then
                _Check_Integrity_On_Start = False
                _Set_Highest_Post_Number_On_Start = False
                _SQLDebugMode = False
                StoreSettings()

                _Check_Integrity_On_Start = a
                _Set_Highest_Post_Number_On_Start = b
                _SQLDebugMode = c
            Else
                _Check_Integrity_On_Start = a
                _Set_Highest_Post_Number_On_Start = b
                _SQLDebugMode = c

            End If

        Catch ex As Exception
            ' Fields hold defaults, or whatever was read before the failure, and those values are
            ' saved to regenerate the file.
            TextLogger.Log(ex)
            Try
                StoreSettings()

            Catch ex1 As Exception
                TextLogger.Log(ex1)
            End Try


        End Try
        
    End Sub

    Public Shared Sub StoreSettings()
        Dim rep As New FileRepository
        ' Element names must match those the shared constructor reads under the same
        ' "StartUpSettings" key.
        Dim xe As New XElement(XName.Get("Settings"))
        xe.Add(New XElement(XName.Get("DebugMode"), _debugMode))
        xe.Add(New XElement(XName.Get("IsolatedStorageMode"), _isolatedStorageMode))
        xe.Add(New XElement(XName.Get("Check_Integrity_On_Start"), _Check_Integrity_On_Start))
        xe.Add(New XElement(XName.Get("Set_Highest_Post_Number_On_Start"), _Set_Highest_Post_Number_On_Start))
        xe.Add(New XElement(XName.Get("SQLDebugMode"), _SQLDebugMode))

        ' The tips attributes are notes for whoever edits the file; loading ignores them.
        xe.Add(New XElement(XName.Get("SQLTimeOut"), New XAttribute(XName.Get("tips"), "if your query timeout increase timeout value (default 30 second)"), _sqlTimeOut))
        xe.Add(New XElement(XName.Get("Null2EmptyText"), New XAttribute(XName.Get("tips"), "Set to true if you are grouping some nullable text field in report template. set true makes report run slower"), _Null2EmptyText))


        rep.SaveToRepository("StartUpSettings", xe.ToString, True)


    End Sub
    Public Shared Property Null2EmptyText() As Boolean
        Get
            Return _Null2EmptyText
        End Get
        Set(ByVal value As Boolean)
            If Not _Null2EmptyText.Equals(value) Then
                _Null2EmptyText = value
            End If
            ' This runs even when the value is unchanged, so the first assignment at startup
            ' always syncs the reporter.
            BO.FlexelReporter._Null2EmptyText = _Null2EmptyText
        End Set
    End Property

    Public Shared Property SqlTimeOut() As Integer
        Get
            Return _sqlTimeOut
        End Get
        Set(ByVal value As Integer)
            ' An unchanged value leaves the context timeout as it is.
            If _sqlTimeOut <> value Then
                _sqlTimeOut = value
                velvatix.Helper.Context.velvatixContext.CommandTimeout = value
            End If
        End Set
    End Property

End Class
