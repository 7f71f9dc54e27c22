Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    Partial Friend Module Resources
        
        Friend ReadOnly Property MNUSKINOFFICE2003() As String
            Get
                Return ResourceManager.GetString("MNUSKINOFFICE2003", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MNUSKINOFFICE2007() As String
            Get
                Return ResourceManager.GetString("MNUSKINOFFICE2007", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MNUSKINS() As String
            Get
                Return ResourceManager.GetString("MNUSKINS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MNUSKINSPARKLEBLUE() As String
            Get
                Return ResourceManager.GetString("MNUSKINSPARKLEBLUE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MNUSKINSPARKLEORANGE() As String
            Get
                Return ResourceManager.GetString("MNUSKINSPARKLEORANGE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MNUSKINSPARKLEPURPLE() As String
            Get
                Return ResourceManager.GetString("MNUSKINSPARKLEPURPLE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MNUSKINSYSTEM() As String
            Get
                Return ResourceManager.GetString("MNUSKINSYSTEM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MNUSKINVISTABLACK() As String
            Get
                Return ResourceManager.GetString("MNUSKINVISTABLACK", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MNUSKINVISTABLUE() As String
            Get
                Return ResourceManager.GetString("MNUSKINVISTABLUE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MNUSKINVISTAGRAY() As String
            Get
                Return ResourceManager.GetString("MNUSKINVISTAGRAY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MNUSYSTEMS() As String
            Get
                Return ResourceManager.GetString("MNUSYSTEMS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MODE() As String
            Get
                Return ResourceManager.GetString("MODE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MOPLANACTUAL() As String
            Get
                Return ResourceManager.GetString("MOPLANACTUAL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MOV() As String
            Get
                Return ResourceManager.GetString("MOV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MOVBEHAVIORS() As String
            Get
                Return ResourceManager.GetString("MOVBEHAVIORS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MOVEANAL() As String
            Get
                Return ResourceManager.GetString("MOVEANAL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MOVEMENT_VALUE_IS_NOT_DEFINED() As String
            Get
                Return ResourceManager.GetString("MOVEMENT_VALUE_IS_NOT_DEFINED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MOVEMENTTYPE() As String
            Get
                Return ResourceManager.GetString("MOVEMENTTYPE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MOVEMENTVALUE() As String
            Get
                Return ResourceManager.GetString("MOVEMENTVALUE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MOVVALUES() As String
            Get
                Return ResourceManager.GetString("MOVVALUES", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MP() As String
            Get
                Return ResourceManager.GetString("MP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MQ() As String
            Get
                Return ResourceManager.GetString("MQ", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MQS() As String
            Get
                Return ResourceManager.GetString("MQS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MQUI() As String
            Get
                Return ResourceManager.GetString("MQUI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MULTICURRENCY() As String
            Get
                Return ResourceManager.GetString("MULTICURRENCY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MustBeNumeric() As String
            Get
                Return ResourceManager.GetString("MustBeNumeric", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MV() As String
            Get
                Return ResourceManager.GetString("MV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MV_NOT_CONTAINS_C2() As String
            Get
                Return ResourceManager.GetString("MV_NOT_CONTAINS_C2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MV_NOT_CONTAINS_C3() As String
            Get
                Return ResourceManager.GetString("MV_NOT_CONTAINS_C3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MVMNTDATE() As String
            Get
                Return ResourceManager.GetString("MVMNTDATE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MVMNTLINE() As String
            Get
                Return ResourceManager.GetString("MVMNTLINE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MVMNTREF() As String
            Get
                Return ResourceManager.GetString("MVMNTREF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MVMNTTYPE() As String
            Get
                Return ResourceManager.GetString("MVMNTTYPE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MVMNTVALUES() As String
            Get
                Return ResourceManager.GetString("MVMNTVALUES", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MVUI() As String
            Get
                Return ResourceManager.GetString("MVUI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MYCODE() As String
            Get
                Return ResourceManager.GetString("MYCODE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property N_AVE_VALUE() As String
            Get
                Return ResourceManager.GetString("N_AVE_VALUE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property N_LAT_VALUE() As String
            Get
                Return ResourceManager.GetString("N_LAT_VALUE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property N_STD_VALUE() As String
            Get
                Return ResourceManager.GetString("N_STD_VALUE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NA() As String
            Get
                Return ResourceManager.GetString("NA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NAME() As String
            Get
                Return ResourceManager.GetString("NAME", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NATIONALITY() As String
            Get
                Return ResourceManager.GetString("NATIONALITY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NAUI() As String
            Get
                Return ResourceManager.GetString("NAUI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NC() As String
            Get
                Return ResourceManager.GetString("NC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NCUI() As String
            Get
                Return ResourceManager.GetString("NCUI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ND() As String
            Get
                Return ResourceManager.GetString("ND", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NDUI() As String
            Get
                Return ResourceManager.GetString("NDUI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property [NET]() As String
            Get
                Return ResourceManager.GetString("NET", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NET1() As String
            Get
                Return ResourceManager.GetString("NET1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NET2() As String
            Get
                Return ResourceManager.GetString("NET2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NET3() As String
            Get
                Return ResourceManager.GetString("NET3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NETACCOUNTS() As String
            Get
                Return ResourceManager.GetString("NETACCOUNTS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NEWPASS1() As String
            Get
                Return ResourceManager.GetString("NEWPASS1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NEWPASS2() As String
            Get
                Return ResourceManager.GetString("NEWPASS2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NEWST() As String
            Get
                Return ResourceManager.GetString("NEWST", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NEXTALLOCATIONREFERENCE() As String
            Get
                Return ResourceManager.GetString("NEXTALLOCATIONREFERENCE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NEXTDATE1() As String
            Get
                Return ResourceManager.GetString("NEXTDATE1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NEXTDATE2() As String
            Get
                Return ResourceManager.GetString("NEXTDATE2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NEXTDATE3() As String
            Get
                Return ResourceManager.GetString("NEXTDATE3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NEXTDATE4() As String
            Get
                Return ResourceManager.GetString("NEXTDATE4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NEXTNUMBER() As String
            Get
                Return ResourceManager.GetString("NEXTNUMBER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NEXTPRICE1() As String
            Get
                Return ResourceManager.GetString("NEXTPRICE1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NEXTPRICE2() As String
            Get
                Return ResourceManager.GetString("NEXTPRICE2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NEXTPRICE3() As String
            Get
                Return ResourceManager.GetString("NEXTPRICE3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NEXTPRICE4() As String
            Get
                Return ResourceManager.GetString("NEXTPRICE4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOACCESS() As String
            Get
                Return ResourceManager.GetString("NOACCESS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOADDING() As String
            Get
                Return ResourceManager.GetString("NOADDING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NODATAFOUND() As String
            Get
                Return ResourceManager.GetString("NODATAFOUND", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NODELETING() As String
            Get
                Return ResourceManager.GetString("NODELETING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOEDITING() As String
            Get
                Return ResourceManager.GetString("NOEDITING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOEXPLODING() As String
            Get
                Return ResourceManager.GetString("NOEXPLODING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOHOLDING() As String
            Get
                Return ResourceManager.GetString("NOHOLDING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NONVALIDATED() As String
            Get
                Return ResourceManager.GetString("NONVALIDATED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOPOSTING() As String
            Get
                Return ResourceManager.GetString("NOPOSTING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOPOSTREVISION() As String
            Get
                Return ResourceManager.GetString("NOPOSTREVISION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NORUNNING() As String
            Get
                Return ResourceManager.GetString("NORUNNING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOSPLIT() As String
            Get
                Return ResourceManager.GetString("NOSPLIT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOSUCHITEM() As String
            Get
                Return ResourceManager.GetString("NOSUCHITEM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOSUCHOG() As String
            Get
                Return ResourceManager.GetString("NOSUCHOG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOSUCHUSER() As String
            Get
                Return ResourceManager.GetString("NOSUCHUSER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOTALLOWZEROQTY() As String
            Get
                Return ResourceManager.GetString("NOTALLOWZEROQTY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOTDIRTY() As String
            Get
                Return ResourceManager.GetString("NOTDIRTY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOTES() As String
            Get
                Return ResourceManager.GetString("NOTES", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOTEXISTS() As String
            Get
                Return ResourceManager.GetString("NOTEXISTS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOTHINGTOPOST() As String
            Get
                Return ResourceManager.GetString("NOTHINGTOPOST", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOTHOLDABLE() As String
            Get
                Return ResourceManager.GetString("NOTHOLDABLE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOTVALID() As String
            Get
                Return ResourceManager.GetString("NOTVALID", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NP() As String
            Get
                Return ResourceManager.GetString("NP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NRACCOUNTS() As String
            Get
                Return ResourceManager.GetString("NRACCOUNTS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NUMBER() As String
            Get
                Return ResourceManager.GetString("NUMBER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property O_AVE_VALUE() As String
            Get
                Return ResourceManager.GetString("O_AVE_VALUE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property O_LAT_VALUE() As String
            Get
                Return ResourceManager.GetString("O_LAT_VALUE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property O_STD_VALUE() As String
            Get
                Return ResourceManager.GetString("O_STD_VALUE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OCREDIT() As String
            Get
                Return ResourceManager.GetString("OCREDIT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OD() As String
            Get
                Return ResourceManager.GetString("OD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ODEBIT() As String
            Get
                Return ResourceManager.GetString("ODEBIT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ODINVALIDOLDPASS() As String
            Get
                Return ResourceManager.GetString("ODINVALIDOLDPASS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ODNAME() As String
            Get
                Return ResourceManager.GetString("ODNAME", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ODUI() As String
            Get
                Return ResourceManager.GetString("ODUI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OFFSETACCNT() As String
            Get
                Return ResourceManager.GetString("OFFSETACCNT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OG() As String
            Get
                Return ResourceManager.GetString("OG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OK() As String
            Get
                Return ResourceManager.GetString("OK", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OKBUTTON() As String
            Get
                Return ResourceManager.GetString("OKBUTTON", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OLDPASS() As String
            Get
                Return ResourceManager.GetString("OLDPASS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ONLINEALLOC() As String
            Get
                Return ResourceManager.GetString("ONLINEALLOC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ONORDER() As String
            Get
                Return ResourceManager.GetString("ONORDER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OP() As String
            Get
                Return ResourceManager.GetString("OP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OPENFILE() As String
            Get
                Return ResourceManager.GetString("OPENFILE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OPENING() As String
            Get
                Return ResourceManager.GetString("OPENING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OPENNING() As String
            Get
                Return ResourceManager.GetString("OPENNING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OPTIONAL_ENTRY() As String
            Get
                Return ResourceManager.GetString("OPTIONAL_ENTRY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OPTIONS() As String
            Get
                Return ResourceManager.GetString("OPTIONS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OPUI() As String
            Get
                Return ResourceManager.GetString("OPUI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ORD_PRD() As String
            Get
                Return ResourceManager.GetString("ORD_PRD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ORD_STATUS() As String
            Get
                Return ResourceManager.GetString("ORD_STATUS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ORDBALNCE() As String
            Get
                Return ResourceManager.GetString("ORDBALNCE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ORDER_DATE() As String
            Get
                Return ResourceManager.GetString("ORDER_DATE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ORDER_NO() As String
            Get
                Return ResourceManager.GetString("ORDER_NO", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ORDERBALANCE() As String
            Get
                Return ResourceManager.GetString("ORDERBALANCE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ORDERREF() As String
            Get
                Return ResourceManager.GetString("ORDERREF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ORDINVENTRY() As String
            Get
                Return ResourceManager.GetString("ORDINVENTRY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ORDRET() As String
            Get
                Return ResourceManager.GetString("ORDRET", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ORIGLINENO() As String
            Get
                Return ResourceManager.GetString("ORIGLINENO", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OTHER_ACTIVE_DAYS() As String
            Get
                Return ResourceManager.GetString("OTHER_ACTIVE_DAYS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OTHERAMOUNT() As String
            Get
                Return ResourceManager.GetString("OTHERAMOUNT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OTHERAMT() As String
            Get
                Return ResourceManager.GetString("OTHERAMT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OTHERCODE() As String
            Get
                Return ResourceManager.GetString("OTHERCODE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OTHERCOL() As String
            Get
                Return ResourceManager.GetString("OTHERCOL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OTHERDAYS1STPD() As String
            Get
                Return ResourceManager.GetString("OTHERDAYS1STPD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OTHERDEPN() As String
            Get
                Return ResourceManager.GetString("OTHERDEPN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OTHERDP() As String
            Get
                Return ResourceManager.GetString("OTHERDP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OTHERFINL() As String
            Get
                Return ResourceManager.GetString("OTHERFINL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OTHERGROSS() As String
            Get
                Return ResourceManager.GetString("OTHERGROSS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OTHERMETH() As String
            Get
                Return ResourceManager.GetString("OTHERMETH", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OTHERNET() As String
            Get
                Return ResourceManager.GetString("OTHERNET", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OTHERPERC() As String
            Get
                Return ResourceManager.GetString("OTHERPERC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OUTPUTISEMPTY() As String
            Get
                Return ResourceManager.GetString("OUTPUTISEMPTY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OUTPUTITEMS() As String
            Get
                Return ResourceManager.GetString("OUTPUTITEMS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OUTPUTMODE() As String
            Get
                Return ResourceManager.GetString("OUTPUTMODE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OVERBUDGET() As String
            Get
                Return ResourceManager.GetString("OVERBUDGET", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OVERFREEBALANCE() As String
            Get
                Return ResourceManager.GetString("OVERFREEBALANCE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OVERRIDEBC() As String
            Get
                Return ResourceManager.GetString("OVERRIDEBC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OWNER() As String
            Get
                Return ResourceManager.GetString("OWNER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PA() As String
            Get
                Return ResourceManager.GetString("PA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PAC() As String
            Get
                Return ResourceManager.GetString("PAC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PAD() As String
            Get
                Return ResourceManager.GetString("PAD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PAGE() As String
            Get
                Return ResourceManager.GetString("PAGE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PAGE1() As String
            Get
                Return ResourceManager.GetString("PAGE1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PARAMETERS() As String
            Get
                Return ResourceManager.GetString("PARAMETERS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PartLeaveWithoutSaving() As String
            Get
                Return ResourceManager.GetString("PartLeaveWithoutSaving", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PASSINTERVAL() As String
            Get
                Return ResourceManager.GetString("PASSINTERVAL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PASSLEN() As String
            Get
                Return ResourceManager.GetString("PASSLEN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PASSTOOSHORT() As String
            Get
                Return ResourceManager.GetString("PASSTOOSHORT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PASSWORD() As String
            Get
                Return ResourceManager.GetString("PASSWORD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PAYDATE() As String
            Get
                Return ResourceManager.GetString("PAYDATE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PAYMENTAC() As String
            Get
                Return ResourceManager.GetString("PAYMENTAC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PAYMENTACC() As String
            Get
                Return ResourceManager.GetString("PAYMENTACC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PAYMENTINFO() As String
            Get
                Return ResourceManager.GetString("PAYMENTINFO", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PAYMENTTERMND() As String
            Get
                Return ResourceManager.GetString("PAYMENTTERMND", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PAYMETHOD() As String
            Get
                Return ResourceManager.GetString("PAYMETHOD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PAYMNTDAY() As String
            Get
                Return ResourceManager.GetString("PAYMNTDAY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PAYMNTTERMS() As String
            Get
                Return ResourceManager.GetString("PAYMNTTERMS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PAYMNTTRM() As String
            Get
                Return ResourceManager.GetString("PAYMNTTRM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PB() As String
            Get
                Return ResourceManager.GetString("PB", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PBSFUNCTION() As String
            Get
                Return ResourceManager.GetString("PBSFUNCTION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PBSMODULE() As String
            Get
                Return ResourceManager.GetString("PBSMODULE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PDUI() As String
            Get
                Return ResourceManager.GetString("PDUI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PERIOD() As String
            Get
                Return ResourceManager.GetString("PERIOD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PERIOD_ORDERED() As String
            Get
                Return ResourceManager.GetString("PERIOD_ORDERED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PERIOD_QUOTED() As String
            Get
                Return ResourceManager.GetString("PERIOD_QUOTED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PERIOD_TOO_BIG() As String
            Get
                Return ResourceManager.GetString("PERIOD_TOO_BIG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PERIODDATECONTROL() As String
            Get
                Return ResourceManager.GetString("PERIODDATECONTROL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PERIODFROM() As String
            Get
                Return ResourceManager.GetString("PERIODFROM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PERIODNOTOPEN() As String
            Get
                Return ResourceManager.GetString("PERIODNOTOPEN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PERIODTO() As String
            Get
                Return ResourceManager.GetString("PERIODTO", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PERIODTOOBIG() As String
            Get
                Return ResourceManager.GetString("PERIODTOOBIG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PERMISSION() As String
            Get
                Return ResourceManager.GetString("PERMISSION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PGP() As String
            Get
                Return ResourceManager.GetString("PGP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PHBALANCE() As String
            Get
                Return ResourceManager.GetString("PHBALANCE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lanletec() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Lanletec", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property PHYSICAL() As String
            Get
                Return ResourceManager.GetString("PHYSICAL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PHYSICALCOUNTSETTING() As String
            Get
                Return ResourceManager.GetString("PHYSICALCOUNTSETTING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PICK_DATE() As String
            Get
                Return ResourceManager.GetString("PICK_DATE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PICKBYXDATE() As String
            Get
                Return ResourceManager.GetString("PICKBYXDATE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PICKED() As String
            Get
                Return ResourceManager.GetString("PICKED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PICKEDBALANCE() As String
            Get
                Return ResourceManager.GetString("PICKEDBALANCE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PICKMETH() As String
            Get
                Return ResourceManager.GetString("PICKMETH", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PID() As String
            Get
                Return ResourceManager.GetString("PID", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PINV() As String
            Get
                Return ResourceManager.GetString("PINV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PIVOTING() As String
            Get
                Return ResourceManager.GetString("PIVOTING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PLAC() As String
            Get
                Return ResourceManager.GetString("PLAC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PLAN_QTY() As String
            Get
                Return ResourceManager.GetString("PLAN_QTY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PLAN_VALUE1() As String
            Get
                Return ResourceManager.GetString("PLAN_VALUE1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PLAN_VALUE2() As String
            Get
                Return ResourceManager.GetString("PLAN_VALUE2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PLAN_VALUE3() As String
            Get
                Return ResourceManager.GetString("PLAN_VALUE3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PlanHP() As String
            Get
                Return ResourceManager.GetString("PlanHP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PlanTA() As String
            Get
                Return ResourceManager.GetString("PlanTA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PlanTX() As String
            Get
                Return ResourceManager.GetString("PlanTX", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PleaseWait() As String
            Get
                Return ResourceManager.GetString("PleaseWait", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PO() As String
            Get
                Return ResourceManager.GetString("PO", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property POFORMAT() As String
            Get
                Return ResourceManager.GetString("POFORMAT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property POPEXTDESC() As String
            Get
                Return ResourceManager.GetString("POPEXTDESC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property POPREFIX() As String
            Get
                Return ResourceManager.GetString("POPREFIX", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property POS() As String
            Get
                Return ResourceManager.GetString("POS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property POST() As String
            Get
                Return ResourceManager.GetString("POST", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property POSTDEPN() As String
            Get
                Return ResourceManager.GetString("POSTDEPN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property POSTINGDATE() As String
            Get
                Return ResourceManager.GetString("POSTINGDATE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property POSTREVERSAL() As String
            Get
                Return ResourceManager.GetString("POSTREVERSAL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property POSTREVISION() As String
            Get
                Return ResourceManager.GetString("POSTREVISION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property POSTROUGH() As String
            Get
                Return ResourceManager.GetString("POSTROUGH", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property POVALUE() As String
            Get
                Return ResourceManager.GetString("POVALUE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property POVALUE1() As String
            Get
                Return ResourceManager.GetString("POVALUE1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PREDEFINEDFILTERS() As String
            Get
                Return ResourceManager.GetString("PREDEFINEDFILTERS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRESETANALCODE() As String
            Get
                Return ResourceManager.GetString("PRESETANALCODE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PREVIEW() As String
            Get
                Return ResourceManager.GetString("PREVIEW", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PREVIEWDEPNPLAN() As String
            Get
                Return ResourceManager.GetString("PREVIEWDEPNPLAN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRICE() As String
            Get
                Return ResourceManager.GetString("PRICE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRICE_BOOK() As String
            Get
                Return ResourceManager.GetString("PRICE_BOOK", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRICEBASEDATE() As String
            Get
                Return ResourceManager.GetString("PRICEBASEDATE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRICES() As String
            Get
                Return ResourceManager.GetString("PRICES", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRICEUPDATEPLANNING() As String
            Get
                Return ResourceManager.GetString("PRICEUPDATEPLANNING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRIMARYBUDGET() As String
            Get
                Return ResourceManager.GetString("PRIMARYBUDGET", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRINT() As String
            Get
                Return ResourceManager.GetString("PRINT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRINTDOC() As String
            Get
                Return ResourceManager.GetString("PRINTDOC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRINTDOCNUMBER() As String
            Get
                Return ResourceManager.GetString("PRINTDOCNUMBER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRINTDRV() As String
            Get
                Return ResourceManager.GetString("PRINTDRV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRINTED() As String
            Get
                Return ResourceManager.GetString("PRINTED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRINTEDBY() As String
            Get
                Return ResourceManager.GetString("PRINTEDBY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRINTEDTIME() As String
            Get
                Return ResourceManager.GetString("PRINTEDTIME", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRINTEDTIMESTRING() As String
            Get
                Return ResourceManager.GetString("PRINTEDTIMESTRING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRINTFORMAT() As String
            Get
                Return ResourceManager.GetString("PRINTFORMAT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRIORITY() As String
            Get
                Return ResourceManager.GetString("PRIORITY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PROCESSCOMP() As String
            Get
                Return ResourceManager.GetString("PROCESSCOMP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PROCESSPOSTING() As String
            Get
                Return ResourceManager.GetString("PROCESSPOSTING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRODUCT() As String
            Get
                Return ResourceManager.GetString("PRODUCT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PROHBPOST() As String
            Get
                Return ResourceManager.GetString("PROHBPOST", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PromptDeleteHold() As String
            Get
                Return ResourceManager.GetString("PromptDeleteHold", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PromptDeleteLine() As String
            Get
                Return ResourceManager.GetString("PromptDeleteLine", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PROPERTIES() As String
            Get
                Return ResourceManager.GetString("PROPERTIES", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PROTECTEDITEM() As String
            Get
                Return ResourceManager.GetString("PROTECTEDITEM", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
