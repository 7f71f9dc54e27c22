Imports Csla

#If TARGET_DB = "SQL" Then
Partial Public Class REF_DATADataContext

End Class
#End If
