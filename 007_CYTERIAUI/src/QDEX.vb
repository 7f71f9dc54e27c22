Option Explicit On

Imports velvatix.BO.SQLBuilder
Imports velvatix.Helper
Imports velvatix.Helper.StrUtilities
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports CYTERIA.BO.LA

Public Class QDEX
    Inherits velvatix.UI.UIPart

    Private _QD As velvatix.BO.SQLBuilder.QD

#Region "Initializing"
    ''' <summary>
    ''' Returns the query id of the current definition as the part's identity value.
    ''' </summary>
    Public Overrides Function GetIdValue() As Object
        Return _QD.QdId
    End Function

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("QDEX")
        End Get
    End Property

    ''' <summary>
    ''' The resource title is used only when _QD is Nothing; the constructor assigns a blank
    ''' definition first, so this fallback is reached only if that call yields Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property PartTitle() As String
        Get
            If _QD IsNot Nothing Then
                Return _QD.Description
            Else
                Return SatResourceProxy.ResStr("QDEX")
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ExtendedDescriptn() As String
        Get
            If _QD IsNot Nothing Then
                Return _QD.QdId
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' _QD is set to a blank definition before anything else, so that it is filled even when Args
    ''' is missing, carries no BO, or carries a BO of another type; in those cases the constructor
    ''' returns early and the part later loads the blank query.
    ''' </summary>
    Sub New(ByVal Args As velvatix.Helper.velvatixCmdArgs)
        _QD = velvatix.BO.SQLBuilder.QD.BlankQD("")

        printButton = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        reloadButton = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        If Args Is Nothing Then
        Else
            If Args.BO Is Nothing Then
                Return
            End If
            If Not TypeOf Args.BO Is velvatix.BO.SQLBuilder.QD Then
                Return
            Else
                _QD = CType(Args.BO, velvatix.BO.SQLBuilder.QD)
            End If

        End If
    End Sub
    Private WithEvents printButton As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Private WithEvents reloadButton As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup


    ''' <summary>
    ''' Runs on Load and again from the reset-layout command with Nothing arguments, so it must
    ''' tolerate repeated calls. Data is bound first so that RetrieveStructure builds columns from
    ''' the decorated table. Then either the saved layout or the default decoration with a total row
    ''' is applied.
    ''' </summary>
    Private Sub QDEX_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If _QD.AnalQ0.MatchesRegExp( _
                                       "CONGNO|DOANHSO", False) Then

                Try

                Catch exCreateFilter As Exception
                End Try
            End If

            ' Drill-down is hidden whenever the definition carries its own SQL text.
            If Not String.IsNullOrEmpty(_QD.SQLText) Then
                CmsGridEx1.cmnDrillDown.Visible = False 'DWH is not allowed for drilldown in this version
            End If

            LoadDataFromQD(_QD)
            GridEX1.RetrieveStructure()

            ' A layout that fails to load is reported to the user, and the grid falls back to the
            ' same default decoration and total row used when no layout is stored.
            If _QD.GridLayout IsNot Nothing Then
                Try
                    GridEX1.LoadLayoutFile(_QD.GridLayout)
                Catch exLayout As Exception
                    SendMsg(SatResourceProxy.ResStr("INVALIDLAYOUT"))
                    GridExDecor.DecorQDEXGrid(GridEX1)
                    Me.GridEX1.TotalRow = InheritableBoolean.True
                End Try
            Else
                GridExDecor.DecorQDEXGrid(GridEX1)
                Me.GridEX1.TotalRow = InheritableBoolean.True
            End If
            ' Runs after either layout branch, so filters are cleared and the first cell is chosen
            ' whichever layout was applied.
            GridExDecor.RemoveAllFilters(GridEX1)
            GridExDecor.SetFirstCurrentCell(GridEX1)
            Try
                printButton.UniqueName = "btnPrint"
                printButton.Image = SatResourceProxy.ResImg("Print")
                ' The Contains checks keep repeated loads from inserting the buttons twice;
                ' indexes 0 and 1 keep print and reload first in the header.
                If Not Part.ButtonSpecs.Contains(printButton) Then Part.ButtonSpecs.Insert(0, printButton)

                reloadButton.UniqueName = "btnReload"
                reloadButton.Image = SatResourceProxy.ResImg("Refresh")
                If Not Part.ButtonSpecs.Contains(reloadButton) Then Part.ButtonSpecs.Insert(1, reloadButton)

                Me.btnFirst.Visible = False
                Me.btnLast.Visible = False
                Me.btnNext.Visible = False
                Me.btnPrevious.Visible = False
                btnQuery.Visible = False

            Catch ex As Exception
                SendMsg("can not set description of Query")
            End Try
        Catch exAll As Exception
            Try
                Clipboard.Clear()
                Clipboard.SetText(Nz(exAll.Message, "UDE"))
                MessageBox.Show(Nz(exAll.Message, "UDE"))
            Catch
                Me.Close()
            End Try
        End Try

        ' Sits outside the outer Try, so the theme is applied whether loading succeeded or not.
        GridExDecor.SetKryptonThemes(GridEX1)
    End Sub

    Private Sub LoadDataFromQD(ByVal _QD As velvatix.BO.SQLBuilder.QD)
        Dim TSQL As String = _QD.BuildSQL("", "")


        For Each fieldCode As String In _QD.DetectAdhocParams
            TSQL = TSQL.Replace(fieldCode, _QD.Filters.getFieldByCode(fieldCode).FilterFromDBValue)
        Next
        ' Only for this one user code is the final SQL copied to the clipboard; clipboard errors
        ' are ignored here.
        If velvatix.Helper.Context.velvatixContext.CurrentUserCode = "VELVATIX" Then
            Try
                Clipboard.Clear()
                Clipboard.SetText(TSQL)
            Catch ex As Exception
            End Try
        End If
        ' Blank or whitespace-only SQL is never executed; the user sees NoDataFound and
        ' BindingSource1 keeps its previous data source.
        If String.IsNullOrEmpty(TSQL.Trim) Then
            SendMsg(SatResourceProxy.ResStr("NoDataFound"))
        Else
            Try
                Dim _DT As DataTable = velvatix.BO.SQLCommander.Extract(TSQL, "")
                ' Decoration and formula columns are added before binding, so the grid sees the
                ' final column set.
                _QD.DecorateTable(_DT)
                _QD.AddFormularColumns(_DT)
                BindingSource1.DataSource = _DT
            Catch exExtract As Exception

                ' The original error is replaced by one carrying the full SQL text, which the
                ' callers then show to the user.
                Throw New Exception("can not excecute: " & Environment.NewLine & TSQL)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Host refresh requests are ignored; data is reloaded only by the reload button or a layout
    ''' reset.
    ''' </summary>
    Public Overrides Sub RefreshUIPart()
        'do not do anything
    End Sub

    ''' <summary>
    ''' Hides the same navigation and query buttons that QDEX_Load hides, but skips this in the
    ''' designer.
    ''' </summary>
    Private Sub UI_Authorization()
        If Me.DesignMode = True Then
            Return
        End If
        Me.btnFirst.Visible = False
        Me.btnLast.Visible = False
        Me.btnNext.Visible = False
        Me.btnPrevious.Visible = False
        btnQuery.Visible = False
    End Sub

#End Region

    Private Sub GridEX1_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX1.FormattingRow
        Call GridExDecor.GridEX1_GroupHeaderDescription(GridEX1, e)
    End Sub

    ''' <summary>
    ''' Save serialises the grid layout into a memory stream that the definition stores. Reset
    ''' clears the stored layout and reruns QDEX_Load, which then takes the no-layout branch and
    ''' applies the default decoration.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Select Case cmd

            Case "cmnSaveLayout"
                Try
                    Dim s As New IO.MemoryStream
                    GridEX1.SaveLayoutFile(s)
                    _QD.SaveLayout(s)
                Catch ex As Exception
                    SendMsg(ex)
                End Try
            Case "cmnResetLayout"
                Try
                    _QD.ResetLayout()
                    _QD.Layout = String.Empty
                    QDEX_Load(Nothing, Nothing)

                Catch ex As Exception
                    SendMsg(ex)
                End Try
            Case Else
                MyBase.RouteCommand(cmd)
        End Select

    End Sub

    ''' <summary>
    ''' For drill-down the sender must be a Dictionary(Of String, String), otherwise the cast
    ''' throws. A Nothing result from the field dialog abandons the drill-down. The new definition,
    ''' with the extra fields added, is sent under the "QDEX" command. All other commands are
    ''' forwarded with the sender's text.
    ''' </summary>
    Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected
        Select Case cmd
            Case "cmnSaveLayout", "cmnResetLayout"
                RouteCommand(cmd)
            Case "cmnDrillDown"
                'reset Field index number
                Dim newQD As velvatix.BO.SQLBuilder.QD
                newQD = _QD.GetDrillDownQD(CType(sender, Dictionary(Of String, String)))

                'now add addition field, by using a dialog
                Dim Result As ComponentModel.BindingList(Of velvatix.BO.SQLBuilder.Field)
                Result = DrillDownDialog.GetAdditionalSelected(_QD)
                If Result Is Nothing Then Exit Sub
                For Each field As velvatix.BO.SQLBuilder.Field In Result
                    newQD.Selected.AddField(field)
                Next
                SendCmd("QDEX", newQD)
            Case Else
                SendCmd(cmd, sender.ToString)
        End Select
    End Sub

#Region " Print"
    Private Sub printButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles printButton.Click
        Dim gridExporter As GridEXExporter
        ' The exporter receives both the grid and the query definition before exporting to HTML.
        gridExporter = New GridEXExporter(GridEX1, _QD)
        gridExporter.ExportToHTML(Nothing, True)
    End Sub

    ''' <summary>
    ''' Unlike Load, this only re-runs the query and refetches rows; it does not rebuild the
    ''' structure or the layout. Errors, including the one carrying the SQL text, go to SendMsg.
    ''' </summary>
    Private Sub reloadButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles reloadButton.Click
        Try
            LoadDataFromQD(_QD)
            GridEX1.Refetch()
        Catch ex As Exception
            SendMsg(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Fills placeholders with the address lines of the record fetched by this fixed code, then the
    ''' report name and code, the context values and the current date and time. The brace stripping
    ''' comes last because earlier stripping would stop the tokens from matching; a leftover "{X}"
    ''' becomes "X".
    ''' </summary>
    Private Function DecoratePresetParams(ByVal originalText As String) As String
        Dim naInfo As CYTERIA.BO.LA.NAInfo = CYTERIA.BO.LA.NAInfoList.GetNAInfo("0000000000")
        originalText = originalText.Replace("{MY_COMPANY_NAME}", naInfo.Address1)
        originalText = originalText.Replace("{MY_ADDR_2}", naInfo.Address2)
        originalText = originalText.Replace("{MY_ADDR_3}", naInfo.Address3)
        originalText = originalText.Replace("{MY_ADDR_4}", naInfo.Address4)
        originalText = originalText.Replace("{MY_ADDR_5}", naInfo.Address5)
        originalText = originalText.Replace("{MY_ADDR_6}", naInfo.Address6)


        originalText = originalText.Replace("{REPORT_NAME}", _QD.Description)
        originalText = originalText.Replace("{REPORT_CODE}", _QD.QdId)
        originalText = originalText.Replace("{DTB}", velvatix.Helper.Context.velvatixContext.CurrentBECode)
        originalText = originalText.Replace("{DTB_NAME}", velvatix.Helper.Context.velvatixContext.CurrentBusinessEntity.Description)
        originalText = originalText.Replace("{LDG}", velvatix.Helper.Context.velvatixContext.CurrentLDG)
        originalText = originalText.Replace("{CP}", velvatix.Helper.SmartPeriod.CurrentPeriod.Text)
        originalText = originalText.Replace("{USER}", velvatix.Helper.Context.velvatixContext.CurrentUserCode)
        originalText = originalText.Replace("{TODAY}", Today.ToString)
        originalText = originalText.Replace("{NOW}", Now.ToString)
        originalText = originalText.Replace("{", String.Empty)
        originalText = originalText.Replace("}", String.Empty)

        Return originalText
    End Function
#End Region
End Class
