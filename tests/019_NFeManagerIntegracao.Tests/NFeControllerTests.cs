using System;
using System.Collections.Generic;
using System.IO;
using NFeManager.API.Controllers;
using NFeManager.Integracao.Controllers;
using NFeManager.Integracao.Models;
using NFeManager.Integracao.Models.Enums;
using Xunit;

namespace NFeManager.Integracao.Tests
{
    // Each job of 019's NFeController (NFC-e 4.00) against the SEFAZ stand-in (stubs/Sefaz) on 127.0.0.1,
    // through 016's setting SefazUrlBase; the MF-e path through the integrator's folder stand-in (stubs/MFeFolder).
    // Data/teste-a1.pfx (password "teste") is 016's test certificate.
    public class NFeControllerTests : IDisposable
    {
        private const string CNPJ = "12345678000195";
        private static readonly string Pasta = AppDomain.CurrentDomain.BaseDirectory;
        private static int numero = 500;
        private readonly Sefaz.SefazServer sefaz;
        private readonly string temp = Path.Combine(Path.GetTempPath(), "nfe019-" + Guid.NewGuid().ToString("N"));

        public NFeControllerTests()
        {
            sefaz = new Sefaz.SefazServer(StandInHttp.Portas.Livre());
            sefaz.Start();
            SefazUrlBase(sefaz.Url);
            // Data/estados.json: the NFC-e addresses of RS and of CE (the MF-e state).
            using (var urls = new ConsultaUrlNfce.ServidorUrlsNfce(StandInHttp.Portas.Livre(), Path.Combine(Pasta, "Data", "estados.json")))
            {
                urls.Start();
                Alrarel.ConsultaUrlNfce.Api.Consultar.UrlWebService = urls.Url;
                NFeManager.API.Controllers.NFeController.AtualizarUrlsNFCe();
            }
        }

        /// <summary>016's setting SefazUrlBase (its settings class is internal to 016).</summary>
        private static void SefazUrlBase(string url)
        {
            var tipo = typeof(CertificadoController).Assembly.GetType("NFeManager.API.My.MySettings");
            var padrao = tipo.GetProperty("Default", System.Reflection.BindingFlags.Static | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic).GetValue(null);
            tipo.GetProperty("SefazUrlBase").SetValue(padrao, url);
        }

        public void Dispose()
        {
            BackupXmlTimer.Parar();
            sefaz.Dispose();
            SefazUrlBase("");
            if (Directory.Exists(temp)) Directory.Delete(temp, true);
        }

        private Controllers.NFeController Controlador(Action<ConfigGlobais> ajuste = null)
        {
            var config = new ConfigGlobais
            {
                Ambiente = enumTipoAmbientes.HOMOLOGACAO, UF = enumCodigoUFs.RS, CNPJ = CNPJ,
                Certificado = Path.Combine(Pasta, "Data", "teste-a1.pfx"), CertificadoSenha = "teste", CertificadoTipo = CertificadoController.CERTIFICADO_TYPE.FilePFX,
                PastaXMLReqResp = Path.Combine(temp, "Temp"), PastaXMLsAutorizadas = Path.Combine(temp, "Autorizados"), PastaXMLsDenegadas = Path.Combine(temp, "Denegadas"),
                PastaXMLsContingencias = Path.Combine(temp, "Contingencia")
            };
            ajuste?.Invoke(config);
            return new Controllers.NFeController(config, enumDocFiscal.NFCe, enumVersaoNFe.v4_00);
        }

        /// <summary>The file NFeController writes under temp/pasta/yyyy/MM/dd.</summary>
        private string Arquivo(string pasta, DateTime? data, string nome) =>
            Path.Combine(temp, pasta, data.Value.ToString("yyyy"), data.Value.ToString("MM"), data.Value.ToString("dd"), nome + ".xml");

        private static string Erros(RetBase ret) => ret.CodigoSucesso + " " + string.Join("; ", ret.ListaErros.ConvertAll(e => e.Codigo + " " + e.Descricao + " " + e.Ex));

