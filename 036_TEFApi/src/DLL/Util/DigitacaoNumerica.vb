Namespace DLL.Util
    Public Class DigitacaoNumerica
        ''' <summary>
        ''' KeyPress filter of the amount entries: digits, one decimal separator (',' or '.') and at
        ''' most two decimals; control keys pass. Returns True when the key is to be refused.
        ''' </summary>
        Public Shared Function NumerosComPontuacaoDuasCasas(e As KeyPressEventArgs, texto As String) As Boolean
            If Char.IsControl(e.KeyChar) Then Return False
            Dim mSeparador = texto.IndexOfAny({","c, "."c})
            If e.KeyChar = ","c OrElse e.KeyChar = "."c Then Return mSeparador >= 0
            If Not Char.IsDigit(e.KeyChar) Then Return True
            Return mSeparador >= 0 AndAlso texto.Length - mSeparador > 2
        End Function
    End Class
End Namespace
