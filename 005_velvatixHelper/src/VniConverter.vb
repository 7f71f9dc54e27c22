' Converts text from a legacy byte-per-character encoding, where some letters span two characters,
' into Unicode strings using ordered find-and-replace passes on one StringBuilder. Convert first
' maps single characters, then runs two parallel lookup tables built once in the shared
' constructor, then maps the remaining single characters. The order of these passes matters
' because later passes see the output of earlier ones.
#Region "Using directives"
Imports System
Imports System.Text
#End Region

Public Class VniConverter

    ''' <summary>
    ''' Two-character source sequences, matched by position with Unicode_char: entry i is always
    ''' replaced by Unicode_char(i).
    ''' </summary>
    Private Shared ReadOnly VNI_char() As String
    ''' <summary>
    ''' Single Unicode characters, the replacement for the VNI_char entry at the same index.
    ''' </summary>
    Private Shared ReadOnly Unicode_char() As String

    ''' <summary>
    ''' Runs once before the first Convert call, so the tables are ready and never rebuilt.
    ''' </summary>
    Shared Sub New()
        ' New String(115) allocates 116 slots, indices 0 to 115; both arrays must keep this length
        ' and alignment, or Convert's loop throws or pairs the wrong entries.
        VNI_char = New String(115) {"O" + ChrW(194), "o" + ChrW(226), "y" + ChrW(245), "Y" + ChrW(213), "y" + ChrW(251), "Y" + ChrW(219), _
        "y" + ChrW(248), "Y" + ChrW(216), ChrW(246) + ChrW(239), ChrW(214) + ChrW(207), ChrW(246) + ChrW(245), ChrW(214) + ChrW(213), _
        ChrW(246) + ChrW(251), ChrW(214) + ChrW(219), ChrW(246) + ChrW(248), ChrW(214) + ChrW(216), ChrW(246) + ChrW(249), ChrW(214) + ChrW(217), _
        "u" + ChrW(251), "U" + ChrW(219), "u" + ChrW(239), "U" + ChrW(207), ChrW(244) + ChrW(239), ChrW(212) + ChrW(207), _
        ChrW(244) + ChrW(245), ChrW(212) + ChrW(213), ChrW(244) + ChrW(251), ChrW(212) + ChrW(219), ChrW(244) + ChrW(248), ChrW(212) + ChrW(216), _
        ChrW(244) + ChrW(249), ChrW(212) + ChrW(217), "o" + ChrW(228), "O" + ChrW(196), "o" + ChrW(227), "O" + ChrW(195), _
        "o" + ChrW(229), "O" + ChrW(197), "o" + ChrW(224), "O" + ChrW(192), "o" + ChrW(225), "O" + ChrW(193), _
        "o" + ChrW(251), "O" + ChrW(219), "o" + ChrW(239), "O" + ChrW(207), "e" + ChrW(228), "E" + ChrW(196), _
        "e" + ChrW(227), "E" + ChrW(195), "e" + ChrW(229), "E" + ChrW(197), "e" + ChrW(224), "E" + ChrW(192), _
        "e" + ChrW(225), "E" + ChrW(193), "e" + ChrW(245), "E" + ChrW(213), "e" + ChrW(251), "E" + ChrW(219), _
        "e" + ChrW(239), "E" + ChrW(207), "a" + ChrW(235), "A" + ChrW(203), "a" + ChrW(252), "A" + ChrW(220), _
        "a" + ChrW(250), "A" + ChrW(218), "a" + ChrW(232), "A" + ChrW(200), "a" + ChrW(233), "A" + ChrW(201), _
        "a" + ChrW(228), "A" + ChrW(196), "a" + ChrW(227), "A" + ChrW(195), "a" + ChrW(229), "A" + ChrW(197), _
        "a" + ChrW(224), "A" + ChrW(192), "a" + ChrW(225), "A" + ChrW(193), "a" + ChrW(251), "A" + ChrW(219), _
        "a" + ChrW(239), "A" + ChrW(207), "u" + ChrW(245), "U" + ChrW(213), "a" + ChrW(234), "A" + ChrW(202), _
        "y" + ChrW(249), "u" + ChrW(249), "u" + ChrW(248), "o" + ChrW(245), "o" + ChrW(249), "o" + ChrW(248), _
        "e" + ChrW(226), "e" + ChrW(249), "e" + ChrW(248), "a" + ChrW(245), "a" + ChrW(226), "a" + ChrW(249), _
        "a" + ChrW(248), "Y" + ChrW(217), "U" + ChrW(217), "U" + ChrW(216), "O" + ChrW(213), "O" + ChrW(217), _
        "O" + ChrW(216), "E" + ChrW(194), "E" + ChrW(217), "E" + ChrW(216), "A" + ChrW(213), "A" + ChrW(194), _
        "A" + ChrW(217), "A" + ChrW(216)}
        Unicode_char = New String(115) {ChrW(198), ChrW(230), ChrW(7929), ChrW(7928), ChrW(7927), ChrW(7926), ChrW(7923), _
        ChrW(7922), ChrW(7921), ChrW(7920), ChrW(7919), ChrW(7918), ChrW(7917), ChrW(7916), ChrW(7915), _
        ChrW(7914), ChrW(7913), ChrW(7912), ChrW(7911), ChrW(7910), ChrW(7909), ChrW(7908), ChrW(7907), _
        ChrW(7906), ChrW(7905), ChrW(7904), ChrW(7903), ChrW(7902), ChrW(7901), ChrW(7900), ChrW(7899), _
        ChrW(7898), ChrW(7897), ChrW(7896), ChrW(7895), ChrW(7894), ChrW(7893), ChrW(7892), ChrW(7891), _
        ChrW(7890), ChrW(7889), ChrW(7888), ChrW(7887), ChrW(7886), ChrW(7885), ChrW(7884), ChrW(7879), _
        ChrW(7878), ChrW(7877), ChrW(7876), ChrW(7875), ChrW(7874), ChrW(7873), ChrW(7872), ChrW(7871), _
        ChrW(7870), ChrW(7869), ChrW(7868), ChrW(7867), ChrW(7866), ChrW(7865), ChrW(7864), ChrW(7863), _
        ChrW(7862), ChrW(7861), ChrW(7860), ChrW(7859), ChrW(7858), ChrW(7857), ChrW(7856), ChrW(7855), _
        ChrW(7854), ChrW(7853), ChrW(7852), ChrW(7851), ChrW(7850), ChrW(7849), ChrW(7848), ChrW(7847), _
        ChrW(7846), ChrW(7845), ChrW(7844), ChrW(7843), ChrW(7842), ChrW(7841), ChrW(7840), ChrW(361), _
        ChrW(360), ChrW(259), ChrW(258), ChrW(253), ChrW(250), ChrW(249), ChrW(245), ChrW(243), _
        ChrW(242), ChrW(234), ChrW(233), ChrW(232), ChrW(227), ChrW(226), ChrW(225), ChrW(224), _
        ChrW(221), ChrW(218), ChrW(217), ChrW(213), ChrW(211), ChrW(210), ChrW(202), ChrW(201), _
        ChrW(200), ChrW(195), ChrW(194), ChrW(193), ChrW(192)}
    End Sub

    ''' <summary>
    ''' Works as a chain of StringBuilder.Replace calls, each replacing every ordinal match before
    ''' the next runs. An empty input comes back empty.
    ''' </summary>
    Public Shared Function Convert(ByVal str As String) As String
        Dim strUni As StringBuilder = New StringBuilder(str)
        ' These single-character maps run before the pair table, so the lone characters they
        ' remove can no longer be taken up by a pair.
        strUni.Replace(chrw(209), chrw(272)) 'D
        strUni.Replace(chrw(241), chrw(273)) 'd
        strUni.Replace(chrw(211), chrw(296))
        strUni.Replace(chrw(243), chrw(297))
        strUni.Replace(chrw(210), chrw(7882))
        strUni.Replace(chrw(242), chrw(7883))
        strUni.Replace(chrw(198), chrw(7880))
        strUni.Replace(chrw(230), chrw(7881))
        strUni.Replace(chrw(206), chrw(7924))
        strUni.Replace(chrw(238), chrw(7925))
        ' Pairs are tried in table order, so an earlier entry wins where two entries could match
        ' overlapping text.
        For loc As Integer = 0 To VNI_char.Length - 1
            strUni.Replace(VNI_char(loc), Unicode_char(loc))
        Next
        ' Runs after the pair table, so only lone ChrW(212), ChrW(244), ChrW(214) and ChrW(246)
        ' that were not part of a matched pair are changed here.
        strUni.Replace(chrw(212), chrw(416))
        strUni.Replace(chrw(244), chrw(417))
        strUni.Replace(chrw(214), chrw(431))
        strUni.Replace(chrw(246), chrw(432))
        strUni.Replace(chrw(198), chrw(212))
        strUni.Replace(chrw(230), chrw(244))

        ' Returns a new string; the input string is left unchanged.
        Return strUni.ToString

    End Function

End Class
