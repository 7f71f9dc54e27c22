' Declares the designer-managed fields of the MEUI part of UIPart, and releases its component
' container when the part is disposed. The fields are grouped as text boxes, paired Krypton
' labels, QueryLink instances, an action bar and a link label. They are declared WithEvents, so
' event handlers elsewhere in the class can attach to them with Handles clauses. Option Strict On
' applies to this file only, and rejects implicit narrowing conversions and late binding here.
Option Strict On

Imports System.ComponentModel
Imports System.Xml

Imports Csla
Imports Csla.Windows
Imports velvatix.Helper
Imports QDBO
Imports psm.BO.PI
Imports velvatix

Namespace PI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MEUI
    Inherits velvatix.UI.UIPart

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a new control to one of these fields moves any Handles-bound
    ''' handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents ToAnalM5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ToAnalM4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ToAnalM3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ToAnalM2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ToAnalM1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ToAnalM0TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ToLocationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbItemCode As ComponentFactory.Krypton.Toolkit.KryptonLabel

    ''' <summary>
    ''' The labels come in pairs for indices 9 down to 0: one name ends in an extra T and the other
    ''' does not. Renaming either half means updating every Handles clause or other reference that
    ''' uses it.
    ''' </summary>
    Friend WithEvents lbT9T As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT8T As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT7T As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT6T As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT5T As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT4T As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT3T As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT2T As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT1T As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT0T As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT9 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT8 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT0 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ToLocation As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbTips As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ActionBar1 As velvatix.UI.ActionBar
    ''' <summary>
    ''' These QueryLink fields use the imported QueryLink type rather than a Krypton control. They
    ''' are declared WithEvents like the rest, so code that handles their events depends on these
    ''' exact field names.
    ''' </summary>
    Friend WithEvents QueryLinkM2 As QueryLink
    Friend WithEvents QueryLinkM1 As QueryLink
    Friend WithEvents QueryLinkM0 As QueryLink
    Friend WithEvents QueryLinkIR As QueryLink
    Friend WithEvents QueryLinkToLO As QueryLink
    Friend WithEvents CALink As QueryLink
    Friend WithEvents QueryLinkM9 As QueryLink
    Friend WithEvents QueryLinkM8 As QueryLink
    Friend WithEvents QueryLinkM5 As QueryLink
    Friend WithEvents QueryLinkM7 As QueryLink
    Friend WithEvents QueryLinkM6 As QueryLink
    Friend WithEvents QueryLinkM4 As QueryLink
    Friend WithEvents QueryLinkM3 As QueryLink
    Friend WithEvents QueryLinkCA As QueryLink
    Friend WithEvents QueryLinkAR As QueryLink
    Friend WithEvents QueryLinkToM9 As QueryLink
    Friend WithEvents QueryLinkToM8 As QueryLink
    Friend WithEvents QueryLinkToM5 As QueryLink
    Friend WithEvents QueryLinkToM2 As QueryLink
    Friend WithEvents QueryLinkToM7 As QueryLink
    Friend WithEvents QueryLinkToM6 As QueryLink
    Friend WithEvents QueryLinkToM4 As QueryLink
    Friend WithEvents QueryLinkToM3 As QueryLink
    Friend WithEvents QueryLinkToM1 As QueryLink
    Friend WithEvents QueryLinkToM0 As QueryLink
    Friend WithEvents lnkDocumentLink As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel

    ''' <summary>
    ''' A class-level Const with no access modifier is Private in VB. Its value is fixed at compile
    ''' time and cannot change at run time.
    ''' </summary>
    Const STR_APPEND_EXISTED_REFERENCE As String = "APPEND_EXISTED_REFERENCE"

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is Nothing when the designer added no non-visual components.
        ' When disposing is False, the call comes from finalization, and managed objects must not
        ' be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose is called after the container is released, so the base class can then
        ' free its child controls and window handle whether disposing is True or False.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
