' Provides a modal dialog for defining a computed field. The user names it, types an expression
' and picks a value type, and can insert other fields' codes as "[Code]" tokens by double-clicking
' or dragging rows from the grid. The shared Build overloads create the form, set _reportedFields
' (and, when editing, the name and type) before ShowDialog, then return _f. Load needs these
' values to fill the grid, which is why they are set first. _f is assigned only in btnOK_Click
' after every check passes, so a cancelled dialog returns Nothing.
Imports velvatix
Imports velvatix.Helper
Public Class ExpressionBuilder
    Private _dic As String = String.Empty
    ''' <summary>
    ''' Holds the type code passed to the new Field: empty for text, "N" for number, "SD" for date.
    ''' </summary>
    Private _fieldType As String = String.Empty

    ''' <summary>
    ''' The grid is filled from this list at Load, so it must be assigned before the form is shown.
    ''' </summary>
    Public _reportedFields As velvatix.BO.SQLBuilder.QDFields
    Public _f As velvatix.BO.SQLBuilder.Field

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' The editing expression fills the text box; the first Build overload passes an empty string
    ''' for a new field.
    ''' </summary>
    Public Sub New(ByVal Dictionary As String, ByVal editingExpression As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ExpressionTextBox.Text = editingExpression
        _dic = Dictionary
    End Sub

    Public Shared Function Build(ByVal Dic As String, ByVal FieldList As velvatix.BO.SQLBuilder.QDFields) As velvatix.BO.SQLBuilder.Field
        Using ExpressionBuilder As New ExpressionBuilder(Dic, String.Empty)
            ExpressionBuilder._reportedFields = FieldList
            Dim result = ExpressionBuilder.ShowDialog()
            If (result = Windows.Forms.DialogResult.OK) Then
                ExpressionBuilder.Close()
            End If
            Return ExpressionBuilder._f
        End Using
    End Function
    ''' <summary>
    ''' Maps the stored type to a radio button: "N" selects number, "SD" or "SP" selects date, and
    ''' any other code selects text. On OK a date is always written back as "SD", so an "SP" field
    ''' returns as "SD".
    ''' </summary>
    Public Shared Function Build(ByVal ExpressionField As velvatix.BO.SQLBuilder.Field, ByVal dic As String, ByVal FieldList As velvatix.BO.SQLBuilder.QDFields) As velvatix.BO.SQLBuilder.Field
        Using ExpressionBuilder As New ExpressionBuilder(dic, ExpressionField.Expression)
            ExpressionBuilder._reportedFields = FieldList
            ' The name is set before ShowDialog so Load leaves this field out of the grid.
            ExpressionBuilder.UDOName.Text = ExpressionField.MyCode
            Select Case ExpressionField.FType
                Case "N"
                    ExpressionBuilder.radNumber.Checked = True
                Case "SD", "SP"
                    ExpressionBuilder.radDateType.Checked = True
                Case Else
                    ExpressionBuilder.radText.Checked = True
            End Select
            Dim result = ExpressionBuilder.ShowDialog()
            If (result = Windows.Forms.DialogResult.OK) Then
                ExpressionBuilder.Close()
            End If
            Return ExpressionBuilder._f
        End Using
    End Function

    Private Sub ExpressionBuilder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A field whose code matches the current name exactly (case-sensitive) is left out. For a
        ' new field the name is empty at load, so normally every field is listed.
        If ((Not (_reportedFields Is Nothing))) Then
            Dim list As New System.ComponentModel.BindingList(Of velvatix.BO.SQLBuilder.Field)
            For Each field As velvatix.BO.SQLBuilder.Field In _reportedFields
                If (Not (field.MyCode = Me.UDOName.Text)) Then
                    list.Add(field)
                End If
            Next
            Me.SelectedBindingSource.DataSource = list
        End If
        velvatix.UI.Localization.Localize(Me)

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The name is trimmed first, so a name of only spaces fails this check.
        If (String.IsNullOrEmpty(Me.UDOName.Text.Trim)) Then
            ErrorProvider1.SetError(Me.UDOName, velvatix.Helper.SatResourceProxy.ResStr("UDONameCannotbeEmpty"))
            Exit Sub
        Else
            ErrorProvider1.SetError(Me.UDOName, "")
        End If
        ErrorProvider1.SetError(Me.UDOName, "")
        ' The duplicate check ignores case and runs only against the listed fields, so an edited
        ' field can keep its own name, but "total" is rejected if "TOTAL" is listed.
        For Each ifirst As velvatix.BO.SQLBuilder.Field In Me.SelectedBindingSource.DataSource
            If Me.UDOName.Text.Trim.ToUpper = ifirst.MyCode.ToUpper Then
                ErrorProvider1.SetError(Me.UDOName, velvatix.Helper.SatResourceProxy.ResStr("ColumnNameExisted"))
                Exit Sub
            End If
        Next

        ' The expression is not trimmed, so text of only spaces passes this check.
        If (String.IsNullOrEmpty(Me.ExpressionTextBox.Text)) Then
            ErrorProvider1.SetError(Me.ExpressionTextBox, velvatix.Helper.SatResourceProxy.ResStr("ExpressionCannotbeEmpty"))
            Exit Sub
        Else
            ErrorProvider1.SetError(Me.ExpressionTextBox, "")
        End If
        If Me.radText.Checked Then
            _fieldType = String.Empty
        Else
            If Me.radNumber.Checked Then
                _fieldType = "N"
            ElseIf Me.radDateType.Checked Then
                _fieldType = "SD"
            End If
        End If
        ' The name is stored as typed, untrimmed, even though the checks above used the trimmed
        ' value.
        _f = New velvatix.BO.SQLBuilder.Field("", Me.UDOName.Text, "", _fieldType, False)
        _f.Expression = Me.ExpressionTextBox.Text
        ' Setting DialogResult closes the modal form and makes ShowDialog return OK to Build.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles KryptonDataGridView1.MouseDoubleClick

        If Me.KryptonDataGridView1.CurrentRow IsNot Nothing Then
            Dim f As velvatix.BO.SQLBuilder.Field = Me.KryptonDataGridView1.CurrentRow.DataBoundItem
            ' The token is always appended at the end of the text, not at the caret.
            Me.ExpressionTextBox.Text &= String.Format("[{0}]", f.MyCode)
        End If
    End Sub

    Private Sub KryptonDataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles KryptonDataGridView1.MouseDown
        ' A single press starts a drag carrying the first selected row's Field.
        If e.Clicks = 1 AndAlso Me.KryptonDataGridView1.SelectedRows IsNot Nothing AndAlso Me.KryptonDataGridView1.SelectedRows.Count > 0 Then
            Dim rowToDragDrop As velvatix.BO.SQLBuilder.Field = KryptonDataGridView1.SelectedRows(0).DataBoundItem
            KryptonDataGridView1.DoDragDrop(rowToDragDrop, DragDropEffects.Move Or DragDropEffects.Copy)
        End If
    End Sub
    Private Sub ExpressionTextBox_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ExpressionTextBox.DragEnter
        If e.Data.GetDataPresent(GetType(velvatix.BO.SQLBuilder.Field)) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Private Sub ExpressionTextBox_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ExpressionTextBox.DragOver
        Me.ExpressionTextBox.Focus()
        ' The caret moves one place past the character nearest the pointer, so the later Paste
        ' inserts there. Math.Max keeps the value from going below zero.
        Me.ExpressionTextBox.SelectionStart = Math.Max(Me.ExpressionTextBox.GetCharIndexFromPosition(Me.ExpressionTextBox.PointToClient(New Point(e.X, e.Y))) + 1, 0)
        Me.ExpressionTextBox.SelectionLength = 0
        Me.Expression.Values.Description = Me.ExpressionTextBox.SelectionStart
    End Sub
    Private Sub ExpressionTextBox_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ExpressionTextBox.DragDrop
        ' With SelectionLength zero, Paste inserts at the caret set by DragOver and replaces
        ' nothing.
        Me.ExpressionTextBox.Paste(String.Format("[{0}]", e.Data.GetData(GetType(velvatix.BO.SQLBuilder.Field)).MyCode))
    End Sub
End Class
