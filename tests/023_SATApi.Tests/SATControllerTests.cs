using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using LiteDB;
using SAT.Api.Controller;
using SAT.Api.Models;
using Xunit;

namespace SAT.Api.Tests
{
    // SATController against the SAT device stand-in (stubs/SATDevice, loaded as the emulator's SAT.dll).
    // One class: the device keeps its state (last sale, activation code) for the whole test run.
    public class SATControllerTests : IDisposable
    {
        const string CODIGO = "00000000";
        const string CNPJ = "11222333000181";
        const string ASSINATURA = "SGR-SAT SISTEMA DE GESTAO E RETAGUARDA DO SAT";

        private readonly string pasta;

        public SATControllerTests()
        {
            // 039's backup service: nothing listens there, so the XML stays in its local queue.
            XmlAzureBackup.XmlAzureBackup.AZURE_SERVIDOR = "http://127.0.0.1:" + StandInHttp.Portas.Livre() + "/";
            pasta = Path.Combine(Path.GetTempPath(), "sat" + Guid.NewGuid().ToString("N"));
        }

        public void Dispose()
        {
            if (Directory.Exists(pasta)) Directory.Delete(pasta, true);
        }

        // 039's local upload queue (XMLBackupTemp.db in the working directory, as RealizarVenda opens it).
        private static bool NaFilaDoBackup(string arquivo)
        {
            using (var db = new LiteDatabase(new ConnectionString { Filename = "XMLBackupTemp.db", Connection = ConnectionType.Shared }))
                return db.GetCollection("DadosAEnviar").FindAll().Any(d => d["LocalArquivo"].AsString == arquivo);
        }

        private SATController Controller(string codigo = CODIGO)
        {
            return new SATController(new SATReq(Enum_SAT_Fabricantes.EMULADOR, codigo, pasta));
        }

        private static SATReqVenda VendaDoisItens()
        {
            SATReqVenda venda = new SATReqVenda
            {
                AssinaturaAC = ASSINATURA,
                NumeroDoCaixa = 1,
                Emitente_CNPJ = CNPJ,
                Emitente_InscricaoEstadual = "111111111111",
                Destinatario_CPF_CNPJ = "123.456.789-09",
                Destinatario_Nome = "José da Silva",
                Itens = new List<SATReqVenda_Itens>
                {
                    new SATReqVenda_Itens { ProdutoServico_Codigo = "1", ProdutoServico_Descricao = "Café expresso", ProdutoServico_CFOP = 5102,
                        ProdutoServico_UnidadeMedidaComercial = "UN", ProdutoServico_QuantidadeComercial = 2, ProdutoServico_ValorUnidadeComercial = 10.00M,
                        Produto_ICMS_CST_CSON = Enum_SAT_CST_CSOSN_ICMS.CST_102, ProdutoServico_PIS_CST = Enum_SAT_CST_PIS_COFINS.CST_49,
                        ProdutoServico_COFINS_CST = Enum_SAT_CST_PIS_COFINS.CST_49 },
                    new SATReqVenda_Itens { ProdutoServico_Codigo = "2", ProdutoServico_Descricao = "Pão de queijo", ProdutoServico_CFOP = 5102,
                        ProdutoServico_UnidadeMedidaComercial = "UN", ProdutoServico_QuantidadeComercial = 1, ProdutoServico_ValorUnidadeComercial = 5.50M,
                        ProdutoServico_Desconto = 0.50M, Produto_ICMS_CST_CSON = Enum_SAT_CST_CSOSN_ICMS.CST_102,
                        ProdutoServico_PIS_CST = Enum_SAT_CST_PIS_COFINS.CST_49, ProdutoServico_COFINS_CST = Enum_SAT_CST_PIS_COFINS.CST_49 },
                },
            };
            venda.Pagamentos.Add(new SATReqVenda_Pagamentos { MeioDePagamento = Enum_SAT_MeioPagamento.DINHEIRO, ValorPagamento = 30.00M });
            return venda;
        }

