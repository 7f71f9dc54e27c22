''' <summary>
''' Four record operation kinds; Create, being first, is the default zero value.
''' </summary>
Public Enum CRUD
    Create
    Amend
    Examine
    Delete
End Enum
