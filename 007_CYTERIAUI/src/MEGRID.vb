' Lets the user pick one line of a movement from a grid in a modal dialog. The shared function
' creates the form, binds the movement's lines to the grid through a binding source, and shows or
' hides columns from the movement type info and the current line before showing it. OK or a
' double-click stores the current bound line in returnLine and sets the OK result, which the
' function reads once ShowDialog returns. The grid layout is loaded when the form opens and can be
' saved from the context menu.
Imports CYTERIA.BO.PI

''' <summary>
''' Modal picker over a movement's lines; the chosen line is returned.
''' </summary>
Public Class MEGRID

    Dim _lines As MLines = Nothing
    Dim _MDInfo As MDInfo = Nothing

    ''' <summary>
    ''' Returns Nothing when the movement or its lines are Nothing, or when OK is not taken.
    ''' </summary>
    Public Shared Function ShowMovementGrid(ByRef _M As M) As MLine

        If _M Is Nothing OrElse _M.Mlines Is Nothing Then Return Nothing
        Using frmM As New MEGRID

            With frmM
                ._lines = _M.Mlines
                ._MDInfo = _M.MvmntTypeInfo()

                ' Binding has to come before DecorateMCodes, because that method reads the binding
                ' source's Current item.
                .MLinesBindingSource.DataSource = ._lines
                GridExDecor.Decor_MEGRID(.GridEX1)

                .DecorateTextBoxes()
                ' Columns follow the line that is current at this point, and nothing re-toggles
                ' them when the user moves to another row.
                .DecorateMCodes()

                ' Returning from inside Using still disposes the form, so the function hands back
                ' the field's value, not the form.
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then Return .returnLine
            End With

        End Using
        Return Nothing

    End Function
    ''' <summary>
    ''' Only the OK path sets this field, so a cancelled dialog leaves it Nothing.
    ''' </summary>
    Public returnLine As MLine = Nothing

    Private Sub DecorateTextBoxes()
        ' Without movement type info, these columns keep their designer visibility.
        If _MDInfo Is Nothing Then Exit Sub

        Dim _oo As Boolean
        _oo = _MDInfo.AssetCodePerLine : GridExDecor.OnOffColumn(GridEX1, "AssetCode", _oo) : GridExDecor.OnOffColumn(GridEX1, "AssetSub", _oo)
        _oo = _MDInfo.AccntPerLine : GridExDecor.OnOffColumn(GridEX1, "AccntCode", _oo)
        _oo = _MDInfo.ReceiptRef : GridExDecor.OnOffColumn(GridEX1, "ReceiptRef", _oo)
        _oo = _MDInfo.AuditDate : GridExDecor.OnOffColumn(GridEX1, "AuditDate", _oo)

    End Sub
    Private Sub DecorateMCodes()
        Dim _ln As MLine = CType(MLinesBindingSource.Current, MLine)
        ' With no lines bound, Current is Nothing and the analysis columns stay as designed.
        If _ln Is Nothing Then Exit Sub
        Dim _oo As Boolean
        _oo = _ln.NeedM("M0") : GridExDecor.OnOffColumn(GridEX1, "AnalM0", _oo)
        _oo = _ln.NeedM("M1") : GridExDecor.OnOffColumn(GridEX1, "AnalM1", _oo)
        _oo = _ln.NeedM("M2") : GridExDecor.OnOffColumn(GridEX1, "AnalM2", _oo)
        _oo = _ln.NeedM("M3") : GridExDecor.OnOffColumn(GridEX1, "AnalM3", _oo)
        _oo = _ln.NeedM("M4") : GridExDecor.OnOffColumn(GridEX1, "AnalM4", _oo)
        _oo = _ln.NeedM("M5") : GridExDecor.OnOffColumn(GridEX1, "AnalM5", _oo)
        _oo = _ln.NeedM("M6") : GridExDecor.OnOffColumn(GridEX1, "AnalM6", _oo)
        _oo = _ln.NeedM("M7") : GridExDecor.OnOffColumn(GridEX1, "AnalM7", _oo)
        _oo = _ln.NeedM("M8") : GridExDecor.OnOffColumn(GridEX1, "AnalM8", _oo)
        _oo = _ln.NeedM("M9") : GridExDecor.OnOffColumn(GridEX1, "AnalM9", _oo)

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click


        ' On an empty grid, OK does nothing and the dialog stays open.
        If MLinesBindingSource.Current Is Nothing Then Exit Sub
        returnLine = CType(MLinesBindingSource.Current, MLine)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub GridEX1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX1.MouseDoubleClick
        ' Double-clicking reuses the OK path, which ignores the sender and args passed to it.
        btnOK_Click(Nothing, Nothing)

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing a modal form without a result makes ShowDialog return Cancel, so the caller gets
        ' Nothing.
        Me.Close()

    End Sub

    Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected
        Select Case cmd
            Case "cmnSaveLayout" : CmsGridEx1.SaveLayoutToFile("MEGRID")
        End Select

    End Sub

    Private Sub MEGRID_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Any failure to load the saved layout is ignored, so the form still opens with its
        ' designer layout.
        Try
            Me.CmsGridEx1.LoadLayout("MEGRID")
        Catch ex As Exception
        End Try
        velvatix.UI.Localization.Localize(Me)
    End Sub
End Class
