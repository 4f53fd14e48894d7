' Rounds or truncates a value to two decimals, depending on configuration.
Imports Mireria.Configuracao

Namespace Util
Public Class Truncar

    Public Shared Function ValorECF(valor As Double) As Double
        Dim resultado As Double
        If MireriaConfig.TipoCalculoItem = 1 Then
            resultado = Math.Round(valor, 2)
        Else
            ' Truncates through text: with a comma decimal separator, 12.34567 formats as 12,3457,
            ' and cutting two digits past the comma gives 12.34.
            resultado = If(MireriaConfig.Vendas_TruncarTotal And Not MireriaConfig.NFCe_Ativado And Not MireriaConfig.SAT_Ativado, CType(Mid(valor.ToString("0.0000"), 1, InStr(valor.ToString("0.0000"), ",") + 2), Double), valor)
        End If
        Return resultado
    End Function
End Class
End Namespace
