<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QDUI
    Inherits UIGenPart

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents KryptonSplitContainer1 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents QDBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents OwnerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents QdIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Anal_Q9 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents Anal_Q4 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents Anal_Q8 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents Anal_Q3 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents Anal_Q7 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents Anal_Q2 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents Anal_Q6 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents Anal_Q1 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents Anal_Q5 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents DATASOURCE As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents QueryLink11 As QueryLink
    Friend WithEvents QueryLink6 As QueryLink
    Friend WithEvents AnalQ4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink10 As QueryLink
    Friend WithEvents QueryLink5 As QueryLink
    Friend WithEvents AnalQ3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink9 As QueryLink
    Friend WithEvents AnalQ7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink4 As QueryLink
    Friend WithEvents AnalQ2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink8 As QueryLink
    Friend WithEvents AnalQ6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink3 As QueryLink
    Friend WithEvents AnalQ1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink7 As QueryLink
    Friend WithEvents AnalQ5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink2 As QueryLink
    Friend WithEvents AnalQ0TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalQ9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalQ8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents SHARE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents OWNER As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DESCRIPTN As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents QDID As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btnExtract As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents FiltersBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SelectedBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SelectionList As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents OutputItems As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents Filters As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonSplitContainer2 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents sqlText As System.Windows.Forms.TextBox
    Friend WithEvents KryptonSplitContainer3 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HeaderPanel As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents FooterPanel As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents HeaderHTML As System.Windows.Forms.WebBrowser
    Friend WithEvents FooterHTML As System.Windows.Forms.WebBrowser
    Friend WithEvents LoadHeaderFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOpen As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents btnOpenF As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents OutputGrid As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Agregate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sort As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FiltersGrid As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents txtDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FilterFrom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FilterTo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnUDOutput As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents btnUp As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents btnDown As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents readonly2 As System.Windows.Forms.Panel
    Friend WithEvents ShareCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents btnClear As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents btnClearF As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KryptonNavigator1 As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents tabGeneral As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents tabQD As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents tabSQLQuery As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents tabAddInfo As ComponentFactory.Krypton.Navigator.KryptonPage
End Class
