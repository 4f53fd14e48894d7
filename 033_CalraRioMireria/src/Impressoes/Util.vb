' Decides whether the sale receipt is printed, skipped or asked about. An explicit
' Impressoes_ComprovanteVendaTipoGeracao setting wins and is parsed as an integer. Otherwise MEI's
' post-sale action is mapped if MEI is active, then NFC-e's DANFE emission type if NFC-e is
' active, with IMPRIMIR as the default. MEI takes precedence when both are active.
Option Compare Text

Namespace Impressoes
Public Class Util

    Public Shared Function GetAdaptandoComprovanteVendaTipoGeracao() As Integer
        If Not String.IsNullOrEmpty(Global.Mireria.Configuracao.MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao) Then
            ' The stored text must be numeric, or Integer.Parse throws.
            Return Integer.Parse(Global.Mireria.Configuracao.MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao)
        ElseIf Global.Mireria.Configuracao.MireriaConfig.MEI_Ativado And String.IsNullOrEmpty(Global.Mireria.Configuracao.MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao) Then
            ' Option Compare Text makes these text matches case-insensitive; any other action
            ' text, including empty, means IMPRIMIR.
            Select Case Global.Mireria.Configuracao.MireriaConfig.MEI_AcaoPosVenda
                Case "Nenhuma Ação"
                    Return Global.Mireria.Configuracao.Enuns.Impressoes_ComprovanteVendaTipoGeracao.NAO_IMPRIMIR
                Case "Perguntar"
                    Return Global.Mireria.Configuracao.Enuns.Impressoes_ComprovanteVendaTipoGeracao.PERGUNTAR
                Case Else
                    Return Global.Mireria.Configuracao.Enuns.Impressoes_ComprovanteVendaTipoGeracao.IMPRIMIR
            End Select
        ElseIf Global.Mireria.Configuracao.MireriaConfig.NFCe_Ativado And String.IsNullOrEmpty(Global.Mireria.Configuracao.MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao) Then
            Select Case Global.Mireria.Configuracao.MireriaConfig.NFCe_TipoEmissaoDANFE
                ' Emailing the DANFE means no printed receipt, and any type other than email or
                ' ask prints.
                Case Global.Mireria.Configuracao.Enuns.NFCe_TipoEmissaoDANFE.ENVIAR_EMAIL
                    Return Global.Mireria.Configuracao.Enuns.Impressoes_ComprovanteVendaTipoGeracao.NAO_IMPRIMIR
                Case Global.Mireria.Configuracao.Enuns.NFCe_TipoEmissaoDANFE.PERGUNTAR
                    Return Global.Mireria.Configuracao.Enuns.Impressoes_ComprovanteVendaTipoGeracao.PERGUNTAR
                Case Else
                    Return Global.Mireria.Configuracao.Enuns.Impressoes_ComprovanteVendaTipoGeracao.IMPRIMIR
            End Select
        Else
            Return Global.Mireria.Configuracao.Enuns.Impressoes_ComprovanteVendaTipoGeracao.IMPRIMIR
        End If
    End Function

End Class
End Namespace
