Imports CYTERIA.BO.TM

Namespace TM
''' <summary>
''' Entries of a user table. The table code picks the definition (UTD); each field of its schema
''' gets a box, the key fields under the code in the key panel and the others below it. The boxes
''' are read and written through a row of the table's fields, as UTDInfo lays keys and data out.
''' </summary>
Public Class UTEUI
    Inherits UIGenPart

    Private Property _UTE() As UTE
        Get
            Return CType(_obj, UTE)
        End Get
        Set(ByVal value As UTE)
            _obj = value
        End Set
    End Property

    ''' <summary>The definition whose fields are on screen, the box of each field by its id, and the
    ''' controls laid out for them.</summary>
    Private _info As UTDInfo = Nothing
    Private ReadOnly _fieldBoxes As New Dictionary(Of String, TextBox)
    Private ReadOnly _fieldControls As New List(Of Control)

    Public Sub New(ByVal Args As velvatixCmdArgs)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _UTE = UTE.BlankUTE
        If Args Is Nothing OrElse String.IsNullOrEmpty(Args.ID) Then Exit Sub
        Try
            _UTE = UTE.GetBO(Args.ID)
        Catch ex As Exception
            SendMsg(String.Format(SatResourceProxy.ResStr("NoSuchItem"), SatResourceProxy.ResStr("UTE"), Args.ID))
        End Try
    End Sub

    Private Sub UTEUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BindBO()
        UIReset()
    End Sub

    Private Sub UtdCodeTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UtdCodeTextBox.TextChanged
        ShowFields(UtdCodeTextBox.Text.Trim)
    End Sub

    ''' <summary>
    ''' Lays out the fields of the table, once per table: a key field's box goes into the key panel,
    ''' so it is entered with the code; a field with a lookup gets its query link.
    ''' </summary>
    Private Sub ShowFields(ByVal utdCode As String)
        If _info IsNot Nothing AndAlso _info.UtdCode = utdCode Then Exit Sub
        For Each c As Control In _fieldControls
            c.Parent.Controls.Remove(c)
            c.Dispose()
        Next
        _fieldControls.Clear()
        _fieldBoxes.Clear()

        _info = UTDInfoList.GetUTDInfo(utdCode)
        Dim fields As List(Of UserTableField) = _info.GetMyFields
        Dim keyRows As Integer = 1
        Dim dataRows As Integer = 1 + fields.Where(Function(f) f.IsPK).Count
        key.Height = 26 * dataRows
        For Each uf As UserTableField In fields
            If String.IsNullOrEmpty(uf._fieldId) OrElse _fieldBoxes.ContainsKey(uf._fieldId) Then Continue For
            Dim box As New TextBox With {.Name = uf._fieldId & "TextBox", .MaxLength = uf.Len}
            Dim label As New ComponentFactory.Krypton.Toolkit.KryptonLabel With {.Name = "lb" & uf._fieldId}
            label.Values.Text = uf._caption
            If uf.IsPK Then
                box.Location = New Point(0, 26 * keyRows)
                box.Width = Math.Min(120, 20 + 8 * uf.Len)
                box.ReadOnly = _state <> State.KeysAccept
                key.Controls.Add(box)
                label.Location = New Point(12, key.Top + box.Top)
                keyRows += 1
            Else
                box.Location = New Point(key.Left, key.Top + 26 * dataRows + 8)
                box.Width = Math.Min(600, 20 + 8 * uf.Len)
                box.ReadOnly = True
                WP.Controls.Add(box)
                label.Location = New Point(12, box.Top)
                dataRows += 1
            End If
            WP.Controls.Add(label)
            _fieldBoxes.Add(uf._fieldId, box)
            _fieldControls.Add(box)
            _fieldControls.Add(label)
            If Not String.IsNullOrEmpty(uf._lookup) Then
                Dim link As New QueryLink With {.LinkSourceCode = uf._lookup, .LinkTextBox = box, .Prompt = uf._caption}
                box.Parent.Controls.Add(link)
                _fieldControls.Add(link)
            End If
        Next
    End Sub

    ''' <summary>The values on screen as a row of the table's fields.</summary>
    Private Function FieldRow() As DataRow
        Dim table As New DataTable
        For Each id As String In _fieldBoxes.Keys
            table.Columns.Add(id)
        Next
        Dim row As DataRow = table.NewRow
        For Each id As String In _fieldBoxes.Keys
            row(id) = _fieldBoxes(id).Text
        Next
        Return row
    End Function

    ''' <summary>The entry's ID as UTE builds it: the table code in 15 characters, then the keys.</summary>
    Private Function EntryID() As String
        Return Str.FitRight(UtdCodeTextBox.Text.Trim, 15, " "c) & _info.GetKeys(FieldRow())
    End Function

    Private Sub CommitCommand() Handles MyBase.onCommandCommit
        Dim cmd As Object = WP.Tag
        If _state = State.DataAccept Then
            If SaveUTE() Then Complete(cmd)
            Exit Sub
        End If
        Execute(cmd)
        If cmd = "Create" OrElse cmd = "Delete" OrElse cmd = "Copy" Then UTEInfoList.InvalidateCache()
    End Sub

    Protected Overrides Function BOExists() As Boolean
        Return UTE.Exists(EntryID())
    End Function

    ''' <summary>
    ''' The table's AllowInsert lets entries be created or copied into it, its AllowDelete lets them
    ''' be deleted.
    ''' </summary>
    Private Function Allowed(ByVal allow As Boolean, ByVal cmd As String) As Boolean
        If Not allow Then SendMsg(String.Format(SatResourceProxy.ResStr("CMDISNOTAVAILABLE"), cmd))
        Return allow
    End Function

    Protected Overrides Sub Copy()
        If Not Allowed(_info.AllowInsert, "Copy") Then Exit Sub
        Try
            _UTE = _UTE.CloneUTE(EntryID())
            BindBO()
            UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        If Not Allowed(_info.AllowInsert, "Create") Then Return False
        Try
            _UTE = UTE.NewUTE(_info, FieldRow())
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function GetBO() As Boolean
        Try
            _UTE = UTE.GetUTE(UtdCodeTextBox.Text.Trim, _info.GetKeys(FieldRow()))
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Protected Overrides Function DeleteBO() As Boolean
        If Not Allowed(_info.AllowDelete, "Delete") Then Return False
        Try
            UTE.DeleteUTE(UtdCodeTextBox.Text.Trim, _info.GetKeys(FieldRow()))
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    Private Function SaveUTE() As Boolean
        Try
            _UTE.Data = _info.GetData(FieldRow())
            _UTE.ApplyEdit()
            _UTE = _UTE.Save()
            BindBO()
            Return True
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return False
    End Function

    ''' <summary>Shows the entry: its table's fields, and its keys and data in them.</summary>
    Protected Overrides Sub BindBO()
        UtdCodeTextBox.Text = _UTE.UtdCode
        ShowFields(_UTE.UtdCode)
        Dim row As DataRow = FieldRow()
        _info.SetKeys(row, _UTE.Keys)
        _info.SetData(row, _UTE.Data)
        For Each id As String In _fieldBoxes.Keys
            _fieldBoxes(id).Text = CStr(row(id))
        Next
    End Sub

    ''' <summary>Fields the definition marks read-only stay so while the entry is amended.</summary>
    Protected Overrides Sub UIAmend()
        MyBase.UIAmend()
        For Each uf As UserTableField In _info.GetMyFields.Where(Function(f) f.IsReadonly)
            If _fieldBoxes.ContainsKey(uf._fieldId) Then _fieldBoxes(uf._fieldId).ReadOnly = True
        Next
    End Sub

    Protected Overrides Sub FocusFirstKey()
        UtdCodeTextBox.Focus()
    End Sub

    Protected Overrides Sub FocusDataFields()
        For Each box As TextBox In _fieldBoxes.Values
            If box.Parent IsNot key Then box.Focus() : Exit Sub
        Next
    End Sub

    ''' <summary>The boxes are not bound, so the entry is shown again as it stands.</summary>
    Protected Overrides Sub CancelEdit()
        _UTE.CancelEdit()
        BindBO()
    End Sub

    Protected Overrides Function GetMyReportDataset() As List(Of System.Data.DataTable)
        Return UTEInfoList.GetUTEInfoList(_UTE.UtdCode).GetMyReportDataset()
    End Function

    Protected Overrides Sub TransferIn()
        Try
            Using tin As New TIDL(Of UTE)("UtdCode", "Keys", UTE.BlankUTE, SatResourceProxy.ResStr("TransferIn_Prompt"))
                tin.ShowDialog()
            End Using
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
End Namespace
