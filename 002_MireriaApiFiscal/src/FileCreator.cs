/*
 * Builds the signed XML that submits one model-65 consumer invoice for a sale, and the signed
 * request that cancels one. CriarArquivoEnvio reads the order with its items, client and payments,
 * plus the company record and MireriaConfig settings. It fills the XSD-generated TNFe object
 * section by section, signs it through XmlController, adds the QR-code supplement and wraps the
 * result in a TEnviNFe envelope. GetChaveAcesso, GerarCodigoNumerico and GerarDigito derive the
 * 44-digit access key, and the random part is seeded by the invoice number, so a rebuild from the
 * same inputs gives the same key. TestarRecuperacao reruns the builder to save an
 * authorised-invoice file, and CriarSolicitacaoCancelamento turns the key and protocol stored on
 * the order into a cancellation event.
 */
using CustomExtensions;
using NFeManager.API.v1.Controllers;
using NFeManager.API.v1.Models.XSD;
using NFeManager.API.v1.Models.XSD.EventoCanc;
using Mireria.ApiFiscal.Util;
using Mireria.Configuracao;
using Mireria.DataManager;
using Mireria.DataManager.Modelo;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Resources;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Windows.Forms;
using System.Xml;
// 017 has the event types both in Models.XSD and in Models.XSD.EventoCanc: the NF-e uses the first,
// the cancel request (CriarSolicitacaoCancelamento) the second.
using TAmb = NFeManager.API.v1.Models.XSD.TAmb;
using SignatureType = NFeManager.API.v1.Models.XSD.SignatureType;
using TEnvEvento = NFeManager.API.v1.Models.XSD.EventoCanc.TEnvEvento;
using TEvento = NFeManager.API.v1.Models.XSD.EventoCanc.TEvento;
using TEventoInfEvento = NFeManager.API.v1.Models.XSD.EventoCanc.TEventoInfEvento;
using TEventoInfEventoDetEvento = NFeManager.API.v1.Models.XSD.EventoCanc.TEventoInfEventoDetEvento;
using TCOrgaoIBGE = NFeManager.API.v1.Models.XSD.EventoCanc.TCOrgaoIBGE;
using ItemChoiceType = NFeManager.API.v1.Models.XSD.EventoCanc.ItemChoiceType;

namespace Mireria.ApiFiscal
{
    /// <summary>
    /// Besides the returned XML, the builder writes back into the Pedido it receives: discounts,
    /// the access key, the total and the environment code. It also increments MireriaConfig
    /// counters whenever it substitutes an NCM or CEST code.
    /// </summary>
    public class FileCreator
    {
        /// <summary>
        /// State code as a number, taken from the first two digits of the company's city code. It
        /// is set at the start of each CriarArquivoEnvio call and read later in that call.
        /// </summary>
        private int cUF = 0;
        /// <summary>
        /// Numeric card-brand codes. Values 1, 2, 3 and 99 match the numbers GetTBand returns for
        /// its three substrings and for its fallback.
        /// </summary>
        public enum BandeiraCartao
        {
            bcVisa = 1,
            bcMasterCard = 2,
            bcAmericanExpress = 3,
            bcSorocred = 4,
            bcOutros = 99,
        }

        public FileCreator()
        {

        }

