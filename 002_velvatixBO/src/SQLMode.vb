Friend Enum SQLMode
    [Int]		'integer
    Dec			'decimal
    [Str]		'string
    DataTable	'datatable
    [Update]		'update
    [SP]
End Enum
