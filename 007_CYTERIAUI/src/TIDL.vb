' A generic dialog that reads rows from an XML file or the clipboard into CSLA business objects of
' type T, lists them in a grid and saves them. Each constructor stores key column names and a
' sample object. On load, the sample object's properties build a DataTable that sets the grid's
' column layout, and the grid is then bound to _list. Preview and clipboard reads both pass a
' DataTable to ReadDataTable, which finds or creates one object per row through the sample object
' and fills it column by column. Import saves every collected object.
Imports system.Text.RegularExpressions
Imports velvatix
Imports velvatix.Helper
Imports Janus.Windows.GridEX

Partial Public Class TIDL(Of T As Csla.BusinessBase(Of T))
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Private _key1 As String = String.Empty
    Private _key2 As String = String.Empty
    Private _key3 As String = String.Empty
    ''' <summary>
    ''' Ordered column names whose values are joined into each row's lookup key; these columns are
    ''' never copied onto object properties.
    ''' </summary>
    Private _keys As New List(Of String)
    ''' <summary>
    ''' Used both to derive the grid columns and as the receiver of the Exists, GetBO and NewBO
    ''' calls.
    ''' </summary>
    Private _sampleObj As T

    Private _list As New ComponentModel.BindingList(Of T)
    ''' <summary>
    ''' Holds the sample object's layout at load time, then is reused as the target of each XML
    ''' preview.
    ''' </summary>
    Private _dt As DataTable = New DataTable(GetType(T).ToString)
    Private bindingsource1 As New BindingSource


#Region " CreatorOnToDo "

    Public Sub New(Keys() As String, sampleObj As T, Optional prompt As String = "")
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' With Nothing for Keys, _keys stays empty and every row's lookup key is an empty string.
        If Keys IsNot Nothing Then
            _keys = Keys.ToList
        End If
        ' Rejected here because Load and ReadDataTable both call through the sample object.
        If sampleObj Is Nothing Then Throw New Exception("TIUI - No Sample Object when create")
        _sampleObj = sampleObj
        GridEX1.DataSource = bindingsource1
        ' Add any initialization after the InitializeComponent() call.
        AddHandler btnImport.Click, AddressOf btnImport_Click
    End Sub
    Public Sub New(Key1 As String, Key2 As String, Key3 As String, sampleObj As T, Optional prompt As String = "")
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _key1 = Key1 : _key2 = Key2 : _key3 = Key3
        ' The order added here is the order of parts in the joined key.
        _keys.Add(Key1) : _keys.Add(Key2) : _keys.Add(Key3)
        If sampleObj Is Nothing Then Throw New Exception("TIUI - No Sample Object when create")
        _sampleObj = sampleObj
        GridEX1.DataSource = bindingsource1
        ' Add any initialization after the InitializeComponent() call.
        AddHandler btnImport.Click, AddressOf btnImport_Click
    End Sub
    Public Sub New(Key1 As String, Key2 As String, sampleObj As T, Optional prompt As String = "")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _key1 = Key1 : _key2 = Key2 : _keys.Add(Key1) : _keys.Add(Key2)
        If sampleObj Is Nothing Then Throw New Exception("TIUI - No Sample Object when create")
        _sampleObj = sampleObj
        GridEX1.DataSource = bindingsource1

        ' Add any initialization after the InitializeComponent() call.
        AddHandler btnImport.Click, AddressOf btnImport_Click

    End Sub
    Public Sub New(Key1 As String, sampleObj As T, Optional prompt As String = "")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _key1 = Key1 : _keys.Add(Key1)
        If sampleObj Is Nothing Then Throw New Exception("TIUI - No Sample Object when create")
        _sampleObj = sampleObj
        GridEX1.DataSource = bindingsource1

        ' Add any initialization after the InitializeComponent() call.
        AddHandler btnImport.Click, AddressOf btnImport_Click

    End Sub

