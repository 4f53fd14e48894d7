''' <summary>
''' KeyPress filters of the number boxes: each returns True for a key the box must refuse (the
''' caller sets e.Handled). Enter and Backspace always pass.
''' </summary>
Public NotInheritable Class DigitacaoNumerica

    Private Shared Function Controle(e As KeyPressEventArgs) As Boolean
        Return e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Back)
    End Function

    ''' <summary>Digits only.</summary>
    Public Shared Function Numeros(e As KeyPressEventArgs, Optional texto As String = "") As Boolean
        Return Not (Controle(e) OrElse Char.IsDigit(e.KeyChar))
    End Function

    ''' <summary>Digits and one decimal comma.</summary>
    Public Shared Function NumerosComPontuacao(e As KeyPressEventArgs, Optional texto As String = "") As Boolean
        If e.KeyChar = ","c Then Return texto IsNot Nothing AndAlso texto.Contains(",")
        Return Numeros(e, texto)
    End Function

    ''' <summary>Digits and one decimal comma, with at most two digits after it.</summary>
    Public Shared Function NumerosComPontuacaoDuasCasas(e As KeyPressEventArgs, Optional texto As String = "") As Boolean
        If Char.IsDigit(e.KeyChar) AndAlso texto IsNot Nothing AndAlso texto.Contains(",") Then
            Return texto.Substring(texto.IndexOf(",") + 1).Length >= 2
        End If
        Return NumerosComPontuacao(e, texto)
    End Function

    ''' <summary>Digits and letters; maiusculas turns a typed letter into upper case.</summary>
    Public Shared Function NumerosLetras(e As KeyPressEventArgs, Optional maiusculas As Boolean = False) As Boolean
        If Controle(e) Then Return False
        If Not Char.IsLetterOrDigit(e.KeyChar) Then Return True
        If maiusculas Then e.KeyChar = Char.ToUpper(e.KeyChar)
        Return False
    End Function

End Class

''' <summary>Key filters of the forms' KeyDown: True for a key the form must swallow.</summary>
Public NotInheritable Class DigitacaoTeclas

    ''' <summary>Alt+F4, so the screen is closed only by its own buttons.</summary>
    Public Shared Function AltF4(e As KeyEventArgs, Optional texto As String = "") As Boolean
        If e.Alt AndAlso e.KeyCode = Keys.F4 Then
            e.SuppressKeyPress = True
            Return True
        End If
        Return False
    End Function

End Class