        /// <summary>
        /// Returns the TEnviNFe envelope as an XmlNode: one signed TNFe plus its QR-code
        /// supplement, with the portal namespace added to the NFe element. The steps run in a fixed
        /// order. The key must exist before Id and cDV are set, the item loop must finish before
        /// the totals, and the signature must exist before the QR code, which embeds its digest.
        /// </summary>
        public XmlNode CriarArquivoEnvio(Pedido pedido, Empresa empresa, bool recuperandoXml = false)
        {
            if (pedido == null)
            {
                throw new ArgumentNullException("Pedido não pode ser null");
            }

            // The state code is read from the city code's leading digits. For example, a city code
            // of 1234567 gives "12", which becomes 12.
            cUF = int.Parse(empresa.CodigoCidade.ToString().Substring(0, 2));
            // Each item's DescontoPercentual becomes a fraction of the order percentage. An order
            // discount of 10 gives 0.10, while goods flagged SemDescontoConvenio get 0.
            pedido.Itens.ForEach(x => x.DescontoPercentual = x.Mercadoria.SemDescontoConvenio ? 0 : pedido.DescontoPercentual / 100);
            var ultimaNota = pedido.NFCe_NRO;
            CultureInfo ci = CultureInfo.CreateSpecificCulture("en-US");
            StringBuilder var_xml = new StringBuilder();
            var retorno = new TNFe();
            var envioNFe = new TEnviNFe();
            // The configured environment is also stored on the order. The value 2 is treated below
            // as the test environment: it replaces the client name and the first item's
            // description.
            pedido.NFCe_tpAmb = MireriaConfig.NFCe_TipoAmbiente.ToString();
            // Layout version written on both the envelope and infNFe. TestarRecuperacao inserts
            // the same "3.10" into the nfeProc tag.
            var vers_nfe = "3.10";
            var tpEmissao = pedido.NFCe_TipoEmissao.ToString();
            var mod = "65";
            var CNPJ = MireriaConfig.NFCe_CNPJ;
            envioNFe.versao = vers_nfe;
            // Each envelope holds exactly one invoice, so the lot id is a constant "1".
            envioNFe.indSinc = TEnviNFeIndSinc.Item0;
            envioNFe.idLote = "1";
            retorno.infNFe = new TNFeInfNFe();
            retorno.infNFe.versao = vers_nfe;
            retorno.infNFe.ide = new TNFeInfNFeIde();
            // getEnum turns the text of a code into the matching XSD enum member. The same pattern
            // repeats for every coded field below.
            retorno.infNFe.ide.cUF = (TCodUfIBGE)XmlController.getEnum(typeof(TCodUfIBGE), cUF.ToString());
            retorno.infNFe.ide.natOp = "VENDA DE MERCADORIA";
            retorno.infNFe.ide.indPag = (TNFeInfNFeIdeIndPag)XmlController.getEnum(typeof(TNFeInfNFeIdeIndPag), "0");
            retorno.infNFe.ide.mod = (TMod)XmlController.getEnum(typeof(TMod), mod);
            retorno.infNFe.ide.serie = pedido.NFCe_Serie;
            retorno.infNFe.ide.nNF = pedido.NFCe_NRO.ToString();
            // Emission time is the sale time shifted back by NFCe_DiferencaHora minutes, because
            // the TimeSpan arguments are hours, minutes and seconds. It is formatted with the
            // local offset, so a value of 60 moves the stamp one hour earlier. This same string
            // feeds the access key, whose year and month digits are cut from it.
            var dhEmi = pedido.HoraVenda.Subtract(new TimeSpan(0, MireriaConfig.NFCe_DiferencaHora, 0)).ToString("yyyy-MM-ddTHH:mm:sszzz");
            retorno.infNFe.ide.dhEmi = dhEmi;
            // The following fixed codes are sent unchanged on every invoice. Only tpEmis and tpAmb
            // vary, taken from the order and from the configuration.
            retorno.infNFe.ide.tpNF = (TNFeInfNFeIdeTpNF)XmlController.getEnum(typeof(TNFeInfNFeIdeTpNF), "1");
            retorno.infNFe.ide.idDest = (TNFeInfNFeIdeIdDest)XmlController.getEnum(typeof(TNFeInfNFeIdeIdDest), "1");
            retorno.infNFe.ide.cMunFG = empresa.CodigoCidade.ToString();
            retorno.infNFe.ide.tpImp = (TNFeInfNFeIdeTpImp)XmlController.getEnum(typeof(TNFeInfNFeIdeTpImp), "4");
            retorno.infNFe.ide.tpEmis = (TNFeInfNFeIdeTpEmis)XmlController.getEnum(typeof(TNFeInfNFeIdeTpEmis), tpEmissao);
            retorno.infNFe.ide.tpAmb = (TAmb)XmlController.getEnum(typeof(TAmb), MireriaConfig.NFCe_TipoAmbiente.ToString());
            retorno.infNFe.ide.finNFe = (TFinNFe)XmlController.getEnum(typeof(TFinNFe), "1");
            retorno.infNFe.ide.indFinal = (TNFeInfNFeIdeIndFinal)XmlController.getEnum(typeof(TNFeInfNFeIdeIndFinal), "1");
            retorno.infNFe.ide.indPres = (TNFeInfNFeIdeIndPres)XmlController.getEnum(typeof(TNFeInfNFeIdeIndPres), "1");
            retorno.infNFe.ide.procEmi = (TProcEmi)XmlController.getEnum(typeof(TProcEmi), "0");
            retorno.infNFe.ide.verProc = "6.5.0.0";           

            // Contingency data is added when either the configuration or the order asks for
            // emission type 9.
            if (MireriaConfig.NFCe_TipoEmissao == 9 || pedido.NFCe_TipoEmissao == 9)
            {
                var provider = CultureInfo.InvariantCulture;
                var formatacao = "dd/MM/yyyyTHH:mm:ss";
                // Formatting to whole seconds and parsing back drops any fractional seconds from
                // the stored contingency time.
                var contingencia = DateTime.ParseExact(pedido.NFCe_DataHoraContingencia.ToString(formatacao), formatacao, provider);
                var diferencaDias = System.DateTime.Today.Subtract(contingencia).Days;
                // A contingency start older than 30 days is moved forward. For example, a 35-day
                // difference gives diferenca 5, and adding 6 days leaves the start 29 days before
                // today.
                if (diferencaDias > 30)
                {
                    var diferenca = diferencaDias - 30;
                    contingencia = contingencia.AddDays(diferenca + 1);
                }
                var contingenciaFormatada = contingencia.ToString("yyyy-MM-ddTHH:mm:sszzz");
                retorno.infNFe.ide.dhCont = contingenciaFormatada;
                retorno.infNFe.ide.xJust = MireriaConfig.NFCe_MotivoContigencia;
            }

            // The key is built from the city-derived state code and the emission text. It also
            // uses the configured CNPJ, model 65, and the order's series, number and emission
            // type.
            var chave = GetChaveAcesso(cUF.ToString(), dhEmi, CNPJ, mod, pedido.NFCe_Serie, pedido.NFCe_NRO, pedido.NFCe_TipoEmissao);
            // The 44th character of the key is its check digit. It is repeated in cDV.
            var dvchave = chave.Substring(43, 1);
            var dEmi = DateTime.Parse(retorno.infNFe.ide.dhEmi).ToString("yyMM");
            // cNF uses the same number-seeded generator as GetChaveAcesso, so these eight digits
            // equal the random block inside the key.
            retorno.infNFe.ide.cNF = GerarCodigoNumerico(pedido.NFCe_NRO).ToString("00000000");
            retorno.infNFe.ide.cDV = dvchave;
            // The Id is "NFe" followed by the 44-digit key. The signature later references it as
            // "#" + Id.
            retorno.infNFe.Id = "NFe" + chave;

            string xNome;
            string im;

            xNome = empresa.RazaoSocial;
            im = empresa.IM;
            // The legal name is trimmed, then cut to its first 60 characters.
            if (!string.IsNullOrEmpty(xNome)) xNome = xNome.Trim();
            if (xNome.Length > 60)
            {
                xNome = xNome.Substring(0, 60);
            }

            retorno.infNFe.emit = new TNFeInfNFeEmit();
            // The emitter is identified by the CNPJ from MireriaConfig.
            retorno.infNFe.emit.ItemElementName = ItemChoiceType2.CNPJ;
            retorno.infNFe.emit.Item = CNPJ;
            retorno.infNFe.emit.xNome = xNome;
            // The municipal registration is written only when the company has one.
            if (!string.IsNullOrEmpty(im))
                retorno.infNFe.emit.IM = im;
            retorno.infNFe.emit.IE = empresa.IE;
            // The tax-regime value is sent as CRT. The value 1 also selects the CSOSN groups and
            // stops ICMS totals in the item loop.
            retorno.infNFe.emit.CRT = (TNFeInfNFeEmitCRT)XmlController.getEnum(typeof(TNFeInfNFeEmitCRT),
                empresa.RegimeTributario.ToString());
            retorno.infNFe.emit.enderEmit = new TEnderEmi();
            // Street and number are trimmed when present and become empty strings otherwise.
            retorno.infNFe.emit.enderEmit.xLgr = string.IsNullOrEmpty(empresa.Endereco) ? string.Empty : empresa.Endereco.Trim();
            retorno.infNFe.emit.enderEmit.nro = string.IsNullOrEmpty(empresa.Numero) ? string.Empty : empresa.Numero.Trim();
            retorno.infNFe.emit.enderEmit.xBairro = empresa.Bairro;
            var cMun = empresa.CodigoCidade.ToString().Trim();
            retorno.infNFe.emit.enderEmit.cMun = empresa.CodigoCidade.ToString();
            retorno.infNFe.emit.enderEmit.xMun = string.IsNullOrEmpty(empresa.Cidade) ? string.Empty : empresa.Cidade.Trim();
            retorno.infNFe.emit.enderEmit.UF = (TUfEmi)XmlController.getEnum(typeof(TUfEmi), empresa.UF);

            string cep;
            cep = empresa.CEP;
            // A missing CEP, or one that does not have exactly eight digits once punctuation is
            // stripped, is replaced by a fixed eight-digit value.
            if (string.IsNullOrEmpty(empresa.CEP))
            {

                cep = "58000000";
            }
            else
            {
                cep = empresa.CEP.GetApenasNumeros();
                if (cep.Length != 8)
                {
                    cep = "58000000";
                }
            }
            retorno.infNFe.emit.enderEmit.CEP = cep;
            retorno.infNFe.emit.enderEmit.cPais = TEnderEmiCPais.Item1058;
            retorno.infNFe.emit.enderEmit.xPais = TEnderEmiXPais.BRASIL;
            // Only the digits of the phone are kept; a null phone stays null.
            retorno.infNFe.emit.enderEmit.fone = empresa.Fone != null ? empresa.Fone.GetApenasNumeros() : empresa.Fone;

            // Marks that a recipient document was accepted. The QR code later includes
            // pedido.Cliente.CNPJ only when this is true.
            var documentoValido = false;

            // This branch handles a client with a document whose ID is not 1. The else branch can
            // only run with that same data when the ID equals 1: it names the client differently,
            // accepts foreign ids and never adds an address.
            if (pedido.Cliente != null && (!string.IsNullOrEmpty(pedido.Cliente.CNPJ)) && pedido.Cliente.ID != 1)
            {
                var doc = pedido.Cliente.CNPJ.GetApenasNumeros();
                var Valido_CPFCNPJ = false;
                string xNomeCliente;
                xNomeCliente = pedido.Cliente.RazaoSocial != null ? pedido.Cliente.RazaoSocial.Replace(Environment.NewLine, string.Empty) : pedido.Cliente.RazaoSocial;
                // In the test environment the real client name is replaced by the fixed notice
                // text.
                if (MireriaConfig.NFCe_TipoAmbiente.ToString() == "2")
                {
                    xNomeCliente = "NF-E EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL";
                }
                // Names of 60 characters or more are cut to 59 and trimmed.
                if (xNomeCliente != null && xNomeCliente.Length >= 60)
                {
                    xNomeCliente = xNomeCliente.Substring(0, 59).Trim();
                }
                if (xNomeCliente != null) xNomeCliente = xNomeCliente.Trim();
                // An 11-digit document is treated as a CPF and a 14-digit one as a CNPJ. Any other
                // length creates no recipient and leaves documentoValido false.
                if (doc.Length == 11)
                {
                    var valido = Util.ValidaFormato.CPF(doc);
                    // A document made of one repeated digit, such as eleven 1s, is rejected even
                    // when ValidaFormato accepts it.
                    if (valido) valido = doc.Count(x => x.ToString() == (doc.Substring(0, 1))) != 11;
                    if (valido)
                    {
                        retorno.infNFe.dest = new TNFeInfNFeDest();
                        retorno.infNFe.dest.xNome = xNomeCliente;
                        retorno.infNFe.dest.indIEDest = TNFeInfNFeDestIndIEDest.Item9;
                        retorno.infNFe.dest.ItemElementName = ItemChoiceType3.CPF;
                        retorno.infNFe.dest.Item = doc;
                        Valido_CPFCNPJ = true;
                    }

                    // The flag follows the validation result even when it is false.
                    documentoValido = valido;
                }
                else if (doc.Length == 14)
                {
                    // Same checks as the CPF case, but with 14 digits and CNPJ format validation.
                    var valido = Util.ValidaFormato.CNPJ(doc);
                    if (valido) valido = doc.Count(x => x.ToString() == (doc.Substring(0, 1))) != 14;
                    if (valido)
                    {
                        retorno.infNFe.dest = new TNFeInfNFeDest();
                        retorno.infNFe.dest.xNome = xNomeCliente;
                        retorno.infNFe.dest.indIEDest = TNFeInfNFeDestIndIEDest.Item9;
                        retorno.infNFe.dest.ItemElementName = ItemChoiceType3.CNPJ;
                        retorno.infNFe.dest.Item = doc;
                        Valido_CPFCNPJ = true;
                    }

                    documentoValido = valido;
                }
                // The client's CEP is cleaned in place, removing spaces, dashes and dots. This
                // lets the eight-character test below pass for formatted values.
                if (!string.IsNullOrEmpty(pedido.Cliente.CEP))
                {
                    pedido.Cliente.CEP = pedido.Cliente.CEP.Replace(" ", string.Empty).Replace("-", string.Empty).Replace(".", string.Empty);
                }
                // A missing house number is stored on the client as "SN".
                if (string.IsNullOrEmpty(pedido.Cliente.EnderecoNumero))
                {
                    pedido.Cliente.EnderecoNumero = "SN";
                }
                if (Valido_CPFCNPJ)
                {

                    // The address block is written only when every field is present and shaped as
                    // the schema needs. That means a seven-digit city code, a two-letter state and
                    // an eight-character CEP. If any of them fails, the recipient is sent without
                    // an address.
                    if (!string.IsNullOrEmpty(pedido.Cliente.Endereco)
                                               && !string.IsNullOrEmpty(pedido.Cliente.Bairro)
                                               && !string.IsNullOrEmpty(pedido.Cliente.Cidade)
                                               && pedido.Cliente.CodigoCidade != 0
                                               && pedido.Cliente.CodigoCidade.ToString().Length == 7
                                               && !string.IsNullOrEmpty(pedido.Cliente.UF)
                                               && pedido.Cliente.UF.Length == 2
                                               && !string.IsNullOrEmpty(pedido.Cliente.CEP)
                        && pedido.Cliente.CEP.Length == 8)
                    {

                        if (retorno.infNFe.dest != null)
                        {


                            retorno.infNFe.dest.enderDest = new TEndereco();
                            // The street is padded and then cut to exactly 60 characters, then
                            // trimmed. Shorter streets come back unchanged, and longer ones are
                            // capped.
                            retorno.infNFe.dest.enderDest.xLgr = pedido.Cliente.Endereco.Replace(Environment.NewLine, string.Empty).PadRight(60).Substring(0, 60).Trim();
                            retorno.infNFe.dest.enderDest.nro = (string.IsNullOrEmpty(pedido.Cliente.EnderecoNumero) ? "1" : pedido.Cliente.EnderecoNumero.Replace(Environment.NewLine, string.Empty)).Trim();
                            retorno.infNFe.dest.enderDest.xBairro = pedido.Cliente.Bairro.Trim();
                            retorno.infNFe.dest.enderDest.cMun = (pedido.Cliente.CodigoCidade == 0 ? empresa.CodigoCidade : pedido.Cliente.CodigoCidade).ToString().Trim();
                            retorno.infNFe.dest.enderDest.xMun = pedido.Cliente.Cidade.Trim();
                            retorno.infNFe.dest.enderDest.UF = (TUf)XmlController.getEnum(typeof(TUf), pedido.Cliente.UF);
                            retorno.infNFe.dest.enderDest.CEP = pedido.Cliente.CEP.Trim();
                            retorno.infNFe.dest.enderDest.xPais = "BRASIL";
                            retorno.infNFe.dest.enderDest.cPais = "1058";
                        }





                    }
                }


            }
            else
            {

                // Reached with a non-null client and document only when the client ID is 1. The
                // name here comes from NomeFantasia instead of RazaoSocial.
                if (pedido.Cliente != null && !string.IsNullOrEmpty(pedido.Cliente.CNPJ))
                {

                    var doc = pedido.Cliente.CNPJ.GetApenasNumeros();
                    string xNomeCliente;
                    xNomeCliente = pedido.Cliente.NomeFantasia != null ? pedido.Cliente.NomeFantasia.Replace(Environment.NewLine, string.Empty) : pedido.Cliente.NomeFantasia;
                    // A name that is empty, null or only whitespace becomes null, and the
                    // recipient is then sent without xNome. Longer names are cut to 59 characters.
                    if (!string.IsNullOrEmpty(xNomeCliente))
                    {
                        xNomeCliente = xNomeCliente.Trim();
                        if (xNomeCliente.Length == 0)
                        {
                            xNomeCliente = null;
                        }
                        else if (xNomeCliente.Length >= 60)
                        {
                            xNomeCliente = xNomeCliente.Substring(0, 59).Trim();
                        }
                    }
                    else
                    {
                        xNomeCliente = null;
                    }

                    // In the test environment the fixed notice replaces the name, even when it was
                    // null.
                    if (MireriaConfig.NFCe_TipoAmbiente.ToString() == "2")
                    {
                        xNomeCliente = "NF-E EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL";
                    }

                    // CPF and CNPJ validation runs only for domestic documents. A foreign-id order
                    // skips it and always gets a recipient.
                    if (!pedido.NFCe_TemIdEstrangeiro)
                    {

                        if (doc.Length == 11)
                        {
                            var valido = Util.ValidaFormato.CPF(doc);
                            if (valido) valido = doc.Count(x => x.ToString() == (doc.Substring(0, 1))) != 11;
                            if (valido)
                            {
                                retorno.infNFe.dest = new TNFeInfNFeDest();
                                retorno.infNFe.dest.xNome = xNomeCliente;
                                retorno.infNFe.dest.indIEDest = TNFeInfNFeDestIndIEDest.Item9;
                                retorno.infNFe.dest.ItemElementName = ItemChoiceType3.CPF;
                                retorno.infNFe.dest.Item = doc;
                            }
                            documentoValido = valido;
                        }
                        else if (doc.Length == 14)
                        {
                            var valido = Util.ValidaFormato.CNPJ(doc);
                            if (valido) valido = doc.Count(x => x.ToString() == (doc.Substring(0, 1))) != 14;
                            if (valido)
                            {
                                retorno.infNFe.dest = new TNFeInfNFeDest();
                                retorno.infNFe.dest.xNome = xNomeCliente;
                                retorno.infNFe.dest.indIEDest = TNFeInfNFeDestIndIEDest.Item9;
                                retorno.infNFe.dest.ItemElementName = ItemChoiceType3.CNPJ;
                                retorno.infNFe.dest.Item = doc;
                            }
                            documentoValido = valido;
                        }
                    }
                    // Foreign documents are sent unvalidated as idEstrangeiro from NFCe_Documento.
                    if (pedido.NFCe_TemIdEstrangeiro)
                    {
                        retorno.infNFe.dest = new TNFeInfNFeDest();
                        retorno.infNFe.dest.xNome = xNomeCliente;
                        retorno.infNFe.dest.indIEDest = TNFeInfNFeDestIndIEDest.Item9;
                        retorno.infNFe.dest.ItemElementName = ItemChoiceType3.idEstrangeiro;
                        retorno.infNFe.dest.Item = pedido.NFCe_Documento;
                        documentoValido = true;
                        // The client's CNPJ is overwritten with the foreign document, so the QR
                        // code built later carries that value.
                        pedido.Cliente.CNPJ = pedido.NFCe_Documento;
                    }
                }
            }

            // Running totals for the ICMS group are filled by the item loop and read when the
            // totals are built. Goods and services are kept apart because the ISSQN block reports
            // service PIS, COFINS and base separately.
            var detalhamento = new List<TNFeInfNFeDet>();
            var indice = 1;

            var valorDescontoTotal = 0M;
            var icmsTotalServico = 0M;
            var icmstotalDestaque = 0M;
            var baseCalculoIcms = 0M;
            var cofinstotal = 0M;
            var cofinsTotalServico = 0M;
            var pistotal = 0M;
            var pisTotalServico = 0M;
            var valorTotalDosProdutos = 0M;
            // Sums only the positive per-item discounts.
            var somatorioDosDescontosDosItens = pedido.Itens.Where(x => x.DescontoItem > 0).Select(x => x.DescontoItem).Sum();
            // Compares the order-level discount with the portion covered by the items. Any
            // non-zero remainder is pushed onto a single item so that the item discounts add up to
            // the order discount.
            var diferencaDesconto = pedido.DescontoValor - (pedido.DescontoItemValorTotal - somatorioDosDescontosDosItens);
            if (diferencaDesconto != 0)
            {
                // The remainder is first tried on a clone of the item with the largest
                // NFCe_ValorProd. This way, a result that would make its discount negative does
                // not change the real item.
                var itemVendaDesconto = (PedidoItem)pedido.Itens.OrderByDescending(x => x.NFCe_ValorProd).First().Clone();
                itemVendaDesconto.DescontoValorDiferenca += diferencaDesconto;
                // If the trial would go negative, the largest item's discount is cancelled, by
                // setting its difference to the negative of its discount. The remainder is then
                // recomputed, and a non-zero remainder goes to the last item whose discount
                // exceeds it.
                if (itemVendaDesconto.DescontoValor < 0)
                {
                    var descontoValor = pedido.Itens.OrderByDescending(x => x.NFCe_ValorProd).First().DescontoValor;
                    pedido.Itens.OrderByDescending(x => x.NFCe_ValorProd).First().DescontoValorDiferenca = -descontoValor;
                    diferencaDesconto = pedido.DescontoValor - pedido.DescontoItemValorTotal;
                    if (diferencaDesconto != 0)
                    {
                        // If no item has a discount larger than the new remainder, no item takes
                        // it.
                        var itens = pedido.Itens.Where(p => p.DescontoValor > 0 && p.DescontoValor > diferencaDesconto).ToList();
                        if (itens.Count() > 0)
                        {
                            itemVendaDesconto = itens.Last();
                            itemVendaDesconto.DescontoValorDiferenca = diferencaDesconto;
                        }
                    }
                }
                else
                {
                    // Normal case: the remainder is added directly to the largest item. For
                    // instance, a difference computed as 0.01 raises that item's discount
                    // difference by 0.01.
                    pedido.Itens.OrderByDescending(x => x.NFCe_ValorProd).First().DescontoValorDiferenca += diferencaDesconto;
                }
            }
            // Cancelled items are skipped. indice numbers only the emitted items, starting at 1
            // and counting up with no gaps.
            foreach (var item in pedido.Itens.Where(x => !x.Cancelado))
            {
                var desconto = item.NFCe_Desconto;
                // baseIcms holds the item's ICMS amount rounded to two places, not its base. It is
                // written as vICMS and summed into the total ICMS for goods outside regime 1.
                var baseIcms = Math.Round(item.NFCe_ValorICMS, 2);
                if (empresa.RegimeTributario != 1 && !item.Mercadoria.IsServico)
                    icmstotalDestaque += baseIcms;
                // Under regime 1 the goods' rate is zeroed on the Mercadoria object itself, so the
                // change stays on the loaded record.
                if (empresa.RegimeTributario == 1 && !item.Mercadoria.IsServico)
                {
                    item.Mercadoria.NFCe_Aliquota = 0;
                }
                var valorBaseICMS = 0M;
                // The ICMS base is kept only when the item's rate is non-zero. A zero rate
                // multiplies the base by 0.
                valorBaseICMS = Math.Round(item.NFCe_ValorBaseICMS * (item.NFCe_AliquotaItem == 0 ? 0 : 1), 2);
                // A negative discount lowers the invoice discount total but is not written on the
                // item. The item then carries no vDesc.
                if (desconto < 0)
                {
                    valorDescontoTotal += desconto;
                    desconto = 0;
                }

                valorDescontoTotal += desconto;
                // In the test environment only the first emitted item has its description
                // replaced.
                if (MireriaConfig.NFCe_TipoAmbiente == 2 && indice == 1)
                {
                    item.DescricaoItem = "NOTA FISCAL EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL";
                }
                string xprod = Caracteres.ReplaceCaracteres(item.DescricaoItem);
                // Product descriptions are cut to 120 characters after character replacement.
                var qCaracteresxProd = xprod.Length > 120 ? 120 : xprod.Length;
                var ncm = item.Mercadoria.NCM;

                // When the NCM does not have eight digits, a fixed code is used and the conversion
                // counter in MireriaConfig is incremented. The digit count is checked, but a valid
                // NCM is written as stored.
                if (!(ncm != null && ncm.GetApenasNumeros().Length == 8))
                {
                    ncm = "01019000";
                    MireriaConfig.NFCe_NcmQtdConversoes++;
                }

                var CFOP = item.NFCe_CFOPItem.ToString();

                var detalhamentoItemPedido = new TNFeInfNFeDet();
                detalhamentoItemPedido.prod = new TNFeInfNFeDetProd();
                // The item number follows emission order, and the product code is the goods ID.
                detalhamentoItemPedido.nItem = indice.ToString();
                detalhamentoItemPedido.prod.cProd = item.MercadoriaID.ToString();
                detalhamentoItemPedido.prod.xProd = xprod.Substring(0, qCaracteresxProd);
                // The barcode fields are sent empty.
                detalhamentoItemPedido.prod.cEAN = "";
                detalhamentoItemPedido.prod.cEANTrib = "";
                detalhamentoItemPedido.prod.NCM = ncm;
                detalhamentoItemPedido.prod.CFOP =
                    CFOP.ToString();

                // The extra-information text is built up in steps: the piece count first, then
                // barcode, size and colour when both size and colour are present (joined with a
                // space), and then NFCe_infAdprod.
                if (item.QuantidadePecas > 0) detalhamentoItemPedido.infAdProd = string.Format("{0} peças", item.QuantidadePecas);

                if (!string.IsNullOrEmpty(item.Tamanho) && !string.IsNullOrEmpty(item.Cor))
                {
                    var infAdicional = string.Format("Codigo barras: {0} Tamanho: {1} Cor: {2}", item.CodigoBarras, item.Tamanho, item.Cor);
                    detalhamentoItemPedido.infAdProd = string.IsNullOrEmpty(detalhamentoItemPedido.infAdProd) ? infAdicional : detalhamentoItemPedido.infAdProd + " " + infAdicional;
                }

                // A product code of this kind adds a fuel group. Its consumption state comes from
                // Enum.Parse of the company's UF, which needs an exact member name.
                if (!string.IsNullOrEmpty(item.Mercadoria.Comb_cProdANP))
                {
                    var generoComb = new TNFeInfNFeDetProdComb();
                    generoComb.cProdANP = item.Mercadoria.Comb_cProdANP;
                    generoComb.UFCons = (TUf)System.Enum.Parse(typeof(TUf), empresa.UF);
                    var listTemp = new List<object>();
                    listTemp.Add(generoComb);
                    if (detalhamentoItemPedido.prod.Items == null)
                        detalhamentoItemPedido.prod.Items = listTemp.ToArray();
                }

                // The item's own note is appended directly to the text built above, with no
                // separator. The whole text is then trimmed and capped at 500 characters; this cap
                // applies only when the note is present.
                if (!string.IsNullOrEmpty(item.NFCe_infAdprod))
                {
                    detalhamentoItemPedido.infAdProd =
                        string.IsNullOrEmpty(detalhamentoItemPedido.infAdProd) ?
                        item.NFCe_infAdprod : detalhamentoItemPedido.infAdProd + item.NFCe_infAdprod.Trim();
                    var aux = detalhamentoItemPedido.infAdProd.ToString().Trim();
                    aux = aux.Length > 500 ? aux.Substring(0, 500) : aux;
                    detalhamentoItemPedido.infAdProd = aux.Trim();
                }

                // For AliquotaCodigo "FF" a CEST is required. The code uses the goods' CCEST, then
                // the NCM lookup, then a fixed code, and the last two choices each increment the
                // CEST counter.
                if (item.Mercadoria.AliquotaCodigo == "FF")
                {

                    if (item.Mercadoria.CCEST != null)
                    {
                        detalhamentoItemPedido.prod.CEST = item.Mercadoria.CCEST;
                    }
                    else if (!string.IsNullOrEmpty(NcmCest.encontrarCest(item.Mercadoria.NCM)))
                    {

                        detalhamentoItemPedido.prod.CEST = NcmCest.encontrarCest(item.Mercadoria.NCM);
                        MireriaConfig.NFCe_CestQtdConversoes++;
                    }
                    else
                    {
                        detalhamentoItemPedido.prod.CEST = "2802100";
                        MireriaConfig.NFCe_CestQtdConversoes++;
                    }
                }
                else
                {
                    // For other codes a CEST is written only when the NCM lookup finds one. A
                    // CCEST stored on the goods still takes priority over the lookup.
                    if (!string.IsNullOrEmpty(NcmCest.encontrarCest(item.Mercadoria.NCM)))
                    {
                        if (item.Mercadoria.CCEST != null)
                        {
                            detalhamentoItemPedido.prod.CEST = item.Mercadoria.CCEST;
                        }
                        else
                        {
                            detalhamentoItemPedido.prod.CEST = NcmCest.encontrarCest(item.Mercadoria.NCM);
                            MireriaConfig.NFCe_CestQtdConversoes++;
                        }

                    }
                }

                // A missing unit becomes "UND", both for commercial use and for taxation.
                detalhamentoItemPedido.prod.uCom = string.IsNullOrEmpty(item.Mercadoria.Unidade) ? "UND" : item.Mercadoria.Unidade;
                // Decimal numbers are formatted and then have any comma turned into a dot, so the
                // XML uses a dot whatever the current culture is.
                detalhamentoItemPedido.prod.qCom = item.Quantidade.ToString("0.0000").Replace(",", ".");
                detalhamentoItemPedido.prod.vUnCom = item.PrecoBruto.ToString("0.0000").Replace(",", ".");
                detalhamentoItemPedido.prod.vProd = item.NFCe_ValorProd.ToString("0.00").Replace(",", ".");
                var vproduto = decimal.Parse(detalhamentoItemPedido.prod.vProd, CultureInfo.InvariantCulture);
                // The unit price is recomputed from the rounded product value, to ten decimals.
                // For example, vProd 10.00 with quantity 3 gives 3.3333333333. A zero quantity
                // makes this division fail.
                detalhamentoItemPedido.prod.vUnCom = (vproduto / item.Quantidade).ToString("0.0000000000").Replace(",", ".");
                if (!item.Mercadoria.IsServico) //Servicos conta apenas iss, cofins, pis
                {
                    valorTotalDosProdutos += vproduto;
                }
                detalhamentoItemPedido.prod.uTrib = string.IsNullOrEmpty(item.Mercadoria.Unidade) ? "UND" : item.Mercadoria.Unidade;
                detalhamentoItemPedido.prod.qTrib = item.Quantidade.ToString("0.0000").Replace(",", ".");
                detalhamentoItemPedido.prod.vUnTrib = item.PrecoBruto.ToString("0.0000").Replace(",", ".");
                // A discount is written only when positive. vOutro is written only when
                // ValorOutros is positive.
                if (desconto > 0)
                {
                    detalhamentoItemPedido.prod.vDesc = desconto.ToString("0.00").Replace(",", ".");
                }
                if (item.ValorOutros > 0)
                {
                    detalhamentoItemPedido.prod.vOutro = item.ValorOutros.ToString("0.00").Replace(",", ".");
                }
                // indTot 1 marks the item as counted in the invoice total.
                detalhamentoItemPedido.prod.indTot = TNFeInfNFeDetProdIndTot.Item1;
                var dadosListImposto = new List<object>();

                detalhamentoItemPedido.imposto = new TNFeInfNFeDetImposto();

                // vTotTrib carries the item's approximate tax amount; the order-level sum goes to
                // the totals.
                var vtotTrib = item.ValorTributos;
                detalhamentoItemPedido.imposto.vTotTrib = vtotTrib.ToString("0.00").Replace(",", ".");
                // Goods that are not "FF" get an ICMS group chosen by regime. Services get ISSQN
                // instead, and "FF" goods get CSOSN 500 or CST 60.
                if (!item.Mercadoria.IsServico && item.Mercadoria.AliquotaCodigo != "FF")
                {
                    if (empresa.RegimeTributario == 1)
                    {
                        var impostoMercadoria = new TNFeInfNFeDetImpostoICMS();
                        var icms102OuICMS40 = new TNFeInfNFeDetImpostoICMSICMSSN102();
                        string genero;

                        // Under regime 1 the CSOSN is chosen in order: Situacao "II" gives 300 in
                        // state RJ and 103 elsewhere, AliquotaCodigo "NN" gives 400, and anything
                        // else gives 102.
                        if (item.Situacao == "II")
                        {
                            if (empresa.UF == "RJ")
                            {
                                genero = "300";
                                icms102OuICMS40.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item300;
                            }
                            else
                            {
                                genero = "103";
                                icms102OuICMS40.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item103;
                            }
                        }
                        else if (item.Mercadoria.AliquotaCodigo == "NN")
                        {
                            genero = "400";
                            icms102OuICMS40.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item400;
                        }
                        else
                        {
                            genero = "102";
                            icms102OuICMS40.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item102;
                        }

                        impostoMercadoria.Item = icms102OuICMS40;
                        dadosListImposto.Add(impostoMercadoria);
                    }
                    else
                    {
                        // Under other regimes the choice is made in order: AliquotaCodigo "II"
                        // gives CST 40, Situacao "NN" gives CST 41, Mercadoria.CST 4 gives CST 20
                        // with base reduction, and the rest get CST 00.
                        if (item.Mercadoria.AliquotaCodigo == "II")
                        {
                            var impostoMercadoria = new TNFeInfNFeDetImpostoICMS();
                            var icms102OuICMS40 = new TNFeInfNFeDetImpostoICMSICMS40();
                            icms102OuICMS40.CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item40; //40 = isenção, 41 =  não tributada, 50 = suspenção, 51 =  diferimento, 60 = ICMS cobrado anteriormente por substituição, 70 = com redução da base de cálculo
                            icms102OuICMS40.orig = (Torig)XmlController.getEnum(typeof(Torig), item.Mercadoria.Origem.ToString()); //0 = Nacional, 1 =  estrangeira-importação direta. 2 = estrangeira- adquirida no mercado interno, 3 = nacional c/ conteúdo de importação acima de 40%, 4 = nacional produtos industriais de acordo com decreto 288/67, 5 = nacional c/ conteúdo de importação menor que 40%, 6 = estrangeira, importação direta, sem similar, 7 = estrangeira, adquirida no mercado interno, sem similar
                            icms102OuICMS40.motDesICMSSpecified = false;
                            impostoMercadoria.Item = icms102OuICMS40;
                            dadosListImposto.Add(impostoMercadoria);
                        }
                        else if (item.Situacao == "NN")
                        {
                            var impostoMercadoria = new TNFeInfNFeDetImpostoICMS();
                            var icms102OuICMS40 = new TNFeInfNFeDetImpostoICMSICMS40();
                            icms102OuICMS40.CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item41; //40 = isenção, 41 =  não tributada, 50 = suspenção, 51 =  diferimento, 60 = ICMS cobrado anteriormente por substituição, 70 = com redução da base de cálculo
                            icms102OuICMS40.orig = (Torig)XmlController.getEnum(typeof(Torig), item.Mercadoria.Origem.ToString()); //0 = Nacional, 1 =  estrangeira-importação direta. 2 = estrangeira- adquirida no mercado interno, 3 = nacional c/ conteúdo de importação acima de 40%, 4 = nacional produtos industriais de acordo com decreto 288/67, 5 = nacional c/ conteúdo de importação menor que 40%, 6 = estrangeira, importação direta, sem similar, 7 = estrangeira, adquirida no mercado interno, sem similar
                            icms102OuICMS40.motDesICMSSpecified = false;
                            impostoMercadoria.Item = icms102OuICMS40;
                            dadosListImposto.Add(impostoMercadoria);
                        }
                        else
                        {
                            // Only the CST 20 and CST 00 groups carry a base and a rate, and only
                            // they add their base to the invoice ICMS base.
                            if (item.Mercadoria.CST == 4) //reduzido
                            {
                                var impostoMercadoria = new TNFeInfNFeDetImpostoICMS();
                                var icms102OuICMS20 = new TNFeInfNFeDetImpostoICMSICMS20();
                                icms102OuICMS20.CST = TNFeInfNFeDetImpostoICMSICMS20CST.Item20;
                                icms102OuICMS20.orig = (Torig)XmlController.getEnum(typeof(Torig), item.Mercadoria.Origem.ToString());
                                icms102OuICMS20.modBC = (TNFeInfNFeDetImpostoICMSICMS20ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS20ModBC), item.Mercadoria.ModalidadeBaseICMS.ToString());
                                icms102OuICMS20.pRedBC = item.Mercadoria.PercentualReducaoBaseICMS.ToString("0.00").Replace(",", ".");
                                icms102OuICMS20.vBC = valorBaseICMS.ToString("0.00").Replace(",", ".");
                                icms102OuICMS20.pICMS = item.NFCe_AliquotaItem.ToString("0.00").Replace(",", ".");
                                icms102OuICMS20.vICMS = baseIcms.ToString("0.00").Replace(",", ".");
                                impostoMercadoria.Item = icms102OuICMS20;
                                dadosListImposto.Add(impostoMercadoria);
                                baseCalculoIcms += valorBaseICMS;
                            }
                            else
                            {
                                var impostoMercadoria = new TNFeInfNFeDetImpostoICMS();
                                var icms102OuICMS00 = new TNFeInfNFeDetImpostoICMSICMS00();
                                icms102OuICMS00.CST = TNFeInfNFeDetImpostoICMSICMS00CST.Item00;
                                icms102OuICMS00.orig = (Torig)XmlController.getEnum(typeof(Torig), item.Mercadoria.Origem.ToString());
                                icms102OuICMS00.modBC = (TNFeInfNFeDetImpostoICMSICMS00ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS00ModBC), item.Mercadoria.ModalidadeBaseICMS.ToString());
                                icms102OuICMS00.vBC = valorBaseICMS.ToString("0.00").Replace(",", ".");
                                icms102OuICMS00.pICMS = item.NFCe_AliquotaItem.ToString("0.00").Replace(",", ".");
                                icms102OuICMS00.vICMS = baseIcms.ToString("0.00").Replace(",", ".");
                                impostoMercadoria.Item = icms102OuICMS00;
                                dadosListImposto.Add(impostoMercadoria);
                                baseCalculoIcms += valorBaseICMS;
                            }
                        }
                    }
                }
                else if (item.Mercadoria.IsServico)
                {
                    // The service-list code is reduced to digits, a dot is inserted before the
                    // last two, and it is padded to five characters. For example, "701" becomes
                    // "7.01" and then "07.01".
                    var codigoRetorno = string.IsNullOrEmpty(item.Mercadoria.ItemListaServico) ? "" : item.Mercadoria.ItemListaServico;
                    if (!string.IsNullOrEmpty(codigoRetorno))
                    {
                        codigoRetorno = codigoRetorno.GetApenasNumeros();
                        if (codigoRetorno.IndexOf(".") == -1 && codigoRetorno.Length >= 2)
                        {
                            codigoRetorno = codigoRetorno.Insert(codigoRetorno.Length - 2, ".");
                        }
                        codigoRetorno = codigoRetorno.PadLeft(5, '0');
                    }

                    string valorBC = null;
                    if (valorBaseICMS == 0)
                    {
                        valorBC = valorBaseICMS.ToFormatoDecimal2NFe();
                    }
                    else
                    {
                        valorBC = valorBaseICMS.ToFormatoDecimal2NFe();
                    }

                    var impostoISSQN = new TNFeInfNFeDetImpostoISSQN();
                    impostoISSQN.cMun = empresa.CodigoCidade.ToString();
                    impostoISSQN.vBC = valorBC;
                    impostoISSQN.vAliq = item.NFCe_AliquotaItem.ToString("0.0000").Replace(",", ".");
                    impostoISSQN.vISSQN = baseIcms.ToFormatoDecimal2NFe();
                    // The dot is removed again before the enum lookup, so "07.01" is looked up as
                    // "0701".
                    var cListServ = codigoRetorno.Replace(".", string.Empty);
                    impostoISSQN.cListServ = (TCListServ)XmlController.getEnum(typeof(TCListServ), cListServ);
                    // The unconditional discount is the item discount, written only when positive.
                    if (item.NFCe_Desconto > 0) impostoISSQN.vDescIncond = item.NFCe_Desconto.ToFormatoDecimal2NFe();
                    impostoISSQN.cMunFG = empresa.CodigoCidade.ToString();
                    impostoISSQN.indISS = TNFeInfNFeDetImpostoISSQNIndISS.Item1;
                    impostoISSQN.cPais = "1058";
                    impostoISSQN.indIncentivo = TNFeInfNFeDetImpostoISSQNIndIncentivo.Item2;
                    dadosListImposto.Add(impostoISSQN);
                    // Service bases go into a separate sum that becomes the ISSQN total base, not
                    // the ICMS base.
                    icmsTotalServico += valorBaseICMS;
                }
                else
                {

                    // "FF" goods: regime 1 sends CSOSN 500 with only the origin. Other regimes
                    // send CST 60, with the item's base and ICMS value as the retained amounts,
                    // and add that base to the invoice ICMS base.
                    if (empresa.RegimeTributario == 1)
                    {
                        if (empresa.RegimeTributario != 1)
                            baseCalculoIcms += valorBaseICMS; //Soma da Base de Calculo

                        var impostoMercadoria = new TNFeInfNFeDetImpostoICMS();
                        var icms102OuICMS40 = new TNFeInfNFeDetImpostoICMSICMSSN500();
                        icms102OuICMS40.orig = (Torig)XmlController.getEnum(typeof(Torig), item.Mercadoria.Origem.ToString());
                        impostoMercadoria.Item = icms102OuICMS40;
                        dadosListImposto.Add(impostoMercadoria);
                    }
                    else
                    {
                        if (empresa.RegimeTributario != 1)
                            baseCalculoIcms += valorBaseICMS; //Soma da Base de Calculo

                        var impostoMercadoria = new TNFeInfNFeDetImpostoICMS();
                        var icms102OuICMS40 = new TNFeInfNFeDetImpostoICMSICMS60();
                        icms102OuICMS40.CST = TNFeInfNFeDetImpostoICMSICMS60CST.Item60;
                        icms102OuICMS40.orig = (Torig)XmlController.getEnum(typeof(Torig), item.Mercadoria.Origem.ToString());
                        icms102OuICMS40.vBCSTRet = valorBaseICMS.ToFormatoDecimal2NFe();
                        icms102OuICMS40.vICMSSTRet = baseIcms.ToFormatoDecimal2NFe();
                        impostoMercadoria.Item = icms102OuICMS40;
                        dadosListImposto.Add(impostoMercadoria);
                    }
                }

