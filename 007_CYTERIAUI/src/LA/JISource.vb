' Numbers each JISource value explicitly; the value 3 is declared out of numeric order.
Namespace LA
Public Enum JISource
   External_Data = 0
   Dispose_Assets = 1
   Calculate_Depreciation=2
	Allocation_Run=4
	Preview_Allocation_Run=5
	Prepayment_Allocation=6
   System_Generated=3
   PreviewOnly=99
End Enum
End Namespace
