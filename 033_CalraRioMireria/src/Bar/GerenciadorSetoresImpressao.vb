Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace Bar.Impressoes

    ''' <summary>
    ''' The restaurant's print sectors of the products (A_CAIXA_MERCADORIAS_SETOR_IMPRESSAO): which
    ''' sectors a product prints in, and the kitchen/bar slips of table or counter items, each on
    ''' its sector's printer.
    ''' </summary>
    Public Class GerenciadorSetoresImpressao

        ''' <summary>Raised once the slips of an ImprimirSetores call are printed.</summary>
        Public Shared Event ImpressaoFinalizada()

        ''' <summary>True when the product is linked to a sector, for the logged store or for any store.</summary>
        Public Shared Function PossuiSetorImpressao(mercadoria As Global.Mireria.DataManager.Modelo.Mercadoria) As Boolean
            Return mercadoria IsNot Nothing AndAlso GetSetor(mercadoria.ID).Count > 0
        End Function

        ''' <summary>The IDs of the sectors the product prints in, for the logged store or for any store.</summary>
        Public Shared Function GetSetor(codigoMercadoria As Integer) As List(Of Integer)
            Dim loja = If(Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada Is Nothing, Nothing, Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada.Nome)
            Dim ligacoes = New ControleMercadoriaSetorImpressao(StringConexaoFactory.GetDefaultStringConnectionLocal()).
                BuscarAlternativo("mercadoria_id = @mercadoria", New Dictionary(Of String, Object) From {{"@mercadoria", codigoMercadoria}})
            Return ligacoes.Where(Function(l) l.setor_impressao_id <> 0 AndAlso (String.IsNullOrEmpty(l.loja_origem) OrElse l.loja_origem = loja)).
                Select(Function(l) l.setor_impressao_id).Distinct().ToList()
        End Function

        ''' <summary>
        ''' Prints each sector's slip of the items on that sector's printer: one slip per item with
        ''' BAR_ImprimirPorVia, else one per table and sector, BAR_CozinhaQuantidadeVias copies of each.
        ''' vendaPelaMesa: the items are a counter sale's (IDMesa holds the coupon number).
        ''' </summary>
        Public Shared Sub ImprimirSetores(itens As List(Of MesaItem), vendaPelaMesa As Boolean, origem As String)
            For Each item In itens
                If item.ListaSetoresImpressao Is Nothing Then item.ListaSetoresImpressao = GetSetor(item.CodigoMercadoria)
            Next
            For Each daMesa In itens.GroupBy(Function(i) i.IDMesa)
                For Each setor In daMesa.SelectMany(Function(i) i.ListaSetoresImpressao).Distinct().ToList()
                    Dim doSetor = daMesa.Where(Function(i) i.ListaSetoresImpressao.Contains(setor)).ToList()
                    Dim vias = If(MireriaConfig.BAR_ImprimirPorVia, doSetor.Select(Function(i) New List(Of MesaItem) From {i}).ToList(), New List(Of List(Of MesaItem)) From {doSetor})
                    For Each via In vias
                        For copia = 1 To Math.Max(1, MireriaConfig.BAR_CozinhaQuantidadeVias)
                            Dim slip As New ViaSetor(setor, via, vendaPelaMesa, origem)
                            Global.CalraRio.Mireria.Impressoes.GetImpressora.ByIndiceSetor(setor).Imprimir(slip.Corpo, slip.Cabecalho, False, 54)
                        Next
                    Next
                Next
            Next
            RaiseEvent ImpressaoFinalizada()
        End Sub

        ''' <summary>A sector's slip: the sector, table (or coupon), attendant and time, then each item with its notes.</summary>
        Private Class ViaSetor
            Inherits Global.CalraRio.Mireria.Impressao.ImpressaoBase

            Private Const COLUNAS As Integer = 48

            Public Sub New(setor As Integer, itens As List(Of MesaItem), vendaPelaMesa As Boolean, origem As String)
                Dim fonte = If(MireriaConfig.BAR_ViasTamanhoFonte > 0, MireriaConfig.BAR_ViasTamanhoFonte, 12)
                Dim esquerda = PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda
                Dim primeiro = itens.First()
                Dim setorImpressao = ControleFactory(Of RestauranteSetor).GetLocal().BuscarById(setor)
                AdicionarCabecalho(If(setorImpressao?.DescricaoSetor, "SETOR " & setor), fonte, FontStyle.Bold, PrintManager.PrintManager.Enums.TipoAlinhamento.Centro)
                If Not String.IsNullOrEmpty(origem) Then AdicionarCabecalho(origem, fonte, FontStyle.Bold, PrintManager.PrintManager.Enums.TipoAlinhamento.Centro)
                Dim campo = If(vendaPelaMesa, "NR.Cupom", If(MireriaConfig.Vendas_PesquisarPorComanda, "Comanda", "Mesa"))
                AdicionarCabecalho($"{campo}: {primeiro.IDMesa}", fonte, FontStyle.Bold, esquerda)
                If Not String.IsNullOrEmpty(primeiro.NumeroChamada) Then AdicionarCabecalho($"Chamada: {primeiro.NumeroChamada}", fonte, FontStyle.Bold, esquerda)
                If Not String.IsNullOrEmpty(primeiro.AtendenteItemNome) Then AdicionarCabecalho($"Atendente: {primeiro.AtendenteItemNome}", fonte, FontStyle.Bold, esquerda)
                If Not String.IsNullOrEmpty(primeiro.BarClienteNome) Then AdicionarCabecalho($"Cliente: {primeiro.BarClienteNome}", fonte, FontStyle.Bold, esquerda)
                AdicionarCabecalho(Now.ToString("dd/MM/yyyy HH:mm:ss"), fonte, FontStyle.Bold, esquerda)
                AdicionarLinhaSeparador("-", fonte)
                For Each item In itens
                    AdicionarLinha($"{item.QuantidadeVendida} x {item.Descricao}", fonte, FontStyle.Bold, esquerda, COLUNAS, True)
                    For Each acomp In If(item.Acompanhamentos, New List(Of MesaItemAcomp))
                        AdicionarLinha($"  - {acomp.Descricao}", fonte, FontStyle.Regular, esquerda, COLUNAS)
                    Next
                    For Each adicional In If(item.Adicionais, New List(Of MesaItem))
                        AdicionarLinha($"  + {adicional.QuantidadeVendida} x {adicional.Descricao}", fonte, FontStyle.Regular, esquerda, COLUNAS)
                    Next
                    If Not String.IsNullOrEmpty(item.Observacao) Then AdicionarLinha($"  OBS: {item.Observacao}", fonte, FontStyle.Regular, esquerda, COLUNAS)
                Next
                AdicionarLinhaSeparador("-", fonte)
            End Sub

            Public ReadOnly Property Corpo As List(Of Global.PrintManager.LinhaImpressao)
                Get
                    Return ListaCorpo
                End Get
            End Property

            Public ReadOnly Property Cabecalho As List(Of Global.PrintManager.LinhaCabecalho)
                Get
                    Return ListaLinhasCabecalho
                End Get
            End Property
        End Class

    End Class

End Namespace
