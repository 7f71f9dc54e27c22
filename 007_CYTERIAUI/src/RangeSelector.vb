' A modal Windows Forms dialog that lets the user pick a From/To pair of codes from a list shown
' in a Janus grid. The shared entry points build the form, fill both text boxes from their ByRef
' arguments and show it. When the dialog returns OK, they copy _CodeFrom and _CodeTo back into
' those arguments. Inside the dialog, double-clicks and multi-row selection fill the text boxes,
' and OK copies them into the result fields. Window size is shared with ValueSelector through its
' MyWidth and MyHeight fields, and Refresh invalidates cached data by one of several routes before
' rebinding the grid.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports velvatix
Imports velvatix.Helper
Imports velvatix.Helper.StrUtilities
Imports velvatix.UI.Localization
Imports CYTERIA.BO

Public Class RangeSelector
    Public _sourceCode As String = String.Empty
    ''' <summary>
    ''' When set, Refresh invokes this delegate instead of any other cache-invalidation route.
    ''' </summary>
    Public _invalidateSub As Invalidate = Nothing
    Private filterCode As String = String.Empty
    Private _prompt As String = String.Empty
    Public _List As System.Collections.IEnumerable
    Public _CodeFrom As String = String.Empty
    Public _CodeTo As String = String.Empty
    ''' <summary>
    ''' Starts True and flips on each double-click, so successive double-clicks alternate between
    ''' filling From and filling To.
    ''' </summary>
    Private _FillFromTextBox As Boolean = True
    Public ReturnIDList As List(Of String)
    ''' <summary>
    ''' Set when the grid menu reports a layout reset, so FormClosing skips saving the layout and
    ''' the reset is not overwritten.
    ''' </summary>
    Private _resetLayout As Boolean

    ''' <summary>
    ''' Private, so instances come only from the shared methods below; an empty filter leaves
    ''' filterCode empty and no F5 filter is added on load.
    ''' </summary>
    Private Sub New(ByVal list As System.Collections.IEnumerable, Optional ByVal prompt As String = "", Optional ByVal filter As String = "")
        MyBase.New()
        InitializeComponent()
        ' KeyPreview lets the form's KeyDown handler see Enter before the grid consumes it.
        Me.KeyPreview = True
        Me.Text = prompt
        Me.TextExtra = Helper.Context.velvatixContext.CurrentUserCode
        _List = list

        If Not String.IsNullOrEmpty(filter) Then filterCode = filter

        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        Me.StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub RangeSelector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without a list the form is shown unsized and the grid stays unbound; the shared methods
        ' return earlier when their list is Nothing.
        If _List Is Nothing Then Exit Sub
        Me.Width = ValueSelector.MyWidth
        Me.Height = ValueSelector.MyHeight
        Me.CenterToScreen()
        Localize(GridEX1)
        Localize(KryptonPanel1)
        With GridEX1
            .DataSource = _List
            ' Columns are built from the data source here, so this must follow DataSource and
            ' precede the decoration and the saved-layout load.
            .RetrieveStructure()
            Try
                GridExDecor.DecorateInfoGrid(GridEX1)
                CmsGridEx1.cmnLoadLayout.PerformClick()
                If Not String.IsNullOrEmpty(filterCode) Then
                    GridExDecor.Add_F5Filter(GridEX1, filterCode)
                End If
                GridExDecor.SetKryptonThemes(GridEX1)
                .SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
                GridExDecor.SetFirstCurrentCell(GridEX1)
                GridEX1.Select()
                Me.Icon = Helper.SatResourceProxy.ResIco("Range")
            Catch ex As Exception
                ' The format uses {0} (vbNewLine) twice and {1} for the exception message.
                Helper.ConfirmDialog.Confirm("There are problem when open Value Selector.{0} Details error: {0}{1}", vbNewLine, ex.Message)
            End Try
        End With

    End Sub

    Private Sub GridEX1_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX1.FormattingRow
        GridExDecor.GridEX1_GroupHeaderDescription(GridEX1, e)
    End Sub

    Private Sub RangeSelector_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not _resetLayout Then
            CmsGridEx1.cmnSaveLayout.PerformClick()
        End If
        ' Storing the size in ValueSelector's shared fields makes the next Load reopen at this
        ' size.
        ValueSelector.MyWidth = Me.Width
        ValueSelector.MyHeight = Me.Height
    End Sub

    Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected
        ' Only the reset command is tracked; other menu commands leave _resetLayout unchanged.
        If cmd = "cmnResetLayout" Then
            _resetLayout = True
        End If
    End Sub

#Region " Select one Range Static "

    Public Shared Sub SelectRangeFromInfoList(ByVal infoList As System.Collections.IEnumerable, ByRef FromValue As String, ByRef ToValue As String, Optional ByVal prompt As String = "", Optional ByVal filter As String = "")
        If infoList Is Nothing Then Return
        Using selector As New RangeSelector(infoList, prompt, filter)
            ' Nz turns a Nothing argument into an empty string, so the text box never receives
            ' Nothing.
            selector.txtFrom.Text = Nz(FromValue, String.Empty)
            selector.txtTo.Text = Nz(ToValue, String.Empty)
            Dim res = selector.ShowDialog()
            ' On Cancel or a plain close, the caller's ByRef values keep their original contents.
            If res = Windows.Forms.DialogResult.OK Then
                FromValue = selector._CodeFrom
                ToValue = selector._CodeTo
            End If
        End Using
    End Sub

    Public Shared Sub SelectValue(ByVal SourceCode As String, ByRef FromValue As String, ByRef toValue As String, Optional ByVal prompt As String = "", Optional ByVal filter As String = "")
        If String.IsNullOrEmpty(SourceCode) Then Exit Sub

        Dim listOfValues As System.Collections.IEnumerable = Nothing
        ' listOfValues is filled by reference; the last argument is False here and True in the
        ' Retry and Refresh paths.
        BO.LinkSources.DetectLinkSource(SourceCode, listOfValues, False)
        If listOfValues Is Nothing Then
            Exit Sub
        End If
        Using RS As New RangeSelector(listOfValues, prompt, filter)
            RS._sourceCode = SourceCode
            With RS
                .txtFrom.Text = Nz(FromValue, String.Empty)
                .txtTo.Text = Nz(toValue, String.Empty)
                Dim res = .ShowDialog()
                If res = Windows.Forms.DialogResult.OK Then
                    FromValue = ._CodeFrom
                    toValue = ._CodeTo
                ElseIf res = Windows.Forms.DialogResult.Retry Then
                    BO.LinkSources.DetectLinkSource(SourceCode, listOfValues, True)
                    SelectValue(SourceCode, FromValue, toValue, prompt, filter)
                End If
            End With
        End Using
    End Sub

    Public Shared Sub SelectValueByKey(ByVal key As String, ByRef valuefrom As String, ByRef valueto As String, Optional ByVal prompt As String = "", Optional ByVal Filter As String = "")
        ' Strips one leading @, so "@ABC" becomes "ABC" before the source lookup.
        key = Regex.Replace(key, "^@", String.Empty)
        Dim SourceCode As String = LinkSources.GetSourceCodeByKey(key)
        Dim actPrompt As String = prompt
        ' A default prompt is built from resources only when the caller passed none.
        If String.IsNullOrEmpty(actPrompt) Then
            actPrompt = String.Format(SatResourceProxy.ResStr("Select_PromtItem"), SatResourceProxy.ResStr(SourceCode))
        End If
        ' When the key maps to no source code, the ad hoc selector is used with the key's resource
        ' string as its prompt; actPrompt and Filter are not passed on.
        If String.IsNullOrEmpty(SourceCode) Then
            RangeSelectorAdhoc.SelectValue(valuefrom, valueto, SatResourceProxy.ResStr(key), [String].Empty)
        Else
            SelectValue(SourceCode, valuefrom, valueto, actPrompt, Filter)
        End If
    End Sub

#End Region

    Private Sub GridEX1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.DoubleClick
        If GridEX1.GetRow() IsNot Nothing AndAlso GridEX1.GetRow().DataRow IsNot Nothing Then
            Dim dataRow As Object = GridEX1.GetRow().DataRow
            ' IInfo rows contribute their Code property; any other row object contributes its
            ' ToString text.
            Dim code As String = If(TypeOf dataRow Is Helper.IInfo, DirectCast(dataRow, Helper.IInfo).Code, dataRow.ToString())
            If (_FillFromTextBox) Then
                txtFrom.Text = code
            Else
                txtTo.Text = code
            End If
            _FillFromTextBox = Not _FillFromTextBox
        End If
    End Sub

    Private Sub RangeSelector_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Enter with a current row confirms through OK, taking whatever the two text boxes
        ' currently hold.
        If e.KeyCode = Keys.Enter AndAlso GridEX1.GetRow() IsNot Nothing Then
            btnOK.PerformClick()
        End If
    End Sub

    Private Sub GridEX1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.SelectionChanged
        Dim count As Integer = GridEX1.SelectedItems.Count
        ' A single selection leaves both boxes untouched; with three selected items, From gets
        ' item 0 and To gets item 2, in the order the grid reports them.
        If count > 1 Then

            If (GridEX1.SelectedItems(0).GetRow() IsNot Nothing AndAlso GridEX1.SelectedItems(0).GetRow().DataRow IsNot Nothing) Then
                If TypeOf (GridEX1.SelectedItems(0).GetRow().DataRow) Is Helper.IInfo Then
                    txtFrom.Text = DirectCast(GridEX1.SelectedItems(0).GetRow().DataRow, Helper.IInfo).Code
                Else : txtFrom.Text = GridEX1.SelectedItems(0).GetRow().DataRow.ToString()
                End If
            End If

            If (GridEX1.SelectedItems(count - 1).GetRow() IsNot Nothing AndAlso GridEX1.SelectedItems(count - 1).GetRow().DataRow IsNot Nothing) Then
                If TypeOf (GridEX1.SelectedItems(count - 1).GetRow().DataRow) Is Helper.IInfo Then
                    txtTo.Text = DirectCast(GridEX1.SelectedItems(count - 1).GetRow().DataRow, Helper.IInfo).Code
                Else : txtTo.Text = GridEX1.SelectedItems(count - 1).GetRow().DataRow.ToString()
                End If
            End If

        End If
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The shared methods read _CodeFrom and _CodeTo after ShowDialog returns, so both are set
        ' here before the form closes.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        _CodeFrom = txtFrom.Text
        _CodeTo = txtTo.Text
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            ' The priority is the delegate first, then the first row's IInfo cache, then reloading
            ' by source code, then the list object itself.
            If (Not _invalidateSub Is Nothing) Then ' if the grid is extended grid
                Try
                    _invalidateSub.Invoke()
                Catch
                    ' The rethrow reaches the outer Catch, which logs the exception instead of
                    ' surfacing it.
                    Throw
                End Try
            ElseIf GridEX1.GetRows.Count > 0 AndAlso GridEX1.GetRow(0).DataRow IsNot Nothing AndAlso TypeOf GridEX1.GetRow(0).DataRow Is Helper.IInfo Then 'if the grid is normal
                ' Invalidation goes through the first row only when that row is an IInfo.
                DirectCast(GridEX1.GetRow(0).DataRow, Helper.IInfo).InvalidateCache()
            Else
                If Not String.IsNullOrEmpty(_sourceCode) Then
                    ' _List is replaced by reference with freshly loaded data for the stored
                    ' source code.
                    LinkSources.DetectLinkSource(_sourceCode, _List, True)
                Else
                    Try
                        ' This is a late-bound call; if it throws, the list's type name decides
                        ' which known list cache is invalidated, and other types get no
                        ' invalidation.
                        CObj(_List).InvalidateCache()
                    Catch ex As Exception
                        Dim typestring As String = _List.GetType.ToString
                        If (typestring.MatchesRegExp("NCInfo", False)) Then
                            BO.LA.NCInfoList.InvalidateCache()
                        ElseIf (typestring.MatchesRegExp("RDInfo", False)) Then
                            BO.RDInfoList.InvalidateCache()
                        End If
                    End Try
                End If
            End If
            ' Rebinding to _List shows reloaded data, and clearing filters plus resetting the
            ' current cell starts the user at the first row again.
            GridEX1.DataSource = _List
            GridExDecor.RemoveAllFilters(GridEX1)
            GridExDecor.SetFirstCurrentCell(GridEX1)
            GridEX1.Focus()
        Catch ex As Exception
            ' Any failure during refresh is logged only, and the grid keeps whatever it showed
            ' before.
            TextLogger.Log(ex)
        End Try
    End Sub

End Class
