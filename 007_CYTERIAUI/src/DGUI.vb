' Shows a report preview built from data handed in through command arguments, and lets the user
' page through it, zoom, print, save it as PDF, sign a PDF or open the report designer. The
' constructor only stores the incoming data: tables, a CJH converted to tables, shredded object
' lists, or a QD. The Load handler then builds the workbook in _xls from that data and a template.
' Every later command reads _xls, so none of them has a workbook until Load has finished.
' Command-bar clicks and short keys go through RouteCommand, which also restores the cursor after
' the save and sign routines.
Imports velvatix.UI
Imports FlexCel.Core
Imports FlexCel.XlsAdapter
Imports FlexCel.Render
Imports FlexCel.Winforms
Imports velvatix.Helper
Imports CYTERIA.BO
Public Class DGUI
    Inherits UIPart
    ''' <summary>
    ''' Empty until the constructor or the Load prompt fills it; Load stops without building
    ''' anything while it is still empty.
    ''' </summary>
    Private TemplateID As String = String.Empty
    ''' <summary>
    ''' Starts as an empty list so the constructor can Add single tables to it without creating one
    ''' first.
    ''' </summary>
    Private _tables As New List(Of DataTable)
    Private _QD As velvatix.BO.SQLBuilder.QD
    Private _CJ As BO.CJH

    Private _xls As XlsFile
    ''' <summary>
    ''' Shared by every instance: each shortCmd letter or sign is mapped to the bar command of the
    ''' same action, so pressing "P" and clicking Print reach the same case in RouteCommand.
    ''' </summary>
    Private Shared _myShortcuts As XElement = <maps>
                                                  <map shortCmd="P" barCmd="Print"/>
                                                  <map shortCmd="S" barCmd="SignPdfDocument"/>
                                                  <map shortCmd="D" barCmd="SaveAsPdf"/>
                                                  <map shortCmd="+" barCmd="ZoomIn"/>
                                                  <map shortCmd="-" barCmd="ZoomOut"/>
                                                  <map shortCmd="X" barCmd="Exit"/>
                                              </maps>
    ''' <summary>
    ''' True only when the argument itself is a QD. A QD that arrives inside an RD_ParamsBag leaves
    ''' this False, which changes both the eBanking export and the tables given to the designer.
    ''' </summary>
    Private _CalledByQD As Boolean = False
    ''' <summary>
    ''' Returns the same constant for every instance, whatever template or data it shows.
    ''' </summary>
    Public Overrides Function GetIdValue() As Object
        Return "DGUI"
    End Function
    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("Print Preview")
        End Get
    End Property
    ''' <summary>
    ''' Returns the template id, which also serves as the PDF title and as the default PDF file
    ''' name.
    ''' </summary>
    Public Overrides ReadOnly Property ExtendedDescriptn() As String
        Get
            Return TemplateID
        End Get
    End Property
   
    Public Sub New(ByVal Args As velvatixCmdArgs)
        MyBase.New()
        SecurityKey = "velvatix.BO.DG"
        InitializeComponent()
        ActionBar1.ShortCmdMap = _myShortcuts
        ' Select Case True takes the first case that holds, so the null check on Args must come
        ' before Args.BO is read. Null arguments, or a BO of another type, leave the part with no
        ' data, and Load then returns at once.
        Select Case True
            Case Args Is Nothing
            Case Args.BO Is Nothing
            Case TypeOf Args.BO Is RD_ParamsBag
                With DirectCast(Args.BO, RD_ParamsBag)
                    TemplateID = .RdCode
                    ' Only the first matching data type is used. For example, a single DataTable
                    ' becomes a list of one table, and a CJH is also kept in _CJ so that printing
                    ' can mark it later.
                    If Not .Data Is Nothing AndAlso TypeOf .Data Is List(Of DataTable) Then
                        _tables = DirectCast(.Data, List(Of DataTable))
                    ElseIf Not .Data Is Nothing AndAlso TypeOf .Data Is CJH Then
                        _CJ = DirectCast(.Data, CJH)
                        _tables = CJUI.CJ2Dataset(_CJ)
                    ElseIf Not .Data Is Nothing AndAlso TypeOf .Data Is DataTable Then
                        _tables.Add(DirectCast(.Data, DataTable))
                    ElseIf Not .Data Is Nothing AndAlso TypeOf .Data Is BO.LA.LQList Then
                        Dim s As New ObjectShredder(Of BO.LA.LQ)
                        _tables.Add(s.Shred(DirectCast(.Data, BO.LA.LQList), Nothing, LoadOption.OverwriteChanges))
                    ElseIf Not .Data Is Nothing AndAlso TypeOf .Data Is BO.PI.IAList Then
                        Dim s As New ObjectShredder(Of BO.PI.IA)
                        _tables.Add(s.Shred(DirectCast(.Data, BO.PI.IAList), Nothing, LoadOption.OverwriteChanges))
                    ElseIf Not .Data Is Nothing AndAlso TypeOf .Data Is velvatix.BO.SQLBuilder.QD Then
                        ' Here the template comes from RdCode rather than from the QD's own id.
                        _QD = CType(.Data, velvatix.BO.SQLBuilder.QD)
                    End If
                End With
            Case TypeOf Args.BO Is velvatix.BO.SQLBuilder.QD
                _QD = CType(Args.BO, velvatix.BO.SQLBuilder.QD)
                TemplateID = _QD.QdId
                _CalledByQD = True
            Case Else
        End Select
      
    End Sub


   
    Private Sub DGUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If DesignMode Then Return
        ' With neither tables nor a QD there is nothing to render, so no bar commands are added
        ' and no template is asked for.
        If (_tables Is Nothing OrElse _tables.Count = 0) AndAlso _QD Is Nothing Then
            Return
        End If
        If String.IsNullOrEmpty(TemplateID) Then
            ' Lets the user pick a template when none came with the arguments; an empty result, as
            ' when the user cancels, ends the load.
            TemplateID = ValueSelector.SelectValue("RD", "", "")
        End If
        If String.IsNullOrEmpty(TemplateID) Then Return
        DecorateActionBar()
        Try
            Me.Cursor = Cursors.WaitCursor
            If _QD Is Nothing Then
                ' Later steps read _xls, so preview, print and both PDF exports depend on this
                ' call leaving a workbook there.
                FlexelReporter.CreateReportInMemory(_xls, _tables, TemplateID)
            Else
                FlexelReporter.CreateReportInMemory(_xls, _QD, TemplateID)
            End If

            FlexCelImgExport1.Workbook = _xls
            FlexCelImgExport1.AllVisibleSheets = True

            FlexCelPreview1.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
            ' Both preview panes take the same background colour from the current global Krypton
            ' palette, so they follow the application theme.
            FlexCelPreview1.BackColor = ComponentFactory.Krypton.Toolkit.KryptonManager.CurrentGlobalPalette.GetBackColor1(CType(50, ComponentFactory.Krypton.Toolkit.PaletteBackStyle), ComponentFactory.Krypton.Toolkit.PaletteState.Normal)
            FlexCelPreviewThumbnail.BackColor = ComponentFactory.Krypton.Toolkit.KryptonManager.CurrentGlobalPalette.GetBackColor1(CType(50, ComponentFactory.Krypton.Toolkit.PaletteBackStyle), ComponentFactory.Krypton.Toolkit.PaletteState.Normal)

            FlexCelPreview1.InvalidatePreview()
            UpdatePartHeader()

            ' Runs only for templates whose layout type is eBanking, compared without regard to
            ' case, and never when a QD was passed directly.
            If Not _CalledByQD AndAlso RDInfoList.GetRDInfo(TemplateID).LayoutType.Equals("eBanking", StringComparison.OrdinalIgnoreCase) Then
                Dim found As Boolean = False
                ' FlexCel sheets are numbered from 1. Each sheet before the one named eBanking is
                ' hidden; once eBanking is found the loop exits, so later sheets stay as they
                ' were. Hidden sheets are then left out of any later export of all visible sheets.
                For k As Integer = 1 To _xls.SheetCount
                    _xls.ActiveSheet = k
                    If _xls.SheetName = "eBanking" Then
                        _xls.SheetVisible = TXlsSheetVisible.Visible
                        found = True
                        Dim fn As String = "eBanking File (csv)"
                        Dim sextension As String = "*.txt"
                        ' The suggested name joins template, business entity, user and a
                        ' timestamp, for example "T1_B1_U1_20240101_120000".
                        Dim sfilename As String = FileName.AskSaveAsFileName(fn, sextension, SatResourceProxy.ResStr("Enter eBanking file name"), String.Format("{0}_{1}_{2}_{3:yyyyMMdd_HHmmss}", TemplateID, Context.CurrentBECode, Context.CurrentUserCode, Now))
                        If String.IsNullOrEmpty(sfilename) Then
                            Exit For
                        End If
                        _xls.AllowOverwritingFiles = True

                        ' Writes the sheet as comma-separated text first, so the markers can be
                        ' cleaned up afterwards in the saved file.
                        _xls.Save(sfilename, TFileFormats.Text, ","c)
                        Dim s As String = My.Computer.FileSystem.ReadAllText(sfilename)
                        ' Remove last comma and the number of columns in every row, comming from @COLSTOP@
                        s = System.Text.RegularExpressions.Regex.Replace(s, "\,@COLSTOP@.*", String.Empty)
                        s = s.Replace("@COMMA@", "?,")
                        ' Asks Str.FitRight for one character fewer than the text holds; the guard
                        ' keeps that length from going below zero on an empty file.
                        If s.Count > 0 Then
                            s = Str.FitRight(s, s.Count - 1, " "c)
                        End If
                        My.Computer.FileSystem.WriteAllText(sfilename, s, False, System.Text.Encoding.Default)

                        ConfirmDialog.Confirm(SatResourceProxy.ResStr("eBanking File {0} has been created"), sfilename)
                        Exit For
                    Else
                        _xls.SheetVisible = TXlsSheetVisible.Hidden
                    End If
                Next
                If Not found Then
                    ConfirmDialog.Confirm(SatResourceProxy.ResStr("Template {0} doesn't have ''eBanking'' sheet defined"), TemplateID)
                End If
            End If
        Catch ex As Exception
            ' The cursor is reset here as well as after the Try, so it is already back to normal
            ' while the error dialog is open.
            Me.Cursor = Cursors.Arrow
            ConfirmDialog.ShowError(ex)
            TextLogger.Log(ex)
        End Try

        Me.Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Adds the page counter and the print, PDF and zoom commands, hides the query button, and
    ''' assigns Design as the special command.
    ''' </summary>
    Private Sub DecorateActionBar()
        btnNavPosition.Visible = True
        btnNavPosition.Text = SatResourceProxy.ResStr("Page")
        UpdatePartHeader()
        btnQuery.Visible = False
        ActionBar1.AddCommand("Print")
        ActionBar1.AddCommand("SaveAsPdf")
        ActionBar1.AddCommand("SignPdfDocument")
        ActionBar1.AddCommand("|")
        ActionBar1.AddCommand("ZoomIn")
        ActionBar1.AddCommand("ZoomOut")
        ActionBar1.SpecCmd1 = "Design"
        ActionBar1.MakeupMyButtons()
    End Sub
    ''' <summary>
    ''' Shows the current start page over the total; with start page 3 of 10, the text reads "3 of
    ''' 10".
    ''' </summary>
    Private Sub UpdatePartHeader()
        btnNavPosition.ExtraText = String.Format("{0} of {1}", FlexCelPreview1.StartPage, FlexCelPreview1.TotalPages)
    End Sub
    ''' <summary>
    ''' True only when the user confirms the print dialog; printing is abandoned otherwise.
    ''' </summary>
    Private Function DoSetup() As Boolean
        Return PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK
    End Function
    
    ''' <summary>
    ''' Leaves the wait cursor on; RouteCommand resets it after this returns or fails.
    ''' </summary>
    Private Sub SaveAsPfd()
        Me.Cursor = Cursors.WaitCursor
        If _xls Is Nothing Then ExceptionThower.BusinessRuleStop("Excel file is empty")
        Dim fileNme As String = FileName.AskSaveAsFileName("PDF file", "*.pdf", _
                                                           "Enter the pdf file name your want to create", ExtendedDescriptn)
        If String.IsNullOrEmpty(fileNme) Then ExceptionThower.BusinessRuleStop("File name is empty")

        Me.Cursor = Cursors.WaitCursor
        ' Exports every visible sheet into one compressed PDF, with the current user's name as
        ' author, then opens the file with its default program.
        Using Pdf As New FlexCelPdfExport
        Pdf.Workbook = _xls
        Pdf.AllowOverwritingFiles = True
        Pdf.Properties.Author = velvatix.Security.PS.ODInfoList.GetName(Context.CurrentUserCode)
        Pdf.Properties.Creator = "Lanletec Management Suite"
        Pdf.Properties.Title = ExtendedDescriptn

        Pdf.Compress = True

        Using fs As New System.IO.FileStream(fileNme, System.IO.FileMode.Create)
            Pdf.BeginExport(fs)
            Pdf.ExportAllVisibleSheets(True, fileNme)
            Pdf.EndExport()
        End Using
        End Using
        SendMsg(SatResourceProxy.ResStr("File {0} has been created| Openning file ..."), fileNme)
        Process.Start(fileNme)
    End Sub
    Private Sub SignPdfDocument()
        Me.Cursor = Cursors.WaitCursor
        If _xls Is Nothing Then ExceptionThower.BusinessRuleStop("Excel file is empty")

        ' The last certificate path is remembered under the key "SignFileName" and offered as the
        ' default, and it is stored again only when the user picks a different file.
        Dim rfms As New RFMSCRepository("DSG")
        Dim SharedSignFileName As String = rfms.LoadFromRepository("SignFileName", False)

        Dim SignFileName As String = FileName.AskImportFileName("X509 digital certificate", "*.pfx;*.cer", "Please select your certificate", SharedSignFileName)
        If Not My.Computer.FileSystem.FileExists(SignFileName) Then ExceptionThower.BusinessRuleStop("Signature file not found")
        If SignFileName <> SharedSignFileName Then
            rfms.SaveToRepository("SignFileName", SignFileName, False)
        End If
        Dim fileNme As String = FileName.AskSaveAsFileName("PDF file", "*.pdf", _
                                                           "Enter the pdf file name your want to create", ExtendedDescriptn)
        If String.IsNullOrEmpty(fileNme) Then ExceptionThower.BusinessRuleStop("Pdf file name is empty")

        Using signDlg As New UserSignatureDlg
            ' Cancelling the signature dialog returns without writing any file or message.
            If signDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor

                Using Pdf As New FlexCelPdfExport(_xls, True)
                    ' Signature only if all fonts can be embedded. Otherwise fail!
                    Pdf.FontEmbed = FlexCel.Pdf.TFontEmbed.Embed

                    ' Any CryptographicException raised while loading the certificate, signing or
                    ' writing the file is reported as a wrong password.
                    Try
                        Dim signature = New System.Security.Cryptography.X509Certificates.X509Certificate2(SignFileName, signDlg.PassTextBox.Text)

                        Dim signer = New System.Security.Cryptography.Pkcs.CmsSigner(signature)

                        ' The signature records the user code, the reason and contact from the
                        ' dialog, and this computer's name as the location.
                        Dim sig As New FlexCel.Pdf.TPdfSignature( _
                                            New FlexCel.Pdf.TBuiltInSignerFactory(signer), _
                                            Context.CurrentUserCode, _
                                            signDlg.ReasonKryptonTextBox.Text, _
                                            My.Computer.Name, _
                                            signDlg.ContactTextBox.Text)

                        Pdf.Sign(sig)

                        Using FileStream As New System.IO.FileStream(fileNme, IO.FileMode.Create)
                            Pdf.BeginExport(FileStream)
                            Pdf.ExportAllVisibleSheets(True, "Signed Pdf")
                            Pdf.EndExport()
                        End Using
                    Catch ex As System.Security.Cryptography.CryptographicException
                        ExceptionThower.BusinessRuleStop("The password of the signature file is not correct")
                    End Try
                End Using
            Else
                Return
            End If
        End Using
        SendMsg(SatResourceProxy.ResStr("File {0} has been created| Openning file ..."), fileNme)
        Process.Start(fileNme)
    End Sub

   
    ' ActionBar Butttons
    Private Sub ActionBar1_ActionBoxCommand(ByVal Shortcommand As String) Handles ActionBar1.ActionBoxCommand
        SendCmd(Shortcommand)
    End Sub
    ''' <summary>
    ''' Every branch falls through to the cursor reset at the end, so the save and sign routines can
    ''' leave the wait cursor on. Exceptions are caught and shown through SendMsg rather than passed
    ''' on to the caller.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal cmd As String) Handles ActionBar1.BarCommand
        Try
            Select Case cmd
                Case "Escape"
                    ActionBar1.FocusActionBox(False)
                    ActionBar1.EnableCommand("Print")

                Case "First"
                    FlexCelPreview1.StartPage = 1
                    UpdatePartHeader()

                Case "Previous"
                    ' Previous and Next move by one page from the current start page; the header
                    ' is then refreshed to match.
                    FlexCelPreview1.StartPage -= 1
                    UpdatePartHeader()

                Case "Next"
                    FlexCelPreview1.StartPage += 1
                    UpdatePartHeader()

                Case "Last"
                    FlexCelPreview1.StartPage = FlexCelPreview1.TotalPages
                    UpdatePartHeader()

                Case "ZoomIn"
                    ' Each step changes the zoom by 0.1, for example from 1.0 to 1.1.
                    FlexCelPreview1.Zoom += 0.1F

                Case "ZoomOut"
                    FlexCelPreview1.Zoom -= 0.1F

                Case "SaveAsPdf"
                    SaveAsPfd()
                Case "SignPdfDocument"
                    SignPdfDocument()

                Case "Print"
                    If _xls Is Nothing Then Exit Select
                    ' Stays disabled until EndPrint re-enables it, so a second print cannot start
                    ' while one is running. Cancelling the setup dialog re-enables it at once.
                    ActionBar1.DisableCommand("Print")
                    FlexCelPrintDocument1.Workbook = _xls
                    FlexCelPrintDocument1.DocumentName = TemplateID
                    If Not DoSetup() Then
                        ActionBar1.EnableCommand("Print")
                        Exit Sub
                    End If
                    FlexCelPrintDocument1.Print()
                Case "Design"
                    ' Decide what is DataTable to be given to Designer
                    Dim rptTables As List(Of DataTable) = New List(Of DataTable)
                    ' A directly passed QD is turned into its data table, named after the QD id,
                    ' plus a parameters table. In every other case the designer gets the same
                    ' tables the report was built from.
                    If _CalledByQD Then
                        Dim dt As DataTable = FlexelReporter.QD2Datatable(_QD)
                        dt.TableName = FlexelReporter.NormalizeTableName(_QD.QdId)
                        rptTables.Add(dt)
                        rptTables.Add(FlexelReporter.QD2Parameters(_QD))
                    Else
                        rptTables = _tables
                    End If
                    ReportDesigner.Open(rptTables, TemplateID)
                Case "Complete"
                    ' Reached from EndPrint after a print; only a CJH passed in as data is marked
                    ' as printed.
                    If _CJ IsNot Nothing Then BO.CJH.MarkedAsPrinted(_CJ)
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Always grants access, whatever the SecurityKey set in the constructor.
    ''' </summary>
    Public Overrides Function isPermited() As Boolean
        Return True
    End Function
   
    ''' <summary>
    ''' Re-enables Print and then sends Complete, so each print that reaches its end marks the CJH.
    ''' </summary>
    Private Sub FlexCelPrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles FlexCelPrintDocument1.EndPrint
        ActionBar1.EnableCommand("Print")
        RouteCommand("Complete")
    End Sub

End Class
