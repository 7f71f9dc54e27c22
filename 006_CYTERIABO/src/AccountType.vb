''' <summary>
''' String codes that classify accounts as memo, balance sheet or P&amp;L.
''' </summary>
Public Class AccountType
	Public Const Memo As String = "M"
	Public Const BalanceSheet As String = "B"
	Public Const PL As String = "P"
End Class