        [Fact]
        public void Venda_DoisItens_ChaveTotalEXmlGravadoEEnviadoAoBackup()
        {
            SATResposta r = Controller().RealizarVenda(VendaDoisItens());

            Assert.True(r.Sucesso, r.Mensagem);
            Assert.Matches("^CFe[0-9]{44}$", r.Venda.ChaveCFe);
            var cfe = r.Venda.RespostaCFe;
            Assert.Equal("25.00", cfe.infCFe.total.vCFe);
            Assert.Equal(2, cfe.infCFe.det.Length);
            Assert.Equal("12345678909", cfe.infCFe.dest.Item);
            Assert.Equal("Cafe expresso", cfe.infCFe.det[0].prod.xProd);
            Assert.Equal(DateTime.Today, r.Venda.DataHoraEmissao.Value.Date);

            // Saved under <folder>/yyyy/MM/dd/AD<key>.xml and queued in 039's XML backup.
            string arquivo = Path.Combine(pasta, r.Venda.DataHoraEmissao.Value.ToString("yyyy"), r.Venda.DataHoraEmissao.Value.ToString("MM"),
                r.Venda.DataHoraEmissao.Value.ToString("dd"), "AD" + r.Venda.ChaveCFe.Replace("CFe", "") + ".xml");
            Assert.Equal(r.Venda.RespostaXML, File.ReadAllText(arquivo));
            for (int i = 0; i < 100 && !NaFilaDoBackup(arquivo); i++) Thread.Sleep(100);
            Assert.True(NaFilaDoBackup(arquivo));
        }

        [Fact]
        public void DataHoraEmissao_LidaDoCFeTambemComCulturaDeMesPrimeiro()
        {
            var cultura = Thread.CurrentThread.CurrentCulture;
            Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("en-US");
            try
            {
                var venda = new SATResposta_Vendas { RespostaXML = "<CFe><infCFe><ide><dEmi>20240131</dEmi><hEmi>235958</hEmi></ide></infCFe></CFe>" };
                var canc = new SATResposta_Cancelamento { RespostaXML = "<CFeCanc><infCFe><ide><dEmi>20240215</dEmi><hEmi>080910</hEmi></ide></infCFe></CFeCanc>" };

                Assert.Equal(new DateTime(2024, 1, 31, 23, 59, 58), venda.DataHoraEmissao);
                Assert.Equal(new DateTime(2024, 2, 15, 8, 9, 10), canc.DataHoraEmissao);
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = cultura;
            }
        }

        [Fact]
        public void Cancelamento_DaUltimaVenda_UmaVezSo()
        {
            SATController sat = Controller();
            SATResposta venda = sat.RealizarVenda(VendaDoisItens());
            Assert.True(venda.Sucesso, venda.Mensagem);
            var canc = new SATReqCancVenda { AssinaturaAC = ASSINATURA, NumeroDoCaixa = 1, Chave_CFe = venda.Venda.ChaveCFe };

            SATResposta r = sat.RealizarCancelamento(canc);

            Assert.True(r.Sucesso, r.Mensagem);
            Assert.Equal(venda.Venda.ChaveCFe, r.Cancelamento.RespostaCFe.infCFe.chCanc);
            Assert.Equal("25.00", r.Cancelamento.RespostaCFe.infCFe.total.vCFe);
            Assert.True(File.Exists(Path.Combine(pasta, r.Cancelamento.DataHoraEmissao.Value.ToString("yyyy/MM/dd"),
                "ADC" + venda.Venda.ChaveCFe.Replace("CFe", "") + ".xml")));

            // The device refuses a second cancel of the same sale; the message comes from the reply.
            SATResposta denovo = sat.RealizarCancelamento(canc);
            Assert.False(denovo.Sucesso);
            Assert.Contains("cancelado", denovo.Mensagem);
        }

        [Fact]
        public void Status_ConexaoEStatusOperacional()
        {
            SATController sat = Controller();

            Assert.True(sat.ConsultarConexaoComSAT());
            SATResposta r = sat.ConsultarStatusOperacional();

            Assert.True(r.Sucesso, r.Mensagem);
            Assert.False(string.IsNullOrEmpty(r.Status_Operacional.NumeroSerie));
            Assert.Equal("0", r.Status_Operacional.EstadoOperacaoSAT);
        }

        [Fact]
        public void Venda_Rejeitada06010_MensagemDaRejeicaoEXmlEmErros()
        {
            SATReqVenda venda = VendaDoisItens();
            venda.Itens.Clear();

            SATResposta r = Controller().RealizarVenda(venda);

            Assert.False(r.Sucesso);
            Assert.Equal("Rejeição: Erro não identificado", r.Mensagem);
            Assert.Single(Directory.GetFiles(Path.Combine(pasta, "Erros")));
        }