                // TipoPIS maps to the PIS/COFINS group: 1 and 2 use rate-based CST 01 and 02, 3
                // uses quantity-based CST 03, 10 and 11 use CST 99 and 49 in the "other" group,
                // and every other value goes to the non-taxed group.
                if (item.Mercadoria.TipoPIS == 1 || item.Mercadoria.TipoPIS == 2)
                {
                    detalhamentoItemPedido.imposto.PIS = new TNFeInfNFeDetImpostoPIS();
                    var pisAliqLote = new TNFeInfNFeDetImpostoPISPISAliq();

                    detalhamentoItemPedido.imposto.COFINS = new TNFeInfNFeDetImpostoCOFINS();
                    var cofinsAliqLote = new TNFeInfNFeDetImpostoCOFINSCOFINSAliq();

                    if (1 == item.Mercadoria.TipoPIS)
                    {
                        pisAliqLote.CST = TNFeInfNFeDetImpostoPISPISAliqCST.Item01;
                        cofinsAliqLote.CST = TNFeInfNFeDetImpostoCOFINSCOFINSAliqCST.Item01;
                    }
                    else
                    {
                        pisAliqLote.CST = TNFeInfNFeDetImpostoPISPISAliqCST.Item02;
                        cofinsAliqLote.CST = TNFeInfNFeDetImpostoCOFINSCOFINSAliqCST.Item02;
                    }

                    // Rate-based groups carry the PIS/COFINS base, the percentage and the computed
                    // value, all with two decimals.
                    pisAliqLote.vBC = item.NFCe_ValorBasePisCofins.ToString("0.00").Replace(",", ".");
                    pisAliqLote.pPIS = item.Mercadoria.PISAliq.ToString("0.00").Replace(",", ".");
                    pisAliqLote.vPIS = item.NFCe_ValorPis.ToString("0.00").Replace(",", ".");
                    detalhamentoItemPedido.imposto.PIS.Item = pisAliqLote;

                    cofinsAliqLote.vBC = item.NFCe_ValorBasePisCofins.ToString("0.00").Replace(",", ".");
                    cofinsAliqLote.pCOFINS = item.Mercadoria.COFINSAliq.ToString("0.00").Replace(",", ".");
                    cofinsAliqLote.vCOFINS = item.NFCe_ValorCofins.ToString("0.00").Replace(",",
                        ".");
                    detalhamentoItemPedido.imposto.COFINS.Item = cofinsAliqLote;

                    // PIS and COFINS amounts are summed separately for goods and services. Goods
                    // feed the ICMS totals, and services feed the ISSQN block.
                    if (!item.Mercadoria.IsServico)
                    {
                        pistotal += item.NFCe_ValorPis;
                        cofinstotal += item.NFCe_ValorCofins;
                    }
                    else
                    {
                        pisTotalServico += item.NFCe_ValorPis;
                        cofinsTotalServico += item.NFCe_ValorCofins;
                    }
                }

