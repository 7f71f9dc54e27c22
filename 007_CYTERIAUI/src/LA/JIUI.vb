' A form that shows a journal list (`_List`, typed as `JI`) in a grid and lets the user import,
' hold or post it, depending on how the form was opened. The constructors set `_List`,
' `_workingMode` and `_customTitle` from the incoming arguments, which may be a `JI`, a
' `JIWrapper` or nothing. Load then uses the mode to remove commands from the action bar and loads
' a grid layout keyed by the title. `RouteCommand` dispatches the remaining commands. Hold and the
' post commands close the form and then delete any file that was imported.
Imports System.Windows.Forms
Imports velvatix.Helper
Imports velvatix
Imports System
Imports Csla
Imports System.Data.SqlClient
Imports CYTERIA.BO
Imports CYTERIA.BO.LA

Namespace LA
Public Class JIUI

    Public Overrides Function GetIdValue() As Object
        Return "JIUI"
    End Function

    Public Overrides ReadOnly Property Image As System.Drawing.Image
        Get
            Return ResImg("JI")
        End Get
    End Property

    Public Overrides ReadOnly Property IsolatedFileName As String
        Get
            ' Load passes this to `LoadLayout`, so each custom title, such as "Allocation Run",
            ' keeps its own saved grid layout apart from plain imports.
            Return If(String.IsNullOrEmpty(_customTitle), "JournalImport", _customTitle)
        End Get
    End Property

    Public Overrides ReadOnly Property PartTitle As String
        Get
            ' For example, a custom title of "Dispose Assets" gives the resource text of "Journal
            ' Import", a dash, then the resource text of "Dispose Assets".
            Return If(String.IsNullOrEmpty(_customTitle), ResStr("Journal Import"), ResStr("Journal Import") & "-" & ResStr(_customTitle))
        End Get
    End Property

    Public Overrides ReadOnly Property ExtendedDescriptn As String
        Get
            ' Empty until `_List` is set; otherwise it formats the `LDG` value of `_List` into the
            ' resource text.
            Return If(_List Is Nothing, String.Empty, String.Format(ResStr("Posting to Ledger: {0}"), CType(_List, JI).LDG))
        End Get
    End Property

    Public Overrides Function isPermited() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' An empty value means a plain import with no custom title.
    ''' </summary>
    Private _customTitle As String = String.Empty
    ''' <summary>
    ''' `External_Data` is the only mode in which the import command does anything.
    ''' </summary>
    Private _workingMode As JISource = JISource.External_Data
    ''' <summary>
    ''' Set only by a file import; `DeleteImportFileAfterSaving` deletes this file after a hold or
    ''' post.
    ''' </summary>
    Private _IFileName As String = String.Empty

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        SecurityKey = GetType(JI).ToString
        ' Starts with an empty list in `External_Data` mode, so importing is available.
        _List = JI.NewJI
    End Sub
    Sub New(ByVal args As velvatixCmdArgs)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        SecurityKey = GetType(JI).ToString
        ' Missing arguments or a missing `BO` fall back to an empty list and `External_Data` mode.
        If args Is Nothing OrElse args.BO Is Nothing Then
            _List = JI.NewJI
            Exit Sub
        End If
        If TypeOf args.BO Is JI Then
            Dim journals As JI = CType(args.BO, JI)
            _List = journals
            ' Only a non-empty `JI` switches the mode to `System_Generated`; an empty one stays in
            ' `External_Data` with no title.
            If journals.Count > 0 Then
                Dim aJ As JILine = journals.Take(1).Single
                Dim aJSource As String = aJ.JrnalSrce
                _workingMode = JISource.System_Generated
                If Not String.IsNullOrEmpty(args.ID) Then
                    _customTitle = args.ID
                    ' An exact, case-sensitive match on this ID turns on preview mode; any other
                    ' ID only becomes the title.
                    If _customTitle.Equals("Preview Allocation Run") Then
                        _workingMode = JISource.PreviewOnly
                    End If
                Else
                    _customTitle = "System Generated"
                End If
            End If
        ElseIf TypeOf args.BO Is JIWrapper Then
            Dim wrapper As JIWrapper = CType(args.BO, JIWrapper)
            If wrapper._JI IsNot Nothing Then
                _List = wrapper._JI
            Else
                _List = JI.NewJI
            End If
            ' The mode is copied from the wrapper first, then overwritten below for preview
            ' sources and unrecognised sources.
            _workingMode = wrapper._Source
            Select Case wrapper._Source
                Case JISource.Dispose_Assets : _customTitle = "Dispose Assets"
                Case JISource.Calculate_Depreciation : _customTitle = "Calculate Depreciation"
                Case JISource.Allocation_Run : _customTitle = "Allocation Run"
                Case JISource.Prepayment_Allocation : _customTitle = "Prepayment Allocation"
                ' Both preview values collapse to `PreviewOnly`, because `RouteCommand` compares
                ' only against `PreviewOnly`.
                Case JISource.Preview_Allocation_Run, JISource.PreviewOnly
                    _workingMode = JISource.PreviewOnly
                    _customTitle = "Preview Allocation Run"
                ' Any other source, including `External_Data`, becomes `System_Generated`, so a
                ' wrapper never enables importing.
                Case Else
                    _workingMode = JISource.System_Generated
                    _customTitle = "System Generated"
            End Select
        Else
            ' A `BO` of any other type gives an empty list in `External_Data` mode.
            _List = JI.NewJI
        End If
    End Sub
    Private Sub JIUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DesignMode Then
            Return
        End If

        'this is mandatory
        Try
            CustomizeAdditionalcmdButtons()
            CmsGridEx1.LoadLayout(IsolatedFileName)
            GridExDecor.DecorateMeWithLayout(GridEX1, JQUI.GridExCol_JQ)
        Catch ex As Exception
            GridExDecor.Decor_JQ(GridEX1)
        End Try

        '---setting decorator protocol
        GridExDecor.RemoveAllFilters(GridEX1)
        GridExDecor.SetFirstCurrentCell(GridEX1)
        GridExDecor.HideSelectColumn(GridEX1)

        GridExDecor.SetKryptonThemes(GridEX1)

        Me.Cursor = Cursors.Arrow

    End Sub

    Private Sub CustomizeAdditionalcmdButtons()
        Try

            ' `External_Data` keeps every command. `Dispose_Assets` loses Hold and Import. Preview
            ' modes lose all saving commands and Import. Every other mode loses only Import.
            Select Case _workingMode
                Case JISource.External_Data
                Case JISource.Dispose_Assets
                    ActionBar1.RemoveCommand("Hold")
                    ActionBar1.RemoveCommand("Import")

                Case JISource.PreviewOnly, JISource.Preview_Allocation_Run
                    ActionBar1.RemoveCommand("Hold")
                    ActionBar1.RemoveCommand("Post")
                    ActionBar1.RemoveCommand("PostRough")
                    ActionBar1.RemoveCommand("Import")

                Case Else
                    ActionBar1.RemoveCommand("Import")
            End Select

            ' A setting of "0" or blank leaves only Post, "1" leaves only PostRough, and "2" or
            ' any other value removes neither. For example, `System_Generated` mode with " 1 "
            ' (trimmed to "1") keeps Hold and PostRough.
            Dim rmode As String = LD.GetLD.RoughMode.Trim
            If rmode = "0" OrElse rmode = String.Empty Then
                ActionBar1.RemoveCommand("PostRough")
            ElseIf rmode = "1" Then
                ActionBar1.RemoveCommand("Post")
            ElseIf rmode = "2" Then
                'nothing to do
            End If
            ' Runs after all the removals so the buttons are built from the final command set.
            ActionBar1.MakeupMyButtons()
        Catch ex As Exception
            SendMsg(ex.Message)
        End Try
    End Sub
    Private Sub DeleteImportFileAfterSaving()
        ' Only file imports set `_IFileName`, so holds and posts of other lists delete nothing.
        If Not String.IsNullOrEmpty(_IFileName) Then
            With My.Computer.FileSystem
                If .FileExists(_IFileName) Then
                    .DeleteFile(_IFileName)
                End If
            End With
        End If
    End Sub
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "Escape"
                    ' In preview mode Escape closes the form directly; in every other mode the
                    ' base class handles it.
                    If _workingMode = JISource.PreviewOnly Then
                        Close()
                    Else
                        MyBase.RouteCommand(cmd)
                    End If

                ' Select is consumed here with no action, so it never reaches the base handler.
                Case "Select"
                Case "ZView"
                    SendCmd("DTVIEWER", LedgerPosting.GetTemporaryTable)

                Case "ClearDown", "Clear"
                    LedgerPosting.ClearAllocationTemporaryTable()
                    SendMsg(ResStr("Temporary table for ledger posting is cleared"))

                Case "TransferIn", "Import"
                    ' Guards against the command arriving in a mode where its button was removed.
                    If _workingMode <> JISource.External_Data Then Exit Select
                    Using picker As New AskDataSource
                        If picker.ShowDialog = DialogResult.OK Then
                            ' A file name takes precedence over a data table. If the dialog is
                            ' cancelled, `_List` is unchanged, but `BindBO` and the result message
                            ' still run.
                            If Not String.IsNullOrEmpty(picker._fileName) Then
                                _IFileName = picker._fileName
                                Me.Cursor = Cursors.WaitCursor
                                SendMsg(ResStr("ImportingFromFile"))
                                _List = JI.Import(_IFileName)
                            ElseIf picker._dt IsNot Nothing Then
                                SendMsg(ResStr("ImportingFromClipboard"))
                                _List = JI.Import(picker._dt)
                            End If
                        End If
                    End Using
                    BindBO()
                    SendMsg(String.Format(ResStr("Result_Transfer_In"), CType(_List, JI).Count, _IFileName))
                    Me.Cursor = Cursors.Arrow


                Case "Hold"
                    ' The check runs only when at least one line's journal type is not petty cash,
                    ' and it runs before the preview test. An exception from it goes to the outer
                    ' handler, so nothing is held.
                    Dim checkWorkingSiteMustBeAtHo As Boolean = CType(_List, JI).Where(Function(l) Not (l.GetJrnalTypeInfo.PettyCashJournal)).Count > 0
                    If checkWorkingSiteMustBeAtHo Then LI.CheckWorkingSiteMustBeAtHO()
                    If _workingMode = JISource.PreviewOnly Then Exit Select
                    Me.Cursor = Cursors.WaitCursor
                    SendMsg(String.Format(ResStr("JHeld"), CType(_List, JI).Hold))
                    ' The form closes before the file is deleted. If `Hold` throws, the file
                    ' stays.
                    Close()
                    DeleteImportFileAfterSaving()
                    Me.Cursor = Cursors.Arrow

                Case "Post"
                    Dim checkWorkingSiteMustBeAtHo As Boolean = CType(_List, JI).Where(Function(l) Not (l.GetJrnalTypeInfo.PettyCashJournal)).Count > 0
                    If checkWorkingSiteMustBeAtHo Then LI.CheckWorkingSiteMustBeAtHO()
                    If _workingMode = JISource.PreviewOnly Then Exit Select
                    Me.Cursor = Cursors.WaitCursor
                    ' `Post` and the variants below follow the same order as Hold: site check,
                    ' preview exit, save, close, delete the file.
                    SendMsg(String.Format(ResStr("JPOSTED"), CType(_List, JI).Post(False, False)))
                    Close()
                    DeleteImportFileAfterSaving()
                    Me.Cursor = Cursors.Arrow

                Case "PostRough"
                    Dim checkWorkingSiteMustBeAtHo As Boolean = CType(_List, JI).Where(Function(l) Not (l.GetJrnalTypeInfo.PettyCashJournal)).Count > 0
                    If checkWorkingSiteMustBeAtHo Then LI.CheckWorkingSiteMustBeAtHO()
                    If _workingMode = JISource.PreviewOnly Then Exit Select
                    Me.Cursor = Cursors.WaitCursor
                    ' Reachable as a button only when the rough-mode setting is not "0" or blank.
                    SendMsg(String.Format(ResStr("JPOSTED"), CType(_List, JI).PostRough(False, False)))
                    Close()
                    DeleteImportFileAfterSaving()
                    Me.Cursor = Cursors.Arrow

                Case "zPost"
                    Dim checkWorkingSiteMustBeAtHo As Boolean = CType(_List, JI).Where(Function(l) Not (l.GetJrnalTypeInfo.PettyCashJournal)).Count > 0
                    If checkWorkingSiteMustBeAtHo Then LI.CheckWorkingSiteMustBeAtHO()
                    If _workingMode = JISource.PreviewOnly Then Exit Select
                    Me.Cursor = Cursors.WaitCursor
                    ' No button in this form removes or adds this command; it is handled whenever
                    ' it is routed here.
                    SendMsg(String.Format(ResStr("JPOSTED"), CType(_List, JI).zPost()))
                    Close()
                    DeleteImportFileAfterSaving()
                    Me.Cursor = Cursors.Arrow
                ' Unrecognised commands go to the base form.
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
        ' Restores the cursor on every path, including after an exception.
        Me.Cursor = Cursors.Arrow
    End Sub


End Class
''' <summary>
''' Carries a `JI` and a `JISource` into the second constructor. A null `_JI` there gives an empty
''' list, while the source still sets the mode and title.
''' </summary>
Public Class JIWrapper
    Public _JI As JI
    Public _Source As JISource
End Class

End Namespace
