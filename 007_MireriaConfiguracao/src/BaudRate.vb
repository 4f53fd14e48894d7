''' <summary>
''' Codes of the serial speeds, as stored in Balanca_BaudRate (a Short, so the code and not the
''' speed is kept). Formatacao.ConverterBaudRate turns one into the other.
''' </summary>
Public Enum BaudRate
    b2400 = 0
    b4800 = 1
    b9600 = 2
    b19200 = 3
    b38400 = 4
    b57600 = 5
    b115200 = 6
    b31250 = 7
End Enum