                else if (item.Mercadoria.TipoPIS == 3)
                {
                    // The quantity-based group uses the item quantity as its base and the goods'
                    // PIS and COFINS rates as per-unit amounts, written with four decimals.
                    detalhamentoItemPedido.imposto.PIS = new TNFeInfNFeDetImpostoPIS();
                    var pisQtde = new TNFeInfNFeDetImpostoPISPISQtde();
                    pisQtde.CST = TNFeInfNFeDetImpostoPISPISQtdeCST.Item03;
                    pisQtde.qBCProd = item.Quantidade.ToString("0.0000").Replace(",", ".");
                    pisQtde.vAliqProd = item.Mercadoria.PISAliq.ToString("0.0000").Replace(",", ".");
                    pisQtde.vPIS = item.NFCe_ValorPis.ToString("0.00").Replace(",", ".");
                    detalhamentoItemPedido.imposto.PIS.Item = pisQtde;
                    detalhamentoItemPedido.imposto.COFINS = new TNFeInfNFeDetImpostoCOFINS();
                    var cofinsQtde = new TNFeInfNFeDetImpostoCOFINSCOFINSQtde();
                    cofinsQtde.CST = TNFeInfNFeDetImpostoCOFINSCOFINSQtdeCST.Item03;
                    cofinsQtde.qBCProd = item.Quantidade.ToString("0.0000").Replace(",", ".");
                    cofinsQtde.vAliqProd = item.Mercadoria.COFINSAliq.ToString("0.0000").Replace(",", ".");
                    cofinsQtde.vCOFINS = item.NFCe_ValorCofins.ToString("0.00").Replace(",", ".");
                    detalhamentoItemPedido.imposto.COFINS.Item = cofinsQtde;

                    if (!item.Mercadoria.IsServico)
                    {
                        pistotal += item.NFCe_ValorPis;
                        cofinstotal += item.NFCe_ValorCofins;
                    }
                    else
                    {
                        pisTotalServico += item.NFCe_ValorPis;
                        cofinsTotalServico += item.NFCe_ValorCofins;
                    }
                }
                else if (item.Mercadoria.TipoPIS == 10 || item.Mercadoria.TipoPIS == 11)
                {
                    detalhamentoItemPedido.imposto.PIS = new TNFeInfNFeDetImpostoPIS();
                    var pisOutr = new TNFeInfNFeDetImpostoPISPISOutr();
                    detalhamentoItemPedido.imposto.COFINS = new TNFeInfNFeDetImpostoCOFINS();
                    var cofinsOutr = new TNFeInfNFeDetImpostoCOFINSCOFINSOutr();
                    if (item.Mercadoria.TipoPIS == 10)
                    {
                        pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item99;
                        cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item99;
                    }
                    else
                    {
                        pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item49;
                        cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item49;
                    }

                    // The "other" group needs parallel arrays: each entry in ItemsElementName
                    // names the element that the Items value at the same index becomes. Here that
                    // is base first, then percentage.
                    pisOutr.ItemsElementName = new ItemsChoiceType1[2];
                    pisOutr.ItemsElementName[0] = ItemsChoiceType1.vBC;
                    pisOutr.ItemsElementName[1] = ItemsChoiceType1.pPIS;
                    pisOutr.Items = new string[2];
                    pisOutr.Items[0] = item.NFCe_ValorBasePisCofins.ToString("0.00").Replace(",", ".");
                    pisOutr.Items[1] = item.Mercadoria.PISAliq.ToString("0.00").Replace(",", ".");
                    pisOutr.vPIS = item.NFCe_ValorPis.ToString("0.00").Replace(",", ".");

                    cofinsOutr.ItemsElementName = new ItemsChoiceType3[2];
                    cofinsOutr.ItemsElementName[0] = ItemsChoiceType3.vBC;
                    cofinsOutr.ItemsElementName[1] = ItemsChoiceType3.pCOFINS;
                    cofinsOutr.Items = new string[2];
                    cofinsOutr.Items[0] = item.NFCe_ValorBasePisCofins.ToString("0.00").Replace(",", ".");
                    cofinsOutr.Items[1] = item.Mercadoria.COFINSAliq.ToString("0.00").Replace(",", ".");
                    cofinsOutr.vCOFINS = item.NFCe_ValorCofins.ToString("0.00").Replace(",", ".");
                    detalhamentoItemPedido.imposto.PIS.Item = pisOutr;
                    detalhamentoItemPedido.imposto.COFINS.Item = cofinsOutr;

                    if (!item.Mercadoria.IsServico)
                    {
                        pistotal += item.NFCe_ValorPis;
                        cofinstotal += item.NFCe_ValorCofins;
                    }
                    else
                    {
                        pisTotalServico += item.NFCe_ValorPis;
                        cofinsTotalServico += item.NFCe_ValorCofins;
                    }
                }
                else
                {
                    // The non-taxed groups add nothing to the PIS or COFINS totals.
                    detalhamentoItemPedido.imposto.PIS = new TNFeInfNFeDetImpostoPIS();
                    var pisNT = new TNFeInfNFeDetImpostoPISPISNT();
                    detalhamentoItemPedido.imposto.COFINS = new TNFeInfNFeDetImpostoCOFINS();
                    var cofinsNT = new TNFeInfNFeDetImpostoCOFINSCOFINSNT();

                    // TipoPIS values are not equal to the CST codes: 8 maps to 05, 5 to 06, 6 to
                    // 07 and 7 to 08. A value with no case leaves the CST as a new object holds
                    // it.
                    switch (item.Mercadoria.TipoPIS)
                    {

                        case 4:
                            pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item04;
                            cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item04;
                            break;
                        case 8:
                            pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item05;
                            cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item05;
                            break;
                        case 5:
                            pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item06;
                            cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item06;
                            break;
                        case 6:
                            pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item07;
                            cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item07;
                            break;
                        case 7:
                            pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item08;
                            cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item08;
                            break;
                        case 9:
                            pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item09;
                            cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item09;
                            break;
                    }

                    detalhamentoItemPedido.imposto.PIS.Item = pisNT;
                    detalhamentoItemPedido.imposto.COFINS.Item = cofinsNT;
                }

