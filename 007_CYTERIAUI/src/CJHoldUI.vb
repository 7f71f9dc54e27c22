' Lists held cash journals in a grid and routes toolbar commands on the selected one. The
' constructor loads the held list before the designer builds the controls, and Load then restores
' the saved grid layout for that list. Commands come through RouteCommand. Each one reads JrnalNo
' from the current binding-source item and reloads that held journal. It then sends the journal to
' another sheet ("CED" or "DGUI"), deletes it, or holds it again. After a delete or a re-hold,
' RefreshUIPart reloads the list and rebinds the grid.
Imports velvatix.Helper
Imports System.Data
Imports velvatix.Depot.Account

Partial Public Class CJHoldUI
    Inherits UISheet

    ''' <summary>
    ''' Thiết kế màn hình danh sách phiếu chi treo tương ứng độ rộng của Gridview
    ''' </summary>
    Public Shared GridExCol_CJH() As GridExDecor.GridExCol = New GridExDecor.GridExCol() _
     {
        New GridExDecor.GridExCol("Site", False),
        New GridExDecor.GridExCol("JrnalNo", String.Empty, "000;000;-", Janus.Windows.GridEX.AggregateFunction.Count, False),
        New GridExDecor.GridExCol("JrnalType", False),
        New GridExDecor.GridExCol("Period", False),
        New GridExDecor.GridExCol("Stcode", "ST", False),
        New GridExDecor.GridExCol("StudentName", False),
        New GridExDecor.GridExCol("SchoolID", False),
        New GridExDecor.GridExCol("ClassID", False),
        New GridExDecor.GridExCol("TransDate", False),
        New GridExDecor.GridExCol("Treference", False),
        New GridExDecor.GridExCol("Descriptn", False),
        New GridExDecor.GridExCol("Total", String.Empty, velvatix.Helper.Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False)
   }

    Public Sub New()

        Me.SecurityKey = "PSM.BO.CH"
        ' The list is assigned before InitializeComponent, so _List already exists when Load reads
        ' its IsolatedFileName.
        _List = CYTERIA.BO.CJInfoList.GetHoldCJInfoList()

        ' This call is required by the Designer.
        InitializeComponent()

    End Sub

    Private Sub CJHoldUI_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' If loading the saved layout or decorating from it throws, the Catch rebuilds the column
        ' order and decoration from GridExCol_CJH instead.
        Try
            ' Đọc layout
            Me.CmsGridEx1.LoadLayout(Me._List.IsolatedFileName)

            'Trang trí gridview theo các thông số được chỉ ở module GridExDecor
            GridExDecor.DecorateMeWithLayout(Me.GridEX1, GridExCol_CJH)


        Catch ex As Exception
            GridExDecor.PositioningColumns(Me.GridEX1, GridExCol_CJH)
            Me.Decor_CJ(Me.GridEX1)
        End Try

        ' The theme is applied after the Try block, so it runs whether the layout loaded or the
        ' fallback was used.
        GridExDecor.SetKryptonThemes(Me.GridEX1)

        'Hiển thị các button lên lưới
        Me.ActionBar1.BOFullName = Me.SecurityKey
        ' The buttons are built only after the separator and ChangeStudent are added, and
        ' BOFullName carries the same key as SecurityKey.
        Me.ActionBar1.AddCommand("|")
        Me.ActionBar1.AddCommand("ChangeStudent")
        Me.ActionBar1.MakeupMyButtons()
    End Sub

    ''' <summary>
    ''' Filters are cleared before decoration, and any error is caught so a failed decoration leaves
    ''' the grid as it was.
    ''' </summary>
    Private Sub Decor_CJ(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        If GridEx1 Is Nothing Then Return
        Try
            ' Set Grid Gobal Properties
            GridExDecor.SetGridGlobalProperties(GridEx1)

            '' Clear all Filters
            GridEx1.RemoveFilters()

            ' Decorate from GridExDecor.vb
            GridExDecor.DecorateMeWithLayout(GridEx1, GridExCol_CJH)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns a constant, so every instance of this sheet reports the same id.
    ''' </summary>
    Public Overrides Function GetIdValue() As Object
        Return "CJHOLD"
    End Function