        private static Itens Item(string codigo, string descricao, decimal qtd, decimal preco) => new Itens
        {
            TipoItem_ProdutoOuServico = enumTipoItem.Produto, CodigoProdutoOuServico = codigo, DescricaoProdutoOuServico = descricao, NCM = "21069090", CFOP = 5102,
            UnidadeComercial = "UN", QuantidadeComercial = qtd, ValorUnitarioComercial = preco, ValorTotalBruto = qtd * preco,
            UnidadeTributavel = "UN", QuantidadeTributavel = qtd, ValorUnitarioTributavel = preco, ValorTotalTributos = 0,
            ICMS = new ImpostosICMS { Origem = enumImpostosICMSOrigem.Origem0, CST_CSOSN = enumImpostosICMSCST_CSOSN.Trib102 },
        };

        /// <summary>An NFC-e of two items (2 x 5.00 and 1 x 7.50) paid in cash.</summary>
        public static ReqNotaFiscal Nota()
        {
            var nf = new ReqNotaFiscal
            {
                NaturezaOperacao = "VENDA", Serie = 1, NumeroNF = (uint)System.Threading.Interlocked.Increment(ref numero), DataEmissao = DateTime.Now,
                TipoOperacao = enumTipoOperacao.Saida, IndicadorLocalDestino = enumLocalDestinoOperacao.Destino1, FinalidadeEmissao = enumFinalidadeEmissao.Finalidade1,
                IndicaConsumidorFinal = enumIndicaConsumidorFinal.Item1, IndicadorPresencaComprador = enumIndicadorPresencaComprador.Presenca1,
                CSC_Token = "000001", CSC_Guid = "CSC0000000000001", TotaisCalcularAutomaticamente = true,
                emitente = new Emitente { CPF_CNPJ = CNPJ, RazaoSocial = "EMPRESA TESTE", Logradouro = "RUA A", Numero = "1", Bairro = "CENTRO", CodCidadeIBGE = "4314902",
                    Cidade = "PORTO ALEGRE", UF = enumCodigoUFs.RS, CEP = "90000000", InscricaoEstadual = "0960000000", CodCRT = enumCRT.CRT1 },
                ProdutosOuServicos = new List<Itens> { Item("1", "CAFE", 2, 5.00m), Item("2", "PAO DE QUEIJO", 1, 7.50m) },
                FormaPagamento = new List<FormasPagamento> { new FormasPagamento { FormaPagamento = enumFormaPagamento.Item1, ValorPagamento = 17.50m, IndicadorPagamento = enumIndicadorFormaPagamento.IndicadorPagamento0 } },
                Transp = new Transporte { ModalidadeFrete = enumModalidadeFrete.Item9 },
            };
            return nf;
        }

        [Fact]
        public void NFCe_DeDoisItens_EnviadaEAutorizada()
        {
            var nf = Nota();
            var ret = Controlador().EnviarNF(nf, true);
            Assert.True(ret.Autorizado, ret.CodigoSucesso + " " + ret.MensagemSucesso + " " + string.Join("; ", ret.ListaErros?.ConvertAll(e => e.Codigo + " " + e.Descricao + " " + e.Ex) ?? new List<string>()));
            Assert.Equal(44, ret.ChaveAcesso.Length);
            Assert.Equal("100", ret.CodigoSucesso);
            Assert.True(File.Exists(Arquivo("Autorizados", ret.DataHoraEmissao, ret.ChaveAcesso + "-procNFe")));
        }

        [Fact]
        public void NFCe_DeItensIsentosSemDesoneracao_AutorizadaSemMotivoDeDesoneracao()
        {
            var nf = Nota();
            nf.emitente.CodCRT = enumCRT.CRT3;
            nf.ProdutosOuServicos.ForEach(i => i.ICMS.CST_CSOSN = enumImpostosICMSCST_CSOSN.Trib40);
            var ret = Controlador().EnviarNF(nf, true);
            Assert.True(ret.Autorizado, Erros(ret));
            Assert.DoesNotContain("motDesICMS", ret.XMLRetornoSucesso.OuterXml);
        }

        [Fact]
        public void NFCe_SobCulturaDePontoDecimal_PagaNoValorExato_SemTroco()
        {
            var cultura = System.Threading.Thread.CurrentThread.CurrentCulture;
            System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture;
            try
            {
                var ret = Controlador().EnviarNF(Nota(), true);
                Assert.True(ret.Autorizado, Erros(ret));
                Assert.DoesNotContain("vTroco", ret.XMLRetornoSucesso.OuterXml);
            }
            finally
            {
                System.Threading.Thread.CurrentThread.CurrentCulture = cultura;
            }
        }

