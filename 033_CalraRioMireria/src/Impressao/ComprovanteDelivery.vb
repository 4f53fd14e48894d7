Imports Mireria
Imports Mireria.Configuracao

Namespace Impressao
''' <summary>
''' Imprime o pedido de delivery (via de entrega): number, client, address, items with their
''' flavours, sides, add-ons and notes, totals, payment and change; on the ticket printer, as many
''' copies as BAR_DeliveryQuantidadeVias (at least one), in the BAR_DeliveryTamanhoFonte size.
''' </summary>
Public Class ComprovanteDelivery
    Inherits ImpressaoBase

    Public Sub New()
        QuantidadeCaracteres = 48
    End Sub

    Public Property QuantidadeCaracteres As Integer

    Public Sub Imprimir(ByVal pedido As DataManager.Modelo.Delivery)
        Dim tamanho As Integer = If(MireriaConfig.BAR_DeliveryTamanhoFonte > 0, MireriaConfig.BAR_DeliveryTamanhoFonte, 8)
        Dim normal = FontStyle.Regular
        Dim esquerda = PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda
        Dim centro = PrintManager.PrintManager.Enums.TipoAlinhamento.Centralizado
        Dim colunas = QuantidadeCaracteres

        AdicionarLinha("PEDIDO DELIVERY", tamanho + 2, FontStyle.Bold, centro)
        AdicionarLinha(String.Format("Nº {0:0000} - {1:dd/MM/yyyy HH:mm}", pedido.ID, pedido.DataHora), tamanho, normal, centro)
        If pedido.EntregaTipoChoice = DataManager.Modelo.Delivery.EntregaTipoEnum.RETIRADA Then AdicionarLinha("RETIRADA PELO CLIENTE", tamanho, FontStyle.Bold, centro)
        AdicionarLinhaSeparador("-", tamanho, colunas)
        AdicionarDividirLinhas("CLIENTE: " & pedido.ClienteNome, colunas, tamanho, normal, esquerda)
        AdicionarDividirLinhas("FONE: " & pedido.ClienteTelefone, colunas, tamanho, normal, esquerda)
        If pedido.EntregaTipoChoice = DataManager.Modelo.Delivery.EntregaTipoEnum.DELIVERY Then
            AdicionarDividirLinhas(String.Format("ENDEREÇO: {0}, {1} {2}", pedido.EntregaEndereco, pedido.EntregaNumero, pedido.EntregaComplemento).TrimEnd(), colunas, tamanho, normal, esquerda)
            AdicionarDividirLinhas(String.Format("BAIRRO: {0} - {1}/{2}", pedido.EntregaBairro, pedido.EntregaCidade, pedido.EntregaUf), colunas, tamanho, normal, esquerda)
            If Not String.IsNullOrWhiteSpace(pedido.EntregaPontoReferencia) Then AdicionarDividirLinhas("REFERÊNCIA: " & pedido.EntregaPontoReferencia, colunas, tamanho, normal, esquerda)
        End If
        AdicionarLinhaSeparador("-", tamanho, colunas)
        For Each item In pedido.Itens.Where(Function(i) Not i.Cancelado)
            AdicionarLinhaJustificar(String.Format("{0} x {1}", DeliveryUtils.FormatQuantidade(item.Quantidade), item.Descricao), item.Total.ToString("N2"), tamanho, colunas)
            For Each subItem In item.SubItens
                AdicionarLinhaJustificar(String.Format("   {0} {1}", DeliveryUtils.FormatQuantidade(subItem.Quantidade), subItem.Descricao), If(subItem.Total > 0, subItem.Total.ToString("N2"), ""), tamanho, colunas)
            Next
            If Not String.IsNullOrWhiteSpace(item.Observacoes) Then AdicionarDividirLinhas("   OBS: " & item.Observacoes, colunas, tamanho, normal, esquerda)
        Next
        AdicionarLinhaSeparador("-", tamanho, colunas)
        AdicionarLinhaJustificar("SUBTOTAL", pedido.Subtotal.ToString("N2"), tamanho, colunas)
        If pedido.EntregaTaxa > 0 Then AdicionarLinhaJustificar("TAXA DE ENTREGA", pedido.EntregaTaxa.ToString("N2"), tamanho, colunas)
        If pedido.Desconto > 0 Then AdicionarLinhaJustificar("DESCONTO", pedido.Desconto.ToString("N2"), tamanho, colunas)
        AdicionarLinhaJustificar("TOTAL", pedido.Total.ToString("N2"), tamanho + 2, colunas, FontStyle.Bold)
        For Each pagamento In pedido.Pagamentos
            AdicionarLinhaJustificar(pagamento.Descricao, pagamento.Valor.ToString("N2"), tamanho, colunas)
            If pagamento.TrocoPara > 0 Then
                AdicionarLinhaJustificar("TROCO PARA", pagamento.TrocoPara.ToString("N2"), tamanho, colunas)
                AdicionarLinhaJustificar("TROCO", pagamento.Troco.ToString("N2"), tamanho, colunas)
            End If
        Next
        If Not String.IsNullOrWhiteSpace(pedido.Observacao) Then
            AdicionarLinhaSeparador("-", tamanho, colunas)
            AdicionarDividirLinhas("OBS: " & pedido.Observacao, colunas, tamanho, normal, esquerda)
        End If
        AdicionarLinhaSeparador("-", tamanho, colunas)
        AdicionarLinha("ATENDENTE: " & pedido.AtendenteNome, tamanho, normal, esquerda)

        For via = 1 To Math.Max(1, MireriaConfig.BAR_DeliveryQuantidadeVias)
            GetImpressoraConferenciaSetor(DataManager.Modelo.GerenciadorImpressao.ImpressoraConfigEnum.ImpressoraTicket).Imprimir(ListaCorpo)
        Next
    End Sub

End Class
End Namespace
