Namespace PGWifi
    ''' <summary>
    ''' Print codes the terminal's printer takes inside the text (ESC/POS): style, alignment and
    ''' character size, each "On" code paired with its "Off".
    ''' </summary>
    Public Class Impressora
        Public Const NegritoOn As String = ChrW(27) & "E" & ChrW(1)
        Public Const NegritoOff As String = ChrW(27) & "E" & ChrW(0)
        Public Const ItalicoOn As String = ChrW(27) & "4"
        Public Const ItalicoOff As String = ChrW(27) & "5"
        Public Const RegularOn As String = ChrW(27) & "!" & ChrW(0)
        Public Const RegularOff As String = ChrW(27) & "!" & ChrW(0)
        Public Const SublinhadoOn As String = ChrW(27) & "-" & ChrW(1)
        Public Const SublinhadoOff As String = ChrW(27) & "-" & ChrW(0)
        Public Const EscEsquerda As String = ChrW(27) & "a" & ChrW(0)
        Public Const EscCentralizado As String = ChrW(27) & "a" & ChrW(1)
        Public Const EscDireita As String = ChrW(27) & "a" & ChrW(2)
        Public Const TamanhoPequeno As String = ChrW(27) & "M" & ChrW(1)
        Public Const TamanhoNormal As String = ChrW(27) & "M" & ChrW(0) & ChrW(29) & "!" & ChrW(0)
        Public Const TamanhoGrande As String = ChrW(29) & "!" & ChrW(17)
    End Class
End Namespace
