''' <summary>
''' Eight members, valued 0 through 7 in declaration order since none is set explicitly.
''' </summary>
Public Enum FldMsg
	strDatasets
	strExtras
	strConfigSheet
	strUserDefined
	strReportVars
	strReportExpressions
	strFormats
	strConfig
End Enum
