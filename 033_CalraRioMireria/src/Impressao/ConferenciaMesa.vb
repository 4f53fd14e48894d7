Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.Util

Namespace Impressao
    ''' <summary>
    ''' The check of an open table on a ticket printer (the print service, the terminals): the
    ''' lines frmConferenciaMesa prints on the fiscal printer's report — customer, table, items with
    ''' quantity x price = total, the total, with the service fee, and per person (QtdPessoas).
    ''' </summary>
    Public Class ConferenciaMesa
        Inherits ImpressaoBase

        Private ReadOnly mMesa As Mesa

        ''' <summary>The header's font size.</summary>
        Public Shared ReadOnly Property FonteCabecalho As Int16
            Get
                Return FonteCorpo
            End Get
        End Property

        ''' <summary>The body's font size: BAR_ConferenciaMesaTamanhoFonte, 8 while unset.</summary>
        Public Shared ReadOnly Property FonteCorpo As Int16
            Get
                Return If(MireriaConfig.BAR_ConferenciaMesaTamanhoFonte > 0, CShort(MireriaConfig.BAR_ConferenciaMesaTamanhoFonte), 8S)
            End Get
        End Property

        ''' <summary>The line width in characters (the terminals print 40).</summary>
        Public Property QuantidadeCaracteres As Integer = 48

        Public Sub New(mesa As Mesa)
            mMesa = mesa
            TamanhoFonteCabecalho = FonteCabecalho
            TamanhoFonteCorpo = FonteCorpo
        End Sub

        ''' <summary>The store's name, address and documents, when the settings print a header.</summary>
        Public Function GetCabecalho() As List(Of PrintManager.LinhaCabecalho)
            Dim empresa = Sessao.EmpresaLogada
            If ListaLinhasCabecalho.Count = 0 AndAlso MireriaConfig.PMImprimirCabecalho AndAlso empresa IsNot Nothing Then
                Dim centro = PrintManager.PrintManager.Enums.TipoAlinhamento.Centro
                AdicionarCabecalho(Dep.Uteis.nz(empresa.NomeFantasia, empresa.RazaoSocial), FonteCabecalho, FontStyle.Bold, centro, QuantidadeCaracteres)
                AdicionarCabecalho($"{empresa.Endereco} {empresa.Bairro}-{empresa.UF}", FonteCabecalho, FontStyle.Bold, centro, QuantidadeCaracteres)
                AdicionarCabecalho($"CNPJ:{empresa.CNPJ} IE:{empresa.IE}", FonteCabecalho, FontStyle.Bold, centro, QuantidadeCaracteres)
            End If
            Return ListaLinhasCabecalho
        End Function

        Public Function GetImpressao() As List(Of PrintManager.LinhaImpressao)
            If ListaCorpo.Count > 0 Then Return ListaCorpo
            Dim esquerda = PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda
            Dim fonte As Int32 = FonteCorpo
            AdicionarLinha(AlinhaTexto("CONFERENCIA DE MESA - SEM VALOR FISCAL", PrintManager.PrintManager.Enums.TipoAlinhamento.Centro, QuantidadeCaracteres), fonte, FontStyle.Bold, esquerda, QuantidadeCaracteres, True)
            If mMesa.TemCliente Then AdicionarDividirLinhas("Nome:" & mMesa.NomeCliente, QuantidadeCaracteres, fonte, FontStyle.Regular, esquerda)
            AdicionarLinhaSeparador("-", fonte, QuantidadeCaracteres)
            AdicionarLinha($"{If(MireriaConfig.Vendas_PesquisarPorComanda, "COMANDA", "MESA")}: {mMesa.ID}", fonte, FontStyle.Bold, esquerda, QuantidadeCaracteres, True)
            ' Description, then quantity x price = total in the last 25 columns, as frmConferenciaMesa's columns.
            Dim colunaDescricao = QuantidadeCaracteres - 25
            AdicionarLinha("DESC".PadRight(colunaDescricao) & "QTD    X PRECO   =  TOTAL", fonte, FontStyle.Regular, esquerda, QuantidadeCaracteres)
            AdicionarLinhaSeparador("-", fonte, QuantidadeCaracteres)
            For Each item In If(mMesa.Itens, New List(Of MesaItem))
                AdicionarLinha(Left(item.Descricao, colunaDescricao - 1).PadRight(colunaDescricao) & item.QuantidadeVendida.ToString().PadRight(6) & " x " &
                               item.PrecoVendido.ToString("0.00").PadRight(7) & " = " & item.ValorItem.ToString("0.00"), fonte, FontStyle.Regular, esquerda, QuantidadeCaracteres)
                If item.Cancelado Then AdicionarLinha("cancelado", fonte, FontStyle.Regular, esquerda, QuantidadeCaracteres)
                If item.NumeroMesaOrigem > 0 Then AdicionarLinha("Transf. da Mesa " & item.NumeroMesaOrigem, fonte, FontStyle.Regular, esquerda, QuantidadeCaracteres)
            Next
            AdicionarLinhaSeparador("-", fonte, QuantidadeCaracteres)
            Dim subtotal = (From i In If(mMesa.Itens, New List(Of MesaItem)) Where Not i.Cancelado).Sum(Function(i) i.ValorSubTotalItem)
            Dim servico = (From i In If(mMesa.Itens, New List(Of MesaItem)) Where Not i.Cancelado).Sum(Function(i) i.ValorServico)
            AdicionarLinhaJustificar("SUBTOTAL", subtotal.ToString("0.00"), fonte, QuantidadeCaracteres)
            If servico > 0 Then AdicionarLinhaJustificar("TAXA DE SERVICO", servico.ToString("0.00"), fonte, QuantidadeCaracteres)
            Dim total = mMesa.ValorTotal
            ' The table's percentage discount, which ValorTotal takes off.
            If subtotal + servico - total > 0.005 Then AdicionarLinhaJustificar("DESCONTO", (subtotal + servico - total).ToString("0.00"), fonte, QuantidadeCaracteres)
            AdicionarLinhaJustificar("VALOR TOTAL A PAGAR", total.ToString("0.00"), fonte, QuantidadeCaracteres, FontStyle.Bold, esquerda, True)
            If mMesa.QtdPessoas > 1 Then AdicionarLinhaJustificar($"VALOR POR PESSOA ({mMesa.QtdPessoas})", (total / mMesa.QtdPessoas).ToString("0.00"), fonte, QuantidadeCaracteres)
            AdicionarLinhaSeparador("-", fonte, QuantidadeCaracteres)
            Return ListaCorpo
        End Function

    End Class
End Namespace