        [Fact]
        public void Venda_PagamentoMenorQueOTotal_Rejeitada()
        {
            SATReqVenda venda = VendaDoisItens();
            venda.Pagamentos[0].ValorPagamento = 20.00M;

            SATResposta r = Controller().RealizarVenda(venda);

            Assert.False(r.Sucesso);
            Assert.StartsWith("Rejeição: Valor total do CF-e-SAT maior", r.Mensagem);
        }

        [Fact]
        public void Venda_CodigoDeAtivacaoErrado_Recusada()
        {
            SATResposta r = Controller("99999999").RealizarVenda(VendaDoisItens());

            Assert.False(r.Sucesso);
            Assert.Contains("ativacao invalido", r.Mensagem);
        }

        [Fact]
        public void TesteFimAFim_VendaDeExemplo_AcrescimoEDescontoDoSubtotalCompensados()
        {
            SATResposta r = Controller().TesteFimAFim(ASSINATURA, CNPJ, "111111111111");

            Assert.True(r.Sucesso, r.Mensagem);
            var total = r.TesteFimAFim.RespostaCFe.infCFe.total;
            Assert.Equal(SAT.Api.Models.XSD.ItemChoiceType2.vDescSubtot, total.DescAcrEntr.ItemElementName);
            Assert.Equal("85.90", total.DescAcrEntr.Item);
            Assert.Equal("314.13", total.vCFe);
        }

        [Fact]
        public void ExtrairLogs_LinhasLidas()
        {
            SATController sat = Controller();
            sat.RealizarVenda(VendaDoisItens());

            SATResposta r = sat.ExtrairLogsSAT();

            Assert.True(r.Sucesso, r.Mensagem);
            Assert.Contains(r.ExtracaoLogs.LOGsExtraidosObjeto, l => l.MensagemEvento == "CF-e emitido" && l.TipoEvento == "N");
        }

        [Fact]
        public void Ativar_AssociarAssinatura_TrocarCodigo()
        {
            SATController sat = Controller();

            SATResposta ativar = sat.AtivarSAT(CNPJ, Enum_UFs.Sao_Paulo);
            Assert.True(ativar.Sucesso, ativar.Mensagem);
            Assert.Equal("Sucesso na Ativação do SAT", ativar.Mensagem);

            SATResposta associar = sat.AssociarAssinatura(CNPJ, ASSINATURA);
            Assert.True(associar.Sucesso, associar.Mensagem);

            // The new code is in force at once; the old one is refused until it is changed back.
            SATResposta trocar = sat.TrocarCodigoAtivacaoSAT(Enum_SAT_TipoCodigoAtivacao.CODIGO_ATIVACAO, "12345678", "12345678");
            Assert.True(trocar.Sucesso, trocar.Mensagem);
            try
            {
                Assert.False(Controller(CODIGO).ConsultarStatusOperacional().Sucesso);
                Assert.True(Controller("12345678").ConsultarStatusOperacional().Sucesso);
            }
            finally
            {
                Assert.True(Controller("12345678").TrocarCodigoAtivacaoSAT(Enum_SAT_TipoCodigoAtivacao.CODIGO_ATIVACAO, CODIGO, CODIGO).Sucesso);
            }
        }

        [Fact]
        public void ConfigurarRede_DadosChegamAoDispositivo()
        {
            SATController sat = Controller();

            SATResposta r = sat.ConfigurarInterfaceDeRede(new SATReqConfigRede
            {
                TipoInterface = Enum_SAT_TipoRede.ETHE,
                TipoLan = Enum_SAT_TipoLan.IPFIX,
                RedeIP = "10.0.0.50",
                RedeMascara = "255.255.255.0",
                RedeGateway = "10.0.0.1",
            });

            Assert.True(r.Sucesso, r.Mensagem);
            var status = sat.ConsultarStatusOperacional().Status_Operacional;
            Assert.Equal("IPFIX", status.TipoLan);
            Assert.Equal("10.0.0.50", status.LanIP);
        }

        [Fact]
        public void PagamentoCartaoMFe_ChaveDoValidadorSem36Caracteres_Invalido()
        {
            var sat = new SATController(new SATReq(Enum_SAT_Fabricantes.MFE_GERAL, pasta, pasta, CODIGO) { MFe_ChaveAcessoValidador = "curta" });

            SATRespPrePagamentoCartao r = sat.SolicitarAutorizacaoPagamentoCartao("POS1", null, CNPJ, 10M, 10M);

            Assert.False(r.Valido);
            Assert.Equal("Chave Acesso Validador deve possuir 36 caracteres", r.Mensagem);
        }
    }
}