                // The ICMS or ISSQN group collected above becomes the item's tax choice element.
                detalhamentoItemPedido.imposto.Items = dadosListImposto.ToArray();

                detalhamento.Add(detalhamentoItemPedido);
                indice = indice + 1;
            }

            var totalValorOutros = pedido.Itens.Select(x => x.ValorOutros).Sum();

            retorno.infNFe.det = detalhamento.ToArray();
            var total = new TNFeInfNFeTotal();
            var icmsTotal = new TNFeInfNFeTotalICMSTot();
            // Invoice totals come from the loop sums. vBC holds only bases from ICMS groups, and
            // vProd counts goods only.
            icmsTotal.vBC = baseCalculoIcms.ToFormatoDecimal2NFe();
            // vICMS is the ICMS sum for goods outside regime 1, rounded again to two places.
            icmsTotal.vICMS = Math.Round(icmstotalDestaque, 2).ToFormatoDecimal2NFe();
            // Fields the sale never uses are set to zero in one chained assignment.
            icmsTotal.vICMSDeson = icmsTotal.vBCST = icmsTotal.vST = icmsTotal.vIPI = icmsTotal.vII = icmsTotal.vSeg = icmsTotal.vFrete = "0.00";
            icmsTotal.vProd = valorTotalDosProdutos.ToFormatoDecimal2NFe();
            icmsTotal.vDesc = valorDescontoTotal.ToFormatoDecimal2NFe();
            icmsTotal.vOutro = totalValorOutros.ToFormatoDecimal2NFe();
            icmsTotal.vPIS = pistotal.ToFormatoDecimal2NFe();
            icmsTotal.vCOFINS = cofinstotal.ToFormatoDecimal2NFe();
            // The invoice total is the order's ValorTotal and is also stored back as NFCe_vNF.
            icmsTotal.vNF = pedido.ValorTotal.ToFormatoDecimal2NFe();
            pedido.NFCe_vNF = pedido.ValorTotal;
            //Totalizador para informar ao consumidor
            icmsTotal.vTotTrib = pedido.ValorTributos.ToFormatoDecimal2NFe();
            retorno.infNFe.total = total;
            total.ICMSTot = icmsTotal;
            // The service totals block is added only when the order has ISS-taxed value. Each of
            // its amounts is written only when positive.
            if (pedido.ValorProdISS > 0)
            {
                //ISS
                var ISSqtotServico = pedido.ValorProdISS.ToFormatoDecimal2NFe();
                var ISSqtotBC = icmsTotalServico.ToFormatoDecimal2NFe();
                var ISSqtotValor = pedido.ValorISS.ToFormatoDecimal2NFe();
                var ISSqtotVdescIncond = pedido.ValorISSDescontoIncondicionado.ToFormatoDecimal2NFe();
                var ISSqtotCOFINS = cofinsTotalServico.ToFormatoDecimal2NFe();
                var ISSqtotPIS = pisTotalServico.ToFormatoDecimal2NFe();
                var ISSqtot = new TNFeInfNFeTotalISSQNtot();

                if (Convert.ToDecimal(ISSqtotServico) > 0)
                    ISSqtot.vServ = ISSqtotServico;
                if (Convert.ToDecimal(ISSqtotBC) > 0)
                    ISSqtot.vBC = ISSqtotBC;
                if (Convert.ToDecimal(ISSqtotValor) > 0)
                    ISSqtot.vISS = ISSqtotValor;
                if (Convert.ToDecimal(ISSqtotPIS) > 0)
                    ISSqtot.vPIS = ISSqtotPIS;
                if (Convert.ToDecimal(ISSqtotCOFINS) > 0)
                    ISSqtot.vCOFINS = ISSqtotCOFINS;
                // The competence date is the current date when the XML is built.
                ISSqtot.dCompet = DateTime.Now.ToString("yyyy-MM-dd");
                if (Convert.ToDecimal(ISSqtotVdescIncond) > 0)
                    ISSqtot.vDescIncond = ISSqtotVdescIncond;
                ISSqtot.cRegTrib = TNFeInfNFeTotalISSQNtotCRegTrib.Item1;
                total.ISSQNtot = ISSqtot;
            }

