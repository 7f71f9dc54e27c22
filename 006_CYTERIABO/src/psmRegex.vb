''' <summary>
''' Regex pattern constants for single-character codes, most of which also accept blank input;
''' AnalysisHeader extracts a letter-digit code after ANAL_, ANAL, Anal or any non-alphanumeric
''' character.
''' </summary>
Public Class psmRegex
    Public Const AnalCat = "^[A,T,C,I,F,M,Q,S][0-9]$"
    Public Const Gender = "^[M,F,B,G]$|^\s*$"
    Public Const TeacherGender = "^[M,F,m,f]$|^\s*$"
    
    Public Const AnalysisHeader = "(?<=ANAL_)[A,T,M,I,C,Q,F,S][0-9]" & _
                                 "|(?<=ANAL)[A,T,M,I,C,Q,F,S][0-9]" & _
                                 "|(?<=[^A-Za-z0-9])[A,T,M,I,C,Q,F,S][0-9]" & _
                                 "|(?<=Anal)[A,T,M,I,C,Q,F,S][0-9]"
    Public Const StudentStatus = "^[S,C,O,N,\s]$|^\s*$"

End Class
