using System;
using System.Collections.Generic;
using System.Linq;
using Mireria.DataManager.Modelo;
using SAT.Api.Controller;
using SAT.Api.Models;
using Xunit;

namespace SAT.Conversor.Tests
{
    // ConversorPedido and ConversorXMLClasse, the sale sent to the SAT device stand-in (stubs/SATDevice).
    public class ConversorTests
    {
        const string CNPJ = "11222333000181";
        const string ASSINATURA = "SGR-SAT SISTEMA DE GESTAO E RETAGUARDA DO SAT";

        public ConversorTests()
        {
            // 039's backup service (started by RealizarVenda) points at a free local port.
            XmlAzureBackup.XmlAzureBackup.AZURE_SERVIDOR = "http://127.0.0.1:" + StandInHttp.Portas.Livre() + "/";
        }

        private static Mercadoria Produto()
        {
            return new Mercadoria { Unidade = "UN", NCM = "21069090", TipoPIS = 11, TipoCOFINS = 11 };
        }

        private static Pagamento Pag(string tPag, decimal pago, decimal digitado = 0, string rede = null)
        {
            return new Pagamento { Descricao = "Forma " + tPag, ValorPago = pago, ValorDigitado = digitado,
                CNPJRedeAutorizadoraCartao = rede, Tag = new FormaPagamento { NFCe_tPag = tPag } };
        }

        // Two items (one more cancelled), a subtotal discount, cash typed above the amount and a credit card.
        private static Pedido PedidoDoisItens()
        {
            return new Pedido
            {
                Cliente = new Cliente { CNPJ = "123.456.789-09", NomeFantasia = "José\0 " },
                DescontoValor = 1.00M,
                Mensagem = "Mesa 4",
                Itens = new List<PedidoItem>
                {
                    new PedidoItem { Indice = 2, MercadoriaID = 7, DescricaoItem = "Cafe expresso", Quantidade = 2, PrecoBruto = 10.00M, Preco = 9.75M,
                        DescontoItem = 0.50M, NFCe_CST = "13", NFCe_CFOPItem = 5102, Mercadoria = Produto() },
                    new PedidoItem { Indice = 3, MercadoriaID = 9, DescricaoItem = "Cancelado", Quantidade = 1, Preco = 3M, Cancelado = true,
                        NFCe_CST = "13", NFCe_CFOPItem = 5102, Mercadoria = Produto() },
                    new PedidoItem { Indice = 1, MercadoriaID = 8, DescricaoItem = "Pao de queijo", Quantidade = 1, PrecoBruto = 5.00M, Preco = 5.50M,
                        DescontoItem = -0.50M, NFCe_CST = "13", NFCe_CFOPItem = 5102, Mercadoria = Produto() },
                },
                Pagamentos = new List<Pagamento> { Pag("01", 14.00M, 20.00M), Pag("03", 10.00M, 0, "03106213000190"), Pag("02", 0M) },
            };
        }

        [Fact]
        public void ConverterEnvio_ItensTotaisEPagamentos()
        {
            SATReqVenda v = new ConversorPedido(PedidoDoisItens(), ASSINATURA).ConverterEnvio(3, CNPJ, "111111111111");

            Assert.Equal(ASSINATURA, v.AssinaturaAC);
            Assert.Equal(3, v.NumeroDoCaixa);
            Assert.Equal("12345678909", v.Destinatario_CPF_CNPJ);
            Assert.Equal("José", v.Destinatario_Nome);
            Assert.Equal(1.00M, v.DescontoSubTotal);
            // Cancelled item left out, Indice order kept.
            Assert.Equal(new[] { "8", "7" }, v.Itens.Select(i => i.ProdutoServico_Codigo));
            // Negative item discount: a surcharge on the gross price; positive: a discount on it.
            Assert.Equal(5.00M, v.Itens[0].ProdutoServico_ValorUnidadeComercial);
            Assert.Equal(0.50M, v.Itens[0].ProdutoServico_Acrescimo);
            Assert.Equal(10.00M, v.Itens[1].ProdutoServico_ValorUnidadeComercial);
            Assert.Equal(0.50M, v.Itens[1].ProdutoServico_Desconto);
            Assert.Equal(Enum_SAT_CST_CSOSN_ICMS.CST_102, v.Itens[1].Produto_ICMS_CST_CSON);
            Assert.Equal(Enum_SAT_CST_PIS_COFINS.CST_49, v.Itens[1].ProdutoServico_PIS_CST);
            // Zero payment skipped; the typed amount replaces the amount paid; card gets its acquirer code.
            Assert.Equal(2, v.Pagamentos.Count);
            Assert.Equal(Enum_SAT_MeioPagamento.DINHEIRO, v.Pagamentos[0].MeioDePagamento);
            Assert.Equal(20.00M, v.Pagamentos[0].ValorPagamento);
            Assert.Equal(Enum_SAT_MeioPagamento.CARTAO_CREDITO, v.Pagamentos[1].MeioDePagamento);
            Assert.Equal(1, v.Pagamentos[1].CodigoCredenciadoraCartao);
        }