#Region " Route Command"

    ''' <summary>
    ''' Commands not handled here fall through to the base class.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Select Case cmd
            Case "ChangeStudent"
                Try
                    Dim newStudent As String
                    ' Needs a current grid row with a data row behind it, otherwise nothing
                    ' happens.
                    If (GridEX1.CurrentRow Is Nothing OrElse GridEX1.CurrentRow.DataRow Is Nothing) Then Exit Sub
                    ' An empty selection, as when the picker is closed, cancels the change.
                    newStudent = ValueSelector.SelectValue("ST", SatResourceProxy.ResStr("Select new Student Code"), "")
                    If String.IsNullOrEmpty(newStudent) Then Return
                    ' JrnalNo is read late-bound from the current item and converted to Integer,
                    ' so a value of 123 loads GetHoldCJH(123).
                    Dim CJ As CYTERIA.BO.CJH = CYTERIA.BO.CJH.GetHoldCJH(CType(QueryWorkSheetBindingSource.Current.JrnalNo, Integer))
                    CJ.Stcode = newStudent
                    ' Choosing OK opens the changed journal in "CED". Any other answer holds it
                    ' again with the new code, reports this, and reloads the list.
                    If (ConfirmDialog.Confirm(SatResourceProxy.ResStr("Cash journal has been changed with new Student code. Open it now?")) = Windows.Forms.DialogResult.OK) Then
                        Me.SendCmd("CED", CJ)
                    Else
                        CJ.Hold()
                        SendMsg(SatResourceProxy.ResStr("You has changed student code for cash journal. the cash journal is held"))
                        Me.RefreshUIPart()
                    End If
                Catch ex As Exception
                    SendMsg(ex)
                End Try
            ' Amend and Select do the same thing: they open the selected held journal in "CED".
            Case "Amend", "Select"
                Try
                    If Not QueryWorkSheetBindingSource.Current Is Nothing Then
                        Dim CJ As CYTERIA.BO.CJH = CYTERIA.BO.CJH.GetHoldCJH(CType(QueryWorkSheetBindingSource.Current.JrnalNo, Integer))
                        Me.SendCmd("CED", CJ)
                    End If
                Catch ex As Exception
                    SendMsg(ex)
                End Try
            Case "Delete"
                ' The confirmation is shown before checking that a row is selected.
                If Not ConfirmDialog.Confirm("Delete Hold Journal ?") = Windows.Forms.DialogResult.OK Then Return
                Try
                    If Not QueryWorkSheetBindingSource.Current Is Nothing Then
                        CYTERIA.BO.CJH.DeleteHoldCJH(CType(QueryWorkSheetBindingSource.Current.JrnalNo, Integer))
                        Me.RefreshUIPart()
                    End If
                Catch ex As Exception
                    Me.SendMsg(ex)
                End Try

            Case "Release"
                Try
                    If Not QueryWorkSheetBindingSource.Current Is Nothing Then
                        Dim CJ As CYTERIA.BO.CJH = CYTERIA.BO.CJH.GetHoldCJH(CType(QueryWorkSheetBindingSource.Current.JrnalNo, Integer))
                        ' The print layout comes from the journal type. If that is empty the user
                        ' picks one, and if it is still empty the command stops.
                        Dim ReportDefName As String = CJ.JrnalTypeInfo.ReportDefinition
                        If String.IsNullOrEmpty(ReportDefName) Then ReportDefName = ValueSelector.SelectValue("RD", "Chọn định dạng in phiếu", "")
                        If String.IsNullOrEmpty(ReportDefName) Then Exit Sub
                        ' The journal is turned into a list of tables and passed with the report
                        ' code to "DGUI".
                        Dim dts As List(Of DataTable) = CJUI.CJ2Dataset(CJ)
                        Me.SendCmd("DGUI", New RD_ParamsBag With {.RdCode = ReportDefName, .Data = dts})
                    End If
                Catch ex As Exception
                    Me.SendMsg(ex)
                End Try
            Case "Refresh"
                Me.RefreshUIPart()
            Case Else
                MyBase.RouteCommand(cmd)
        End Select
    End Sub

    ''' <summary>
    ''' Reloads the held list from scratch and rebinds the grid.
    ''' </summary>
    Public Overrides Sub RefreshUIPart()
        _List = CYTERIA.BO.CJInfoList.GetHoldCJInfoList()
        Me.BindBO()
    End Sub

#End Region

End Class
