Namespace My.Resources

    ''' <summary>
    ''' The part's own resources: the header of a quick HTML report and the workbook that the report
    ''' designer drags in as a template's configuration sheet.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("CYTERIA.UI.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property QuickReportHeader() As String
            Get
                Return ResourceManager.GetString("QuickReportHeader")
            End Get
        End Property

        Friend ReadOnly Property Config() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Config"), Byte())
            End Get
        End Property
    End Module
End Namespace
