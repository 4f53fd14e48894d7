Namespace Enuns
    ''' <summary>
    ''' NFC-e emission types as MireriaConfig.NFCe_TipoEmissao (an Integer) holds them: 9 is the
    ''' off-line contingency.
    ''' </summary>
    Public NotInheritable Class TipoEmissao
        Public Const tecOffLine As Integer = 9
    End Class
End Namespace