            var pedidoPagamento = new List<TNFeInfNFePag>();
            retorno.infNFe.transp = new TNFeInfNFeTransp();
            // The freight mode is the fixed code 9.
            retorno.infNFe.transp.modFrete = (TNFeInfNFeTranspModFrete)XmlController.getEnum(typeof(TNFeInfNFeTranspModFrete), "9");

            var_xml.AppendLine("X|9");


            var indiceFormaPagamento = 0;
            // One payment entry is added per order payment, in the same order.
            for (; indiceFormaPagamento < pedido.Pagamentos.Count; indiceFormaPagamento++)
            {
                var pg = new TNFeInfNFePag();
                // A payment without a Tag gets a new FormaPagamento with tPag "01". It is stored
                // back on the payment, so later reads and later calls see it.
                if (pedido.Pagamentos[indiceFormaPagamento].Tag == null)
                {
                    var TagDigitada = new FormaPagamento();
                    TagDigitada.NFCe_tPag = "01";
                    pedido.Pagamentos[indiceFormaPagamento].Tag = TagDigitada;
                }
                
                    var genero = ((FormaPagamento)pedido.Pagamentos[indiceFormaPagamento].Tag).NFCe_tPag;
                    pg.tPag = (TNFeInfNFePagTPag)XmlController.getEnum(typeof(TNFeInfNFePagTPag), genero);
                

                // tPag "01" and any other code except "03" write only the amount. "03" also builds
                // the card group.
                if( pedido.Pagamentos[indiceFormaPagamento].Tag != null && ((FormaPagamento)pedido.Pagamentos[indiceFormaPagamento].Tag).NFCe_tPag == "01")
                {
                    //dinheiro
                    pg.vPag = pedido.Pagamentos[indiceFormaPagamento].ValorPago.ToFormatoDecimal2NFe();

                }
                else if( pedido.Pagamentos[indiceFormaPagamento].Tag != null && ((FormaPagamento)pedido.Pagamentos[indiceFormaPagamento].Tag).NFCe_tPag == "03")
                {
                    //Cartao de crédito
                    pg.vPag = pedido.Pagamentos[indiceFormaPagamento].ValorPago.ToFormatoDecimal2NFe();

                    var tipoIntegracao = pedido.Pagamentos[indiceFormaPagamento].TpIntegra;
                    var rede = pedido.Pagamentos[indiceFormaPagamento].Rede;
                    string cnpjRede;



                    // The network CNPJ comes from the payment when it has one, otherwise from the
                    // lookup by network name.
                    if (string.IsNullOrEmpty(pedido.Pagamentos[indiceFormaPagamento].CNPJRedeAutorizadoraCartao))
                    {
                        cnpjRede = GetCNPJRede(pedido.Pagamentos[indiceFormaPagamento].Rede);
                    }
                    else
                    {
                        cnpjRede = pedido.Pagamentos[indiceFormaPagamento].CNPJRedeAutorizadoraCartao;
                    }

                    // If nothing is found, the first TEF transaction's brand is tried, then the
                    // configured acquirer CNPJ, reduced to digits.
                    if (cnpjRede == null)
                    {
                        if (pedido.TransacoesTefOn != null && pedido.TransacoesTefOn.Count > 0)
                        {
                            cnpjRede = GetCNPJRede(pedido.TransacoesTefOn[0].Bandeira);
                        }
                    }
                    if (cnpjRede == null)
                    {
                        cnpjRede = MireriaConfig.TEF_CredenciadoraCNPJ.GetApenasNumeros();
                    }

                    #region Veio no XSD para atender o caso de NFC-e que teve erro de comunicação
                    //1=Pagamento integrado com o sistema de automação da empresa Ex.: equipamento TEF, Comercio Eletrônico;
                    //2= Pagamento não integrado com o sistema de automação da empresa Ex.: equipamento POS;
                    //Obs:  Integração PagSeguro -> deverá ser utilizado o valor 2 .Não integrado, pois o sistema de automação NÃO 
                    //SERÁ RESPONSÁVEL pela confirmação das transações de crédito e/ou débito com a operadora de cartão de crédito/débito.
                    //Não deverão ser abertos outros motivos de integração.
                    #endregion
                    if (tipoIntegracao > 0 && !string.IsNullOrEmpty(cnpjRede))
                    {
                        // An integration type stored on the payment is used as given. The network
                        // CNPJ, brand and authorisation code are added only when a document number
                        // exists.
                        pg.card = new TNFeInfNFePagCard();
                        pg.card.tpIntegra = (TNFeInfNFePagCardTpIntegra)XmlController.getEnum(typeof(TNFeInfNFePagCardTpIntegra), tipoIntegracao.ToString());
                        pg.card.tpIntegraSpecified = true;
                        if (!string.IsNullOrEmpty(pedido.Pagamentos[indiceFormaPagamento].NumeroDocumento))
                        {
                            pg.card.CNPJ = cnpjRede;
                            if (pedido.Pagamentos[indiceFormaPagamento].NomeCartao != null)
                            {
                                // The brand code is formatted with two digits, so GetTBand's 1
                                // becomes "01" before the lookup.
                                pg.card.tBand = (TNFeInfNFePagCardTBand)XmlController.getEnum(typeof(TNFeInfNFePagCardTBand), GetTBand(pedido.Pagamentos[indiceFormaPagamento].NomeCartao).ToString("00"));
                                pg.card.tBandSpecified = true;
                            }
                            pg.card.cAut = pedido.Pagamentos[indiceFormaPagamento].NumeroDocumento == null ? string.Empty : pedido.Pagamentos[indiceFormaPagamento].NumeroDocumento.Trim();
                        }
                    }
                    else if (!string.IsNullOrEmpty(cnpjRede))
                    {
                        //TAG definido na popup pagamento, TRUE = pagamento automatico, FALSE = não foi integrado (POS)
                        if (((FormaPagamento)pedido.Pagamentos[indiceFormaPagamento].Tag).PDV_TEF && pedido.Pagamentos[indiceFormaPagamento].NumeroDocumento != null)
                        {
                            // Without a stored integration type, 1 is used when the payment form
                            // is marked as TEF and a document number exists, otherwise 2.
                            tipoIntegracao = 1;
                        }
                        else
                        {
                            tipoIntegracao = 2;
                        }

                        pg.card = new TNFeInfNFePagCard();
                        pg.card.tpIntegra = (TNFeInfNFePagCardTpIntegra)XmlController.getEnum(typeof(TNFeInfNFePagCardTpIntegra), tipoIntegracao.ToString());
                        pg.card.CNPJ = cnpjRede;
                        if (pedido.Pagamentos[indiceFormaPagamento].NomeCartao != null)
                        {
                            pg.card.tBand = (TNFeInfNFePagCardTBand)XmlController.getEnum(typeof(TNFeInfNFePagCardTBand), GetTBand(pedido.Pagamentos[indiceFormaPagamento].NomeCartao).ToString("00"));
                        }

                        if (!string.IsNullOrEmpty(pedido.Pagamentos[indiceFormaPagamento].NumeroDocumento))
                        {
                            pg.card.cAut = pedido.Pagamentos[indiceFormaPagamento].NumeroDocumento;
                        }
                    }
                    else
                    {
                        // With no network CNPJ, the card group carries only the integration type.
                        // It defaults to 2 when the payment had none.
                        if (tipoIntegracao == 0)
                        {
                            tipoIntegracao = 2;
                        }

                        pg.card = new TNFeInfNFePagCard();
                        pg.card.tpIntegra = (TNFeInfNFePagCardTpIntegra)XmlController.getEnum(typeof(TNFeInfNFePagCardTpIntegra), tipoIntegracao.ToString());

                    }
                }
                else
                {
                    pg.vPag = pedido.Pagamentos[indiceFormaPagamento].ValorPago.ToFormatoDecimal2NFe();
                }
                pedidoPagamento.Add(pg);
            }

