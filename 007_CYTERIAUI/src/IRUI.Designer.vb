<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IRUI
    Inherits UIGenPart

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DescriptnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IRBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents AltItemCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CommentsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CommCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LookupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GliAccount8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents GliAccount7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents GliAccount6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents GliAccount5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents GliAccount4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents GliAccount3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents GliAccount2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents GliAccount1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents PurchAccTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SalesAccTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalI9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalI8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalI7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalI6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalI5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalI9 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbAnalI8 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbAnalI7 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbAnalI6 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbAnalI5 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents GliAccount3 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents GliAccount2 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents GliAccount1 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents PurchAcc As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents SalesAcc As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents GliAccount8 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents GliAccount7 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents GliAccount6 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents GliAccount5 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents GliAccount4 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents StdCostTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AveCostTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LatCostTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BasePrice1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents UpdPurchPriceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DefPurchPriceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PRICEUPDATEPLANNING As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NextDate4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents NextDate3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents NextDate2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents NextDate1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents NextPrice4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents NextPrice3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents NextPrice2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents NextPrice1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents BasePrice4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents BasePrice3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents BasePrice2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents KryptonBorderEdge3 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonBorderEdge2 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents COSTINGVALUE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PURCHASEPRICE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents UnitWghtTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UnitStockTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UnitSaleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents COMMENTS As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents COMMCODE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ALTITEMCODE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LOOKUP As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ITEMCODE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CustCntrl As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents UNITWGHT As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SuppCntrl As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents UNITSTOCK As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents StFreq As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents UNITSALE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CustCntrlTextBox As TextBox
    Friend WithEvents SuppCntrlTextBox As TextBox
    Friend WithEvents StFreqTextBox As TextBox
    Friend WithEvents UPDPURCHPRICE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AVECOST As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DEFPURCHPRICE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LATCOST As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents STDCOST As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NEXTPRICE4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents BASEPRICE4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NEXTPRICE3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents BASEPRICE3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NEXTPRICE2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents BASEPRICE2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NEXTDATE1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NEXTPRICE1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents BASEPRICE1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NEXTDATE4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NEXTDATE3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NEXTDATE2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents BindingSourceRefresh1 As Csla.Windows.BindingSourceRefresh
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ItemCodeTextBox As TextBox
    Friend WithEvents key As Panel
    Friend WithEvents QueryLinkAcc1 As QueryLink
    Friend WithEvents QueryLinkAcc0 As QueryLink
    Friend WithEvents QueryLinkAcc5 As QueryLink
    Friend WithEvents QueryLinkAcc9 As QueryLink
    Friend WithEvents QueryLinkAcc4 As QueryLink
    Friend WithEvents QueryLinkAcc8 As QueryLink
    Friend WithEvents QueryLinkAcc3 As QueryLink
    Friend WithEvents QueryLinkAcc7 As QueryLink
    Friend WithEvents QueryLinkAcc2 As QueryLink
    Friend WithEvents QueryLinkAcc6 As QueryLink
    Friend WithEvents SYLink As QueryLink
    Friend WithEvents ItemGroupLink As QueryLink
    Friend WithEvents ClassGroupLink As QueryLink
    Friend WithEvents QueryLinkI0 As QueryLink
    Friend WithEvents QueryLinkI9 As QueryLink
    Friend WithEvents QueryLinkI8 As QueryLink
    Friend WithEvents QueryLinkI7 As QueryLink
    Friend WithEvents QueryLinkI6 As QueryLink
    Friend WithEvents QueryLinkI5 As QueryLink
    Friend WithEvents IRLink As QueryLink
    Friend WithEvents lnkDescription As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents CalendarLink4 As velvatix.UI.CalendarLink
    Friend WithEvents CalendarLink3 As velvatix.UI.CalendarLink
    Friend WithEvents CalendarLink2 As velvatix.UI.CalendarLink
    Friend WithEvents CalendarLink1 As velvatix.UI.CalendarLink
    Friend WithEvents AllocMethTextBox As TextBox
    Friend WithEvents QueryLink1 As QueryLink
    Friend WithEvents AllocMeth As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PickByXDateCheckBox As CheckBox
    Friend WithEvents TreeView1 As TreeView
    Friend WithEvents AssemblyLevelTextBox As TextBox
    Friend WithEvents KryptonBorderEdge7 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonBorderEdge6 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonBorderEdge5 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonBorderEdge4 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents ProcessCompTextBox As TextBox
    Friend WithEvents lbControl As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbAssemblyLevel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbAllocation As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbGeneral As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonNavigator1 As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents GENERAL As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents VALUE As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents ANAL_I As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents GLIACCOUNTS As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents AST As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents KPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents SchoolYearTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ClassGroupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ItemGroupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IsServiceKryptonCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents VATRateTextBox As TextBox
    Friend WithEvents DueDateTextBox As TextBox
    Friend WithEvents CalendarLink5 As velvatix.UI.CalendarLink
    Friend WithEvents OverDueRateTextBox As TextBox
End Class