#End Region
    Private Sub CloseMe()


        Me.Close()
        ' The handle is destroyed right after closing.
        Me.DestroyHandle()

    End Sub

    Private Sub TIUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.StatusLabel.Text = SatResourceProxy.ResStr("TIUI")
            Me.txtImportFile.Text = "" : Me.txtImportFile.Select()
            GridEX1.GroupByBoxVisible = False
            GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            GridExDecor.SetKryptonThemes(GridEX1)

            ' ObjectAdapter turns the sample object's properties into columns; the CSLA state
            ' columns are then dropped so they never become grid columns.
            Dim adp As New Csla.Data.ObjectAdapter : adp.Fill(_dt, _sampleObj)
            _dt.Columns.Remove("IsNew") : _dt.Columns.Remove("IsValid")
            _dt.Columns.Remove("IsSavable") : _dt.Columns.Remove("IsDeleted")
            _dt.Columns.Remove("IsDirty") : _dt.Columns.Remove("BrokenRulesCollection")
            Me.StatusLabel.Text = ""
            GridEX1.DataSource = _dt : GridEX1.RetrieveStructure()

            GridEX1.RecordNavigator = True
            velvatix.UI.Localization.Localize(Me)

            ' Pins each grid column to the same position as its DataTable column.
            For i As Integer = 0 To _dt.Columns.Count - 1
                GridEX1.RootTable.Columns(_dt.Columns(i).ColumnName).Position = i
            Next
            ' Once the layout exists, the grid is bound back to the binding source over _list.
            BindBO()
            UrlLink1.Title = velvatix.Helper.SatResourceProxy.ResStr("Select file to transfer in")
            UrlLink1.Extension = "*.xml" : UrlLink1.ExtensionDesc = "Lanletec XML file"
            Me.Icon = velvatix.Helper.SatResourceProxy.ResIco("TransferIn")
        Catch ex As Exception
            Me.StatusLabel.Text = ex.Message
        End Try
    End Sub

    Private Sub BindBO()
        ' Clearing the source before reassigning it makes the grid rebind even though _list is the
        ' same instance.
        bindingsource1.SuspendBinding()
        bindingsource1.DataSource = Nothing
        bindingsource1.DataSource = _list
        GridEX1.DataSource = bindingsource1
        bindingsource1.ResumeBinding()
    End Sub
    Private Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Keys already handled elsewhere are ignored; Escape closes the dialog.
        If e.Handled Then
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                CloseMe()
        End Select

    End Sub
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click

        Try
            Cursor = Cursors.WaitCursor
            ' Both are cleared so a preview never mixes with earlier rows.
            _dt.Clear() : _list.Clear()
            _dt.ReadXmlSchema(Me.txtImportFile.Text)
            For Each dc As DataColumn In _dt.Columns
                ' The schema is read first so the columns exist; mapping them as attributes makes
                ' ReadXml take values from attributes of each row element.
                dc.ColumnMapping = MappingType.Attribute
            Next
            _dt.ReadXml(Me.txtImportFile.Text)
            ReadDataTable(_dt)
        Catch ex As Exception
            Cursor = Cursors.Arrow
            Me.StatusLabel.Text = ex.Message
            velvatix.Helper.TextLogger.Log(ex)
        End Try
        Cursor = Cursors.Arrow

    End Sub

    Private Sub btnReadClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadClipboard.Click
        Try
            ' Clipboard data takes the same path as a file preview; the status message is set only
            ' if reading succeeded.
            ReadDataTable(MyClipboard.ReadClipboard)
            StatusLabel.Text = SatResourceProxy.ResStr("Clipboard data loaded")
        Catch ex As Exception
            Cursor = Cursors.Arrow
            Me.StatusLabel.Text = ex.Message
            velvatix.Helper.TextLogger.Log(ex)
        End Try
    End Sub

    Private Sub ReadDataTable(pTable As DataTable)
        For Each dr As DataRow In pTable.Rows
            Try
                Dim key1 As String = String.Empty
                ' With keys Code and Branch and values A1 and B, the loop builds ":A1:B".
                For Each s As String In _keys
                    key1 += ":" & StrUtilities.DNz(dr(s), String.Empty)
                Next

                ' Strips the single leading colon, so ":A1:B" becomes "A1:B".
                key1 = Regex.Replace(key1, "^:", String.Empty)
                Dim trow As T
                ' An existing record is loaded and updated; otherwise a new one is created for
                ' that key.
                If velvatixMethodCaller.CallMethod(_sampleObj, "Exists", key1) Then
                    trow = velvatixMethodCaller.CallMethod(_sampleObj, "GetBO", key1)
                Else
                    trow = velvatixMethodCaller.CallMethod(_sampleObj, "NewBO", key1)
                End If

                For Each dc As DataColumn In pTable.Columns
                    Dim s As String = dc.ColumnName
                    ' Key columns, CSLA state columns and Updated are skipped; every other column
                    ' is set on the property with the same name.
                    If (_keys.Contains(s.Trim)) Then
                    ElseIf (s = "BrokenRulesCollection") Then
                    ElseIf (s = "IsNew") Then
                    ElseIf (s = "IsValid") Then
                    ElseIf (s = "IsDirty") Then
                    ElseIf (s = "IsSavable") Then
                    ElseIf (s = "IsDeleted") Then
                    ElseIf (s = "Updated") Then
                    Else : Try
                            ' A column with no matching property, or a value the property rejects,
                            ' is skipped, and the row still goes into the list.
                            Csla.Data.DataMapper.SetPropertyValue(trow, s, StrUtilities.DNz(dr(s), ""))
                        Catch ex As Exception
                        End Try
                    End If

                Next
                ' If the same object comes back for a later row, it is not listed twice.
                If (Not _list.Contains(trow)) Then _list.Add(trow)

            Catch ex As Exception
                ' A failing row is logged and the remaining rows are still read.
                velvatix.Helper.TextLogger.Log(ex)
            End Try
        Next
        ' The grid is rebound once, after all rows are read.
        BindBO()
    End Sub

    ''' <summary>
    ''' Saves every record read in; a record that fails is told in the status line and the others
    ''' are still saved. The dialog closes when all are saved.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Gathers error text from each failed save; staying empty means every object saved.
        Dim result As String = String.Empty
        Cursor = Cursors.WaitCursor
        For Each trow As T In _list
            Try
                trow.ApplyEdit()
                trow.Save()
            Catch ex As Exception
                ex.Dump(result)
            End Try
        Next
        Cursor = Cursors.Arrow
        StatusLabel.Text = result
        ' With any failure the dialog stays open and shows the gathered errors.
        If String.IsNullOrEmpty(result) Then CloseMe()
    End Sub

    Private Sub GridEX1_Error(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ErrorEventArgs) Handles GridEX1.Error
        ConfirmDialog.ShowError(e.Exception)
        ' The error is shown in the application's own dialog, and the grid's default message is
        ' suppressed.
        e.DisplayErrorMessage = False
    End Sub

End Class