            retorno.infNFe.pag = pedidoPagamento.ToArray();
            // A null message becomes empty. The note is then cleaned of special characters and
            // line breaks, and infCpl is set only when text remains.
            if (pedido.Mensagem == null)
            {
                pedido.Mensagem = string.Empty;
            }

            retorno.infNFe.infAdic = new TNFeInfNFeInfAdic();

            string infComplFiscNFo;

            infComplFiscNFo = Caracteres.ReplaceCaracteres(pedido.Mensagem);

            infComplFiscNFo = infComplFiscNFo.Trim().Replace(Environment.NewLine, string.Empty);

            if (!string.IsNullOrEmpty(infComplFiscNFo))
            {
                retorno.infNFe.infAdic.infCpl = infComplFiscNFo;
            }


            XmlDocument Doc;
            string Uri;
            X509Certificate2 cert;

            try
            {

                // The invoice is serialised before signing. The signature references the infNFe
                // element through its Id.
                Doc = XmlController.CreateXmlDoc(retorno, true);
                Uri = "#" + retorno.infNFe.Id;
                cert = MireriaConfig.NFCe_X509Certificado;

                // AssinarXml returns the signature XML, which is deserialised into SignatureType
                // and attached to the invoice object.
                retorno.Signature = (SignatureType)XmlController.CreateObject(XmlController.AssinarXml(Doc, Uri, cert).OuterXml, new SignatureType());
            }
            catch (System.Security.Cryptography.CryptographicException ex)
            {
                // Two operating-system messages about the certificate device are turned into an
                // instruction to reinsert the device and enter the PIN again. Other cryptographic
                // errors pass through.
                if (ex.Message.ToString().Contains("O cartão inteligente foi removido"))
                {
                    throw (new Exception("O certificado devera ser reiniciado. Retire o certificado. Aguarde o LED terminar de piscar. Recoloque o certificado e informe o PIN novamente."));
                }
                if (ex.Message.ToString().Contains("O conjunto de chaves não está definido"))
                {
                    throw (new Exception("O certificado devera ser reiniciado. Retire o certificado. Aguarde o LED terminar de piscar. Recoloque o certificado e informe o PIN novamente."));
                }
                throw ex;
            }
            catch (Exception ex)
            {
                throw ex;
            }

            var digVal = string.Empty;
            if (retorno.Signature != null)
            {
                // The digest of the signed content, in Base64, is needed by the QR code. This is
                // why the supplement is built only after signing.
                digVal = Convert.ToBase64String(retorno.Signature.SignedInfo.Reference.DigestValue);
            }

            retorno.infNFeSupl = new TNFeInfNFeSupl();
            var uf = MireriaConfig.NFCe_UF;
            // For the QR code the key is computed again, with the state code of the configured UF
            // and the company's CNPJ. Model 65 and the order's series and number are the same as
            // before.
            var chaveAcesso = GetChaveAcesso(SettingsManager.GetCodigoUf(uf), dhEmi, empresa.CNPJ, "65", pedido.NFCe_Serie, pedido.NFCe_NRO, pedido.NFCe_TipoEmissao);

            // The QR-code text combines the key, environment, emission time, total, ICMS total and
            // digest with the CSC id and token. The recipient document is included only when
            // documentoValido is set.
            retorno.infNFeSupl.qrCodeCDATA = XmlController.getQRCodeHashCDATA(SettingsManager.GetCodigoUf(uf),
                                                                               chaveAcesso,
                                                                           MireriaConfig.NFCe_TipoAmbiente.ToString(),
                                                                               retorno.infNFe.ide.dhEmi,
                                                                               retorno.infNFe.total.ICMSTot.vNF,
                                                                               retorno.infNFe.total.ICMSTot.vICMS,
                                                                               digVal,
                                                                           MireriaConfig.NFCe_OrdemCSC,
                                                                           MireriaConfig.NFCe_CSC,
                                                                               documentoValido ? pedido.Cliente.CNPJ : string.Empty, "100");

            // The single signed invoice goes into the envelope, which is then serialised again.
            envioNFe.NFe = new List<TNFe> { retorno }.ToArray();
            XmlNode docEnvio = XmlController.CreateXmlDoc(envioNFe, true);

            // The key is stored on the order, where CriarSolicitacaoCancelamento later reads it.
            pedido.NFCe_Chave = chave;

            // The envelope is reloaded into a fresh XmlDocument so that an xmlns attribute with
            // the portal namespace can be added to the first NFe element.
            var d = new XmlDocument();
            d.LoadXml(docEnvio.OuterXml);
            var namespaceAttribute = d.CreateAttribute("xmlns");
            namespaceAttribute.Value = "http://www.portalfiscal.inf.br/nfe";
            d.GetElementsByTagName("NFe")[0].Attributes.Append(namespaceAttribute);

