Option Strict On
Option Explicit On


Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property CJ() As String
            Get
                Return ResourceManager.GetString("CJ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CJH() As String
            Get
                Return ResourceManager.GetString("CJH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CJHOLD() As String
            Get
                Return ResourceManager.GetString("CJHOLD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CL() As String
            Get
                Return ResourceManager.GetString("CL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CLASSID() As String
            Get
                Return ResourceManager.GetString("CLASSID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CLASSLEVEL() As String
            Get
                Return ResourceManager.GetString("CLASSLEVEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CLIENTANAL() As String
            Get
                Return ResourceManager.GetString("CLIENTANAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CLIENTINFO() As String
            Get
                Return ResourceManager.GetString("CLIENTINFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CLIENTNAME() As String
            Get
                Return ResourceManager.GetString("CLIENTNAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CLOSE() As String
            Get
                Return ResourceManager.GetString("CLOSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CLOSED() As String
            Get
                Return ResourceManager.GetString("CLOSED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Closed1() As String
            Get
                Return ResourceManager.GetString("Closed1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CLS() As String
            Get
                Return ResourceManager.GetString("CLS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CLSELECT() As String
            Get
                Return ResourceManager.GetString("CLSELECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CLUI() As String
            Get
                Return ResourceManager.GetString("CLUI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CMDISNOTAVAILABLE() As String
            Get
                Return ResourceManager.GetString("CMDISNOTAVAILABLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CMDNOTAVAILABLE() As String
            Get
                Return ResourceManager.GetString("CMDNOTAVAILABLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CN() As String
            Get
                Return ResourceManager.GetString("CN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CNUI() As String
            Get
                Return ResourceManager.GetString("CNUI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CO() As String
            Get
                Return ResourceManager.GetString("CO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CODE() As String
            Get
                Return ResourceManager.GetString("CODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CODEFROM() As String
            Get
                Return ResourceManager.GetString("CODEFROM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COLLAPSEGROUPS() As String
            Get
                Return ResourceManager.GetString("COLLAPSEGROUPS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COLUMNCHOOSER() As String
            Get
                Return ResourceManager.GetString("COLUMNCHOOSER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COLUMNPROPERTIES() As String
            Get
                Return ResourceManager.GetString("COLUMNPROPERTIES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMCODE() As String
            Get
                Return ResourceManager.GetString("COMMCODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMENT1() As String
            Get
                Return ResourceManager.GetString("COMMENT1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMENT2() As String
            Get
                Return ResourceManager.GetString("COMMENT2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMENTS() As String
            Get
                Return ResourceManager.GetString("COMMENTS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMENTS1() As String
            Get
                Return ResourceManager.GetString("COMMENTS1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMISSIONDATE() As String
            Get
                Return ResourceManager.GetString("COMMISSIONDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMITACC() As String
            Get
                Return ResourceManager.GetString("COMMITACC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONDITIONALFORMAT() As String
            Get
                Return ResourceManager.GetString("CONDITIONALFORMAT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONFIRM() As String
            Get
                Return ResourceManager.GetString("CONFIRM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONFIRMDELETE() As String
            Get
                Return ResourceManager.GetString("CONFIRMDELETE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONFIRMOVERBUDGET() As String
            Get
                Return ResourceManager.GetString("CONFIRMOVERBUDGET", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONFIRMPOSTDEPN() As String
            Get
                Return ResourceManager.GetString("CONFIRMPOSTDEPN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONSOLIDATE() As String
            Get
                Return ResourceManager.GetString("CONSOLIDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONSOLIDATERATE() As String
            Get
                Return ResourceManager.GetString("CONSOLIDATERATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONSTVALUE() As String
            Get
                Return ResourceManager.GetString("CONSTVALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONTACT() As String
            Get
                Return ResourceManager.GetString("CONTACT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONTACTPERSON() As String
            Get
                Return ResourceManager.GetString("CONTACTPERSON", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONTROL() As String
            Get
                Return ResourceManager.GetString("CONTROL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONVCNTRL() As String
            Get
                Return ResourceManager.GetString("CONVCNTRL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONVCODE() As String
            Get
                Return ResourceManager.GetString("CONVCODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONVDATE() As String
            Get
                Return ResourceManager.GetString("CONVDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONVERSION() As String
            Get
                Return ResourceManager.GetString("CONVERSION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONVNAME() As String
            Get
                Return ResourceManager.GetString("CONVNAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONVOPTIONS() As String
            Get
                Return ResourceManager.GetString("CONVOPTIONS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONVRATE() As String
            Get
                Return ResourceManager.GetString("CONVRATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONVTOLERANCE() As String
            Get
                Return ResourceManager.GetString("CONVTOLERANCE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COPY() As String
            Get
                Return ResourceManager.GetString("COPY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CORRECTED() As String
            Get
                Return ResourceManager.GetString("CORRECTED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COST_VAL() As String
            Get
                Return ResourceManager.GetString("COST_VAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COST1() As String
            Get
                Return ResourceManager.GetString("COST1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COST1CTRL() As String
            Get
                Return ResourceManager.GetString("COST1CTRL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COST2() As String
            Get
                Return ResourceManager.GetString("COST2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COST2CTRL() As String
            Get
                Return ResourceManager.GetString("COST2CTRL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COST3() As String
            Get
                Return ResourceManager.GetString("COST3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COST3CTRL() As String
            Get
                Return ResourceManager.GetString("COST3CTRL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COSTELEMENT() As String
            Get
                Return ResourceManager.GetString("COSTELEMENT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COSTINGINFO() As String
            Get
                Return ResourceManager.GetString("COSTINGINFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COSTINGVALUE() As String
            Get
                Return ResourceManager.GetString("COSTINGVALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COU() As String
            Get
                Return ResourceManager.GetString("COU", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COUNTRY() As String
            Get
                Return ResourceManager.GetString("COUNTRY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COURSEID() As String
            Get
                Return ResourceManager.GetString("COURSEID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CP() As String
            Get
                Return ResourceManager.GetString("CP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CPUI() As String
            Get
                Return ResourceManager.GetString("CPUI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CPUIRetypeNotMatch() As String
            Get
                Return ResourceManager.GetString("CPUIRetypeNotMatch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CREATE() As String
            Get
                Return ResourceManager.GetString("CREATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CreateAlreadyExists() As String
            Get
                Return ResourceManager.GetString("CreateAlreadyExists", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CREATEJOURNAL() As String
            Get
                Return ResourceManager.GetString("CREATEJOURNAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CREATEREVERSAL() As String
            Get
                Return ResourceManager.GetString("CREATEREVERSAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CREDDEB() As String
            Get
                Return ResourceManager.GetString("CREDDEB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CREDIT() As String
            Get
                Return ResourceManager.GetString("CREDIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CREDITBALVALUE() As String
            Get
                Return ResourceManager.GetString("CREDITBALVALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CREDITLIM() As String
            Get
                Return ResourceManager.GetString("CREDITLIM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CREDLIMBLOCK() As String
            Get
                Return ResourceManager.GetString("CREDLIMBLOCK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CRUI() As String
            Get
                Return ResourceManager.GetString("CRUI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CURRENTCLASSID() As String
            Get
                Return ResourceManager.GetString("CURRENTCLASSID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CurrentDB() As String
            Get
                Return ResourceManager.GetString("CurrentDB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CURRENTPERIOD() As String
            Get
                Return ResourceManager.GetString("CURRENTPERIOD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CURRENTSCHOOLID() As String
            Get
                Return ResourceManager.GetString("CURRENTSCHOOLID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CURRGENDER() As String
            Get
                Return ResourceManager.GetString("CURRGENDER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CURRNAME() As String
            Get
                Return ResourceManager.GetString("CURRNAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CURRUNITNAME() As String
            Get
                Return ResourceManager.GetString("CURRUNITNAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CUSCONTRL() As String
            Get
                Return ResourceManager.GetString("CUSCONTRL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CUST_CODE() As String
            Get
                Return ResourceManager.GetString("CUST_CODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CUST_REF() As String
            Get
                Return ResourceManager.GetString("CUST_REF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustCntrl() As String
            Get
                Return ResourceManager.GetString("CustCntrl", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CV() As String
            Get
                Return ResourceManager.GetString("CV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CVRATENOTFOUND() As String
            Get
                Return ResourceManager.GetString("CVRATENOTFOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CVUI() As String
            Get
                Return ResourceManager.GetString("CVUI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property D_C() As String
            Get
                Return ResourceManager.GetString("D_C", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property D_NOTE_NO() As String
            Get
                Return ResourceManager.GetString("D_NOTE_NO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DA() As String
            Get
                Return ResourceManager.GetString("DA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DAG() As String
            Get
                Return ResourceManager.GetString("DAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DAGSETPREVENT() As String
            Get
                Return ResourceManager.GetString("DAGSETPREVENT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DANOTFOUND() As String
            Get
                Return ResourceManager.GetString("DANOTFOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DATAACCESSGROUP() As String
            Get
                Return ResourceManager.GetString("DATAACCESSGROUP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DATABASE() As String
            Get
                Return ResourceManager.GetString("DATABASE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DATABASEDOESNOTEXISTS() As String
            Get
                Return ResourceManager.GetString("DATABASEDOESNOTEXISTS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DATABASEISEMPTY() As String
            Get
                Return ResourceManager.GetString("DATABASEISEMPTY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DATASOURCE() As String
            Get
                Return ResourceManager.GetString("DATASOURCE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DATE_QUOTED() As String
            Get
                Return ResourceManager.GetString("DATE_QUOTED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Date2Week() As String
            Get
                Return ResourceManager.GetString("Date2Week", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DATEFORMAT() As String
            Get
                Return ResourceManager.GetString("DATEFORMAT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DATENOTOPEN() As String
            Get
                Return ResourceManager.GetString("DATENOTOPEN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DATETYPE() As String
            Get
                Return ResourceManager.GetString("DATETYPE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DAUI() As String
            Get
                Return ResourceManager.GetString("DAUI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DAYBOOKND() As String
            Get
                Return ResourceManager.GetString("DAYBOOKND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DAYLIMIT() As String
            Get
                Return ResourceManager.GetString("DAYLIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DB() As String
            Get
                Return ResourceManager.GetString("DB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DBCANNOTREGSP() As String
            Get
                Return ResourceManager.GetString("DBCANNOTREGSP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DBCodeH() As String
            Get
                Return ResourceManager.GetString("DBCodeH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DBID() As String
            Get
                Return ResourceManager.GetString("DBID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DBLookUpH() As String
            Get
                Return ResourceManager.GetString("DBLookUpH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DBNoSuchDB() As String
            Get
                Return ResourceManager.GetString("DBNoSuchDB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DBRegisteredSP() As String
            Get
                Return ResourceManager.GetString("DBRegisteredSP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DBUI() As String
            Get
                Return ResourceManager.GetString("DBUI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DC() As String
            Get
                Return ResourceManager.GetString("DC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DCRATENOTFOUND() As String
            Get
                Return ResourceManager.GetString("DCRATENOTFOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DCUI() As String
            Get
                Return ResourceManager.GetString("DCUI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEBIT() As String
            Get
                Return ResourceManager.GetString("DEBIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEBITAC() As String
            Get
                Return ResourceManager.GetString("DEBITAC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEBITACC() As String
            Get
                Return ResourceManager.GetString("DEBITACC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEBITCREDIT() As String
            Get
                Return ResourceManager.GetString("DEBITCREDIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEBITINFO() As String
            Get
                Return ResourceManager.GetString("DEBITINFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DECIMALPLACES() As String
            Get
                Return ResourceManager.GetString("DECIMALPLACES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DECIMALSEPERATOR() As String
            Get
                Return ResourceManager.GetString("DECIMALSEPERATOR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DECOMMISIONDATE() As String
            Get
                Return ResourceManager.GetString("DECOMMISIONDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DECPLACES() As String
            Get
                Return ResourceManager.GetString("DECPLACES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DefaultboUIName() As String
            Get
                Return ResourceManager.GetString("DefaultboUIName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEFAULTPERMISSION() As String
            Get
                Return ResourceManager.GetString("DEFAULTPERMISSION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEFAULTSTKTAKECYCLE() As String
            Get
                Return ResourceManager.GetString("DEFAULTSTKTAKECYCLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEFBANKCODE() As String
            Get
                Return ResourceManager.GetString("DEFBANKCODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEFPURCHPRICE() As String
            Get
                Return ResourceManager.GetString("DEFPURCHPRICE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEL_ADVISD() As String
            Get
                Return ResourceManager.GetString("DEL_ADVISD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEL_DATE() As String
            Get
                Return ResourceManager.GetString("DEL_DATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DELETE() As String
            Get
                Return ResourceManager.GetString("DELETE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeleteConfirmCaption() As String
            Get
                Return ResourceManager.GetString("DeleteConfirmCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeleteConfirmHeading() As String
            Get
                Return ResourceManager.GetString("DeleteConfirmHeading", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeleteConfirmText() As String
            Get
                Return ResourceManager.GetString("DeleteConfirmText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DELIV_ADD() As String
            Get
                Return ResourceManager.GetString("DELIV_ADD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEPARTMENT() As String
            Get
                Return ResourceManager.GetString("DEPARTMENT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEPARTMENTCODE() As String
            Get
                Return ResourceManager.GetString("DEPARTMENTCODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEPNMETHODCONFLICT() As String
            Get
                Return ResourceManager.GetString("DEPNMETHODCONFLICT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEPNOPTION() As String
            Get
                Return ResourceManager.GetString("DEPNOPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEPNPERCENTRULE() As String
            Get
                Return ResourceManager.GetString("DEPNPERCENTRULE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEPNPERIOD() As String
            Get
                Return ResourceManager.GetString("DEPNPERIOD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEPNRULES() As String
            Get
                Return ResourceManager.GetString("DEPNRULES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DEPRECIATION() As String
            Get
                Return ResourceManager.GetString("DEPRECIATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DESCRIPN() As String
            Get
                Return ResourceManager.GetString("DESCRIPN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DESCRIPTION() As String
            Get
                Return ResourceManager.GetString("DESCRIPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DESCRIPTION2() As String
            Get
                Return ResourceManager.GetString("DESCRIPTION2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DESCRIPTIONPERLINE() As String
            Get
                Return ResourceManager.GetString("DESCRIPTIONPERLINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DESCRIPTN() As String
            Get
                Return ResourceManager.GetString("DESCRIPTN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DESCRIPTN1() As String
            Get
                Return ResourceManager.GetString("DESCRIPTN1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DESCRIPTN2() As String
            Get
                Return ResourceManager.GetString("DESCRIPTN2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DESCRIPTN3() As String
            Get
                Return ResourceManager.GetString("DESCRIPTN3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DESCRIPTN4() As String
            Get
                Return ResourceManager.GetString("DESCRIPTN4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Design() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Design", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property DETAIL() As String
            Get
                Return ResourceManager.GetString("DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DETAILSHEADER() As String
            Get
                Return ResourceManager.GetString("DETAILSHEADER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DI() As String
            Get
                Return ResourceManager.GetString("DI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DIARYRECNO() As String
            Get
                Return ResourceManager.GetString("DIARYRECNO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DifHP() As String
            Get
                Return ResourceManager.GetString("DifHP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DifTA() As String
            Get
                Return ResourceManager.GetString("DifTA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DifTX() As String
            Get
                Return ResourceManager.GetString("DifTX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DIRECTDB() As String
            Get
                Return ResourceManager.GetString("DIRECTDB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DIRECTPRINT() As String
            Get
                Return ResourceManager.GetString("DIRECTPRINT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DISCDAYS() As String
            Get
                Return ResourceManager.GetString("DISCDAYS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DISCDAYS2() As String
            Get
                Return ResourceManager.GetString("DISCDAYS2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DISCOUNT() As String
            Get
                Return ResourceManager.GetString("DISCOUNT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DISCOUNT2() As String
            Get
                Return ResourceManager.GetString("DISCOUNT2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DISCOUNTND() As String
            Get
                Return ResourceManager.GetString("DISCOUNTND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DISCRIPTION2() As String
            Get
                Return ResourceManager.GetString("DISCRIPTION2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DISPOSALDATE() As String
            Get
                Return ResourceManager.GetString("DISPOSALDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DISPOSALPRICE() As String
            Get
                Return ResourceManager.GetString("DISPOSALPRICE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DISPOSALREF() As String
            Get
                Return ResourceManager.GetString("DISPOSALREF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DISPOSE() As String
            Get
                Return ResourceManager.GetString("DISPOSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DISPOSED() As String
            Get
                Return ResourceManager.GetString("DISPOSED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DISPOSED1() As String
            Get
                Return ResourceManager.GetString("DISPOSED1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DISPPERD() As String
            Get
                Return ResourceManager.GetString("DISPPERD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DNA() As String
            Get
                Return ResourceManager.GetString("DNA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DOB() As String
            Get
                Return ResourceManager.GetString("DOB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DOC_NO() As String
            Get
                Return ResourceManager.GetString("DOC_NO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DOCPREFIX() As String
            Get
                Return ResourceManager.GetString("DOCPREFIX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DOCREF() As String
            Get
                Return ResourceManager.GetString("DOCREF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DOREVERSAL() As String
            Get
                Return ResourceManager.GetString("DOREVERSAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DRILL() As String
            Get
                Return ResourceManager.GetString("DRILL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DRILLDOWN() As String
            Get
                Return ResourceManager.GetString("DRILLDOWN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DRILLTOACCOUNT() As String
            Get
                Return ResourceManager.GetString("DRILLTOACCOUNT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DRILLTOASSET() As String
            Get
                Return ResourceManager.GetString("DRILLTOASSET", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DRILLTOITEM() As String
            Get
                Return ResourceManager.GetString("DRILLTOITEM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DRILLTOJOURNAL() As String
            Get
                Return ResourceManager.GetString("DRILLTOJOURNAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DTB() As String
            Get
                Return ResourceManager.GetString("DTB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DUEDATE() As String
            Get
                Return ResourceManager.GetString("DUEDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DUEDATEENTRY() As String
            Get
                Return ResourceManager.GetString("DUEDATEENTRY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DUEDATEPERLINE() As String
            Get
                Return ResourceManager.GetString("DUEDATEPERLINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EFFECTIVEFROM() As String
            Get
                Return ResourceManager.GetString("EFFECTIVEFROM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EFFECTIVETO() As String
            Get
                Return ResourceManager.GetString("EFFECTIVETO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EMAIL() As String
            Get
                Return ResourceManager.GetString("EMAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EMERGENCYCONTACT() As String
            Get
                Return ResourceManager.GetString("EMERGENCYCONTACT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EMPTY() As String
            Get
                Return ResourceManager.GetString("EMPTY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENDPERD() As String
            Get
                Return ResourceManager.GetString("ENDPERD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EndPeriod() As String
            Get
                Return ResourceManager.GetString("EndPeriod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENROLLTOCLASS() As String
            Get
                Return ResourceManager.GetString("ENROLLTOCLASS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENROLLTOSCHOOL() As String
            Get
                Return ResourceManager.GetString("ENROLLTOSCHOOL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENTERANAL() As String
            Get
                Return ResourceManager.GetString("ENTERANAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENTERBY() As String
            Get
                Return ResourceManager.GetString("ENTERBY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENTERDATE() As String
            Get
                Return ResourceManager.GetString("ENTERDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENTERDELDUEDATE() As String
            Get
                Return ResourceManager.GetString("ENTERDELDUEDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENTERPMTDATE() As String
            Get
                Return ResourceManager.GetString("ENTERPMTDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENTRYBY() As String
            Get
                Return ResourceManager.GetString("ENTRYBY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENTRYDATE() As String
            Get
                Return ResourceManager.GetString("ENTRYDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENTRYPRD() As String
            Get
                Return ResourceManager.GetString("ENTRYPRD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENTRYRULES() As String
            Get
                Return ResourceManager.GetString("ENTRYRULES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ER() As String
            Get
                Return ResourceManager.GetString("ER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRORCOMPARE() As String
            Get
                Return ResourceManager.GetString("ERRORCOMPARE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRORCOPY() As String
            Get
                Return ResourceManager.GetString("ERRORCOPY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRORDATE() As String
            Get
                Return ResourceManager.GetString("ERRORDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRORFORMAT() As String
            Get
                Return ResourceManager.GetString("ERRORFORMAT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRORNUMBER() As String
            Get
                Return ResourceManager.GetString("ERRORNUMBER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRORPERIOD() As String
            Get
                Return ResourceManager.GetString("ERRORPERIOD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EVENTTYPE() As String
            Get
                Return ResourceManager.GetString("EVENTTYPE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EX_CUST_CODE1() As String
            Get
                Return ResourceManager.GetString("EX_CUST_CODE1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EX_CUST_CODE2() As String
            Get
                Return ResourceManager.GetString("EX_CUST_CODE2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXAMINE() As String
            Get
                Return ResourceManager.GetString("EXAMINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXCEEDS_ON_ORDER_BALANCE() As String
            Get
                Return ResourceManager.GetString("EXCEEDS_ON_ORDER_BALANCE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXCLUDEFINALVALUE() As String
            Get
                Return ResourceManager.GetString("EXCLUDEFINALVALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXISTS() As String
            Get
                Return ResourceManager.GetString("EXISTS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXITING() As String
            Get
                Return ResourceManager.GetString("EXITING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXP_CHECK_VALUE() As String
            Get
                Return ResourceManager.GetString("EXP_CHECK_VALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXPANDGROUPS() As String
            Get
                Return ResourceManager.GetString("EXPANDGROUPS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXPIRED() As String
            Get
                Return ResourceManager.GetString("EXPIRED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXPLODEPOSTING() As String
            Get
                Return ResourceManager.GetString("EXPLODEPOSTING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXPLODETYPE() As String
            Get
                Return ResourceManager.GetString("EXPLODETYPE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXPLODING() As String
            Get
                Return ResourceManager.GetString("EXPLODING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EXPNAME() As String
            Get
                Return ResourceManager.GetString("EXPNAME", resourceCulture)
            End Get
        End Property

    End Module

End Namespace
