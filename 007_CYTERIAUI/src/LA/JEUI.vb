' A designer-generated partial user control for a journal screen. The constructor picks which
' journal object to edit. The Load handler binds that journal and its Lines collection to two
' binding sources, decorates the text boxes and the action bar, shows the record navigation
' buttons, and then calls UIReset. Action bar clicks pass full command names to RouteCommand, and
' typed short commands go to SendCmd. Load reads _journal, so the constructor must have set it
' first.
Imports velvatix.UI
Imports cyteria.BO
Imports cyteria.BO.LA
Imports csla.Windows
Imports Csla
Imports velvatix.Helper
Imports System.Xml.Linq

Namespace LA
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class JEUI
    Inherits velvatix.UI.UIPart

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only on an explicit dispose. It can be Nothing when
        ' the designer created no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs on both paths, whether or not the container was released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls' events, as the two ActionBar1
    ''' handlers below do.
    ''' </summary>
    Friend WithEvents T9Link As CYTERIA.UI.QueryLink
    Friend WithEvents AnalT0 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalT1 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalT2 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalT3 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalT4 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalT5 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalT6 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalT7 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalT8 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalT9 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents TdateLink As velvatix.UI.CalendarLink
    Friend WithEvents DueDateLink As velvatix.UI.CalendarLink
    Friend WithEvents ConvCode As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents DebitCreditTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AccntNameKLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AssetNameKLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ActionBar1 As velvatix.UI.ActionBar
    Friend WithEvents lnkDocumentLink As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents QueryLink1 As CYTERIA.UI.QueryLink
    Friend WithEvents readonly1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel10 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel9 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel8 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonBorderEdge3 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents lbTarget As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AccntCode As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AssetCode As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents DocNumPref3 As System.Windows.Forms.TextBox
    Friend WithEvents DocNumPref2 As System.Windows.Forms.TextBox
    Friend WithEvents DocNumPref1 As System.Windows.Forms.TextBox
    Friend WithEvents DocPref3Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DocPref2Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DocPref1Label As ComponentFactory.Krypton.Toolkit.KryptonLabel

#Region "Field"
    ''' <summary>
    ''' The journal being edited. Each constructor branch assigns it, and Load binds both it and its
    ''' Lines.
    ''' </summary>
    Private _journal As J
#End Region

#Region "CSLA data binding"
    ''' <summary>
    ''' JED hands on the journal JEJD started; JEHold names a held journal by its number. Without
    ''' either the screen starts on a new journal.
    ''' </summary>
    Public Sub New(ByVal Args As velvatixCmdArgs)
        ' The security key is the full type name of J, so it is the same string for every instance
        ' of this screen.
        SecurityKey = GetType(J).ToString
        InitializeComponent()
        ' A J passed in Args.BO takes priority even when Args.ID is also set. For example, Args
        ' with BO = Nothing and ID "5" falls through to GetHoldJ("5").
        If Args IsNot Nothing AndAlso TypeOf Args.BO Is J Then
            _journal = CType(Args.BO, J)
        ElseIf Args IsNot Nothing AndAlso Not String.IsNullOrEmpty(Args.ID) Then
            _journal = J.GetHoldJ(Args.ID)
        Else
            ' Reached when Args is Nothing or carries neither a J nor a non-empty ID.
            _journal = J.NewJ()
        End If
    End Sub

    Public Overrides Function GetIdValue() As Object
        ' A constant identity, so every instance of this screen reports the same value.
        Return "JEUI"
    End Function

    Private Sub JEUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In the designer the constructor's journal setup may not have run, so no binding is
        ' attempted.
        If Me.DesignMode Then Return
        JBindingSource.DataSource = _journal
        ' Lines gets its own binding source, separate from the journal header source.
        LinesBindingSource.DataSource = _journal.Lines
        DecorateTextBoxes()
        DecorateTBoxes()
        OverrideAnalysisDesc()
        DecorateActionBar()
        ' The navigation buttons are turned on here. Their position caption comes from ResStr with
        ' the key "Journal Line".
        btnFirst.Visible = True
        btnPrevious.Visible = True
        btnNext.Visible = True
        btnLast.Visible = True
        btnQuery.Visible = True
        btnNavPosition.Visible = True
        btnNavPosition.Text = ResStr("Journal Line")
        ' UIReset comes last, after the data sources and decorations are in place.
        UIReset()
    End Sub

    ''' <summary>
    ''' Full command names from the bar's buttons go through RouteCommand.
    ''' </summary>
    Private Sub ActionBar1_BarCommand(ByVal command As String) Handles ActionBar1.BarCommand
        RouteCommand(command)
    End Sub

    ''' <summary>
    ''' Short commands typed into the action box go through SendCmd instead.
    ''' </summary>
    Private Sub ActionBar1_ActionBoxCommand(ByVal shortCmd As String) Handles ActionBar1.ActionBoxCommand
        SendCmd(shortCmd)
    End Sub

    Private Sub DecorateActionBar()
        ' The short-command map is handed over before any command is added or any button is built.
        ActionBar1.ShortCmdMap = shortCmdMap
        ActionBar1.AddCommand("Create")
        ActionBar1.AddCommand("Amend")
        ActionBar1.AddCommand("Delete")
        ActionBar1.AddCommand("Copy")
        ActionBar1.AddCommand("TransferOut")
        ActionBar1.AddCommand("View")
        ' "Seperator" is passed as spelled and appears twice, splitting the commands into three
        ' groups.
        ActionBar1.AddCommand("Seperator")
        ActionBar1.AddCommand("Hold")
        ActionBar1.AddCommand("Post")
        ActionBar1.AddCommand("Seperator")
        ActionBar1.AddCommand("Document")
        ActionBar1.SpecCmd1 = "Print"
        ' Buttons are built only after every command and SpecCmd1 are set, so later additions
        ' would not be picked up by this call.
        ActionBar1.MakeupMyButtons()
    End Sub
#End Region

#Region "Short Cut Setting"
    ''' <summary>
    ''' Held as an XElement and passed to ActionBar1.ShortCmdMap in DecorateActionBar.
    ''' </summary>
    Dim shortCmdMap As XElement

#End Region

End Class
End Namespace
