' Runs one query definition, either passed in through velvatixCmdArgs or a blank one. Load builds
' the command bar and hides the inherited navigation and query buttons. RouteCommand handles
' Print, Report and Excel itself only when the query's DAG is "SYSTM", and passes them to the base
' class otherwise. Design opens a local report template if one exists. The wait cursor set in
' Report is put back at the end of RouteCommand.
Imports velvatix.UI
Imports velvatix.Helper
Imports CYTERIA.BO
Imports System.Text.RegularExpressions
Imports velvatix.BO.SQLBuilder
Imports velvatix.BO

Public Class QDSUI
    Inherits UIQueryPart

    Public Overrides Function GetIdValue() As Object
        Return "QDSUI"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Chạy truy vấn - Chọn tham số"
        End Get
    End Property
    Public Overrides ReadOnly Property Image() As Drawing.Image
        Get
            Return SatResourceProxy.ResImg("QD")
        End Get
    End Property
    Public Sub New(ByVal Args As velvatixCmdArgs)
        SecurityKey = "psm.BO.SQLBuilder.QDR"
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _QD = velvatix.BO.SQLBuilder.QD.BlankQD("")
        ' _QD takes Args.BO only when it is a QD; any other argument leaves the blank QD from
        ' BlankQD in place.
        If Args IsNot Nothing AndAlso Args.BO IsNot Nothing _
            AndAlso TypeOf (Args.BO) Is velvatix.BO.SQLBuilder.QD Then
            _QD = Args.BO
        End If
    End Sub

    Public Overrides ReadOnly Property ExtendedDescriptn() As String
        Get
            Return StrUtilities.DNz(_QD.Description, "")
        End Get
    End Property

    Private Sub QDSUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim cmdlist As New List(Of String)
        cmdlist.Add("Extract")
        cmdlist.Add("Report")
        cmdlist.Add("Excel")
        cmdlist.Add("|")
        cmdlist.Add("Design")
        cmdlist.Add("|")
        cmdlist.Add("Create")
        cmdlist.Add("Delete")
        ActionBar1.Cmds = cmdlist.ToArray
        ActionBar1.MakeupMyButtons()
        ' This part works on one query, so the inherited first, last, next, previous and query
        ' buttons are hidden.
        CType(btnFirst, ComponentFactory.Krypton.Toolkit.ButtonSpecAny).Visible = False
        CType(btnLast, ComponentFactory.Krypton.Toolkit.ButtonSpecAny).Visible = False
        CType(btnNext, ComponentFactory.Krypton.Toolkit.ButtonSpecAny).Visible = False
        CType(btnPrevious, ComponentFactory.Krypton.Toolkit.ButtonSpecAny).Visible = False
        CType(btnQuery, ComponentFactory.Krypton.Toolkit.ButtonSpecAny).Visible = False
    End Sub

    ''' <summary>
    ''' The cursor set here is restored only by RouteCommand, after its Select and catch.
    ''' </summary>
    Private Sub Report(ByVal cmd As String, ByVal pQD As QD)
        Cursor = Cursors.WaitCursor
        Select Case cmd
            Case "Print", "Report"
                Me.SendCmd("DGUI", pQD)
            Case "Excel"
                FlexelReporter.CreateReport(pQD, Nothing)
                ' QdId fills the {0} placeholder, and the file is then opened by its shell
                ' association.
                SendMsg(SatResourceProxy.ResStr("Data has been report to the Excel file {0}.xls. Openning {0}.xls ..."), pQD.QdId)
                Process.Start(FlexelReporter.GetReportFileName(pQD.QdId))
        End Select
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "Print", "Report", "Excel"
                    If _QD.DAG = "SYSTM" Then
                        ' With RightToLeft, this pattern matches the text before the first "#".
                        ' For example, "SALES#7" gives "SALES", and an id with no "#" is returned
                        ' whole.
                        Dim strSystemOnlyQD As String = Regex.Match(_QD.QdId, "^[^\#]*", RegexOptions.RightToLeft).Value
                        Report(cmd, _QD.CloneOldQD(strSystemOnlyQD))
                    Else
                        MyBase.RouteCommand(cmd)
                    End If
                Case "Design"
                    If _QD IsNot Nothing Then
                        ' The id is normalized before the template path is built, so Design finds
                        ' the file that a previous report run would use.
                        Dim tplName As String = FlexelReporter.NormalizeTableName(_QD.QdId)
                        tplName = FlexelReporter.GetTemplateName(tplName)
                        If My.Computer.FileSystem.FileExists(tplName) Then
                            Process.Start(tplName)
                            SendMsg(SatResourceProxy.ResStr("Openning local copy of the report template"))
                        Else
                            ' A template exists only after a report has run, so the user is told
                            ' to run one first.
                            velvatix.Helper.ConfirmDialog.Confirm(velvatix.Helper.SatResourceProxy.ResStr("No local template found. Please run report first"))
                        End If
                    End If
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
        ' This runs after every branch, including a caught exception, because the catch does not
        ' rethrow.
        Cursor = Cursors.Arrow
    End Sub

End Class
