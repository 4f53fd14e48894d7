' Prints an exchange/return credit voucher for one customer credit on the ticket printer. Imprimir
' adds centred size-11 lines for the code, customer, order, date and value, then a signature line
' and separators. It sends only the body list to the printer. Dash and underline rules and
' customer-name wrapping follow QuantidadeCaracteres, which defaults to 36.
Imports Mireria

Namespace Impressao
''' <summary>
''' Imprime vale troca.
''' </summary>
Public Class ComprovanteTroca
    Inherits ImpressaoBase

    Public Sub New()
        QuantidadeCaracteres = 36
    End Sub

    Public Property QuantidadeCaracteres As Integer

    Public Sub Imprimir(ByVal cred As DataManager.Modelo.CreditoCliente)
        Dim tamanhoTexto As Integer = 11
        Dim estiloTexto As FontStyle = FontStyle.Regular
        Dim alinham As PrintManager.PrintManager.Enums.TipoAlinhamento = PrintManager.PrintManager.Enums.TipoAlinhamento.Centralizado

        AdicionarLinha("VALE TROCA/DEVOLUCAO", tamanhoTexto, estiloTexto, alinham)
        AdicionarLinha(String.Format("CODIGO: {0}", cred?.ID), tamanhoTexto, estiloTexto, alinham)
        AdicionarLinha(New String("-", QuantidadeCaracteres), tamanhoTexto, estiloTexto, alinham)
        ' Long customer names wrap at QuantidadeCaracteres characters.
        AdicionarDividirLinhas(String.Format("CLIENTE: {0}", cred.NomeCliente), QuantidadeCaracteres, tamanhoTexto, estiloTexto, alinham, False)
        ' An order number of 0 prints "NÃO INFORMADO" instead of the number.
        AdicionarLinha(String.Format("PEDIDO: {0}", IIf(cred.Pedido = 0, "NÃO INFORMADO", cred.Pedido)), tamanhoTexto, estiloTexto, alinham)
        AdicionarLinha(String.Format("DATA: {0}", cred.Datas), tamanhoTexto, estiloTexto, alinham)
        ' The value always shows two decimals, so 12.5 prints as 12.50 with the current culture's
        ' separator.
        AdicionarLinha(String.Format("VALOR: {0:0.00}", cred.Valor), tamanhoTexto, estiloTexto, alinham)
        AdicionarLinhaSeparador("-", 8)
        AdicionarLinha(New String("_", QuantidadeCaracteres), tamanhoTexto, estiloTexto, alinham)
        AdicionarLinha("ASSINATURA LOJA", tamanhoTexto, estiloTexto, PrintManager.PrintManager.Enums.TipoAlinhamento.Centralizado)
        AdicionarLinhaSeparador("-", 8)
        AdicionarLinhaSeparador("-", 8)

        GetImpressoraConferenciaSetor(DataManager.Modelo.GerenciadorImpressao.ImpressoraConfigEnum.ImpressoraTicket).Imprimir(ListaCorpo)

    End Sub

End Class
End Namespace
