Imports PrintManager.PrintManager.Enums
Imports Mireria.Configuracao
Imports System.Drawing
Imports Mireria.DataManager.Modelo


Namespace PrintManager.Layouts.Bar
''' <summary>
''' The kitchen/bar slip of a cancelled table item, printed on the item's sector printers: the
''' table, the item and the quantity cancelled, who cancelled it, when and why.
''' </summary>
Public Class CancelamentoItem
    Private mMesaItem As MesaItem
    Private listaLinhas As New List(Of LinhaImpressao)()

    Public Sub New(item As MesaItem)
        mMesaItem = item
    End Sub

    ''' <summary>Each call appends to the same list, so build one slip per instance.</summary>
    Public Function GetImpressao() As List(Of LinhaImpressao)
        ' The kitchen slips' font size; sizes below 10 print at 12, as the print service sets them.
        Dim tamanhoFonte As Integer = If(MireriaConfig.BAR_ViasTamanhoFonte < 10, 12, MireriaConfig.BAR_ViasTamanhoFonte)
        Dim mDescricaoAtendimento As String = If(MireriaConfig.Vendas_PesquisarPorComanda, "COMANDA", "MESA")
        AdicionarLinha("*** CANCELAMENTO ***", tamanhoFonte, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)
        AdicionarLinha($"{mDescricaoAtendimento}: {mMesaItem.IDMesa}", tamanhoFonte, FontStyle.Bold, TipoAlinhamento.PADRAO)
        AdicionarLinha(New String("-"c, 40), tamanhoFonte, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha($"{mMesaItem.QuantidadeCancelada} x {mMesaItem.Descricao}", tamanhoFonte, FontStyle.Bold, TipoAlinhamento.PADRAO)
        If Not String.IsNullOrEmpty(mMesaItem.CancelamentoMotivo) Then AdicionarLinha($"MOTIVO: {mMesaItem.CancelamentoMotivo}", tamanhoFonte, FontStyle.Regular, TipoAlinhamento.PADRAO)
        If Not String.IsNullOrEmpty(mMesaItem.CancelamentoUsuario) Then AdicionarLinha($"USUARIO: {mMesaItem.CancelamentoUsuario}", tamanhoFonte, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha(If(mMesaItem.CancelamentoDataHora = DateTime.MinValue, DateTime.Now, mMesaItem.CancelamentoDataHora).ToString("dd/MM/yyyy HH:mm:ss"), tamanhoFonte, FontStyle.Regular, TipoAlinhamento.PADRAO)
        AdicionarLinha(New String("-"c, 40), tamanhoFonte, FontStyle.Regular, TipoAlinhamento.PADRAO)
        Return listaLinhas
    End Function

    Private Sub AdicionarLinha(texto As String, TamanhoFonte As Integer, Estilo As FontStyle, Alinhamento As TipoAlinhamento)
        Dim _linha As New LinhaImpressao
        _linha.Texto = texto
        Dim formatacao As New FormatacaoLinhaImpressao
        formatacao.Estilo = Estilo
        formatacao.Fonte = New Font("Tahoma", TamanhoFonte)
        _linha.Formatacao = formatacao
        _linha.Alinhamento = Alinhamento
        listaLinhas.Add(_linha)
    End Sub

End Class

End Namespace
