Imports Mireria.Configuracao

Namespace Util
Public Class Truncar

    Public Shared Function ValorECF(valor As Double) As Double
        Dim DN1 As Double
        If MireriaConfig.TipoCalculoItem = 1 Then
            DN1 = Math.Round(valor, 2)
        Else
            ' Cuts instead of rounding by slicing the text two digits past the comma. For example,
            ' 12.3456 gives "12,3456", then "12,34", then 12.34. Needs a comma decimal separator.
            DN1 = If(MireriaConfig.Vendas_TruncarTotal And Not MireriaConfig.NFCe_Ativado And Not MireriaConfig.SAT_Ativado, CType(Mid(valor.ToString("0.0000"), 1, InStr(valor.ToString("0.0000"), ",") + 2), Double), valor)
        End If
        Return DN1
    End Function
End Class
End Namespace