            docEnvio = d;
            return docEnvio;
        }

        /// <summary>
        /// Builds the 43 digits, then appends the check digit, for 44 in total. The parts are:
        /// state code (2), year and month (4), document (14), model (2), series (3), number (9),
        /// emission type (1) and random code (8). cUF must be two characters, and dhEmissao must
        /// start with "yyyy-MM".
        /// </summary>
        public string GetChaveAcesso(string cUF, string dhEmissao, string cpfOuCnpj, string modelo, string serie, int numero, int tipoEmissao)
        {
            string result;
            int numeroAleatorio = GerarCodigoNumerico(numero);
            // Characters 2-3 of the emission text hold the year without century, and characters
            // 5-6 hold the month.
            result = cUF.ToString() + dhEmissao.Substring(2, 2) + dhEmissao.Substring(5, 2);
            // The document is padded with zeros to 14 digits. The leading "0" makes an empty
            // document parse as 0, which gives fourteen zeros.
            result += Convert.ToInt64("0" + cpfOuCnpj).ToString("00000000000000");
            result += Convert.ToInt32(modelo).ToString("00");                                                        //modelo 
            // Series, number and emission type are padded to fixed widths. An oversized value
            // lengthens the key, and GerarDigito then rejects it.
            result += (Convert.ToInt32(serie).ToString("000") +
                      numero.ToString("000000000") +
                      tipoEmissao.ToString("0") +
                      numeroAleatorio.ToString("00000000"));
            // The check digit is computed over the 43 digits built so far.
            result += GerarDigito(result).ToString();
            return result;
        }

        /// <summary>
        /// Returns an eight-digit random code that depends only on numeroNF, so repeated calls for
        /// the same invoice number give the same value.
        /// </summary>
        public int GerarCodigoNumerico(int numeroNF)
        {
            int retorno = 0;
            while (retorno == 0)
            {
                // Seeding Random with the invoice number makes the sequence reproducible. Next(1,
                // 99999999) returns at least 1, so the loop ends after one pass.
                Random rand = new Random(numeroNF);
                retorno = Convert.ToInt32(rand.Next(1, 99999999).ToString("00000000"));
            }
            return retorno;
        }

        /// <summary>
        /// Computes the key's mod-11 check digit. An optional "NFe" prefix is removed first, and
        /// exactly 43 characters are required.
        /// </summary>
        public int GerarDigito(string chave)
        {
            chave = chave.Replace("NFe", "");
            if (chave.Length != 43)
            {
                throw new Exception(string.Format("Erro na composição da chave [{0}] para obter o DV", chave));
            }
            int soma;
            int mod = 0;
            int resultado = -1;
            try
            {
                soma = 0;
                // Each digit is multiplied by the digit at the same position in the weight string,
                // and the products are summed.
                for (int i = 0; i < 43; i++)
                    soma += (Convert.ToInt32(chave.Substring(i, 1)) * Convert.ToInt32("4329876543298765432987654329876543298765432".Substring(i, 1)));

                // A remainder of 0 or 1 gives digit 0, and any other remainder r gives 11 - r. For
                // example, a sum of 100 leaves remainder 1, which gives 0.
                resultado = 11 - (soma % 11);
                if ((soma % 11) < 2)
                resultado = 0;
            }
            catch
            {
                // A non-digit character makes the conversion throw. That is reported as a
                // calculation error naming the key.
                resultado = -1;
            }
            if (resultado == -1) throw new Exception(string.Format("Erro no cálculo do DV da chave [{0}]", chave));
            return resultado;
        }
        /// <summary>
        /// Writes an authorised-invoice file. The invoice is rebuilt with CriarArquivoEnvio and
        /// paired with an authorisation protocol supplied by the caller. The rebuild repeats all of
        /// the builder's writes to the order and to the counters.
        /// </summary>
        public void TestarRecuperacao(Pedido pedido, Empresa empresa, TProtNFe protNFe)
        {
            try
            {
                System.Xml.XmlNode node = CriarArquivoEnvio(pedido, empresa, true);
                TNfeProc retorno = new TNfeProc();
                // The envelope is turned back into objects so the first invoice can be placed in a
                // TNfeProc next to the protocol.
                TEnviNFe envioNFe = (TEnviNFe)XmlController.CreateObject(node.OuterXml, new TEnviNFe());
                retorno.NFe = envioNFe.NFe[0];
                retorno.protNFe = protNFe;

                // The folder is chosen by the emission date in the invoice. Its layout is
                // PastaCNPJ\Enviado\Autorizados\year\month\day, with two-digit month and day.
                DateTime dtEmissao = DateTime.Parse(retorno.NFe.infNFe.ide.dhEmi);
                var pastaArquivosAuto = System.IO.Path.Combine(MireriaConfig.NFCe_PastaCNPJ + "\\Enviado\\Autorizados");
                var pastaArquivosAutoAno = System.IO.Path.Combine(pastaArquivosAuto, dtEmissao.Year.ToString());
                var pastaArquivosAutoAnoMes = System.IO.Path.Combine(pastaArquivosAutoAno, dtEmissao.Month.ToString("00"));
                var pastaArquivosAutoAnoMesDia = System.IO.Path.Combine(pastaArquivosAutoAnoMes, dtEmissao.Day.ToString("00"));
                // The default XML declaration is replaced with one that states UTF-8.
                string caminho = "<?xml version=\"1.0\" encoding=\"UTF-8\"?>" + XmlController.CreateXML(retorno, true).Replace("<?xml version=\"1.0\"?>", String.Empty);
                // The nfeProc tag gets a versao attribute, inserted as text before its namespace.
                caminho = caminho.Replace("<nfeProc xmlns=\"http://www.portalfiscal.inf.br/nfe\">", "<nfeProc versao=\"3.10\" xmlns=\"http://www.portalfiscal.inf.br/nfe\">");
                // The file name is the 44-digit key followed by "-procNFe".
                XmlController.CreateXmlFile(caminho, System.IO.Path.Combine(pastaArquivosAuto, pastaArquivosAutoAnoMesDia),
                    retorno.NFe.infNFe.Id.Replace("NFe", "") + "-procNFe", false);

            }
            catch (Exception ex)
            {
                // Errors are logged and then rethrown to the caller.
                Log.Main(ex);
                throw ex;
            }

        }

        /// <summary>
        /// Maps a card name to a brand code by case-insensitive substring. The tests run in order,
        /// so the first match wins, and a name matching none gives 99.
        /// </summary>
        private int GetTBand(string valor)
        {
            int tBand;
            if (valor.ToLower().Contains("visa"))
            {
                tBand = 1;
            }
            else if (valor.ToLower().Contains("mastercard"))
            {
                tBand = 2;
            }
            else if (valor.ToLower().Contains("express"))
            {
                tBand = 3;
            }
            else tBand = 99;
            return tBand;
        }

        /// <summary>
        /// Maps an exact, case-sensitive network name to a 14-digit CNPJ. Unknown names, and the
        /// listed names that return null, leave the caller to use its fallbacks.
        /// </summary>
        public static string GetCNPJRede(string param)
        {
            //inicio da leitura do site http://www.nfce.ms.gov.br/resources/nfce/downloads/listredes.pdf


            if      (param == "GETNET") return "10440482000154";
            else if (param == "AMEX") return "58503129000100";
            else if (param == "BANESCARD") return "27054261000140";
            else if (param == "BANRISUL") return null; //PDV não envia
            else if (param == "BIN") return null; //PDV Não envia
            else if (param == "CIELO") return "01027058000191";
            else if (param == "ELAVON") return "12592831000189";
            else if (param == "REDEBASE") return "05953950000154";
            else if (param == "REDECARD") return "01425787000104";
            else if (param == "SERASA") return "62173620000180"; //PDV não envia -> RJ
            else if (param == "TECBAN") return "51427102000129";
            else if (param == "TELEDATA") return null; //PDV não envia
            else if (param == "VALECARD") return "10575350000130";
            else if (param == "VISANET") return "01027058000191";
            else if (param == "STONE") return "16501555000157";
            else return null;
            //fim da leitura do site http://www.nfce.ms.gov.br/resources/nfce/downloads/listredes.pdf

        }

        /// <summary>
        /// Builds a signed cancellation event (type 110111) for an invoice already authorised. It
        /// uses the key and protocol stored on the order, and the order must already hold both.
        /// </summary>
        public XmlNode CriarSolicitacaoCancelamento(Pedido pedido)
        {
            try
            {
                var chave = pedido.NFCe_Chave;
                var protocolo = pedido.NFCe_Protocolo;
                // The issuing body is the state code of the configured UF, not the company's city
                // code.
                var cUF = SettingsManager.GetCodigoUf(MireriaConfig.NFCe_UF);
                var CNPJ = MireriaConfig.NFCe_CNPJ;
                var tpEvento = "110111";
                var vers_nfe = "1.00";
                pedido.NFCe_tpAmb = MireriaConfig.NFCe_TipoAmbiente.ToString();

                var envioEvento = new TEnvEvento();
                envioEvento.idLote = "1";
                envioEvento.versao = vers_nfe;

                XmlNode doc;

                var evento = new TEvento();
                evento.versao = vers_nfe;

                evento.infEvento = new TEventoInfEvento();
                // The event Id joins "ID", the event type, the 44-digit key and sequence "01",
                // which gives 54 characters. The sequence matches nSeqEvento "1" below.
                evento.infEvento.Id = "ID" + tpEvento + chave + "01";
                // The state code is looked up by member name. A code of 12, for example, parses
                // the member "Item12".
                evento.infEvento.cOrgao = (TCOrgaoIBGE)Enum.Parse(typeof(TCOrgaoIBGE), "Item" + cUF);
                // The environment number is reduced by one before parsing. Environment 1 therefore
                // selects the enum value 0, and environment 2 selects 1.
                evento.infEvento.tpAmb = (NFeManager.API.v1.Models.XSD.EventoCanc.TAmb)Enum.Parse(typeof(NFeManager.API.v1.Models.XSD.EventoCanc.TAmb), (MireriaConfig.NFCe_TipoAmbiente - 1).ToString());
                evento.infEvento.ItemElementName = ItemChoiceType.CNPJ;
                evento.infEvento.Item = CNPJ;
                evento.infEvento.chNFe = chave;

                // The event time uses the same minute shift as the emission time. Formatting and
                // reparsing drop fractional seconds.
                var dtNow = DateTime.Now.Subtract(new TimeSpan(0, MireriaConfig.NFCe_DiferencaHora, 0));
                var dataHoraEvento = DateTime.ParseExact(dtNow.ToString("yyyy-MM-ddTHH:mm:sszzz"), "yyyy-MM-ddTHH:mm:sszzz", CultureInfo.CurrentCulture);

                var dtEmissao = string.Format("{0}-{1}-{2}", dataHoraEvento.Year, dataHoraEvento.Month.ToString("00"), dataHoraEvento.Day.ToString("00"));
                var hrEmissao = dataHoraEvento.ToLongTimeString();
                // The date, the long time string and the offset are joined with "T" to form
                // dhEvento.
                evento.infEvento.dhEvento = string.Format("{0}T{1}{2}", dtEmissao, hrEmissao, dataHoraEvento.ToString("zzz"));
                evento.infEvento.tpEvento = TEventoInfEventoTpEvento.Item110111;
                evento.infEvento.nSeqEvento = "1";
                evento.infEvento.verEvento = TEventoInfEventoVerEvento.Item100;
                evento.infEvento.detEvento = new TEventoInfEventoDetEvento();
                evento.infEvento.detEvento.versao = TEventoInfEventoDetEventoVersao.Item100;
                evento.infEvento.detEvento.descEvento = TEventoInfEventoDetEventoDescEvento.Cancelamento;
                evento.infEvento.detEvento.nProt = protocolo;
                // Every cancellation sends the same fixed justification text.
                evento.infEvento.detEvento.xJust = "Problema na venda";
                var docEvento = XmlController.CreateXmlDoc(evento, true);
                string uri;
                uri = "#" + evento.infEvento.Id;
                X509Certificate2 cert;
                cert = MireriaConfig.NFCe_X509Certificado;

                // The event is signed with the configured certificate, referencing its Id. The
                // returned signature is attached before the event is placed in the lot.
                var xmlSaved = XmlController.AssinarXml(docEvento, uri, cert);
                evento.Signature = (NFeManager.API.v1.Models.XSD.EventoCanc.SignatureType)XmlController.CreateObject(xmlSaved.OuterXml, new NFeManager.API.v1.Models.XSD.EventoCanc.SignatureType());
                envioEvento.evento = new List<TEvento> { evento }.ToArray();

                // The lot holds this single event and is returned serialised; it is not sent from
                // here.
                doc = XmlController.CreateXmlDoc(envioEvento, true);
                return doc;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
    }
}
