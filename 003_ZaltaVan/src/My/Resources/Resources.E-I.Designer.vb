Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property EXPORT() As String
            Get
                Return ResourceManager.GetString("EXPORT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXPORTFILENAME() As String
            Get
                Return ResourceManager.GetString("EXPORTFILENAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXPORTSKIN() As String
            Get
                Return ResourceManager.GetString("EXPORTSKIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXPRESSION() As String
            Get
                Return ResourceManager.GetString("EXPRESSION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXPRESSIONBUILDER() As String
            Get
                Return ResourceManager.GetString("EXPRESSIONBUILDER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXPTYPE() As String
            Get
                Return ResourceManager.GetString("EXPTYPE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXPYEAR() As String
            Get
                Return ResourceManager.GetString("EXPYEAR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXSUPPCODE1() As String
            Get
                Return ResourceManager.GetString("EXSUPPCODE1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXSUPPCODE2() As String
            Get
                Return ResourceManager.GetString("EXSUPPCODE2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXTEXT1() As String
            Get
                Return ResourceManager.GetString("EXTEXT1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXTEXT2() As String
            Get
                Return ResourceManager.GetString("EXTEXT2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXTEXT3() As String
            Get
                Return ResourceManager.GetString("EXTEXT3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXTEXT4() As String
            Get
                Return ResourceManager.GetString("EXTEXT4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXTEXT5() As String
            Get
                Return ResourceManager.GetString("EXTEXT5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXTEXT6() As String
            Get
                Return ResourceManager.GetString("EXTEXT6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXTEXT7() As String
            Get
                Return ResourceManager.GetString("EXTEXT7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXTRACT() As String
            Get
                Return ResourceManager.GetString("EXTRACT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXVAL1() As String
            Get
                Return ResourceManager.GetString("EXVAL1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXVAL2() As String
            Get
                Return ResourceManager.GetString("EXVAL2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXVAL3() As String
            Get
                Return ResourceManager.GetString("EXVAL3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FA() As String
            Get
                Return ResourceManager.GetString("FA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FACD() As String
            Get
                Return ResourceManager.GetString("FACD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FACDINVALID() As String
            Get
                Return ResourceManager.GetString("FACDINVALID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FACTOR() As String
            Get
                Return ResourceManager.GetString("FACTOR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FAMD() As String
            Get
                Return ResourceManager.GetString("FAMD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FAX() As String
            Get
                Return ResourceManager.GetString("FAX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FIELD() As String
            Get
                Return ResourceManager.GetString("FIELD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FIELDCODE() As String
            Get
                Return ResourceManager.GetString("FIELDCODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FIELDNAME() As String
            Get
                Return ResourceManager.GetString("FIELDNAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FIELDREQUIRED() As String
            Get
                Return ResourceManager.GetString("FIELDREQUIRED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FILTER() As String
            Get
                Return ResourceManager.GetString("FILTER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FILTERFROM() As String
            Get
                Return ResourceManager.GetString("FILTERFROM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FILTERS() As String
            Get
                Return ResourceManager.GetString("FILTERS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FILTERTO() As String
            Get
                Return ResourceManager.GetString("FILTERTO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FILTERVALUEISMISSING() As String
            Get
                Return ResourceManager.GetString("FILTERVALUEISMISSING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FINISHMOVLINE() As String
            Get
                Return ResourceManager.GetString("FINISHMOVLINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FIRSTNAME() As String
            Get
                Return ResourceManager.GetString("FIRSTNAME", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FlagCN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FlagCN", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FlagEN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FlagEN", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FlagVI() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FlagVI", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FOOTERPANEL() As String
            Get
                Return ResourceManager.GetString("FOOTERPANEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FORCE() As String
            Get
                Return ResourceManager.GetString("FORCE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FORCEJL() As String
            Get
                Return ResourceManager.GetString("FORCEJL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FORCEJS() As String
            Get
                Return ResourceManager.GetString("FORCEJS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FOREXDESCRIPTN() As String
            Get
                Return ResourceManager.GetString("FOREXDESCRIPTN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FORMAT() As String
            Get
                Return ResourceManager.GetString("FORMAT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FORMATCOLUMN() As String
            Get
                Return ResourceManager.GetString("FORMATCOLUMN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FORMATS() As String
            Get
                Return ResourceManager.GetString("FORMATS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FORMULAR() As String
            Get
                Return ResourceManager.GetString("FORMULAR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FREEZECOLUMN() As String
            Get
                Return ResourceManager.GetString("FREEZECOLUMN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FROM() As String
            Get
                Return ResourceManager.GetString("FROM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FROMACCT() As String
            Get
                Return ResourceManager.GetString("FROMACCT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FROMDATE() As String
            Get
                Return ResourceManager.GetString("FROMDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FROMPERIOD() As String
            Get
                Return ResourceManager.GetString("FROMPERIOD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FUNCTIONTREE() As String
            Get
                Return ResourceManager.GetString("FUNCTIONTREE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FVALUE() As String
            Get
                Return ResourceManager.GetString("FVALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FVOVER() As String
            Get
                Return ResourceManager.GetString("FVOVER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GAIN1() As String
            Get
                Return ResourceManager.GetString("GAIN1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GAIN2() As String
            Get
                Return ResourceManager.GetString("GAIN2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GAINACC() As String
            Get
                Return ResourceManager.GetString("GAINACC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GDCODE() As String
            Get
                Return ResourceManager.GetString("GDCODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GDUI() As String
            Get
                Return ResourceManager.GetString("GDUI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GENDER() As String
            Get
                Return ResourceManager.GetString("GENDER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GENERAL() As String
            Get
                Return ResourceManager.GetString("GENERAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GENERATE() As String
            Get
                Return ResourceManager.GetString("GENERATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GENERATEDEBIT() As String
            Get
                Return ResourceManager.GetString("GENERATEDEBIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GENERATEDJ() As String
            Get
                Return ResourceManager.GetString("GENERATEDJ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GENERATEJ() As String
            Get
                Return ResourceManager.GetString("GENERATEJ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GENERATEPAYMENT() As String
            Get
                Return ResourceManager.GetString("GENERATEPAYMENT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GENSTCODE() As String
            Get
                Return ResourceManager.GetString("GENSTCODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GLIACCOUNT1() As String
            Get
                Return ResourceManager.GetString("GLIACCOUNT1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GLIACCOUNT2() As String
            Get
                Return ResourceManager.GetString("GLIACCOUNT2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GLIACCOUNT3() As String
            Get
                Return ResourceManager.GetString("GLIACCOUNT3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GLIACCOUNT4() As String
            Get
                Return ResourceManager.GetString("GLIACCOUNT4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GLIACCOUNT5() As String
            Get
                Return ResourceManager.GetString("GLIACCOUNT5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GLIACCOUNT6() As String
            Get
                Return ResourceManager.GetString("GLIACCOUNT6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GLIACCOUNT7() As String
            Get
                Return ResourceManager.GetString("GLIACCOUNT7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GLIACCOUNT8() As String
            Get
                Return ResourceManager.GetString("GLIACCOUNT8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GLIACCOUNTS() As String
            Get
                Return ResourceManager.GetString("GLIACCOUNTS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GLOBALPARAMETERS() As String
            Get
                Return ResourceManager.GetString("GLOBALPARAMETERS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GP() As String
            Get
                Return ResourceManager.GetString("GP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GPCODE() As String
            Get
                Return ResourceManager.GetString("GPCODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GPCREDITORACCONLY() As String
            Get
                Return ResourceManager.GetString("GPCREDITORACCONLY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GPDEBTORACCONLY() As String
            Get
                Return ResourceManager.GetString("GPDEBTORACCONLY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GPERROR() As String
            Get
                Return ResourceManager.GetString("GPERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GPNEWLINENOTALLOWED() As String
            Get
                Return ResourceManager.GetString("GPNEWLINENOTALLOWED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GPNOJRNAL() As String
            Get
                Return ResourceManager.GetString("GPNOJRNAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GPUI() As String
            Get
                Return ResourceManager.GetString("GPUI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GR() As String
            Get
                Return ResourceManager.GetString("GR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GridEXFilterText() As String
            Get
                Return ResourceManager.GetString("GridEXFilterText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GRN() As String
            Get
                Return ResourceManager.GetString("GRN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GRN_DATE() As String
            Get
                Return ResourceManager.GetString("GRN_DATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GRN_REF() As String
            Get
                Return ResourceManager.GetString("GRN_REF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GRN_STATUS() As String
            Get
                Return ResourceManager.GetString("GRN_STATUS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GROSS() As String
            Get
                Return ResourceManager.GetString("GROSS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GROSSACCOUNTS() As String
            Get
                Return ResourceManager.GetString("GROSSACCOUNTS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GROUP() As String
            Get
                Return ResourceManager.GetString("GROUP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GRUI() As String
            Get
                Return ResourceManager.GetString("GRUI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HCALCODE() As String
            Get
                Return ResourceManager.GetString("HCALCODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HEADER() As String
            Get
                Return ResourceManager.GetString("HEADER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HEADERCONTEXT() As String
            Get
                Return ResourceManager.GetString("HEADERCONTEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HEADERPANEL() As String
            Get
                Return ResourceManager.GetString("HEADERPANEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HELP() As String
            Get
                Return ResourceManager.GetString("HELP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HIDECOLUMN() As String
            Get
                Return ResourceManager.GetString("HIDECOLUMN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HIGH_REF() As String
            Get
                Return ResourceManager.GetString("HIGH_REF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HISTORICVALUE() As String
            Get
                Return ResourceManager.GetString("HISTORICVALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HOLD() As String
            Get
                Return ResourceManager.GetString("HOLD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HOLDOPID() As String
            Get
                Return ResourceManager.GetString("HOLDOPID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HOLDREF() As String
            Get
                Return ResourceManager.GetString("HOLDREF", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property Home() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Home", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property HP() As String
            Get
                Return ResourceManager.GetString("HP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HP_Posted() As String
            Get
                Return ResourceManager.GetString("HP_Posted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HPUI() As String
            Get
                Return ResourceManager.GetString("HPUI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property I_AVE_VALUE() As String
            Get
                Return ResourceManager.GetString("I_AVE_VALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property I_LAT_VALUE() As String
            Get
                Return ResourceManager.GetString("I_LAT_VALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property I_STD_VALUE() As String
            Get
                Return ResourceManager.GetString("I_STD_VALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property I0INFO() As String
            Get
                Return ResourceManager.GetString("I0INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property I1INFO() As String
            Get
                Return ResourceManager.GetString("I1INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property I2INFO() As String
            Get
                Return ResourceManager.GetString("I2INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property I3INFO() As String
            Get
                Return ResourceManager.GetString("I3INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property I4INFO() As String
            Get
                Return ResourceManager.GetString("I4INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property I5INFO() As String
            Get
                Return ResourceManager.GetString("I5INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property I6INFO() As String
            Get
                Return ResourceManager.GetString("I6INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property I7INFO() As String
            Get
                Return ResourceManager.GetString("I7INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property I8INFO() As String
            Get
                Return ResourceManager.GetString("I8INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property I9INFO() As String
            Get
                Return ResourceManager.GetString("I9INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IA_SPLIT_AMOUNT_TOO_BIG() As String
            Get
                Return ResourceManager.GetString("IA_SPLIT_AMOUNT_TOO_BIG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IA_SPLIT_NOT_ALLOWED() As String
            Get
                Return ResourceManager.GetString("IA_SPLIT_NOT_ALLOWED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IALIST() As String
            Get
                Return ResourceManager.GetString("IALIST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IB() As String
            Get
                Return ResourceManager.GetString("IB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IB1() As String
            Get
                Return ResourceManager.GetString("IB1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IBUI() As String
            Get
                Return ResourceManager.GetString("IBUI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IC() As String
            Get
                Return ResourceManager.GetString("IC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ICA1() As String
            Get
                Return ResourceManager.GetString("ICA1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ICA2() As String
            Get
                Return ResourceManager.GetString("ICA2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ICA3() As String
            Get
                Return ResourceManager.GetString("ICA3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ICA4() As String
            Get
                Return ResourceManager.GetString("ICA4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ICA5() As String
            Get
                Return ResourceManager.GetString("ICA5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ICA6() As String
            Get
                Return ResourceManager.GetString("ICA6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ICA7() As String
            Get
                Return ResourceManager.GetString("ICA7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ICA8() As String
            Get
                Return ResourceManager.GetString("ICA8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ICAP() As String
            Get
                Return ResourceManager.GetString("ICAP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ICAS() As String
            Get
                Return ResourceManager.GetString("ICAS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ICCNOTFOUND() As String
            Get
                Return ResourceManager.GetString("ICCNOTFOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID() As String
            Get
                Return ResourceManager.GetString("ID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_GRN() As String
            Get
                Return ResourceManager.GetString("ID_GRN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_INV() As String
            Get
                Return ResourceManager.GetString("ID_INV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_INVOICED() As String
            Get
                Return ResourceManager.GetString("ID_INVOICED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ORDER() As String
            Get
                Return ResourceManager.GetString("ID_ORDER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_RELEASED() As String
            Get
                Return ResourceManager.GetString("ID_RELEASED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IDALLOC() As String
            Get
                Return ResourceManager.GetString("IDALLOC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IDENTERED() As String
            Get
                Return ResourceManager.GetString("IDENTERED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IDUI() As String
            Get
                Return ResourceManager.GetString("IDUI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IE() As String
            Get
                Return ResourceManager.GetString("IE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgAD() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgAD", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgBK() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgBK", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgCA() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgCA", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgCalendar() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgCalendar", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgCC() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgCC", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgCD() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgCD", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgCL() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgCL", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgCN() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgCN", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgCP() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgCP", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgDA() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgDA", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgDB() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgDB", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgDummy() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgDummy", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgFilters() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgFilters", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgIC() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgIC", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgInfo() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgInfo", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgIQ() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgIQ", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgIQS() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgIQS", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgIQSHEET() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgIQSHEET", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgIR() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgIR", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgJE() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgJE", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgJI() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgJI", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgLA() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgLA", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgLock() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgLock", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgLOGIN() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgLOGIN", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgLookup() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgLookup", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgLOUI() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgLOUI", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgMEUI() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgMEUI", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgMQS() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgMQS", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgMQSHEET() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgMQSHEET", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgNA() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgNA", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgND() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgND", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgOD() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgOD", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgOG() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgOG", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgOutputItems() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgOutputItems", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgParameters() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgParameters", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgPasword() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgPasword", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgPGP() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgPGP", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgPS() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgPS", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgQD() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgQD", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgQDEX() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgQDEX", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgRF() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgRF", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgSelectionList() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgSelectionList", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property imgSetAVECost() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("imgSetAVECost", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

    End Module
End Namespace
