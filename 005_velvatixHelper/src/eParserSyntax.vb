Public Enum eParserSyntax
    ''' <summary>
    ''' cSharp is 0, so it is the default of an unset field.
    ''' </summary>
    cSharp       ' .... (cSharp Syntaxt)
    Vb           ' .... (VB Syntaxt)
    MathParser
End Enum