        [Fact]
        public void XMLDeDistribuicao_RemontadoDaNotaEDoProtocoloGuardados()
        {
            var nf = Nota();
            var env = Controlador().EnviarNF(nf, true);
            Assert.True(env.Autorizado, Erros(env));
            // What the program keeps of the authorization; the note is rebuilt from the sale.
            var dist = Controlador().MontarXMLDistribuicao(nf, new RetEventos
            {
                ChaveAcesso = env.ChaveAcesso, CodigoSucesso = env.CodigoSucesso, DataHoraRetornoSucesso = env.DataHoraRetornoSucesso,
                ProtocoloRetorno = env.ProtocoloRetorno, DigestValueRetorno = env.DigestValueRetorno
            }, false);
            Assert.True(dist.Autorizado, Erros(dist));
            Assert.Equal(env.ChaveAcesso, dist.ChaveAcesso);
            // The rebuilt note is the one that was signed and sent: its digest is the one SEFAZ protocolled.
            Assert.Equal(env.DigestValueRetorno, dist.DigestValueRequisicao);
            var ns = new System.Xml.XmlNamespaceManager(new System.Xml.NameTable());
            ns.AddNamespace("n", "http://www.portalfiscal.inf.br/nfe");
            var proc = dist.XMLRetornoSucesso;
            Assert.Equal("NFe" + env.ChaveAcesso, proc.SelectSingleNode("//n:nfeProc/n:NFe/n:infNFe/@Id", ns)?.Value);
            Assert.Equal(env.ProtocoloRetorno, proc.SelectSingleNode("//n:nfeProc/n:protNFe/n:infProt/n:nProt", ns)?.InnerText);
            Assert.Equal("17.50", proc.SelectSingleNode("//n:nfeProc/n:NFe/n:infNFe/n:total/n:ICMSTot/n:vNF", ns)?.InnerText);
        }

        [Fact]
        public void CartaDeCorrecao_ECancelamento_RegistradosEGuardados_CancelamentoRepetidoRejeitado()
        {
            var c = Controlador();
            var env = c.EnviarNF(Nota(), true);
            Assert.True(env.Autorizado, Erros(env));

            var cce = c.CartaCorrecao(new ReqCartaCorrecao { ChaveAcesso = env.ChaveAcesso, CartaDeCorrecao = "Correcao do complemento do endereco", SequencialEvento = 1 });
            Assert.True(cce.Autorizado, Erros(cce));
            Assert.Equal("135", cce.CodigoSucesso);
            Assert.Equal("110110", cce.CodigoEvento);
            Assert.True(File.Exists(Arquivo("Autorizados", cce.DataHoraRetornoSucesso, env.ChaveAcesso + "_110110_01-procEventoNFe")));

            var pedido = new ReqCancelamento { ChaveAcesso = env.ChaveAcesso, NumeroProtocolo = env.ProtocoloRetorno, Justificativa = "Venda desfeita a pedido do cliente" };
            var canc = c.CancelarNota(pedido);
            Assert.True(canc.Autorizado, Erros(canc));
            Assert.Equal("135", canc.CodigoSucesso);
            Assert.Equal("110111", canc.CodigoEvento);
            Assert.True(File.Exists(Arquivo("Autorizados", canc.DataHoraRetornoSucesso, env.ChaveAcesso + "_110111_01-procEventoNFe")));
            Assert.Equal("101", c.ConsultarChaveAcesso(env.ChaveAcesso).CodigoSucesso);

            var repetido = c.CancelarNota(pedido);
            Assert.False(repetido.Autorizado);
            Assert.Equal("573", repetido.ListaErros[0].Codigo);
        }

        [Fact]
        public void Inutilizacao_HomologadaEGuardada_FaixaRepetidaRejeitada()
        {
            var c = Controlador();
            var pedido = new ReqInutilizarFaixa { CNPJEmitente = CNPJ, Serie = 1, NumeroInicial = 900, NumeroFinal = 905, Justificativa = "Numeracao pulada por falha no sistema" };
            var inut = c.InutilizarFaixa(pedido);
            Assert.True(inut.Autorizado, Erros(inut));
            Assert.Equal("102", inut.CodigoSucesso);
            Assert.EndsWith(CNPJ + "65001000000900000000905", inut.ChaveAcesso);
            Assert.True(File.Exists(Arquivo("Autorizados", inut.DataHoraRetornoSucesso, inut.ChaveAcesso + "-inutNFe")));

            var repetida = c.InutilizarFaixa(pedido);
            Assert.False(repetida.Autorizado);
            Assert.Equal("256", repetida.ListaErros[0].Codigo);
        }

