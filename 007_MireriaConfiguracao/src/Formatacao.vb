''' <summary>
''' Offers two stateless helpers. Formatar builds a composite format such as {0:F2} and uses the
''' current culture's decimal separator, so 3.14159 with casas 2 gives "3.14" or "3,14".
''' ConverterBaudRate converts both ways: a BaudRate member value returns its real rate, a real rate
''' returns its member, and anything unknown returns 0. Member cases are tested first, so an input
''' that is both a member value and a listed rate is read as a member.
''' </summary>
Public Class Formatacao

    Public Shared Function Formatar(dblValor As Double, casas As Short) As String
        Return String.Format("{0:F" & casas & "}", dblValor)
    End Function

    Public Shared Function ConverterBaudRate(vlBaudRate As Integer) As Integer
        Select Case vlBaudRate
            Case BaudRate.b2400
                Return 2400
            Case BaudRate.b4800
                Return 4800
            Case BaudRate.b9600
                Return 9600
            Case BaudRate.b19200
                Return 19200
            Case BaudRate.b38400
                Return 38400
            Case BaudRate.b57600
                Return 57600
            Case BaudRate.b115200
                Return 115200
            Case BaudRate.b31250
                Return 31250
            Case 2400
                Return BaudRate.b2400
            Case 4800
                Return BaudRate.b4800
            Case 9600
                Return BaudRate.b9600
            Case 19200
                Return BaudRate.b19200
            Case 38400
                Return BaudRate.b38400
            Case 57600
                Return BaudRate.b57600
            Case 115200
                Return BaudRate.b115200
            Case 31250
                Return BaudRate.b31250
            Case Else
                Return 0
        End Select

    End Function

End Class
