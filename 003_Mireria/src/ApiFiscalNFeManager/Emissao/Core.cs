/*
 * Builds an NFC-e request (ReqNotaFiscal) from a sale order and the company held in Empresa, using
 * MireriaConfig settings, and hands it to the NFe library's controller for XML, access keys and
 * DANFE printing. GerarDocumentoFiscal fills issue data, emitter and recipient, then one line per
 * non-cancelled item with ICMS or ISS, PIS/COFINS, CFOP, CEST and NCM, then totals, payments and
 * the technical contact, using the private helpers for tax codes, CFOPs, desoneration and card
 * data. Empresa is shared state read by GetConfiguracaoNFe and GerarDocumentoFiscal, so it must be
 * set first; ReImprimirDanfePedido sets it itself. GerarDocumentoFiscal writes into the order, its
 * items and products and bumps config counters, and each XML or reprint method runs it again.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml;
using Newtonsoft.Json;
using NFeManager.API.Controllers;
using NFeManager.API.Models.XSD4;
using NFeManager.API.Models.Debug;
using CalraRio.ApiManager.Model;
using NFeManager.Impressao;
using NFeManager.Integracao.Controllers;
using NFeManager.Integracao.Models;
using NFeManager.Integracao.Models.Enums;
using PrintManager;
using PrintManager.PrintManager;
using Alrarel.ConsRespTecnico.API;
using Alrarel.ConsRespTecnico.API.Models;
using Mireria.DataManager.CustomExtensions;
using ApiFiscalNFeManager.DocumentCreator;
using Mireria.ApiFiscalNFeManager.Emissao.Modelos;
using Mireria.ApiFiscalNFeManager.Util;
using Mireria.Configuracao;
using Mireria.Configuracao.Enuns;
using Mireria.DataManager.Modelo;
using Util;

namespace ApiFiscalNFeManager.Emissao
{
  public static class Core
  {
    /// <summary>
    /// Appended to a line's InformacoesAdicionais by GetMensagemTributacaoMonofasica when the
    /// line's ICMS code is Trib61. GetListaTexto adds the same wording as its own literal with a
    /// leading space, so a change to this text must be repeated there.
    /// </summary>
    private const string MENSAGEM_TRIBUTACAO_MONOFASICA = "ICMS monofásico sobre combustíveis cobrado anteriormente conforme Convênio ICMS 199/2022;";
    /// <summary>
    /// Deserialized once, when the class is first used, from JSON returned by
    /// NFCeRegrasFiscais.GetJson. If that JSON can't be read, the static initializer throws and
    /// every member of Core becomes unusable. GetDesoneracaoICMS reads the ALIQ of the first rule
    /// whose UF matches the company's UF when an item carries no rate of its own.
    /// </summary>
    private static readonly List<NFeRegraFiscal> mlistaRegrasFiscais = JsonConvert.DeserializeObject<List<NFeRegraFiscal>>(Mireria.ApiFiscalNFeManager.Util.NFCeRegrasFiscais.GetJson());
    /// <summary>
    /// Loaded the same way as the fiscal rules; GetIdCST searches it by CST code to turn the code
    /// chosen for an item into the ID stored on the order item.
    /// </summary>
    private static readonly List<NFeCST> listaCST = JsonConvert.DeserializeObject<List<NFeCST>>(Mireria.ApiFiscalNFeManager.Util.NFCeCST.GetJson());

    /// <summary>
    /// Shared by every caller of Core. GetConfiguracaoNFe and GerarDocumentoFiscal read its UF,
    /// CNPJ, address, regime and city code, and ConveterCST and PopularPagamentosNota test its UF,
    /// so it has to hold the emitting company before any of them runs.
    /// </summary>
    public static Empresa Empresa { get; set; }

    /// <summary>
    /// Creates a new controller on each call, built from a fresh configuration and fixed to NFC-e
    /// and layout 4.00, so settings or Empresa changed between calls take effect on the next call.
    /// </summary>
    public static NFeManager.Integracao.Controllers.NFeController GetEmissor()
    {
      return new NFeManager.Integracao.Controllers.NFeController(Core.GetConfiguracaoNFe(), enumDocFiscal.NFCe, enumVersaoNFe.v4_00);
    }

    public static void AtualizarUrls() => NFeManager.Integracao.Controllers.NFeController.AtualizarUrlsNFCe();

    /// <summary>
    /// Gathers the controller settings from MireriaConfig and Empresa. The environment is parsed
    /// from the number's text, and the UF from the upper-cased company UF, which must match an
    /// enumCodigoUFs member name or Enum.Parse throws. Each folder path is built from one
    /// concatenated string, so its separators come from the literal; contingency XMLs go to the
    /// same folder as authorized ones.
    /// </summary>
    public static ConfigGlobais GetConfiguracaoNFe()
    {
      ConfigGlobais configGlobais = new ConfigGlobais()
      {
        Ambiente = (enumTipoAmbientes) Enum.Parse(typeof (enumTipoAmbientes), MireriaConfig.NFCe_TipoAmbiente.ToString()),
        Certificado = MireriaConfig.NFCe_X509Certificado,
        CertificadoSenha = MireriaConfig.NFCe_CertificadoSenha,
        CertificadoTipo = CertificadoController.CERTIFICADO_TYPE.X509Certificate2,
        UF = (enumCodigoUFs) Enum.Parse(typeof (enumCodigoUFs), Core.Empresa.UF.ToUpper()),
        PastaXMLsAutorizadas = Path.Combine(MireriaConfig.NFCe_PastaCNPJ + "\\Enviado\\Autorizados"),
        PastaXMLsDenegadas = Path.Combine(MireriaConfig.NFCe_PastaCNPJ + "\\Enviado\\Denegadas"),
        PastaXMLsBackup = MireriaConfig.NFCe_PastaBackup,
        PastaXMLReqResp = Path.Combine(MireriaConfig.NFCe_PastaCNPJ + "\\Temp"),
        PastaXMLsContingencias = Path.Combine(MireriaConfig.NFCe_PastaCNPJ + "\\Enviado\\Autorizados"),
        WSProtocolType = (WebServiceController.WSSecurityProtocolType) MireriaConfig.NFCe_VersaoSSLTLS,
        PastaOutput = MireriaConfig.SAT_DiretorioSalvamentoArquivosOutput,
        PastaInput = MireriaConfig.SAT_DiretorioSalvamentoArquivosInput,
        CNPJ = Core.Empresa.CNPJ
      };
      // The MFE flag is touched only for Ceará, where it is the inverse of
      // SAT_DesativarIntegrador; every other UF keeps the default of ConfigGlobais.
      if (configGlobais.UF == enumCodigoUFs.CE)
        configGlobais.MFE = !MireriaConfig.SAT_DesativarIntegrador;
      return configGlobais;
    }

    /// <summary>
    /// Builds the complete request for one order. The order is changed on the way: its environment,
    /// document, customer fields, item discounts, CST, CFOP, desonerated ICMS and payment tags are
    /// written back, and item products may get their rates zeroed. Empresa must be set and the
    /// order must have items; the discount step below calls First on the item list whenever there
    /// is a discount difference to spread.
    /// </summary>
    public static ReqNotaFiscal GerarDocumentoFiscal(ref Pedido pedido)
    {
      pedido.NFCe_tpAmb = MireriaConfig.NFCe_TipoAmbiente.ToString();
      ReqNotaFiscal reqNotaFiscal = new ReqNotaFiscal();
      reqNotaFiscal.IndicadorPagamento = enumIndicadorFormaPagamento.IndicadorPagamento2;
      if (MireriaConfig.NT2020006_Ativada)
        reqNotaFiscal.IndicadorIntermediario = enumIndicadorIntermediario.Intermediario0;
      // The number goes through its text form, so a value that isn't a non-negative number fitting
      // uint makes uint.Parse throw.
      reqNotaFiscal.NumeroNF = uint.Parse(pedido.NFCe_NRO.ToString());
      reqNotaFiscal.Serie = ushort.Parse(pedido.NFCe_Serie);
      // TimeSpan(0, x, 0) is zero hours, x minutes, so NFCe_DiferencaHora shifts the issue time by
      // minutes: a sale at 14:30 with 60 gives 13:30. The round trip through the "zzz" text and
      // DateTime.Parse also drops fractions of a second.
      string dataEmissao = pedido.HoraVenda.Subtract(new TimeSpan(0, MireriaConfig.NFCe_DiferencaHora, 0)).ToString("yyyy-MM-ddTHH:mm:sszzz");
      reqNotaFiscal.DataEmissao = DateTime.Parse(dataEmissao);
      reqNotaFiscal.DataSaidaEntrada = reqNotaFiscal.DataEmissao;
      reqNotaFiscal.CSC_Token = MireriaConfig.NFCe_OrdemCSC;
      reqNotaFiscal.CSC_Guid = MireriaConfig.NFCe_CSC;
      reqNotaFiscal.NaturezaOperacao = "VENDA DE MERCADORIA";
      reqNotaFiscal.IndicaConsumidorFinal = enumIndicaConsumidorFinal.Item1;
      reqNotaFiscal.TipoOperacao = enumTipoOperacao.Saida;
      reqNotaFiscal.IndicadorPresencaComprador = enumIndicadorPresencaComprador.Presenca1;
      // The emitter's own CNPJ is always the first authorized entry; any CPFs or CNPJs from the
      // CNPJ_Autorizados JSON setting are appended after it in their stored order, with no
      // duplicate check.
      if (reqNotaFiscal.AutorizadoXMLCPF_CNPJ == null)
        reqNotaFiscal.AutorizadoXMLCPF_CNPJ = new List<string>();
      reqNotaFiscal.AutorizadoXMLCPF_CNPJ.Add(Informacoes.CNPJ().ToString());
      string cpfsCnpjsAutorizados = MireriaConfig.CNPJ_Autorizados;
      if (cpfsCnpjsAutorizados != null)
      {
        // Invalid JSON in the setting makes DeserializeObject throw and stops the whole document;
        // a result without Itens adds nothing.
        CnpjAutorizadosDto cnpjAutorizadosDto = JsonConvert.DeserializeObject<CnpjAutorizadosDto>(cpfsCnpjsAutorizados);
        if (cnpjAutorizadosDto != null && cnpjAutorizadosDto.Itens != null)
        {
          if (cnpjAutorizadosDto.Itens.Any())
          {
            cnpjAutorizadosDto.Itens.ForEach(item => reqNotaFiscal.AutorizadoXMLCPF_CNPJ.Add(item));
          }
        }
      }
      // The increment label printed on the DANFE depends on whether the sale belongs to a tab or
      // table. A table number above zero overrides the tab number; a tab number whose extracted
      // text doesn't parse as int makes int.Parse throw.
      int numeroComandaOuMesa = 0;
      if (!string.IsNullOrEmpty(pedido.NumeroComanda))
        numeroComandaOuMesa = int.Parse(pedido.NumeroComanda.GetApenasNumeros());
      if (pedido.Mesa > 0)
        numeroComandaOuMesa = pedido.Mesa;
      if (numeroComandaOuMesa == 0)
      {
        reqNotaFiscal.DescricaoAcrescimoImpressaoNFCe = "ACRESCIMO R$";
      }
      else
      {
        reqNotaFiscal.DescricaoAcrescimoImpressaoNFCe = "+TAXA SERVICO R$";
      }
      // Contingency data is filled when either the config or the order uses emission type 9. The
      // date is formatted and parsed back, which keeps whole seconds only.
      if (MireriaConfig.NFCe_TipoEmissao == 9 || pedido.NFCe_TipoEmissao == 9)
      {
        CultureInfo invariantCulture = CultureInfo.InvariantCulture;
        string format = "dd/MM/yyyyTHH:mm:ss";
        DateTime dateTime = DateTime.ParseExact(pedido.NFCe_DataHoraContingencia.ToString(format), format, invariantCulture);
        // Keeps the contingency entry no more than 30 days old. Entered at midnight 40 days before
        // today: 40 days, 10 in excess, moved forward 11 days, leaving 29. TimeSpan.Days
        // truncates, so a time of day after midnight counts one day less.
        int diasDesdeContingencia = (DateTime.Today - dateTime).Days;
        if (diasDesdeContingencia > 30)
        {
          int diasExcedentes = diasDesdeContingencia - 30;
          dateTime = dateTime.AddDays(diasExcedentes + 1);
        }
        reqNotaFiscal.ContingenciaDataEntrada = dateTime;
        reqNotaFiscal.ContingenciaJustificativa = MireriaConfig.NFCe_MotivoContigencia;
      }
      // The emission type comes from the order alone; the config flag above only decides whether
      // contingency date and reason are filled.
      reqNotaFiscal.TipoEmissao = (enumTipoEmissao) pedido.NFCe_TipoEmissao;
      reqNotaFiscal.emitente = new Emitente()
      {
        CPF_CNPJ = MireriaConfig.NFCe_CNPJ
      };
      string razaoSocialEmpresa = Core.Empresa.RazaoSocial;
      string im = Core.Empresa.IM;
      if (!string.IsNullOrEmpty(razaoSocialEmpresa))
        razaoSocialEmpresa = razaoSocialEmpresa.Trim();
      // The company name is trimmed only when not empty, so a null company name throws on Length here.
      if (razaoSocialEmpresa.Length > 60)
        razaoSocialEmpresa = razaoSocialEmpresa.Substring(0, 60);
      // The name is cut to 60 characters before ReplaceCaracteres runs on it.
      string razaoSocial = Caracteres.ReplaceCaracteres(razaoSocialEmpresa);
      reqNotaFiscal.emitente.RazaoSocial = razaoSocial;
      reqNotaFiscal.emitente.Logradouro = !string.IsNullOrEmpty(Core.Empresa.Endereco) ? Core.Empresa.Endereco.Trim() : string.Empty;
      // PadRight(60) guarantees Substring(0, 60) has enough characters; a 70-character street
      // keeps its first 60, a short one is returned to its own length by Trim.
      reqNotaFiscal.emitente.Logradouro = reqNotaFiscal.emitente.Logradouro.PadRight(60, ' ').Substring(0, 60).Trim();
      // "SN" is used when the number is null, empty or only spaces; otherwise the trimmed number
      // is sent.
      if (string.IsNullOrEmpty(Core.Empresa.Numero))
      {
        reqNotaFiscal.emitente.Numero = "SN";
      }
      else
      {
        reqNotaFiscal.emitente.Numero = !string.IsNullOrEmpty(Core.Empresa.Numero.Trim()) ? Core.Empresa.Numero.Trim() : "SN";
      }
      reqNotaFiscal.emitente.Complemento = string.Empty;
      reqNotaFiscal.emitente.Bairro = Core.Empresa.Bairro;
      reqNotaFiscal.emitente.Cidade = Caracteres.ReplaceCaracteres(Core.Empresa.Cidade);
      reqNotaFiscal.emitente.CodCidadeIBGE = Core.Empresa.CodigoCidade.ToString();
      reqNotaFiscal.emitente.UF = (enumCodigoUFs) Enum.Parse(typeof (enumCodigoUFs), Core.Empresa.UF.ToUpper());
      // Any CEP whose extracted text isn't exactly eight characters long is replaced by the fixed
      // default, as is a missing one.
      string cep;
      if (string.IsNullOrEmpty(Core.Empresa.CEP))
      {
        cep = "58000000";
      }
      else
      {
        cep = Core.Empresa.CEP.GetApenasNumeros();
        if (cep.Length != 8)
          cep = "58000000";
      }
      reqNotaFiscal.emitente.CEP = cep;
      reqNotaFiscal.emitente.Telefone = Core.Empresa.Fone;
      reqNotaFiscal.emitente.InscricaoEstadual = Core.Empresa.IE.GetApenasNumeros();
      // The municipal registration is only sent when the company has one; the municipal CNAE is
      // always empty.
      if (!string.IsNullOrEmpty(im))
        reqNotaFiscal.emitente.InscricaoMunicipal = im;
      reqNotaFiscal.emitente.CNAEMunicipal = string.Empty;
      // The stored regime number is cast straight to enumCRT, so it must hold the value of the
      // intended member; ConveterCST, ValidarCfopSelecionado and GetIdCST all branch on this
      // value.
      reqNotaFiscal.emitente.CodCRT = (enumCRT) Core.Empresa.RegimeTributario;
      Cliente cliente = pedido.Cliente;
      // Registered-customer path: the customer has a CNPJ and its ID isn't 1. Any other order
      // falls to the else branch, which works from the order's own document.
      if (cliente != null && !string.IsNullOrEmpty(cliente.CNPJ) && cliente.ID != 1)
      {
        // A document already on the order wins over the customer's; the checks below use the
        // customer's CNPJ digits, while the recipient receives the order's document.
        pedido.NFCe_Documento = string.IsNullOrEmpty(pedido.NFCe_Documento) ? cliente.CNPJ : pedido.NFCe_Documento;
        string doc = pedido.Cliente.CNPJ.GetApenasNumeros();
        bool documentoValido = false;
        // A null RazaoSocial stays null, so the recipient carries no name. The homologation text
        // below replaces it when the environment is "2".
        string nomeDestinatario = cliente.RazaoSocial == null ? cliente.RazaoSocial : Caracteres.ReplaceCaracteres(cliente.RazaoSocial);
        if (MireriaConfig.NFCe_TipoAmbiente.ToString() == "2")
          nomeDestinatario = "NF-E EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL";
        if (nomeDestinatario != null && nomeDestinatario.Length >= 60)
          nomeDestinatario = nomeDestinatario.Substring(0, 59).Trim();
        string nomeAparado = nomeDestinatario?.Trim();
        // Eleven digits are checked as a CPF and fourteen as a CNPJ; any other length leaves the
        // document invalid and no recipient is created. A number made of one repeated digit, such
        // as 11111111111, is refused even if ValidaFormato accepts it, because every character
        // equals the first.
        if (doc.Length == 11)
        {
          documentoValido = ValidaFormato.CPF(doc);
          if (documentoValido)
            documentoValido = doc.Count(x => x.ToString() == doc.Substring(0, 1)) != 11;
        }
        else if (doc.Length == 14)
        {
          documentoValido = ValidaFormato.CNPJ(doc);
          if (documentoValido)
            documentoValido = doc.Count(x => x.ToString() == doc.Substring(0, 1)) != 14;
        }
        // A TipoPessoa of "E" in either case accepts the document without the format checks.
        if (!string.IsNullOrEmpty(cliente.TipoPessoa) && cliente.TipoPessoa.ToUpper() == "E" && !string.IsNullOrEmpty(cliente.CNPJ))
          documentoValido = true;
        if (documentoValido)
        {
          reqNotaFiscal.destinatario = new Destinatario();
          reqNotaFiscal.destinatario.Nome_RazaoSocial = nomeAparado;
          reqNotaFiscal.destinatario.CPF_CNPJ_IDEstrangeiro = pedido.NFCe_Documento;
          reqNotaFiscal.destinatario.IndicadorInscricaoEstadual = enumIndicadorIEDest.Indicador9;
          // These steps rewrite the customer object itself: its CEP is reduced by GetApenasNumeros
          // and a missing or blank number becomes "SN".
          if (!string.IsNullOrEmpty(pedido.Cliente.CEP))
            cliente.CEP = cliente.CEP.GetApenasNumeros();
          if (string.IsNullOrEmpty(pedido.Cliente.EnderecoNumero))
          {
            cliente.EnderecoNumero = "SN";
          }
          else
          {
            cliente.EnderecoNumero = !string.IsNullOrEmpty(cliente.EnderecoNumero.Trim()) ? cliente.EnderecoNumero : "SN";
          }
          // The address is only sent when every part is present: street, district and city
          // non-empty after ReplaceCaracteres, a seven-digit city code, a two-letter UF and an
          // eight-character CEP. If any part fails, the recipient carries name and document only.
          if (!string.IsNullOrEmpty(Caracteres.ReplaceCaracteres(cliente.Endereco)) && !string.IsNullOrEmpty(Caracteres.ReplaceCaracteres(cliente.Bairro)) && (!string.IsNullOrEmpty(Caracteres.ReplaceCaracteres(cliente.Cidade)) && cliente.CodigoCidade != 0 && cliente.CodigoCidade.ToString().Length == 7 && (!string.IsNullOrEmpty(cliente.UF) && cliente.UF.Length == 2 && !string.IsNullOrEmpty(cliente.CEP))) && cliente.CEP.Length == 8)
          {
            if (!string.IsNullOrEmpty(cliente.Endereco))
              reqNotaFiscal.destinatario.Logradouro = Caracteres.ReplaceCaracteres(cliente.Endereco).PadRight(60).Substring(0, 60).Trim();
            reqNotaFiscal.destinatario.Numero = (string.IsNullOrEmpty(cliente.EnderecoNumero) ? "1" : Caracteres.ReplaceCaracteres(cliente.EnderecoNumero)).Trim();
            reqNotaFiscal.destinatario.Bairro = cliente.Bairro.Trim();
            reqNotaFiscal.destinatario.CEP = cliente.CEP;
            reqNotaFiscal.destinatario.CodCidadeIBGE = (cliente.CodigoCidade == 0 ? Core.Empresa.CodigoCidade : cliente.CodigoCidade).ToString().Trim();
            reqNotaFiscal.destinatario.Cidade = Caracteres.ReplaceCaracteres(cliente.Cidade);
            if (cliente.UF != null)
              reqNotaFiscal.destinatario.UF = (enumCodigoUFs) Enum.Parse(typeof (enumCodigoUFs), cliente.UF.ToUpper());
          }
        }
      }
      else
      {
        // Path for orders without a registered customer CNPJ, or with customer ID 1. A recipient
        // is only built when the order has a customer and the order (or the customer's CNPJ copied
        // into it) has a document.
        if (cliente != null)
          pedido.NFCe_Documento = string.IsNullOrEmpty(pedido.NFCe_Documento) ? cliente.CNPJ : pedido.NFCe_Documento;
        if (pedido.Cliente != null && !string.IsNullOrEmpty(pedido.NFCe_Documento))
        {
          string doc = pedido.NFCe_Documento.GetApenasNumeros();
          // The trade name is used here, with newlines removed; the registered-customer path uses
          // the company name instead.
          string nomeDestinatario = cliente.NomeFantasia == null ? cliente.NomeFantasia : cliente.NomeFantasia.Replace(Environment.NewLine, string.Empty);
          if (!string.IsNullOrEmpty(nomeDestinatario))
          {
            // A name of only spaces becomes null after trimming, and one of 60 or more characters
            // is cut to 59 and trimmed again: a 70-character name keeps its first 59.
            string nomeAparado = nomeDestinatario.Trim();
            if (nomeAparado.Length == 0)
              nomeAparado = null;
            else if (nomeAparado.Length >= 60)
              nomeAparado = nomeAparado.Substring(0, 59).Trim();
            nomeDestinatario = nomeAparado;
          }
          else
            nomeDestinatario = null;
          if (MireriaConfig.NFCe_TipoAmbiente.ToString() == "2")
            nomeDestinatario = "NF-E EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL";
          // Without a foreign ID, the recipient needs a valid CPF or CNPJ by the same rules as
          // above; any other digit count leaves the note without a recipient.
          if (!pedido.NFCe_TemIdEstrangeiro)
          {
            if (doc.Length == 11)
            {
              bool documentoValido = ValidaFormato.CPF(doc);
              if (documentoValido)
                documentoValido = doc.Count(x => x.ToString() == doc.Substring(0, 1)) != 11;
              if (documentoValido)
              {
                reqNotaFiscal.destinatario = new Destinatario();
                reqNotaFiscal.destinatario.Nome_RazaoSocial = nomeDestinatario;
                reqNotaFiscal.destinatario.CPF_CNPJ_IDEstrangeiro = pedido.NFCe_Documento;
                reqNotaFiscal.destinatario.IndicadorInscricaoEstadual = enumIndicadorIEDest.Indicador9;
              }
            }
            else if (doc.Length == 14)
            {
              bool documentoValido = ValidaFormato.CNPJ(doc);
              if (documentoValido)
                documentoValido = doc.Count(x => x.ToString() == doc.Substring(0, 1)) != 14;
              if (documentoValido)
              {
                reqNotaFiscal.destinatario = new Destinatario();
                reqNotaFiscal.destinatario.Nome_RazaoSocial = nomeDestinatario;
                // The CNPJ branch sends the validated order document.
                reqNotaFiscal.destinatario.CPF_CNPJ_IDEstrangeiro = pedido.NFCe_Documento;
                reqNotaFiscal.destinatario.IndicadorInscricaoEstadual = enumIndicadorIEDest.Indicador9;
              }
            }
          }
          // A foreign ID is sent as typed, with no format check, and is also copied into the
          // customer's CNPJ.
          if (pedido.NFCe_TemIdEstrangeiro)
          {
            reqNotaFiscal.destinatario = new Destinatario();
            reqNotaFiscal.destinatario.Nome_RazaoSocial = nomeDestinatario;
            reqNotaFiscal.destinatario.CPF_CNPJ_IDEstrangeiro = pedido.NFCe_Documento;
            reqNotaFiscal.destinatario.IndicadorInscricaoEstadual = enumIndicadorIEDest.Indicador9;
            pedido.Cliente.CNPJ = pedido.NFCe_Documento;
          }
        }
      }
      reqNotaFiscal.ProdutosOuServicos = new List<Itens>();
      // Running totals for the note; goods and services are summed apart so ICMSTotal and ISSTotal
      // each get their own share.
      decimal totalBaseICMS = 0M;
      decimal totalValorICMS = 0M;
      decimal totalBaseISS = 0M;
      decimal totalValorISS = 0M;
      decimal valorPISServicos = 0M;
      decimal valorCOFINSServicos = 0M;
      decimal basePISServicos = 0M;
      decimal baseCOFINSServicos = 0M;
      decimal valorPISProdutos = 0M;
      decimal valorCOFINSProdutos = 0M;
      decimal basePISProdutos = 0M;
      decimal baseCOFINSProdutos = 0M;
      decimal totalValorProdutos = 0M;
      decimal descontoPercentual = pedido.DescontoPercentual;
      // Sets each item's fraction from the order percentage: 10 becomes 0.10. Products flagged
      // SemDescontoConvenio get 0 and so take no share of the order discount.
      pedido.Itens.ForEach(x => x.DescontoPercentual = x.Mercadoria.SemDescontoConvenio ? 0M : descontoPercentual / 100M);
      decimal descontoItens = pedido.Itens.Where(x => x.DescontoItem > 0M).Select(x => x.DescontoItem).Sum();
      // The part of the order discount not yet carried by item totals, leaving aside item-specific
      // discounts. With DescontoValor 5.00, DescontoItemValorTotal 6.00 and 2.00 of item
      // discounts, the difference is 5.00 − (6.00 − 2.00) = 1.00, which is then placed on an item.
      decimal diferencaDesconto = pedido.DescontoValor - (pedido.DescontoItemValorTotal - descontoItens);
      if (diferencaDesconto != 0M)
      {
        // The highest-valued item is cloned so the difference can be tried without touching the
        // real item. If the clone's discount would go below zero, the real item's own discount is
        // cancelled through DescontoValorDiferenca and the recomputed remainder goes to the last
        // item whose discount exceeds it; otherwise the real item simply takes the whole
        // difference. Cancelled items take part in this step too.
        PedidoItem pedidoItem = (PedidoItem) pedido.Itens.OrderByDescending(x => x.NFCe_ValorProd).First().Clone();
        pedidoItem.DescontoValorDiferenca += diferencaDesconto;
        if (pedidoItem.DescontoValor < 0M)
        {
          decimal descontoValor = pedido.Itens.OrderByDescending(x => x.NFCe_ValorProd).First().DescontoValor;
          pedido.Itens.OrderByDescending(x => x.NFCe_ValorProd).First().DescontoValorDiferenca = -descontoValor;
          diferencaDesconto = pedido.DescontoValor - pedido.DescontoItemValorTotal;
          if (diferencaDesconto != 0M)
          {
            List<PedidoItem> list = pedido.Itens.Where(p => p.DescontoValor > 0M && p.DescontoValor > diferencaDesconto).ToList();
            if (list.Count > 0)
              list.Last().DescontoValorDiferenca = diferencaDesconto;
          }
        }
        else
        {
          pedido.Itens.OrderByDescending(x => x.NFCe_ValorProd).First().DescontoValorDiferenca += diferencaDesconto;
        }
      }
      // Only non-cancelled items become note lines, and every total below is summed from these
      // lines alone.
      foreach (PedidoItem pedidoItem in pedido.Itens.Where(x => !x.Cancelado))
      {
        Itens itens = new Itens();
        // Under regime 1 goods lines carry no ICMS rate; both the item and its product object are
        // set to zero before the tax groups read them.
        if (Core.Empresa.RegimeTributario == 1 && !pedidoItem.Mercadoria.IsServico)
        {
          pedidoItem.Mercadoria.NFCe_Aliquota = 0M;
          pedidoItem.NFCe_AliquotaItem = 0M;
        }
        string descricaoMercadoria = Core.GetDescricaoMercadoria(pedidoItem);
        // Descriptions longer than 120 characters are cut before ReplaceCaracteres.
        int length = descricaoMercadoria.Length > 120 ? 120 : descricaoMercadoria.Length;
        itens.DescricaoProdutoOuServico = Caracteres.ReplaceCaracteres(descricaoMercadoria.Substring(0, length));
        itens.CodigoProdutoOuServico = pedidoItem.MercadoriaID.ToString();
        itens.ValorDescontoPromocao = pedidoItem.DescontoPromocaoValor;
        // For a "VALIDADE" promotion the discount is rebuilt from prices: quantity 2, original
        // price 10.00, sale price 8.50 gives 2 × 1.50 = 3.00.
        if (pedidoItem.TipoPromocao == "VALIDADE")
          itens.ValorDescontoPromocao = pedidoItem.Quantidade * (pedidoItem.Mercadoria.PrecoVendaOriginal - pedidoItem.Preco);
        itens.TipoPromocao = pedidoItem.TipoPromocao;
        // With grade search on, the product's original barcode is preferred when it exists.
        string codigoBarra = !MireriaConfig.Modulos_PesquisaNaGrade ? pedidoItem.Mercadoria.CodigoBarra : (pedidoItem.Mercadoria.CodigoBarraOriginal == null ? pedidoItem.Mercadoria.CodigoBarra : pedidoItem.Mercadoria.CodigoBarraOriginal);
        // The GTIN fields are only filled for a barcode that passes both checks; otherwise they
        // stay unset.
        if (ValidaFormato.GTIN(codigoBarra) && ValidaFormato.ValidarFaixaGtin(codigoBarra))
        {
          itens.cEAN = codigoBarra;
          itens.cEANTributavel = codigoBarra;
        }
        itens.SituacaoTributariaNaImpressaoNFCe = pedidoItem.Mercadoria.AliquotaCodigo;
        // The printed code is the barcode padded or cut to 14 characters; when barcode printing is
        // off, the reference is used instead. A reference of up to 14 characters is padded to
        // exactly 14 ("ABC" plus 11 spaces), a longer one is cut to its first 13.
        if (MireriaConfig.Vendas_ImprimirCodigoBarra && !string.IsNullOrEmpty(codigoBarra))
        {
          string codigoImpressao = codigoBarra.PadRight(14).Substring(0, 14);
          itens.CodigoReferenciaImpressao = codigoImpressao;
        }
        else if (MireriaConfig.Vendas_ImprimirReferencia && !string.IsNullOrEmpty(pedidoItem.Mercadoria.Referencia))
        {
          string referencia = string.IsNullOrEmpty(pedidoItem.Mercadoria.Referencia) ? string.Empty : pedidoItem.Mercadoria.Referencia;
          string referenciaImpressao = referencia.Length <= 14 ? referencia + new string(' ', 14 - pedidoItem.Mercadoria.Referencia.Count()) : referencia.Substring(0, 13);
          itens.CodigoReferenciaImpressao = referenciaImpressao;
        }
        if (!string.IsNullOrEmpty(pedidoItem.Mercadoria.Unidade))
          itens.UnidadeComercial = Caracteres.ReplaceCaracteres(pedidoItem.Mercadoria.Unidade);
        itens.QuantidadeComercial = pedidoItem.Quantidade;
        itens.ValorUnitarioComercial = pedidoItem.PrecoBruto;
        // Rounds the product value to cents through its text form: 12.345 becomes "12.35" and then
        // 12.35. Format and parse both use the current culture, so the separator matches.
        string valorProdTexto = pedidoItem.NFCe_ValorProd.ToString("0.00");
        decimal valorTotalBruto = decimal.Parse(valorProdTexto);
        itens.ValorTotalBruto = valorTotalBruto;
        itens.UnidadeTributavel = itens.UnidadeComercial;
        itens.QuantidadeTributavel = itens.QuantidadeComercial;
        itens.ValorUnitarioTributavel = pedidoItem.PrecoBruto;
        itens.ValorTotalTributos = pedidoItem.ValorTributos;
        // The discount print flag is only cleared when the item has no discount; otherwise the
        // line keeps its default. Prevenda servers with the highlight option force both flags on.
        if (pedidoItem.DescontoItem == 0.0m)
          itens.InformarDescontoNaImpressao = false;
        itens.InformarAcrescimoNaImpressao = false;
        if (MireriaConfig.ServidorTipo == TipoServidor.Prevenda && MireriaConfig.Modulos_Destacar_DescontoAcrecimo_Prevenda)
        {
          itens.InformarAcrescimoNaImpressao = true;
          itens.InformarDescontoNaImpressao = true;
        }
        itens.CodigoBeneficioFiscal = pedidoItem.Mercadoria.CodigoBeneficio;
        if (!pedidoItem.Mercadoria.IsServico)
        {
          itens.ICMS = new ImpostosICMS();
          itens.ICMS.Origem = (enumImpostosICMSOrigem) pedidoItem.Mercadoria.Origem;
          // ConveterCST can zero the item rate, so it has to run before the rate is copied into
          // AliquotaICMS two lines down. The monofásico fields and the desoneration are set after
          // the group is filled because both read its values and its code.
          itens.ICMS.CST_CSOSN = Core.ConveterCST(reqNotaFiscal.emitente.CodCRT, pedidoItem);
          itens.ICMS.ModalidadeBaseCalculoICMS = (enumImpostosICMSModalidadeBC) pedidoItem.Mercadoria.ModalidadeBaseICMS;
          itens.ICMS.PercentualReducaoICMS = pedidoItem.Mercadoria.PercentualReducaoBaseICMS;
          itens.ICMS.BaseICMS = pedidoItem.NFCe_ValorBaseICMS;
          itens.ICMS.AliquotaICMS = pedidoItem.NFCe_AliquotaItem;
          itens.ICMS.ValorICMS = pedidoItem.NFCe_ValorICMS;
          Core.GetTributacaoMonofasicaCombustivel(pedidoItem, itens);
          Core.GetDesoneracaoICMS(itens.ICMS, pedidoItem);
          // The desonerated amount goes back to the order item, or 0 when no value was set.
          pedidoItem.NFCe_vICMSDeson = itens.ICMS.ValorICMSDesonerado ?? 0M;
        }
        if (pedidoItem.Mercadoria.IsServico)
        {
          itens.ISS = new ImpostosISS();
          itens.TipoItem_ProdutoOuServico = enumTipoItem.Servico;
          // Formats the service list item as two digits, a dot and two digits, padded with zeros
          // on the left: digits 701 become "7.01", then "07.01", and after the dot is removed
          // below, "0701".
          string itemListaServico = string.IsNullOrEmpty(pedidoItem.Mercadoria.ItemListaServico) ? "" : pedidoItem.Mercadoria.ItemListaServico;
          if (!string.IsNullOrEmpty(itemListaServico))
          {
            string digitosServico = itemListaServico.GetApenasNumeros();
            if (digitosServico.IndexOf(".") == -1 && digitosServico.Length >= 2)
              digitosServico = digitosServico.Insert(digitosServico.Length - 2, ".");
            itemListaServico = digitosServico.PadLeft(5, '0');
          }
          // For services the NFCe_ValorBaseICMS and NFCe_ValorICMS fields of the item are read as
          // ISS base and value, with the product's rate copied onto the item first.
          pedidoItem.NFCe_AliquotaItem = pedidoItem.Mercadoria.NFCe_Aliquota;
          itens.ISS.BaseISS = pedidoItem.NFCe_ValorBaseICMS;
          itens.ISS.CodigoMunicipioFatoGerador = Core.Empresa.CodigoCidade.ToString();
          itens.ISS.AliquotaISS = pedidoItem.NFCe_AliquotaItem;
          itens.ISS.ValorISS = pedidoItem.NFCe_ValorICMS;
          itens.ISS.IndicadorIncentivoFiscal = enumSimNao.NAO;
          itens.ISS.CodigoPaisServidoPrestado = 1058;
          if (pedidoItem.NFCe_Desconto > 0M)
            itens.ISS.ValorDescontoIncondicionado = pedidoItem.NFCe_Desconto;
          string itemListaServicoSemPonto = itemListaServico.Replace(".", string.Empty);
          itens.ISS.ItemListaServico = itemListaServicoSemPonto;
        }
        // Services have no ICMS group and pass 0; GetIdCST then replaces it by regime.
        int cstCsosn = 0;
        if (itens.ICMS != null)
          cstCsosn = (int) itens.ICMS.CST_CSOSN;
        pedidoItem.NFCe_CST = Core.GetIdCST(cstCsosn, pedidoItem.Mercadoria.IsServico, reqNotaFiscal.emitente.CodCRT).ToString();
        // PIS/COFINS codes by product type: 1→01, 2→02, 3→03, 10→99 and 11→49 carry base, rate and
        // value and feed the note totals; 4→04, 5→06, 6→07, 7→08 and 9→09 send only the code; any
        // other type, including 0 and 8, sends no PIS/COFINS groups.
        if (pedidoItem.Mercadoria.TipoPIS == 1 || pedidoItem.Mercadoria.TipoPIS == 2)
        {
          itens.PIS = new ImpostosPIS();
          itens.COFINS = new ImpostosCOFINS();
          if (1 == pedidoItem.Mercadoria.TipoPIS)
          {
            itens.PIS.CST = enumImpostosPISCOFINS.Trib01;
            itens.COFINS.CST = enumImpostosPISCOFINS.Trib01;
          }
          else
          {
            itens.PIS.CST = enumImpostosPISCOFINS.Trib02;
            itens.COFINS.CST = enumImpostosPISCOFINS.Trib02;
          }
          itens.PIS.BasePIS = pedidoItem.NFCe_ValorBasePisCofins;
          itens.PIS.AliquotaPIS = pedidoItem.Mercadoria.PISAliq;
          itens.PIS.ValorPIS = pedidoItem.NFCe_ValorPis;
          itens.COFINS.BaseCOFINS = pedidoItem.NFCe_ValorBasePisCofins;
          itens.COFINS.AliquotaCOFINS = pedidoItem.Mercadoria.COFINSAliq;
          itens.COFINS.ValorCOFINS = pedidoItem.NFCe_ValorCofins;
          // The PIS/COFINS sums for goods (the ...Produtos totals) and for services (the ...Servicos
          // totals) are kept apart.
          // Only the goods PIS/COFINS reach ICMSTotal, and only the service ones reach ISSTotal.
          if (!pedidoItem.Mercadoria.IsServico)
          {
            basePISProdutos += pedidoItem.NFCe_ValorBasePisCofins;
            baseCOFINSProdutos += pedidoItem.NFCe_ValorBasePisCofins;
            valorPISProdutos += pedidoItem.NFCe_ValorPis;
            valorCOFINSProdutos += pedidoItem.NFCe_ValorCofins;
          }
          else
          {
            basePISServicos += pedidoItem.NFCe_ValorBasePisCofins;
            baseCOFINSServicos += pedidoItem.NFCe_ValorBasePisCofins;
            valorPISServicos += pedidoItem.NFCe_ValorPis;
            valorCOFINSServicos += pedidoItem.NFCe_ValorCofins;
          }
        }
        else if (pedidoItem.Mercadoria.TipoPIS == 3)
        {
          itens.PIS = new ImpostosPIS();
          itens.COFINS = new ImpostosCOFINS();
          itens.PIS.CST = enumImpostosPISCOFINS.Trib03;
          itens.COFINS.CST = enumImpostosPISCOFINS.Trib03;
          itens.PIS.BasePIS = pedidoItem.NFCe_ValorBasePisCofins;
          itens.PIS.AliquotaPIS = pedidoItem.Mercadoria.PISAliq;
          itens.PIS.ValorPIS = pedidoItem.NFCe_ValorPis;
          itens.COFINS.BaseCOFINS = pedidoItem.NFCe_ValorBasePisCofins;
          itens.COFINS.AliquotaCOFINS = pedidoItem.Mercadoria.COFINSAliq;
          itens.COFINS.ValorCOFINS = pedidoItem.NFCe_ValorCofins;
          if (!pedidoItem.Mercadoria.IsServico)
          {
            basePISProdutos += pedidoItem.NFCe_ValorBasePisCofins;
            baseCOFINSProdutos += pedidoItem.NFCe_ValorBasePisCofins;
            valorPISProdutos += pedidoItem.NFCe_ValorPis;
            valorCOFINSProdutos += pedidoItem.NFCe_ValorCofins;
          }
          else
          {
            basePISServicos += pedidoItem.NFCe_ValorBasePisCofins;
            baseCOFINSServicos += pedidoItem.NFCe_ValorBasePisCofins;
            valorPISServicos += pedidoItem.NFCe_ValorPis;
            valorCOFINSServicos += pedidoItem.NFCe_ValorCofins;
          }
        }
        else if (pedidoItem.Mercadoria.TipoPIS == 10 || pedidoItem.Mercadoria.TipoPIS == 11)
        {
          itens.PIS = new ImpostosPIS();
          itens.COFINS = new ImpostosCOFINS();
          if (pedidoItem.Mercadoria.TipoPIS == 10)
          {
            itens.PIS.CST = enumImpostosPISCOFINS.Trib99;
            itens.COFINS.CST = enumImpostosPISCOFINS.Trib99;
          }
          else
          {
            itens.PIS.CST = enumImpostosPISCOFINS.Trib49;
            itens.COFINS.CST = enumImpostosPISCOFINS.Trib49;
          }
          itens.PIS.BasePIS = pedidoItem.NFCe_ValorBasePisCofins;
          itens.PIS.AliquotaPIS = pedidoItem.Mercadoria.PISAliq;
          itens.PIS.ValorPIS = pedidoItem.NFCe_ValorPis;
          itens.COFINS.BaseCOFINS = pedidoItem.NFCe_ValorBasePisCofins;
          itens.COFINS.AliquotaCOFINS = pedidoItem.Mercadoria.COFINSAliq;
          itens.COFINS.ValorCOFINS = pedidoItem.NFCe_ValorCofins;
          if (!pedidoItem.Mercadoria.IsServico)
          {
            basePISProdutos += pedidoItem.NFCe_ValorBasePisCofins;
            baseCOFINSProdutos += pedidoItem.NFCe_ValorBasePisCofins;
            valorPISProdutos += pedidoItem.NFCe_ValorPis;
            valorCOFINSProdutos += pedidoItem.NFCe_ValorCofins;
          }
          else
          {
            basePISServicos += pedidoItem.NFCe_ValorBasePisCofins;
            baseCOFINSServicos += pedidoItem.NFCe_ValorBasePisCofins;
            valorPISServicos += pedidoItem.NFCe_ValorPis;
            valorCOFINSServicos += pedidoItem.NFCe_ValorCofins;
          }
        }
        else
        {
          itens.PIS = new ImpostosPIS();
          itens.COFINS = new ImpostosCOFINS();
          switch (pedidoItem.Mercadoria.TipoPIS)
          {
            case 4:
              itens.PIS.CST = enumImpostosPISCOFINS.Trib04;
              itens.COFINS.CST = enumImpostosPISCOFINS.Trib04;
              break;
            case 5:
              itens.PIS.CST = enumImpostosPISCOFINS.Trib06;
              itens.COFINS.CST = enumImpostosPISCOFINS.Trib06;
              break;
            case 6:
              itens.PIS.CST = enumImpostosPISCOFINS.Trib07;
              itens.COFINS.CST = enumImpostosPISCOFINS.Trib07;
              break;
            case 7:
              itens.PIS.CST = enumImpostosPISCOFINS.Trib08;
              itens.COFINS.CST = enumImpostosPISCOFINS.Trib08;
              break;
            case 9:
              itens.PIS.CST = enumImpostosPISCOFINS.Trib09;
              itens.COFINS.CST = enumImpostosPISCOFINS.Trib09;
              break;
            default:
              itens.PIS = null;
              itens.COFINS = null;
              break;
          }
        }
        // Services keep the product CFOP or a fixed default. Goods go through
        // ValidarCfopSelecionado and then, since every goods line has an ICMS group, through
        // ValidarCfopCsosn, which only changes regime 4 codes.
        if (pedidoItem.Mercadoria.IsServico)
        {
          itens.CFOP = Core.ValidarCfopSelecionadoServico(pedidoItem);
        }
        else
        {
          bool comercioExteriorOuAtivoImobilizado = reqNotaFiscal.IndicadorLocalDestino == enumLocalDestinoOperacao.Destino3 || pedidoItem.Mercadoria.SPED_TipoItem == 9;
          itens.CFOP = Core.ValidarCfopSelecionado(pedidoItem, reqNotaFiscal.emitente.CodCRT, comercioExteriorOuAtivoImobilizado);
          if (itens.ICMS != null)
            itens.CFOP = Core.ValidarCfopCsosn((ushort) itens.CFOP, itens.ICMS.CST_CSOSN, reqNotaFiscal.emitente.CodCRT);
        }
        // The final CFOP is stored on the order item as a short.
        pedidoItem.NFCe_CFOPItem = (short) itens.CFOP;
        // For "FF" items a CEST is always sent: the product's own, else the one found for the NCM,
        // else a fixed fallback. For other codes a CEST is only sent when the NCM has one in the
        // table, and the product's own is preferred. The counter rises each time the product's own
        // CEST isn't used.
        if (pedidoItem.Mercadoria.AliquotaCodigo == "FF")
        {
          if (!string.IsNullOrEmpty(pedidoItem.Mercadoria.CCEST))
          {
            itens.CEST = pedidoItem.Mercadoria.CCEST;
          }
          else if (!string.IsNullOrEmpty(ApiFiscalNFeManager.Util.NcmCest.EncontrarCest(pedidoItem.Mercadoria.NCM)))
          {
            itens.CEST = ApiFiscalNFeManager.Util.NcmCest.EncontrarCest(pedidoItem.Mercadoria.NCM);
            ++MireriaConfig.NFCe_CestQtdConversoes;
          }
          else
          {
            itens.CEST = "2802100";
            ++MireriaConfig.NFCe_CestQtdConversoes;
          }
        }
        else
        {
          if (!string.IsNullOrEmpty(ApiFiscalNFeManager.Util.NcmCest.EncontrarCest(pedidoItem.Mercadoria.NCM)))
          {
            if (!string.IsNullOrEmpty(pedidoItem.Mercadoria.CCEST))
            {
              itens.CEST = pedidoItem.Mercadoria.CCEST;
            }
            else
            {
              itens.CEST = ApiFiscalNFeManager.Util.NcmCest.EncontrarCest(pedidoItem.Mercadoria.NCM);
              ++MireriaConfig.NFCe_CestQtdConversoes;
            }
          }
        }
        string ncm = pedidoItem.Mercadoria.NCM;
        // An NCM that is missing or doesn't reduce to eight digits is replaced by one of two fixed
        // codes, chosen by whether the regime is CRT3, and the conversion is counted.
        if (ncm == null || ncm.GetApenasNumeros().Length != 8)
        {
          ncm = reqNotaFiscal.emitente.CodCRT != enumCRT.CRT3 ? "01019000" : "00000000";
          ++MireriaConfig.NFCe_NcmQtdConversoes;
        }
        itens.NCM = ncm.Trim();
        // Grade details are only added when both size and colour are present.
        if (!string.IsNullOrEmpty(pedidoItem.Tamanho) && !string.IsNullOrEmpty(pedidoItem.Cor))
        {
          string textoGrade = string.Format("Codigo barras: {0} Tamanho: {1} Cor: {2}", pedidoItem.CodigoBarras, pedidoItem.Tamanho, pedidoItem.Cor);
          itens.InformacoesAdicionais = string.IsNullOrEmpty(itens.InformacoesAdicionais) ? textoGrade : itens.InformacoesAdicionais + " " + textoGrade;
        }
        // Any product with an ANP code gets the fuel group; the optional percentages and the
        // starting value are set only when above zero, so zeros leave them unset.
        if (!string.IsNullOrEmpty(pedidoItem.Mercadoria.Comb_cProdANP))
        {
          itens.ItemEspecifico = enumItemEspecifico.Combustiveis;
          var combustivel = new ItemEspecificoCombustiveis()
          {
            CodigoProdutoANP = pedidoItem.Mercadoria.Comb_cProdANP,
            DescricaoProdutoANP = descricaoMercadoria,
            UFConsumo = (enumCodigoUFs) Enum.Parse(typeof (enumCodigoUFs), Core.Empresa.UF.ToUpper()),
            PercentualMisturaBiodiesel = pedidoItem.Mercadoria.pBio
          };
          if (pedidoItem.Mercadoria.Comb_pGLP > 0M)
            combustivel.PercentualGLP = pedidoItem.Mercadoria.Comb_pGLP;
          if (pedidoItem.Mercadoria.Comb_pGNi > 0M)
            combustivel.PercentualGLPInternacional = pedidoItem.Mercadoria.Comb_pGNi;
          if (pedidoItem.Mercadoria.Comb_pGNn > 0M)
            combustivel.PercentualGLPNacional = pedidoItem.Mercadoria.Comb_pGNn;
          if (pedidoItem.Mercadoria.Comb_vPart > 0M)
            combustivel.ValorPartida = pedidoItem.Mercadoria.Comb_vPart;
          itens.ItemEspecificoCombustivel = combustivel;
        }
        // The monofásico text is added after the grade text; the product's extra text is then
        // appended with no separator, and the result is trimmed and cut to 500 characters.
        itens.InformacoesAdicionais = Core.GetMensagemTributacaoMonofasica(itens);
        if (!string.IsNullOrEmpty(pedidoItem.NFCe_infAdprod))
        {
          itens.InformacoesAdicionais = string.IsNullOrEmpty(itens.InformacoesAdicionais) ? pedidoItem.NFCe_infAdprod : itens.InformacoesAdicionais + pedidoItem.NFCe_infAdprod.Trim();
          string informacoes = itens.InformacoesAdicionais.ToString().Trim();
          string informacoesLimitadas = informacoes.Length > 500 ? informacoes.Substring(0, 500) : informacoes;
          itens.InformacoesAdicionais = informacoesLimitadas.Trim();
        }
        itens.ValorOutrasDespesas = 0M;
        itens.ValorDesconto = 0M;
        decimal descontoNFCe = pedidoItem.NFCe_Desconto;
        itens.ValorDescontoImpressao = pedidoItem.NFCe_DescontoImpressao;
        if (descontoNFCe > 0M)
          itens.ValorDesconto = descontoNFCe;
        // Other expenses are rounded to cents through text, then truncated: 1.239 becomes "1.24",
        // 124, and back to 1.24. Only positive values replace the 0 set above.
        decimal valorOutrasDespesas = Math.Truncate(100M * decimal.Parse(pedidoItem.ValorOutros.ToString("0.00"))) / 100M;
        if (valorOutrasDespesas > 0M)
          itens.ValorOutrasDespesas = valorOutrasDespesas;
        if (!pedidoItem.Mercadoria.IsServico)
        {
          // Monofásico fuel lines (ad rem rate above zero) add nothing to the ICMS base and value
          // totals. The goods base is rounded away from zero while the service base uses
          // Math.Round's default to-even rule, so 0.125 adds 0.13 as goods but 0.12 as a service.
          decimal baseICMS = pedidoItem.Mercadoria.ICMS_adRemICMSRet > 0M ? 0M : pedidoItem.NFCe_ValorBaseICMS;
          decimal valorICMS = pedidoItem.Mercadoria.ICMS_adRemICMSRet > 0M ? 0M : pedidoItem.NFCe_ValorICMS;
          totalBaseICMS += Math.Round(baseICMS, 2, MidpointRounding.AwayFromZero);
          totalValorICMS += valorICMS;
          totalValorProdutos += valorTotalBruto;
        }
        else
        {
          totalBaseISS += Math.Round(pedidoItem.NFCe_ValorBaseICMS, 2);
          totalValorISS += pedidoItem.NFCe_ValorICMS;
        }
        if (!string.IsNullOrEmpty(pedidoItem.Serial))
        {
          string textoSerial = string.Format("Serial: {0}", pedidoItem.Serial);
          itens.InformacoesAdicionais = string.IsNullOrEmpty(itens.InformacoesAdicionais) ? textoSerial : itens.InformacoesAdicionais + " " + textoSerial;
          string informacoes = itens.InformacoesAdicionais.ToString().Trim();
          string informacoesLimitadas = informacoes.Length > 500 ? informacoes.Substring(0, 500) : informacoes;
          itens.InformacoesAdicionais = informacoesLimitadas.Trim();
        }
        // The medicine group needs an ANVISA code, a TipoEspecifico of "k" in either case and a
        // serial; the serial is sent as the lot number and the whole line quantity as the quantity
        // in that lot.
        if (!string.IsNullOrEmpty(pedidoItem.Mercadoria.cProdAnvisa) && !string.IsNullOrEmpty(pedidoItem.Mercadoria.TipoEspecifico) && pedidoItem.Mercadoria.TipoEspecifico.Equals("k", StringComparison.OrdinalIgnoreCase) && !string.IsNullOrEmpty(pedidoItem.Serial))
        {
          itens.ItemEspecifico = enumItemEspecifico.Medicamentos;
          if (itens.ItemEspecificoMedicamento == null)
            itens.ItemEspecificoMedicamento = new List<ItemEspecificoMedicamentos>();
          List<ItemEspecificoMedicamentos> medicamento = itens.ItemEspecificoMedicamento;
          ItemEspecificoMedicamentos especificoMedicamentos = new ItemEspecificoMedicamentos();
          especificoMedicamentos.NumeroAnvisa = pedidoItem.Mercadoria.cProdAnvisa;
          especificoMedicamentos.MotivoIsencaoAnvisa = pedidoItem.Mercadoria.xMotivoIsencao;
          especificoMedicamentos.DataValidade = pedidoItem.Serial_Validade;
          especificoMedicamentos.NumeroLote = pedidoItem.Serial;
          especificoMedicamentos.DataFabricacao = pedidoItem.Serial_Fabricacao;
          especificoMedicamentos.QuantidadeProdutoNoLote = pedidoItem.Quantidade;
          medicamento.Add(especificoMedicamentos);
        }
        reqNotaFiscal.ProdutosOuServicos.Add(itens);
      }
      // The note-level discount flag is on when any line has a discount.
      reqNotaFiscal.ExibirDescontoNaImpressaoNFCe = reqNotaFiscal.ProdutosOuServicos.Where(e => e.ValorDesconto > 0M).Count() > 0;
      reqNotaFiscal.Total = new Totais();
      // ValorProdutos sums goods lines only, while the printed products value and the note total
      // come from the order's own fields. The desonerated total is summed from the lines just
      // built.
      reqNotaFiscal.Total.ICMSTotal = new TotalICMS()
      {
        BaseICMS = totalBaseICMS,
        ValorICMS = totalValorICMS,
        ValorProdutos = totalValorProdutos,
        ValorProdutosImpressaoNFCe = pedido.ValorProd + pedido.ValorProdISS,
        ValorICMSDesonerado = Core.GetTotalICMSDesonerado(reqNotaFiscal),
        ValorTotalNFe = pedido.ValorTotal,
        ValorPIS = valorPISProdutos,
        ValorCOFINS = valorCOFINSProdutos
      };
      List<Itens> itensList = reqNotaFiscal.ProdutosOuServicos.ToList();
      // Adds approximate taxes, discounts and other expenses of every line into ICMSTotal; the
      // nullable values are read with .Value.
      foreach (Itens itens in itensList)
      {
        reqNotaFiscal.Total.ICMSTotal.ValorAproximadoTributos += itens.ValorTotalTributos.Value;
        reqNotaFiscal.Total.ICMSTotal.ValorDesconto += itens.ValorDesconto.Value;
        reqNotaFiscal.Total.ICMSTotal.ValorOutrasDespesas += itens.ValorOutrasDespesas.Value;
      }
      // The ISS group only exists when the order has service value, and each of its amounts is set
      // only when above zero. The PIS and COFINS sent here are the service sums kept apart in the
      // loop.
      if (pedido.ValorProdISS > 0M)
      {
        reqNotaFiscal.Total.ISSTotal = new TotalISS();
        if (totalBaseISS > 0M)
          reqNotaFiscal.Total.ISSTotal.BaseISS = totalBaseISS;
        if (totalBaseISS > 0M && pedido.ValorISS > 0M)
          reqNotaFiscal.Total.ISSTotal.ValorISS = pedido.ValorISS;
        if (pedido.ValorProdISS > 0M)
          reqNotaFiscal.Total.ISSTotal.ValorServicos = pedido.ValorProdISS;
        decimal valorIss = pedido.ValorISSDescontoIncondicionado;
        if (valorIss > 0.0m)
          reqNotaFiscal.Total.ISSTotal.ValorDescontoIncondicionado = valorIss;
        if (valorPISServicos > 0M)
          reqNotaFiscal.Total.ISSTotal.ValorPISSobreServicos = valorPISServicos;
        if (valorCOFINSServicos > 0M)
          reqNotaFiscal.Total.ISSTotal.ValorCOFINSSobreServicos = valorCOFINSServicos;
        reqNotaFiscal.Total.ISSTotal.DataPrestacaoServico = pedido.DataVenda;
      }
      // The list is built from the raw message, while the emptiness test uses the cleaned text;
      // with no message GetListaTexto isn't called, so the note-level monofásico line is not added
      // either.
      if (pedido.Mensagem == null)
        pedido.Mensagem = string.Empty;
      string infCpl = Caracteres.ReplaceCaracteres(pedido.Mensagem);
      infCpl = Caracteres.ReplaceCaracteres(infCpl.Trim());
      if (!string.IsNullOrEmpty(infCpl))
        reqNotaFiscal.InformacaoAdicionalInteresseContribuinteLista = Core.GetListaTexto(pedido.Mensagem, reqNotaFiscal);
      reqNotaFiscal.Transp = new Transporte();
      reqNotaFiscal.Transp.ModalidadeFrete = enumModalidadeFrete.Item9;
      reqNotaFiscal.Transp.ModalidadeFrete = enumModalidadeFrete.Item9;
      // Payments are filled after the items and totals; the call also stores a tag and a card
      // network CNPJ on the order's payments.
      Core.PopularPagamentosNota(ref reqNotaFiscal, ref pedido);
      // The first technical-contact entry for the current environment is used, production when the
      // setting is 1 and homologation otherwise; with no match the note has no technical contact.
      if (RespTecPers.ListagemResponsavelTecnico != null)
      {
        RespTecRoot respTecRoot;
        if (MireriaConfig.NFCe_TipoAmbiente == 1)
          respTecRoot = RespTecPers.ListagemResponsavelTecnico.FirstOrDefault(w => w.Ambiente == Ambiente.Producao);
        else
          respTecRoot = RespTecPers.ListagemResponsavelTecnico.FirstOrDefault(w => w.Ambiente == Ambiente.Homologacao);
        if (respTecRoot != null)
        {
          reqNotaFiscal.ResponsavelTecnico = new RespTecnico();
          reqNotaFiscal.ResponsavelTecnico.CNPJ = respTecRoot.CNPJ;
          reqNotaFiscal.ResponsavelTecnico.NomeContato = respTecRoot.Contato;
          reqNotaFiscal.ResponsavelTecnico.Email = respTecRoot.email;
          reqNotaFiscal.ResponsavelTecnico.Fone = respTecRoot.fone;
          reqNotaFiscal.ResponsavelTecnico.idCSRT = respTecRoot.Ordem;
          reqNotaFiscal.ResponsavelTecnico.CodigoCSRT = respTecRoot.CSRT;
        }
      }
      if (pedido.ObservacoesContribuinte != null)
        reqNotaFiscal.InformacaoAdicionalUsoLivre = pedido.ObservacoesContribuinte;
      return reqNotaFiscal;
    }

    /// <summary>
    /// Writes the text to the item and returns the same value; calling it twice on one line adds
    /// the text twice.
    /// </summary>
    private static string GetMensagemTributacaoMonofasica(Itens itemNota)
    {
      if (itemNota.ICMS != null && itemNota.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib61)
        itemNota.InformacoesAdicionais += MENSAGEM_TRIBUTACAO_MONOFASICA;
      return itemNota.InformacoesAdicionais;
    }

    /// <summary>
    /// Fills the retained monofásico fields for every goods line, with zeros when the product has
    /// no ad rem rate. The retained value is quantity times rate: 40 units at 1.20 gives 48.00. The
    /// rate is also copied to the order item.
    /// </summary>
    private static void GetTributacaoMonofasicaCombustivel(PedidoItem item, Itens itemNota)
    {
      itemNota.ICMS.MonoCombAliquotaAdRemRetido = item.Mercadoria.ICMS_adRemICMSRet;
      itemNota.ICMS.MonoCombQuantidadeTributadaRetido = item.Quantidade;
      itemNota.ICMS.MonoCombValorICMSRetido = item.Quantidade * item.Mercadoria.ICMS_adRemICMSRet;
      item.ICMS_adRemICMSRet = item.Mercadoria.ICMS_adRemICMSRet;
    }

    /// <summary>
    /// Sums the desonerated ICMS of lines that have a value; null lines, service lines without ICMS
    /// and lines without a value add nothing.
    /// </summary>
    private static decimal GetTotalICMSDesonerado(ReqNotaFiscal nota)
    {
      decimal totalDesonerado = 0M;
      foreach (Itens itens in nota.ProdutosOuServicos)
      {
        if (itens?.ICMS != null && itens.ICMS.ValorICMSDesonerado.HasValue)
          totalDesonerado += itens.ICMS.ValorICMSDesonerado.GetValueOrDefault();
      }
      return totalDesonerado;
    }

    /// <summary>
    /// Only runs when the desoneration option is on. An item rate of zero is replaced by the rule
    /// for the company's UF, so the rules must include that UF.
    /// </summary>
    private static void GetDesoneracaoICMS(ImpostosICMS iCMS, PedidoItem item)
    {
      if (!MireriaConfig.NFCe_GerarICMSDesonerado)
        return;
      decimal aliq = item.NFCe_AliquotaItem;
      if (aliq == 0M)
        aliq = (decimal) mlistaRegrasFiscais.FirstOrDefault(e => e.UF.Equals(Core.Empresa.UF, StringComparison.OrdinalIgnoreCase)).ALIQ;
      decimal valorDesonerado = 0M;
      decimal valorDesoneradoReducao = 0M;
      if (aliq > 0M)
      {
        // With a total of 100.00 and a rate of 18: full desoneration is 100 / 0.82 × 0.18 = 21.95.
        // With a 40% base reduction, 100 × (1 − 0.18 × 0.60) / 0.82 − 100 = 8.78. Both use
        // Math.Round's default to-even rule at two places, and both stay 0 when the rate is not
        // positive.
        valorDesoneradoReducao = Math.Round(item.Total * (1M - aliq / 100M * (1M - item.Mercadoria.PercentualReducaoBaseICMS / 100M)) / (1M - aliq / 100M) - item.Total, 2);
        valorDesonerado = Math.Round(item.Total / (1M - aliq / 100M) * aliq / 100M, 2);
      }
      // Code 20 receives the reduced-base amount and codes 40, 41 and 90 the full amount; any
      // other code leaves the group's desoneration fields as they were.
      switch (iCMS.CST_CSOSN)
      {
        case enumImpostosICMSCST_CSOSN.Trib20:
          iCMS.MotivoDesoneracaoICMS = enumImpostosICMSMotivoDesoneracao.Item90;
          iCMS.ValorICMSDesonerado = valorDesoneradoReducao;
          break;
        case enumImpostosICMSCST_CSOSN.Trib40:
          iCMS.MotivoDesoneracaoICMS = enumImpostosICMSMotivoDesoneracao.Item90;
          iCMS.ValorICMSDesonerado = valorDesonerado;
          break;
        case enumImpostosICMSCST_CSOSN.Trib41:
          iCMS.MotivoDesoneracaoICMS = enumImpostosICMSMotivoDesoneracao.Item90;
          iCMS.ValorICMSDesonerado = valorDesonerado;
          break;
        case enumImpostosICMSCST_CSOSN.Trib90:
          iCMS.MotivoDesoneracaoICMS = enumImpostosICMSMotivoDesoneracao.Item90;
          iCMS.ValorICMSDesonerado = valorDesonerado;
          break;
      }
    }

    /// <summary>
    /// Only prevenda servers with grade search and a barcode on the item look the description up;
    /// every other case, an empty lookup result or an exception uses the item's own description.
    /// </summary>
    private static string GetDescricaoMercadoria(PedidoItem pedidoItem)
    {
      try
      {
        if (MireriaConfig.ServidorTipo != TipoServidor.Prevenda)
          return pedidoItem.DescricaoItem;
        if (MireriaConfig.Modulos_PesquisaNaGrade && !string.IsNullOrEmpty(pedidoItem.CodigoBarras))
        {
          string descricao = Core.GetDescricaoProduto(pedidoItem);
          if (string.IsNullOrEmpty(descricao))
            descricao = pedidoItem.DescricaoItem;
          return descricao;
        }
        return pedidoItem.DescricaoItem;
      }
      catch (Exception)
      {
        return pedidoItem.DescricaoItem;
      }
    }

    /// <summary>
    /// Queries the local store-product table by barcode when grade search is on and the item has
    /// one, with single quotes doubled, otherwise by product code. The grade-search branch uses
    /// Mercadoria.ID and the other MercadoriaID. Returns the trimmed description, null when nothing
    /// matches, or the item's own description if the query throws.
    /// </summary>
    public static string GetDescricaoProduto(PedidoItem item)
    {
      try
      {
        Mireria.DataManager.Controle.ControleMercadoriaLoja controle = new Mireria.DataManager.Controle.ControleMercadoriaLoja(Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionLocal());
        MercadoriaLoja mercadoriaLoja;
        if (MireriaConfig.Modulos_PesquisaNaGrade)
        {
          if (string.IsNullOrEmpty(item.CodigoBarras))
            mercadoriaLoja = controle.BuscarByWhere(string.Format("MercadoriaCodigo='{0}'", item.Mercadoria.ID)).FirstOrDefault();
          else
            mercadoriaLoja = controle.BuscarByWhere(string.Format("CodigoBarras='{0}'", item.CodigoBarras.Replace("'", "''"))).FirstOrDefault();
        }
        else
          mercadoriaLoja = controle.BuscarByWhere(string.Format("MercadoriaCodigo='{0}'", item.MercadoriaID)).FirstOrDefault();
        return mercadoriaLoja?.BriveVo_Descricao_Mercadoria?.Trim();
      }
      catch
      {
        return item.DescricaoItem;
      }
    }

    /// <summary>
    /// Picks the ICMS code from regime, product CST and AliquotaCodigo. CRT3: CST 22, 23, 24, 25
    /// give 02, 15, 53, 61; otherwise "II" gives 50 for CST 15 or 40, "NN" gives 41, anything else
    /// 00, and these three paths zero the item and product rates. CRT1 and CRT2: CST 25 gives 61,
    /// "II" 40, "NN" 41, "FF" 500 (these three zero rates), CST 4 gives 20, else 101. Any other
    /// regime but CRT4 gets 101.
    /// </summary>
    private static enumImpostosICMSCST_CSOSN ConveterCST(enumCRT regimeTributario, PedidoItem item)
    {
      if (regimeTributario == enumCRT.CRT3)
      {
        if (item.Mercadoria.CST == 22)
          return enumImpostosICMSCST_CSOSN.Trib02;
        if (item.Mercadoria.CST == 23)
          return enumImpostosICMSCST_CSOSN.Trib15;
        if (item.Mercadoria.CST == 24)
          return enumImpostosICMSCST_CSOSN.Trib53;
        if (item.Mercadoria.CST == 25)
        {
          return enumImpostosICMSCST_CSOSN.Trib61;
        }
        else
        {
          if (item.Mercadoria.AliquotaCodigo == "II")
          {
            item.Mercadoria.NFCe_Aliquota = 0M;
            item.NFCe_AliquotaItem = 0M;
            return item.Mercadoria.CST == 15 ? enumImpostosICMSCST_CSOSN.Trib50 : enumImpostosICMSCST_CSOSN.Trib40;
          }
          else if (item.Mercadoria.AliquotaCodigo == "NN")
          {
            item.Mercadoria.NFCe_Aliquota = 0M;
            item.NFCe_AliquotaItem = 0M;
            return enumImpostosICMSCST_CSOSN.Trib41;
          }
          else
          {
            item.Mercadoria.NFCe_Aliquota = 0M;
            item.NFCe_AliquotaItem = 0M;
            return enumImpostosICMSCST_CSOSN.Trib00;
          }
        }
      }
      if (regimeTributario == enumCRT.CRT1 || regimeTributario == enumCRT.CRT2)
      {
        if (item.Mercadoria.CST == 25)
          return enumImpostosICMSCST_CSOSN.Trib61;

        if (item.Mercadoria.AliquotaCodigo == "II")
        {
          item.Mercadoria.NFCe_Aliquota = 0M;
          item.NFCe_AliquotaItem = 0M;
          return enumImpostosICMSCST_CSOSN.Trib40;
        }

        if (item.Mercadoria.AliquotaCodigo == "NN")
        {
          item.Mercadoria.NFCe_Aliquota = 0M;
          item.NFCe_AliquotaItem = 0M;
          return enumImpostosICMSCST_CSOSN.Trib41;
        }

        if (item.Mercadoria.AliquotaCodigo == "FF")
        {
          item.Mercadoria.NFCe_Aliquota = 0M;
          item.NFCe_AliquotaItem = 0M;
          return enumImpostosICMSCST_CSOSN.Trib500;
        }

        if(item.Mercadoria.CST == 4)
          return enumImpostosICMSCST_CSOSN.Trib20;

        return enumImpostosICMSCST_CSOSN.Trib101;
      }
      if (regimeTributario != enumCRT.CRT4)
        return enumImpostosICMSCST_CSOSN.Trib101;
      // CRT4 keeps the rates as they are: CST 25 gives 61, "II" gives 50 in RJ and MG and
      // otherwise 50 for CST 15 or 40, "FF" gives 60, "NN" 41 and anything else 00.
      if (item.Mercadoria.CST == 25)
      {
        return enumImpostosICMSCST_CSOSN.Trib61;
      }
      else
      {
        if (item.Mercadoria.AliquotaCodigo == "II")
        {
          if (Core.Empresa.UF == "RJ" || Core.Empresa.UF == "MG")
            return enumImpostosICMSCST_CSOSN.Trib50;
          else
            return item.Mercadoria.CST == 15 ? enumImpostosICMSCST_CSOSN.Trib50 : enumImpostosICMSCST_CSOSN.Trib40;
        }
        else if (item.Mercadoria.AliquotaCodigo == "FF")
        {
          return enumImpostosICMSCST_CSOSN.Trib60;
        }
        else
          return item.Mercadoria.AliquotaCodigo == "NN" ? enumImpostosICMSCST_CSOSN.Trib41 : enumImpostosICMSCST_CSOSN.Trib00;
      }
    }

    /// <summary>
    /// Returns the CFOP for a goods line. Each regime block either returns a replacement or falls
    /// through, and the product's CFOP is returned when no rule fires.
    /// </summary>
    private static ushort ValidarCfopSelecionado(
      PedidoItem pedidoItem,
      enumCRT regimeTributario,
      bool comercioExteriorOuAtivoImobilizado)
    {
      if (regimeTributario == enumCRT.CRT3)
      {
        short[] cfopsPermitidos = new short[11]
        {
          1202,
          5102,
          1904,
          2202,
          2904,
          5102,
          5202,
          5904,
          6102,
          6202,
          6904
        };
        short[] cfopsMantidos = new short[24]
        {
          1501, 1503, 1504, 1505, 1506, 1553,
          2501, 2503, 2504, 2505, 2506, 2553,
          5501, 5502, 5504, 5505, 5551, 5933,
          6501, 6502, 6504, 6505, 6551, 6933
        };
        // Under CRT3 a line that is neither foreign trade nor a fixed asset always gets 5102,
        // whatever the product holds. Otherwise a CFOP outside the first list gets 5102, one in
        // both lists is kept, and any other falls to the final return.
        if (!comercioExteriorOuAtivoImobilizado)
          return 5102;
        if (!cfopsPermitidos.Contains(pedidoItem.Mercadoria.NFCe_CFOP))
          return 5102;
        if (cfopsMantidos.Contains(pedidoItem.Mercadoria.NFCe_CFOP))
          return (ushort) pedidoItem.Mercadoria.NFCe_CFOP;
      }
      if (regimeTributario == enumCRT.CRT1 || regimeTributario == enumCRT.CRT2)
      {
        // Under CRT1 and CRT2, goods coded "01", "II" or "NN" must carry 5101, 5103, 5104 or 5115,
        // and also 5910 when the MFE-CE option is off; anything else becomes 5102. A product with
        // 5910 therefore keeps it with the option off but gets 5102 with it on.
        if (pedidoItem.Mercadoria.AliquotaCodigo == "01" && pedidoItem.Mercadoria.PercentualReducaoBaseICMS > 0M)
        {
          if (MireriaConfig.NFCe_MFE_CE_Ativada)
          {
            if (pedidoItem.Mercadoria.NFCe_CFOP != 5101 && pedidoItem.Mercadoria.NFCe_CFOP != 5103 && pedidoItem.Mercadoria.NFCe_CFOP != 5104 && pedidoItem.Mercadoria.NFCe_CFOP != 5115)
              return 5102;
          }
          else if (pedidoItem.Mercadoria.NFCe_CFOP != 5101 && pedidoItem.Mercadoria.NFCe_CFOP != 5103 && pedidoItem.Mercadoria.NFCe_CFOP != 5104 && pedidoItem.Mercadoria.NFCe_CFOP != 5115 && pedidoItem.Mercadoria.NFCe_CFOP != 5910)
            return 5102;
          if (pedidoItem.Mercadoria.NFCe_CFOP == 0)
            return 5102;
        }
        if (pedidoItem.Mercadoria.AliquotaCodigo == "01" || pedidoItem.Mercadoria.AliquotaCodigo == "II" || pedidoItem.Mercadoria.AliquotaCodigo == "NN")
        {
          if (!pedidoItem.Mercadoria.IsServico)
          {
            if (MireriaConfig.NFCe_MFE_CE_Ativada)
            {
              if (pedidoItem.Mercadoria.NFCe_CFOP != 5101 && pedidoItem.Mercadoria.NFCe_CFOP != 5103 && pedidoItem.Mercadoria.NFCe_CFOP != 5104 && pedidoItem.Mercadoria.NFCe_CFOP != 5115)
                return 5102;
            }
            else if (pedidoItem.Mercadoria.NFCe_CFOP != 5101 && pedidoItem.Mercadoria.NFCe_CFOP != 5103 && pedidoItem.Mercadoria.NFCe_CFOP != 5104 && pedidoItem.Mercadoria.NFCe_CFOP != 5115 && pedidoItem.Mercadoria.NFCe_CFOP != 5910)
              return 5102;
          }
          if (pedidoItem.Mercadoria.NFCe_CFOP == 0)
            return 5102;
        }
        // "FF" goods must carry 5405, 5656 or 5667, and also 5910 when the MFE-CE option is off;
        // anything else becomes 5405. A zero CFOP that no rule caught becomes 5102.
        if (!pedidoItem.Mercadoria.IsServico && pedidoItem.Mercadoria.AliquotaCodigo == "FF")
        {
          if (MireriaConfig.NFCe_MFE_CE_Ativada)
          {
            if (pedidoItem.Mercadoria.NFCe_CFOP != 5405 && pedidoItem.Mercadoria.NFCe_CFOP != 5656 && pedidoItem.Mercadoria.NFCe_CFOP != 5667)
              return 5405;
          }
          else if (pedidoItem.Mercadoria.NFCe_CFOP != 5405 && pedidoItem.Mercadoria.NFCe_CFOP != 5656 && pedidoItem.Mercadoria.NFCe_CFOP != 5667 && pedidoItem.Mercadoria.NFCe_CFOP != 5910)
            return 5405;
        }
        if (pedidoItem.Mercadoria.NFCe_CFOP == 0)
          return 5102;
      }
      // Regime 4 applies the same "FF" rule; its other goods are checked afterwards by
      // ValidarCfopCsosn.
      if (regimeTributario == enumCRT.CRT4 && pedidoItem.Mercadoria.AliquotaCodigo == "FF" && !pedidoItem.Mercadoria.IsServico)
      {
        if (MireriaConfig.NFCe_MFE_CE_Ativada)
        {
          if (pedidoItem.Mercadoria.NFCe_CFOP != 5405 && pedidoItem.Mercadoria.NFCe_CFOP != 5656 && pedidoItem.Mercadoria.NFCe_CFOP != 5667)
            return 5405;
        }
        else if (pedidoItem.Mercadoria.NFCe_CFOP != 5405 && pedidoItem.Mercadoria.NFCe_CFOP != 5656 && pedidoItem.Mercadoria.NFCe_CFOP != 5667 && pedidoItem.Mercadoria.NFCe_CFOP != 5910)
          return 5405;
      }
      return (ushort) pedidoItem.Mercadoria.NFCe_CFOP;
    }

    private static ushort ValidarCfopSelecionadoServico(PedidoItem pedidoItem)
    {
      // A service product without a CFOP gets 5933; any other value is passed through unchecked.
      return pedidoItem.Mercadoria.NFCe_CFOP == 0 ? (ushort) 5933 : (ushort) pedidoItem.Mercadoria.NFCe_CFOP;
    }

    /// <summary>
    /// Second CFOP pass, acting only under CRT4: lines with codes 00, 40, 50 or 41 must carry 5101,
    /// 5103, 5104 or 5115, plus 5910 with the MFE-CE option off, or they get 5102. Lines with code
    /// 60 keep the CFOP from the first pass, and a zero CFOP becomes 5102.
    /// </summary>
    private static ushort ValidarCfopCsosn(
      ushort cfop,
      enumImpostosICMSCST_CSOSN csosn,
      enumCRT regimeTributario)
    {
      if (regimeTributario == enumCRT.CRT4)
      {
        if (csosn == enumImpostosICMSCST_CSOSN.Trib00 || csosn == enumImpostosICMSCST_CSOSN.Trib40 || csosn == enumImpostosICMSCST_CSOSN.Trib50 || csosn == enumImpostosICMSCST_CSOSN.Trib41)
        {
          if (MireriaConfig.NFCe_MFE_CE_Ativada)
          {
            if (cfop != 5101 && cfop != 5103 && cfop != 5104 && cfop != 5115)
              cfop = 5102;
          }
          else if (cfop != 5101 && cfop != 5103 && cfop != 5104 && cfop != 5115 && cfop != 5910)
            cfop = 5102;
        }
        if (cfop == 0)
          cfop = 5102;
      }
      return cfop;
    }

    /// <summary>
    /// Builds one payment entry per order payment, in order. A payment with no tag gets a new one
    /// with code "01", which is stored on the payment itself. The code is first read from the tag,
    /// then overridden by the credit type, and then again by the description rules below when the
    /// NT 2020.006 option is on; the last assignment wins.
    /// </summary>
    private static void PopularPagamentosNota(ref ReqNotaFiscal nota, ref Pedido pedido)
    {
      nota.FormaPagamento = new List<FormasPagamento>();
      for (int index = 0; index < pedido.Pagamentos.Count; index++)
      {
        FormasPagamento formasPagamento = new FormasPagamento();
        if (pedido.Pagamentos[index].Tag == null)
          pedido.Pagamentos[index].Tag = new FormaPagamento()
          {
            NFCe_tPag = "01"
          };
        FormaPagamento tag = (FormaPagamento) pedido.Pagamentos[index].Tag;
        if (tag.Descricao == "PIX OFF")
          formasPagamento.FormaPagamento = !Core.Empresa.UF.Equals("CE") ? enumFormaPagamento.Item18 : enumFormaPagamento.Item20;
        else
          formasPagamento.FormaPagamento = (enumFormaPagamento) int.Parse(tag.NFCe_tPag);
        // Any credit type forces the card codes: "c" in either case gives Item3, any other value
        // Item4. The branches below still read the tag's code, so card details follow the tag and
        // not this override.
        if (!string.IsNullOrEmpty(pedido.Pagamentos[index].tpCred))
        {
          if (pedido.Pagamentos[index].tpCred.Equals("c", StringComparison.OrdinalIgnoreCase))
            formasPagamento.FormaPagamento = enumFormaPagamento.Item3;
          else
            formasPagamento.FormaPagamento = enumFormaPagamento.Item4;
        }
        if (tag.NFCe_tPag == "01")
        {
          formasPagamento.ValorPagamento = pedido.Pagamentos[index].ValorPago;
        }
        else if (tag.NFCe_tPag == "03" || tag.NFCe_tPag == "04")
        {
          formasPagamento.ValorPagamento = pedido.Pagamentos[index].ValorPago;
          // Integration type comes from the payment; with a type above zero and a network CNPJ,
          // CNPJ, brand and authorization are only filled when the payment has a document number.
          int tipoIntegracao = pedido.Pagamentos[index].TpIntegra;
          string cnpjCredenciadora = Core.GetCNPJCredenciadora(pedido.Pagamentos[index], pedido, tag);
          if (tipoIntegracao > 0 && !string.IsNullOrEmpty(cnpjCredenciadora))
          {
            formasPagamento.Cartao_TipoIntegracao = (enumTipoIntegracao) XmlController.getEnum(typeof (enumTipoIntegracao), tipoIntegracao.ToString());
            if (!string.IsNullOrEmpty(pedido.Pagamentos[index].NumeroDocumento))
            {
              formasPagamento.Cartao_CNPJ = cnpjCredenciadora;
              pedido.Pagamentos[index].CNPJRedeAutorizadoraCartao = cnpjCredenciadora;
              formasPagamento.Cartao_Bandeira = Core.getBandeira(pedido.Pagamentos[index].Bandeira);
              formasPagamento.Cartao_NumAutorizacao = pedido.Pagamentos[index].NumeroDocumento == null ? string.Empty : pedido.Pagamentos[index].NumeroDocumento.Trim();
            }
          }
          else if (!string.IsNullOrEmpty(cnpjCredenciadora))
          {
            // Without a stored type, TEF payments with a document number count as integrated (1)
            // and the rest as not (2).
            tipoIntegracao = tag.PDV_TEF && pedido.Pagamentos[index].NumeroDocumento != null ? 1 : 2;
            formasPagamento.Cartao_TipoIntegracao = (enumTipoIntegracao) XmlController.getEnum(typeof (enumTipoIntegracao), tipoIntegracao.ToString());
            formasPagamento.Cartao_CNPJ = cnpjCredenciadora;
            pedido.Pagamentos[index].CNPJRedeAutorizadoraCartao = cnpjCredenciadora;
            if (pedido.Pagamentos[index].NomeCartao != null)
              formasPagamento.Cartao_Bandeira = Core.getBandeira(pedido.Pagamentos[index].NomeCartao);
            if (!string.IsNullOrEmpty(pedido.Pagamentos[index].NumeroDocumento))
              formasPagamento.Cartao_NumAutorizacao = pedido.Pagamentos[index].NumeroDocumento;
          }
          else
          {
            if (tipoIntegracao == 0)
              tipoIntegracao = 2;
            formasPagamento.Cartao_TipoIntegracao = (enumTipoIntegracao) XmlController.getEnum(typeof (enumTipoIntegracao), tipoIntegracao.ToString());
          }
          // Type 2 always takes the brand from the payment's Bandeira, replacing a brand taken
          // from NomeCartao above.
          if (tipoIntegracao == 2)
            formasPagamento.Cartao_Bandeira = Core.getBandeira(pedido.Pagamentos[index].Bandeira);
        }
        else if (tag.NFCe_tPag == "17" && tag.PDV_DescricaoPagamento != "PIX OFF")
        {
          formasPagamento.ValorPagamento = pedido.Pagamentos[index].ValorPago;
          // Code "17" uses the institution CNPJ and authorization code from the payment, falling
          // back to a fixed CNPJ and to the document number, and is always marked integrated.
          formasPagamento.Cartao_CNPJ = string.IsNullOrEmpty(pedido.Pagamentos[index].cnpj_instituicao_financeira) ? "57040040000184" : pedido.Pagamentos[index].cnpj_instituicao_financeira;
          formasPagamento.Cartao_NumAutorizacao = string.IsNullOrEmpty(pedido.Pagamentos[index].codigo_autorizacao) ? pedido.Pagamentos[index].NumeroDocumento : pedido.Pagamentos[index].codigo_autorizacao;
          int tipoIntegracao = 1;
          formasPagamento.Cartao_TipoIntegracao = (enumTipoIntegracao) XmlController.getEnum(typeof (enumTipoIntegracao), tipoIntegracao.ToString());
        }
        else
          formasPagamento.ValorPagamento = pedido.Pagamentos[index].ValorPago;
        // The printed amount is the typed value when it is positive, otherwise the paid value.
        decimal valorPagamentoParaImpressaoNfce = pedido.Pagamentos[index].ValorDigitado <= 0.0m ? pedido.Pagamentos[index].ValorPago : pedido.Pagamentos[index].ValorDigitado;
        formasPagamento.ValorPagamentoParaImpressaoNFCe = valorPagamentoParaImpressaoNfce;
        formasPagamento.FormaPagamentoParaImpressaoNFCe = pedido.Pagamentos[index].Descricao;
        if (MireriaConfig.NT2020006_Ativada)
        {
          // The description checks run in sequence, so a later match replaces an earlier one; a
          // tag with code "99" and description "PIX" ends with the PIX code, though its
          // description text was already set.
          if (string.IsNullOrEmpty(tag.NFCe_tPag))
            formasPagamento.FormaPagamento = enumFormaPagamento.Item20;
          if (tag.NFCe_tPag == "99")
          {
            formasPagamento.FormaPagamento = enumFormaPagamento.Item99;
            formasPagamento.DescricaoPagamento = tag.Descricao;
          }

          if (tag.Descricao == "CARTÃO PRESENTE")
            formasPagamento.FormaPagamento = enumFormaPagamento.Item12;
          if (tag.Descricao == "DUPLICATA" || tag.Descricao == "DUPLICATA EM CARTEIRA")
          {
            formasPagamento.FormaPagamento = enumFormaPagamento.Item99;
            formasPagamento.DescricaoPagamento = tag.Descricao;
          }

          if (tag.Descricao == "TICKET")
            formasPagamento.FormaPagamento = enumFormaPagamento.Item10;
          if (tag.Descricao == "VALE")
            formasPagamento.FormaPagamento = enumFormaPagamento.Item5;
          if (tag.Descricao == "TROCA")
            formasPagamento.FormaPagamento = enumFormaPagamento.Item5;
          if (tag.Descricao == "PIX")
            formasPagamento.FormaPagamento = !Core.Empresa.UF.Equals("CE") ? enumFormaPagamento.Item17 : enumFormaPagamento.Item20;
          if (tag.Descricao == "ONLINE")
            formasPagamento.FormaPagamento = enumFormaPagamento.Item99;
        }
        // A tag IndicadorPagamento of 1 gives IndicadorPagamento1; any other value gives
        // IndicadorPagamento0.
        formasPagamento.IndicadorPagamento = tag.IndicadorPagamento != 1 ? new enumIndicadorFormaPagamento?(enumIndicadorFormaPagamento.IndicadorPagamento0) : new enumIndicadorFormaPagamento?(enumIndicadorFormaPagamento.IndicadorPagamento1);
        nota.FormaPagamento.Add(formasPagamento);
      }
    }

    /// <summary>
    /// Chooses the card network CNPJ in order: the CNPJ already stored on the payment; for TEF
    /// payments, the one for the payment's network name; then the one for the first TEF
    /// transaction's brand; then the configured TEF CNPJ, replaced by the POS CNPJ for non-TEF
    /// payments when that is set. GetCNPJRede already falls back to the TEF setting for unknown
    /// names, so the later steps matter when it returns null or the setting is empty.
    /// </summary>
    private static string GetCNPJCredenciadora(Pagamento pagamento, Pedido pedido, FormaPagamento forma)
    {
      string cnpjRede = string.Empty;
      if (string.IsNullOrEmpty(pagamento.CNPJRedeAutorizadoraCartao))
      {
        if (forma.PDV_TEF)
          cnpjRede = Core.GetCNPJRede(pagamento.Rede);
      }
      else
        cnpjRede = pagamento.CNPJRedeAutorizadoraCartao;
      if (string.IsNullOrEmpty(cnpjRede) && pedido.TransacoesTefOn != null && pedido.TransacoesTefOn.Count > 0)
        cnpjRede = Core.GetCNPJRede(pedido.TransacoesTefOn[0].Bandeira);
      if (string.IsNullOrEmpty(cnpjRede))
      {
        cnpjRede = MireriaConfig.TEF_CredenciadoraCNPJ.GetApenasNumeros();
        if (!forma.PDV_TEF && !string.IsNullOrEmpty(MireriaConfig.POS_CredenciadoraCNPJ))
          cnpjRede = MireriaConfig.POS_CredenciadoraCNPJ.GetApenasNumeros();
      }
      return cnpjRede;
    }

    /// <summary>
    /// Matches by substring on the lower-cased name, in a fixed order, so the first match wins:
    /// "MAESTRO DEBITO" gives Item2, and a name holding both "visa" and "elo" gives Item1. A null,
    /// empty or unknown name gives Item99.
    /// </summary>
    private static enumCartaoBandeira getBandeira(string mNomeBandeira)
    {
      enumCartaoBandeira enumCartaoBandeira = enumCartaoBandeira.Item99;
      if (!string.IsNullOrEmpty(mNomeBandeira))
      {
        if (mNomeBandeira.ToLower().Contains("visa"))
          enumCartaoBandeira = enumCartaoBandeira.Item1;
        else if (mNomeBandeira.ToLower().Contains("mastercard") || mNomeBandeira.ToLower().Contains("maestro") || mNomeBandeira.ToLower().Contains("credcard"))
          enumCartaoBandeira = enumCartaoBandeira.Item2;
        else if (mNomeBandeira.ToLower().Contains("express"))
        {
          enumCartaoBandeira = enumCartaoBandeira.Item3;
        }
        else
        {
          if (mNomeBandeira.ToLower().Contains("sorocred"))
            return enumCartaoBandeira.Item4;
          if (mNomeBandeira.ToLower().Contains("diners"))
            return enumCartaoBandeira.Item5;
          if (mNomeBandeira.ToLower().Contains("elo"))
            return enumCartaoBandeira.Item6;
          if (mNomeBandeira.ToLower().Contains("hiper"))
            return enumCartaoBandeira.Item7;
          if (mNomeBandeira.ToLower().Contains("aura"))
            return enumCartaoBandeira.Item8;
        }
      }
      return enumCartaoBandeira;
    }

    /// <summary>
    /// Compares the upper-cased name exactly against known network names. Three names return null,
    /// and any unknown, null or empty name returns the digits of the configured TEF CNPJ.
    /// </summary>
    public static string GetCNPJRede(string param)
    {
      if (!string.IsNullOrEmpty(param))
      {
        param = param.ToUpper();
        if (param == "GETNET")
          return "10440482000154";
        if (param == "AMEX")
          return "58503129000100";
        if (param == "BANESCARD")
          return "27054261000140";
        if(param == "BANRISUL")
          return null;
        if(param == "BIN")
          return null;
        if (param == "CIELO")
          return "01027058000191";
        if (param == "ELAVON")
          return "12592831000189";
        if (param == "PAGSEGURO")
          return "08561701000101";
        if (param == "REDEBASE")
          return "05953950000154";
        if (param == "REDECARD")
          return "01425787000104";
        if (param == "SERASA")
          return "62173620000180";
        if (param == "STONE")
          return "16501555000157";
        if (param == "TECBAN")
          return "51427102000129";
        if(param == "TELEDATA")
          return null;
        if (param == "VALECARD")
          return "10575350000130";
        if (param == "VISANET")
          return "01027058000191";
        if (param == "VISANET - ESPECIFICAÇÃO 4.1")
          return "01027058000191";
      }
      return MireriaConfig.TEF_CredenciadoraCNPJ.GetApenasNumeros();
    }

    /// <summary>
    /// Rebuilds the request from the stored order, with all of GerarDocumentoFiscal's writes to the
    /// order, and asks the controller for the distribution XML. The stored digest is split by
    /// DeserializeDigetValueModel and its normal value used; a pending order counts as contingency;
    /// with no stored date the sale time is used; the protocol's reason text becomes the success
    /// message.
    /// </summary>
    public static XmlNode GetXmlEnvio(Pedido pedido, TProtNFe prot)
    {
      ReqNotaFiscal notaFiscal = Core.GerarDocumentoFiscal(ref pedido);
      return Core.GetEmissor().MontarXMLDistribuicao(notaFiscal, new RetEventos()
      {
        ChaveAcesso = pedido.NFCe_Chave,
        DigestValueRetorno = Core.DeserializeDigetValueModel(pedido.NFCe_DigestValue).Normal,
        Contingencia = (pedido.NFCe_Status == StatusNFCe.Pendente_de_envio),
        ProtocoloRetorno = pedido.NFCe_Protocolo,
        DataHoraRetornoSucesso = pedido.NFCe_Data == null ? pedido.HoraVenda : DateTime.Parse(pedido.NFCe_Data),
        CodigoSucesso = pedido.NFCe_cStat,
        MensagemSucesso = prot.infProt.xMotivo
      }, true).XMLRetornoSucesso;
    }

    /// <summary>
    /// Same as the overload above but with no success message, for callers that have no protocol
    /// response.
    /// </summary>
    public static XmlNode GetXmlEnvio(Pedido pedido)
    {
      ReqNotaFiscal notaFiscal = Core.GerarDocumentoFiscal(ref pedido);
      return Core.GetEmissor().MontarXMLDistribuicao(notaFiscal, new RetEventos()
      {
        ChaveAcesso = pedido.NFCe_Chave,
        DigestValueRetorno = Core.DeserializeDigetValueModel(pedido.NFCe_DigestValue).Normal,
        Contingencia = (pedido.NFCe_Status == StatusNFCe.Pendente_de_envio),
        ProtocoloRetorno = pedido.NFCe_Protocolo,
        DataHoraRetornoSucesso = pedido.NFCe_Data == null ? pedido.HoraVenda : DateTime.Parse(pedido.NFCe_Data),
        CodigoSucesso = pedido.NFCe_cStat
      }, true).XMLRetornoSucesso;
    }

    /// <summary>
    /// Returns the inner XML of the request the controller builds, with no event data.
    /// </summary>
    public static string GerarXmlAvulso(Pedido pedido)
    {
      ReqNotaFiscal notaFiscal = Core.GerarDocumentoFiscal(ref pedido);
      return Core.GetEmissor().GerarXMLAvulso(notaFiscal, null).XMLRequisicao.InnerXml.ToString();
    }

    /// <summary>
    /// Accepts either a JSON DigestValueModel or a bare digest. A bare value fails to parse, as
    /// does null, and is returned as the normal digest.
    /// </summary>
    public static DigestValueModel DeserializeDigetValueModel(string digestContent)
    {
      try
      {
        return JsonConvert.DeserializeObject<DigestValueModel>(digestContent);
      }
      catch (Exception)
      {
        return new DigestValueModel() { Normal = digestContent };
      }
    }

    /// <summary>
    /// The digest a DANFE prints: a contingency invoice's contingency digest when one is stored,
    /// otherwise the normal one.
    /// </summary>
    public static string DigestValueImpressao(Pedido pedido)
    {
      DigestValueModel digests = Core.DeserializeDigetValueModel(pedido.NFCe_DigestValue);
      return pedido.NFCe_TipoEmissao == 9 && !string.IsNullOrEmpty(digests.Contingencia) ? digests.Contingencia : digests.Normal;
    }

    /// <summary>
    /// Parses the issue date from text and upper-cases the UF before the controller builds the key;
    /// number and emission type are passed as text.
    /// </summary>
    public static string GetChaveAcesso(
      string cUF,
      string dhEmissao,
      string cpfOuCnpj,
      string modelo,
      string serie,
      int numero,
      int tipoEmissao)
    {
      return Core.GetEmissor().GerarChaveAcesso(DateTime.Parse(dhEmissao), cUF.ToUpper(), cpfOuCnpj, modelo, serie, numero.ToString(), tipoEmissao.ToString());
    }

    /// <summary>
    /// Sets Empresa first, because GerarDocumentoFiscal and the document builders read it. The 58
    /// mm path rebuilds the request and prints with 36 columns; the other path prints through
    /// DocCreator. In both, a contingency order prints a second copy when more than one copy is
    /// configured, and never more than two.
    /// </summary>
    public static void ReImprimirDanfePedido(Pedido pedido, Empresa empresa)
    {
      Core.Empresa = empresa;
      if (MireriaConfig.NFCe_Imprimir_Bobina_58mm)
      {
        ImpressaoNFCe impressaoNfce = new ImpressaoNFCe(Printer.GetImpressora(), MireriaConfig.NFCe_Imprimir_Bobina_58mm ? 36 : 0);
        ReqNotaFiscal reqNotaFiscal = Core.GerarDocumentoFiscal(ref pedido);
        RetEventos retEventos = new RetEventos();
        retEventos.ChaveAcesso = pedido.NFCe_Chave;
        retEventos.DigestValueRetorno = Core.DigestValueImpressao(pedido);
        retEventos.Contingencia = (pedido.NFCe_Status == StatusNFCe.Pendente_de_envio);
        string dataRetorno = null;
        
        // A missing authorization date prints as the current time.
        if (string.IsNullOrEmpty(pedido.NFCe_Data))
          dataRetorno = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz");
        else
          dataRetorno = pedido.NFCe_Data;
        retEventos.ProtocoloRetorno = pedido.NFCe_Protocolo;
        retEventos.DataHoraRetornoSucesso = DateTime.Parse(dataRetorno);
        impressaoNfce.ImprimirDanfe(reqNotaFiscal, retEventos, MireriaConfig.NFCe_TipoAmbiente, null, null, true, null);
        if (pedido.NFCe_TipoEmissao == 9)
        {
          if (MireriaConfig.NFCe_ContingenciaQuantidadeViasImpressao > 1)
            impressaoNfce.ImprimirDanfe(reqNotaFiscal, retEventos, MireriaConfig.NFCe_TipoAmbiente, null, null, false, null);
        }
      }
      else
      {
        using (DocCreator doc = new DocCreator(pedido, empresa, new PrintManager.PrintManager.Impressao(TipoImpressao.Escpos).QuantidadeCaracteresImprimiveis))
        {
          Core.PrintDocument(doc);
          if (pedido.NFCe_TipoEmissao == 9)
          {
            if (MireriaConfig.NFCe_ContingenciaQuantidadeViasImpressao > 1)
            {
              doc.ViaEstabelecimento = true;
              Core.PrintDocument(doc);
            }
          }
        }
      }
    }

    /// <summary>
    /// CreateDocument fills document and documentCabecalho, so it must run before Imprimir reads
    /// them.
    /// </summary>
    public static void PrintDocument(DocCreator doc)
    {
      doc.CreateDocument();
      new PrintManager.PrintManager.Impressao(TipoImpressao.Escpos).Imprimir(doc.document, doc.documentCabecalho, true, 54);
    }

    private static void ImprimirPromocao(DocCreator doc)
    {
      // Building the promotion lines happens outside the try, so a failure there reaches the
      // caller; only printing failures are logged.
      List<LinhaImpressao> promocaoImpressao = doc.CriarDocumentoPromocao();
      try
      {
        if (promocaoImpressao == null)
          return;
        PrintManager.PrintManager.Impressao impressao = new PrintManager.PrintManager.Impressao(TipoImpressao.Escpos);
        impressao.Imprimir(promocaoImpressao, new List<LinhaCabecalho>());
      }
      catch (Exception ex)
      {
        Log.Main(ex, "");
      }
    }

    public static List<string> getObservacaoAdicional(Pedido pedido)
    {
      List<string> observacoes = new List<string>();
      if (!string.IsNullOrEmpty(pedido.Veiculo_Placa))
        observacoes.Add(string.Format("Placa: {0}", pedido.Veiculo_Placa));
      // Km is only added when it parses as an int above zero: "0" and "12a" are left out, "1500"
      // gives "Km: 1500".
      if (int.TryParse(pedido.Veiculo_Km, out int km) && km > 0)
        observacoes.Add(string.Format("Km: {0}", pedido.Veiculo_Km));
      if (!string.IsNullOrEmpty(pedido.Veiculo_Marca))
        observacoes.Add(string.Format("Marca: {0}", pedido.Veiculo_Marca));
      if (!string.IsNullOrEmpty(pedido.Veiculo_Modelo))
        observacoes.Add(string.Format("Modelo: {0}", pedido.Veiculo_Modelo));
      return observacoes;
    }

    public static void PrintTEF(DocCreator doc)
    {
      // The document is built even when TEF API mode skips printing. Each card line is split on
      // newlines and then into pieces of at most cols characters, and each source line is sent as
      // its own print job. Any failure is shown in a message box and not rethrown.
      doc.CreateDocument();
      if (MireriaConfig.Modulos_TEFApi)
        return;
      try
      {
        if (doc.documentCartao == null)
          return;
        int cols = new PrintManager.PrintManager.Impressao(TipoImpressao.Escpos).QuantidadeCaracteresImprimiveis;
        if (MireriaConfig.NFCe_Imprimir_Bobina_58mm)
          cols = 36;
        PrintManager.PrintManager.Impressao impressao = new PrintManager.PrintManager.Impressao(TipoImpressao.Escpos);
        foreach (LinhaImpressao linhaCartao in doc.documentCartao)
        {
          List<LinhaImpressao> linhasCartao = new List<LinhaImpressao>();
          if (!string.IsNullOrEmpty(linhaCartao.Texto))
          {
            foreach (string texto in linhaCartao.Texto.Split(new char[1]
            {
              '\n'
            }))
            {
              foreach (string trecho in PrintManager.Util.Tools.DividirString(texto, cols))
              {
                LinhaImpressao linhaQuebrada = new LinhaImpressao();
                linhaQuebrada.Formatacao = linhaCartao.Formatacao;
                linhaQuebrada.Texto = trecho;
                linhasCartao.Add(linhaQuebrada);
              }
            }
            impressao.Imprimir(linhasCartao, new List<LinhaCabecalho>());
          }
        }
      }
      catch (Exception ex)
      {
        System.Windows.Forms.MessageBox.Show(string.Format("Não foi possível fazer a impressão das vias do cartão. Erro: {0}", ex.Message), "Aviso", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
      }
    }

    public static List<string> GetListaTexto(string texto, ReqNotaFiscal nota)
    {
      // A null text throws at Trim; GerarDocumentoFiscal replaces a null message with an empty one
      // before calling.
      texto = texto.Trim();
      List<string> listaTexto = new List<string>();
      if (!string.IsNullOrEmpty(texto))
      {
        foreach (string linha in texto.Split(new char[1]{ '\n' }))
        {
          string linhaTexto = Caracteres.ReplaceCaracteres(linha);
          // Lines that clean down to empty become one space, so blank lines keep their place in
          // the list.
          if (string.IsNullOrEmpty(linhaTexto))
            linhaTexto += " ";
          listaTexto.Add(linhaTexto);
        }
      }
      // The monofásico line is added once for the whole note when any line has code 61; lines
      // without an ICMS group are read through GetValueOrDefault.
      int itensMonofasicos = nota.ProdutosOuServicos.Count(e =>
      {
        enumImpostosICMSCST_CSOSN? cstCsosn = e?.ICMS?.CST_CSOSN;
        return cstCsosn.GetValueOrDefault() == enumImpostosICMSCST_CSOSN.Trib61;
      });
      if (itensMonofasicos > 0)
        listaTexto.Add(" ICMS monofásico sobre combustíveis cobrado anteriormente conforme Convênio ICMS 199/2022;");
      return listaTexto;
    }

    /// <summary>
    /// For services, CRT4 looks up 900 and CRT1 or CRT2 look up 90; CRT3 services keep the code
    /// passed in. The list's ID is returned when found, otherwise the code itself.
    /// </summary>
    private static int GetIdCST(int codigoCST, bool servico, enumCRT regimeTributario)
    {
      if (servico)
      {
        switch (regimeTributario)
        {
          case enumCRT.CRT4:
            codigoCST = 900;
            break;
          case enumCRT.CRT1:
          case enumCRT.CRT2:
            codigoCST = 90;
            break;
        }
      }
      NFeCST nfeCst = Core.listaCST.FirstOrDefault(e => e.CST == codigoCST);
      return nfeCst == null ? codigoCST : nfeCst.ID;
    }
  }
}
