Imports velvatix.Helper
Imports CYTERIA.BO.LA

Namespace LA
''' <summary>
''' User interface to maintain an Extended Description
''' </summary>
''' <remarks></remarks>
Public Class ESRUI
    Inherits UIGenPart

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("Extended Description")
        End Get
    End Property

    Public Overrides Function GetIdValue() As Object
        Return "ESRUI"
    End Function

    Private Property _ESR() As ESR
        Get
            Return Me._obj
        End Get
        Set(ByVal value As ESR)
            Me._obj = value
        End Set
    End Property

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' This call is required by the Windows Form Designer
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ErrorProvider1.RightToLeft = True
        ' The control starts with a blank object so that binding on Load always has something to
        ' bind to.
        Me._ESR = ESR.BlankESR
    End Sub
    ''' <summary>
    ''' Constructor to instantiate from arguments provided by a Parametric Selector
    ''' </summary>
    ''' <param name="Args"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Args As velvatixCmdArgs)
        ' This call is required by the Windows Form Designer
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ErrorProvider1.RightToLeft = True

        Me._ESR = ESR.BlankESR
        'If from selector, get the selected item
        If Args Is Nothing Then Exit Sub
        If String.IsNullOrEmpty(Args.ID) Then
            Exit Sub
        Else
            Try
                ' If the load fails, the blank object set above stays bound and the user only sees
                ' a message.
                Me._ESR = ESR.GetBO(Args.ID)
            Catch ex As Exception
                SendMsg(String.Format(SatResourceProxy.ResStr("NoSuchItem"), SatResourceProxy.ResStr("ESR"), Args.ID))
            End Try
        End If

    End Sub

    Private Sub ESRUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The object must be bound before UIReset sets the screen state.
        BindBO()
        UIReset()
    End Sub


    ''' <summary>
    ''' Handler for Save / Add Report Action
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CommitCommand() Handles MyBase.onCommandCommit
        Dim Cmd As Object = Me.WP.Tag

        ' In DataAccept the pending edit is saved. Complete runs only on success, so a failed save
        ' leaves the screen in its current state.
        If Me._state = UIGenPart.State.DataAccept Then
            'If user want save selected changes
            Dim Done As Boolean = SaveESR()
            If Done Then
                'Save Successful - set UI State = View
                Complete(Cmd)
            End If
        Else
            'Other state  - execute the selected operations
            Execute(Cmd)
            ' Only Create, Delete and Copy invalidate the cached list. Cmd is the WP tag and is
            ' compared as text.
            If Cmd = "Create" OrElse Cmd = "Delete" OrElse Cmd = "Copy" Then
                ESRInfoList.InvalidateCache()
            End If
        End If
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Dim count As Integer
        Dim accnts As List(Of ESR)

        Try
            Select Case cmd
                Case "ClearDown"
                    'Delete all extended description records without content
                    If ConfirmDialog.Confirm(SatResourceProxy.ResStr("This cleardown all extended description record without content. Process ?")) = DialogResult.OK Then
                        count = ESR.ClearDown()
                        SendMsg(SatResourceProxy.ResStr("Cleardown {0} records"), count)
                    End If

                Case "TransferIn"
                    Dim strResult As String = String.Empty
                    Dim imported As Integer = 0
                    Dim fn As String = FileName.AskImportFileName("Lanletec Extended Description", "*.xml", "Select the file you want to import from", "")
                    ' An empty name means the dialog was cancelled, so nothing is imported.
                    If String.IsNullOrEmpty(fn) Then Exit Select

                    accnts = ESR.NewESRs(fn)
                    ' An empty file never opens the selector. The user only gets a message naming
                    ' the file.
                    If accnts.Count > 0 Then
                        Dim sel As New ListSelector
                        sel._theList = accnts
                        sel.ListTitle = SatResourceProxy.ResStr("Importing Extended Description")

                        Try
                            If CType(sel, Form).ShowDialog() = Windows.Forms.DialogResult.OK Then
                                Me.Cursor = Cursors.WaitCursor
                                For Each accnt As ESR In accnts
                                    ' A record that throws while saving is logged and listed in
                                    ' the result text. The loop still goes on to the
                                    ' next record.
                                    Try
                                        If accnt.IsSavable Then
                                            accnt.ApplyEdit()
                                            accnt.Save()
                                            imported += 1
                                            strResult &= String.Format(SatResourceProxy.ResStr("Ext Description for {0}-{1} has been imported"), accnt.JrnalNo, accnt.JrnalLine) & Environment.NewLine
                                        Else
                                            strResult &= String.Format(SatResourceProxy.ResStr("Cannot save Ext Description {0}-{1} because:"), accnt.JrnalNo, accnt.JrnalLine) & Environment.NewLine
                                            strResult &= accnt.BrokenRulesCollection.ToString() & Environment.NewLine
                                            strResult &= "-----------------------------------" & Environment.NewLine
                                        End If
                                    Catch ex As Exception
                                        TextLogger.Log(ex)
                                        strResult &= String.Format(SatResourceProxy.ResStr("Cannot save Ext Description {0}-{1} because:"), accnt.JrnalNo, accnt.JrnalLine) & Environment.NewLine
                                        strResult &= ex.Message & Environment.NewLine
                                        strResult &= "-----------------------------------" & Environment.NewLine
                                    End Try
                                Next
                                ' The count is only the records actually saved; records that
                                ' failed or were not savable are excluded.
                                strResult = String.Format(SatResourceProxy.ResStr("{0} records has been transfered in.{1}{2}"), imported, Environment.NewLine, strResult)
                                SendMsg(strResult)
                            End If
                        Finally
                            If sel IsNot Nothing Then sel.Dispose()
                        End Try
                    Else
                        SendMsg(SatResourceProxy.ResStr("File {0} contains no records"), fn)
                    End If

                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try

        ' This runs after the Try for every command, so the wait cursor set during import is
        ' restored even when an error was logged.
        Me.Cursor = Cursors.Arrow
    End Sub


    Protected Overrides Function BOExists() As Boolean
        'Ascertain whether the business object based on user current entry exists
        Return ESR.Exists(AccntCodeKryptonTextBox.Text.Trim(), TreferenceKryptonTextBox.Text.TrimEnd(), JrnalNoKryptonTextBox.Text.Trim(), JrnalLineKryptonTextBox.Text.Trim(), "", "")
    End Function
    Protected Overrides Sub Copy()
        Try
            Dim NewAccnt As ESR
            ' The clone takes the new key from the text boxes. The screen then moves into Amend,
            ' and the copy is saved only through CommitCommand.
            NewAccnt = _ESR.CloneESR(AccntCodeKryptonTextBox.Text.Trim(), TreferenceKryptonTextBox.Text.TrimEnd(), JrnalNoKryptonTextBox.Text.Trim(), JrnalLineKryptonTextBox.Text.Trim(), "")

            '2. If successful, set "Business Object" to new object, bind data
            Me._ESR = NewAccnt
            Me.BindBO()

            '8. If all created - go to Amend State
            '   Or via CommitCommand Save button will be enabled to save
            Me.UIAmend()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Function NewBO() As Boolean
        Dim IsSuccessful As Boolean = False
        Try
            '1. Create a new object (default just new, without reset to initial values)
            Me._ESR = ESR.NewESR(AccntCodeKryptonTextBox.Text.Trim(), TreferenceKryptonTextBox.Text.TrimEnd(), JrnalNoKryptonTextBox.Text.Trim(), JrnalLineKryptonTextBox.Text.Trim())
            IsSuccessful = True

            'Note: User defined values should not include the Key Properties

            '3. Bind the object to the UI
            Me.BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return IsSuccessful
    End Function
    Protected Overrides Function GetBO() As Boolean
        Dim IsSuccessful As Boolean = False
        Try
            '1. Get a business object from database
            Me._ESR = ESR.GetESR(AccntCodeKryptonTextBox.Text.Trim(), TreferenceKryptonTextBox.Text.TrimEnd(), JrnalNoKryptonTextBox.Text.Trim(), JrnalLineKryptonTextBox.Text.Trim(), "")
            IsSuccessful = True

            '3. Bind the object to the UI
            Me.BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return IsSuccessful
    End Function
    Protected Overrides Function DeleteBO() As Boolean
        Dim IsSuccessful As Boolean = False
        Try
            '1. Delete business object from database - leave the object in memory (for possible undo)
            ESR.DeleteESR(AccntCodeKryptonTextBox.Text.Trim(), TreferenceKryptonTextBox.Text.TrimEnd(), JrnalNoKryptonTextBox.Text.Trim(), JrnalLineKryptonTextBox.Text.Trim(), "")
            IsSuccessful = True

            '3. Binding not required as record deleted from database
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return IsSuccessful
    End Function
    Private Function SaveESR() As Boolean
        Dim IsSuccessful As Boolean = False
        Try
            '1. Mark the object as valid  - we have already executed isValid && MyBase.ValidateControl
            Me._ESR.ApplyEdit()

            '2. Persist the extended description being edited into the database
            Me._ESR = Me._ESR.Save()
            IsSuccessful = True

            '3. Bind the object to the UI
            Me.BindBO()
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Return IsSuccessful
    End Function
    ''' <summary>
    ''' Every path that replaces _ESR must call this, or the controls keep showing the old object.
    ''' </summary>
    Protected Overrides Sub BindBO()
        Me.ESRBindingSource.DataSource = Me._ESR
    End Sub

    Protected Overrides Sub FocusFirstKey()
        AccntCodeKryptonTextBox.Focus()
    End Sub
    Protected Overrides Sub FocusDataFields()
        ExtDescriptn1KryptonTextBox.Focus()
    End Sub
    Protected Overrides Sub CancelEdit()
        Me._ESR.CancelEdit()
    End Sub
    Protected Overrides Function GetMyReportDataset() As List(Of DataTable)
        Dim DtSource As List(Of DataTable)

        'Reload extended descriptions from database
        ESRInfoList.InvalidateCache()
        ' The cache is cleared first so the report reflects the database rather than a stale list.
        Dim bi As List(Of ESRInfo) = ESRInfoList.GetESRInfoList().ToList()

        'Datasource
        Dim os As New CYTERIA.BO.ObjectShredder(Of ESRInfo)()
        DtSource = New List(Of DataTable)
        DtSource.Add(os.Shred(bi, Nothing, Data.LoadOption.OverwriteChanges))

        Return DtSource
    End Function

    Protected Overrides Sub TransferIn()
        Dim idCols() As String
        Dim Form As TIDL(Of ESR)
        Try
            'Refresh the list before opening selector
            ESRInfoList.InvalidateCache()

            ' Column order matches the key order passed to ESR.Exists, GetESR and DeleteESR:
            ' account, reference, journal number, journal line.
            idCols = New String() {"AccntCode", "Treference", "JrnalNo", "JrnalLine"}
            Form = New TIDL(Of ESR)(idCols, ESR.BlankESR, SatResourceProxy.ResStr("TransferIn_Prompt"))
            Form.ShowDialog()
        Catch ex As Exception
            SendMsg(ex)
        Finally
            If Form IsNot Nothing Then Form.Dispose()
        End Try
    End Sub

End Class

End Namespace