        [Theory]
        [InlineData("05", Enum_SAT_MeioPagamento.CREDITO_LOJA)]
        [InlineData("15", Enum_SAT_MeioPagamento.DUPLICATA_EM_CARTEIRA)]
        [InlineData("16", Enum_SAT_MeioPagamento.DEPOSITO)]
        [InlineData("17", Enum_SAT_MeioPagamento.PIX)]
        [InlineData("18", Enum_SAT_MeioPagamento.CARTEIRA_DIGITAL)]
        [InlineData("90", Enum_SAT_MeioPagamento.OUTROS)]
        public void ConverterEnvio_CodigoDaFormaDePagamento(string tPag, Enum_SAT_MeioPagamento esperado)
        {
            Pedido ped = PedidoDoisItens();
            ped.Pagamentos = new List<Pagamento> { Pag(tPag, 24.00M) };

            Assert.Equal(esperado, new ConversorPedido(ped, ASSINATURA).ConverterEnvio(1, CNPJ, "1").Pagamentos.Single().MeioDePagamento);
        }

        [Fact]
        public void ConverterEnvio_ServicoNaMesa_SemICMSEPrecoLiquido()
        {
            Pedido ped = PedidoDoisItens();
            PedidoItem item = ped.Itens[2];
            item.IDMesa = 5;
            item.Mercadoria.ItemListaServico = "14.01";
            item.Mercadoria.NFCe_Aliquota = 2M;

            SATReqVenda_Itens s = new ConversorPedido(ped, ASSINATURA).ConverterEnvio(1, CNPJ, "1").Itens[0];

            Assert.Equal(Enum_SAT_CST_CSOSN_ICMS.CST_NULL, s.Produto_ICMS_CST_CSON);
            Assert.Equal("14.01", s.Servico_CodigoListaServico);
            Assert.Equal(2M, s.Servico_Aliquota);
            Assert.Equal(Enum_SAT_ServicoNaturezaOperacao.TRIBUTACAO_MUNICPIO, s.Servico_NaturezaOperacao);
            // On a table order the net price stays the unit price.
            Assert.Equal(5.50M, s.ProdutoServico_ValorUnidadeComercial);
        }

        [Fact]
        public void ConverterEnvio_PagamentoSemFormaNaTag_Falha_SemDescricao_SemMeio()
        {
            Pedido ped = PedidoDoisItens();
            ped.Pagamentos = new List<Pagamento> { new Pagamento { Descricao = "Dinheiro", ValorPago = 24M, Tag = "01" } };
            Assert.Throws<InvalidCastException>(() => new ConversorPedido(ped, ASSINATURA).ConverterEnvio(1, CNPJ, "1"));

            ped.Pagamentos[0].Descricao = null;
            Assert.Equal(0, (int)new ConversorPedido(ped, ASSINATURA).ConverterEnvio(1, CNPJ, "1").Pagamentos.Single().MeioDePagamento);
        }

        [Fact]
        public void VendaECancelamentoNoSAT_XmlConvertidoEmClasses()
        {
            SATController sat = new SATController(new SATReq(Enum_SAT_Fabricantes.EMULADOR, "00000000"));
            SATResposta venda = sat.RealizarVenda(new ConversorPedido(PedidoDoisItens(), ASSINATURA).ConverterEnvio(1, CNPJ, "111111111111"));
            Assert.True(venda.Sucesso, venda.Mensagem);

            var cfe = new ConversorXMLClasse().ConverterXMLCFe(venda.Venda.RespostaXML);

            Assert.Equal(venda.Venda.ChaveCFe, cfe.infCFe.Id);
            Assert.Equal(new[] { "Pao de queijo", "Cafe expresso" }, cfe.infCFe.det.Select(d => d.prod.xProd));
            Assert.Equal("24.00", cfe.infCFe.total.vCFe);
            Assert.Equal(new[] { "01", "03" }, cfe.infCFe.pgto.Select(p => p.cMP));

            SATResposta canc = sat.RealizarCancelamento(new SATReqCancVenda { AssinaturaAC = ASSINATURA, NumeroDoCaixa = 1, Chave_CFe = venda.Venda.ChaveCFe });
            Assert.True(canc.Sucesso, canc.Mensagem);

            var cfeCanc = new ConversorXMLClasse().ConverterXMLCFeCanc(canc.Cancelamento.RespostaXML);

            Assert.Equal(venda.Venda.ChaveCFe, cfeCanc.infCFe.chCanc);
            Assert.Equal("24.00", cfeCanc.infCFe.total.vCFe);
        }

        [Fact]
        public void ConverterXML_QueNaoEhCFe_Falha()
        {
            Assert.Throws<InvalidOperationException>(() => new ConversorXMLClasse().ConverterXMLCFe("<CFeCanc><infCFe/></CFeCanc>"));
            Assert.Throws<InvalidOperationException>(() => new ConversorXMLClasse().ConverterXMLCFeCanc("<CFeCanc><infCFe>"));
        }
    }
}