        [Fact]
        public void NotaRejeitada_PelaSefazOuPeloSchema_NadaGuardado()
        {
            var c = Controlador();
            var nf = Nota();
            Assert.True(c.EnviarNF(nf, true).Autorizado);
            var duplicada = c.EnviarNF(nf, true);
            Assert.False(duplicada.Autorizado);
            Assert.False(duplicada.Denegada);
            Assert.Equal("204", duplicada.ListaErros[0].Codigo);

            var invalida = Nota();
            invalida.emitente.CEP = "900";
            var ret = c.EnviarNF(invalida, true);
            Assert.False(ret.Autorizado);
            Assert.All(ret.ListaErros, e => Assert.Equal("XSD", e.Codigo));
            Assert.NotEmpty(ret.ListaErros);
        }

        [Fact]
        public void SefazForaDoAr_ContingenciaOffLine_EnviadaDepois()
        {
            var c = Controlador();
            var nf = Nota();
            RetEventos cont;
            using (var fora = new StandInHttp.PortaFechada())
            {
                SefazUrlBase(fora.Url);
                var ret = c.EnviarNF(nf, true);
                Assert.False(ret.Autorizado);
                Assert.True(ret.TimeOut, Erros(ret));

                // Contingency needs its emission type, entry date and reason.
                Assert.Equal(3, c.EnviarNFContingenciaOffLine(nf).ListaErros.Count);
                nf.TipoEmissao = enumTipoEmissao.Emissao9;
                nf.ContingenciaDataEntrada = DateTime.Now;
                nf.ContingenciaJustificativa = "SEFAZ fora do ar no momento da venda";
                cont = c.EnviarNFContingenciaOffLine(nf);
                Assert.True(cont.Autorizado && cont.Contingencia, Erros(cont));
                Assert.Equal('9', cont.ChaveAcesso[34]);
                Assert.True(File.Exists(Arquivo("Contingencia", nf.DataEmissao, cont.ChaveAcesso + "-contNFe")));
            }
            SefazUrlBase(sefaz.Url);
            var env = c.EnviarNF(nf, true);
            Assert.True(env.Autorizado, Erros(env));
            Assert.Equal(cont.ChaveAcesso, env.ChaveAcesso);
            Assert.Equal(cont.DigestValueRequisicao, env.DigestValueRetorno);
            Assert.True(File.Exists(Arquivo("Autorizados", env.DataHoraEmissao, env.ChaveAcesso + "-procNFe")));
        }

        [Fact]
        public void MFe_NotaEnviadaEConsultadaPeloIntegradorDePastas()
        {
            string entrada = Path.Combine(temp, "MFeEnvio"), saida = Path.Combine(temp, "MFeResposta");
            using (var integrador = new MFeFolder.IntegradorPastas(entrada, saida, sefaz.Url))
            {
                integrador.Start();
                var c = Controlador(cfg => { cfg.UF = enumCodigoUFs.CE; cfg.MFE = true; cfg.PastaInput = entrada; cfg.PastaOutput = saida; });
                var nf = Nota();
                nf.emitente.UF = enumCodigoUFs.CE; nf.emitente.CodCidadeIBGE = "2304400"; nf.emitente.Cidade = "FORTALEZA"; nf.emitente.CEP = "60000000";
                var env = c.EnviarNF(nf, true);
                Assert.True(env.Autorizado, Erros(env));
                Assert.StartsWith("23", env.ChaveAcesso);
                Assert.Equal("100", c.ConsultarChaveAcesso(env.ChaveAcesso).CodigoSucesso);
                // Every request went through the folders: a copy of each kept by 019, each answer read and put aside.
                Assert.Equal(2, Directory.GetFiles(Path.Combine(entrada, "Backup")).Length);
                Assert.Equal(2, Directory.GetFiles(Path.Combine(saida, "Backup")).Length);
            }
        }
    }
}
