' Maps a short function code to a newly constructed UIPart, and returns Nothing when the code is
' not recognised. The code is upper-cased before matching, so "lil" and "LIL" select the same
' part. Parts whose constructors take a velvatixCmdArgs receive the caller's CmdArgs, and the rest
' are built without it, so those codes ignore it. Several codes are aliases for one part type, and
' no instance is cached or reused between calls.
Imports velvatix.UI
Imports velvatix.Helper
Public Class UIPartFactory
   ''' <summary>
   ''' Callers must handle a Nothing result. FunctionName must not be Nothing, because ToUpper is
   ''' called on it without a check, and CmdArgs reaches only the parts whose constructors take it.
   ''' </summary>
   Public Shared Function GetPart(ByVal FunctionName As String, ByVal CmdArgs as velvatixCmdArgs) As UIPart
      ' Matching is case-insensitive only through this upper-casing, so every Case label is
      ' written in capitals; a label containing lowercase letters would never match.
      Select Case FunctionName.ToUpper()
         Case "UTD"
            Return New TM.UTDUI()
         Case "UTE"
				Return new TM.UTEUI(CmdArgs)
			Case "LI"
				Return new LA.LIUI()
			Case "LIL"
            Return New LA.LILineUI(CmdArgs)
         Case "IC2LA"
            Return New PI.IC2LAUI()
         Case "CJ2LA"
            Return New CJ2LAUI()
         Case "AVE"
            Return New PI.AVEUPDUI(CmdArgs)
         Case "QDADD"
            Return New QDAUI
         Case "ITV"
            Return New PB.ITVUI(CmdArgs)
         Case "NP"
            Return New NPUI()
         Case "OD"
            Return New PS.ODUI()
         Case "OP"
            Return New PS.OPUI()
         Case "OG"
            Return New PS.OGUI()
         ' Several labels on one Case act as aliases: "BE" and "DB" both yield a PS.DBUI.
         Case "BE","DB"
            Return New PS.DBUI()
         Case "DA"
            Return New PS.DAUI()
         Case "GP"
            Return New GPUI()
			Case "D2W"
				Return new Date2WeekUI()
			Case "CP"
				Return New CPUI()
			Case "CD"
				Return New CDUI()
			Case "LD"
				Return New LDUI()
			Case "SQ","SN"
            Return New SQNUI()
         Case "ND"
            Return New LA.NDUI()
         Case "NC"
            Return New LA.NCUI(CmdArgs)
			Case "CA"
				Return New LA.CAUI()
			Case "ST"
				Return New STUI()
			Case "SFR", "FR"
            Return New SFRUI()
			Case "SC"
				Return New SCUI()
			Case "CL"
				Return New CLUI()
			Case "SY", "NK"
            Return New SYUI()
         Case "NA"
            Return New LA.NAUI(CmdArgs)
			Case "STSELECTOR", "ER"
				Return new ERUI()
         Case "SMT", "SM"
            Return New SMQUI(CmdArgs)
         Case "SMIN"
            Return New SMINUI()
         Case "SMOUT"
            Return New SMOUTUI()
         Case "SMTRN"
            Return New SMTRNUI()
         Case "SMAPPR","SMMOV"
            Return New SMAPPRUI()
         Case "SUBSCRIPTION", "SSUI", "SSE"
            Return New SSUI(CmdArgs)
         Case "SRQS", "SRQSUI"
            Return New SRQSUI
         Case "SRQUI", "SRQ"
            Return New SRQUI(CmdArgs)
         Case "STLQUI"
            Return New STLQUI(cmdArgs)
         Case "STMQUI"
            Return New STMQUI(CmdArgs)
         Case "STCQUI"
            Return New STCQUI(CmdArgs)
         Case "STSSUI"
            Return New STSSUI(CmdArgs)
         Case "JS"
            Return New JSUI()
         Case "JD"
            Return New JDUI()
         Case "JP"
            Return New LA.JPUI()
         ' Three codes map to CJSUI, while "CER"/"CJR" and "CED"/"CJD" below each select a
         ' different type.
         Case "CE", "CJ", "CJSUI"
            Return New CJSUI()
         Case "CER", "CJR", "CJRUI"
            Return New CJRUI()
         Case "CED", "CJD"
            Return New CJUI(CmdArgs)
         Case "CH"
            Return New CJHoldUI()
         Case "CQ", "CQUI"
            Return New CQUI(CmdArgs)
			' "JE" builds LA.JEJD, whereas "JED" and "JEHOLD" both build LA.JEUI with the same
			' CmdArgs, so that part gets identical constructor input for either code.
			Case "JE"
				Return New LA.JEJD()
			Case "JI"
				Return New LA.JIUI(CmdArgs)
			Case "JED"
				Return New LA.JEUI(CmdArgs)
			Case "JEHOLD"
				Return New LA.JEUI(CmdArgs)
			Case "JH"
				Return New LA.JHUI
			Case "CJLS", "CQSUI"
				Return New CQSUI()
			Case "JQ"
				Return New LA.JQUI(CmdArgs)
			Case "PCJQ"
				Return New LA.PCJQUI(CmdArgs)
			Case "ESR", "ESRUI"
				Return New LA.ESRUI(CmdArgs)
			Case "SDD", "SDDUI"
				Return New LA.SDDUI(CmdArgs)
			Case "JCA", "JCAUI"
				Return New LA.JCAUI()
			Case "RD"
				Return New RDUI()
			Case "DGUI"
				Return New DGUI(CmdArgs)
			Case "GR", "REV"
				Return New GRUI()
			Case "HP", "HPUI"

			Case "PDX"
				Return New PDXUI(CmdArgs)
			Case "SRAPPRUI", "SRAPPR"
				Return New SRAPPRUI()
			Case "ME"
				Return New PI.MEMD()
			Case "MEGR"
				Return New PI.MEGRUI()
			Case "MI"
				Return New PI.MIUI(cmdargs)
			Case "MED"
				Return New PI.MEUI(CmdArgs)
			Case "MH"
				Return New PI.MHUI()
			Case "MHCR", "MHCRUI"
				Return New PI.MHCRUI()

			Case "ML"
				Return New PI.MLSUI()
			Case "IL"
				Return New PI.ILSUI()

			Case "IQ", "IQSHEET", "IQS"
				Return New PB.IQUI(CmdArgs)

			Case "MQ", "MQSHEET", "MQS"
				Return New PI.MQUI(CmdArgs)
			Case "NQ", "NQSUI"
				Return New PI.NQSUI()
			Case "NQUI"
				Return New PI.NQUI(CmdArgs)
			Case "MD"
				Return New PI.MDUI()

			Case "MV"
				Return New PI.MVUI()

			Case "LO"
				Return New PB.LOUI()

			Case "IR"
				Return New IRUI(CmdArgs)

			Case "AS"
				Return New ASUI(CmdArgs)

			' "QD" alone builds QDUI; "QDADD" above, "QDSUI", "QDR"/"RQ" and "QDEX" each select a
			' different type.
			Case "QD"
				Return new QDUI()
			Case "QDSUI"
				Return new QDSUI(CmdArgs)
			Case "QDR", "RQ"
				Return new QDRUI()
			Case "QDEX"
				Return New QDEX(CmdArgs)

			' Any code not listed, including an empty string, yields Nothing rather than an
			' exception.
			Case Else
				Return Nothing
		End Select
		Return Nothing
	End Function
End Class
