''' <summary>
''' Operator priority levels visible only inside this assembly, numbered from none at zero up to
''' unaryminus at ten.
''' </summary>
Friend Enum ePriority
    none
    question_mark
    [or]
    [and]
    [not]
    equality
    concat
    plusminus
    muldiv
    percent
    unaryminus
End Enum
