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
    // through 016's setting SefazUrlBase. Data/teste-a1.pfx (password "teste") is 016's test certificate.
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
            using (var urls = new ConsultaUrlNfce.ServidorUrlsNfce(StandInHttp.Portas.Livre()))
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
            sefaz.Dispose();
            SefazUrlBase("");
            if (Directory.Exists(temp)) Directory.Delete(temp, true);
        }

        private Controllers.NFeController Controlador() => new Controllers.NFeController(new ConfigGlobais
        {
            Ambiente = enumTipoAmbientes.HOMOLOGACAO, UF = enumCodigoUFs.RS, CNPJ = CNPJ,
            Certificado = Path.Combine(Pasta, "Data", "teste-a1.pfx"), CertificadoSenha = "teste", CertificadoTipo = CertificadoController.CERTIFICADO_TYPE.FilePFX,
            PastaXMLReqResp = Path.Combine(temp, "Temp"), PastaXMLsAutorizadas = Path.Combine(temp, "Autorizados"), PastaXMLsDenegadas = Path.Combine(temp, "Denegadas"),
            PastaXMLsContingencias = Path.Combine(temp, "Contingencia")
        }, enumDocFiscal.NFCe, enumVersaoNFe.v4_00);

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
        }
    }
}
