//Controle de Versão
//VS: 23.07.2025 1.4, Atualização Grupo DIFAL -> Nova Tag pDif
//VS: 19.08.2025 1.5, Inclusão Diferimento ICMS e tag <adRemICMSReten>
//VS: 13.11.2025 1.6, Correção Indicador Intermediador
//VS: 14.11.2025 1.7, Correção Grupo Desoneração ICMS -> 20 e 30
//VS: 12.02.2026 1.8, Atualização layout NTs 2021.002, 2025.001, 2025.004 e 2025.006

using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using System.Xml.Serialization;
using NFeManager.API.Controllers;
using NFeManager.API.Models.XSD4;
using NFeManager.Integracao.Commom;
using TCodUfIBGE = NFeManager.API.Models.XSD4.TCodUfIBGE;
using TIpi = NFeManager.API.Models.XSD4.TIpi;

namespace NFeManager.Integracao.Controllers.Services
{
    partial class NFe_400 : Abstraction.NF_Abstracao
    {
        /// <summary>
        /// Builds the full signed send envelope for one model 55 NF-e from the request nf and
        /// returns it as an XmlNode. It fills one TNFe in this order: identification, references,
        /// parties, items with their taxes, totals, transport, billing, payment and the extra
        /// groups. It then serializes and signs that TNFe, attaches the signature and wraps the
        /// note in a TEnviNFe. EnvioSincrono chooses indSinc 1 or 0. The request is changed in
        /// place while this runs: item GTINs, item return data and the authorized-XML list can all
        /// be rewritten.
        /// </summary>
        XmlNode getXmlEnviarNFe(Models.ReqNotaFiscal nf, bool EnvioSincrono)
        {
            XmlNode retorno = null;

            // Transacao is the single note and Envelope is the batch that carries it. Both are
            // filled step by step and serialized only at the end, after the note has been signed.
            TNFe Transacao = new TNFe();
            TEnviNFe Envelope = new TEnviNFe();

            // mod is the model as text for the access-key helpers, while ide.mod below uses the
            // matching enum. Both have to stay on 55 together, or the key would describe a
            // different model than the document.
            var mod = "55";
            string cUF;

            // The emitter UF enum is cast to its number and padded to two digits, so 5 becomes
            // "05". This one cUF string feeds ide.cUF and both key helpers, which keeps the key
            // and the ide group in agreement.
            cUF = ((int)nf.emitente.UF).ToString("00");

            // The envelope and the note's infNFe both take vXML from the base class, so the layout
            // version is the same in both places.
            Envelope.versao = vXML;
            if (EnvioSincrono)
                Envelope.indSinc = TEnviNFeIndSinc.Item1;
            else
                Envelope.indSinc = TEnviNFeIndSinc.Item0;
            // The batch id is fixed at "1". The envelope carries exactly one note, set near the
            // end, so no numbering across notes is kept here.
            Envelope.idLote = "1";

            Transacao.infNFe = new TNFeInfNFe();
            Transacao.infNFe.versao = vXML;

            var ide = new TNFeInfNFeIde();
            // XmlController.getEnum receives the enum type and the code as text. Most enum fields
            // below are set the same way: the request enum is cast to int, turned into a string
            // and matched to the schema enum.
            ide.cUF = (TCodUfIBGE)XmlController.getEnum(typeof(TCodUfIBGE), cUF);
            ide.natOp = nf.NaturezaOperacao;
            ide.mod = TMod.Item55;
            // Series and number are written as the plain decimal text of the request values, with
            // no padding. The key helpers below receive these same strings.
            ide.serie = nf.Serie.ToString();
            ide.nNF = nf.NumeroNF.ToString();
            // The date pattern is year-month-day, a literal T, hours:minutes:seconds, then the zzz
            // offset, for example a -03:00 suffix. With DateTime, zzz takes the offset of the
            // machine's local time zone.
            ide.dhEmi = nf.DataEmissao.ToString("yyyy-MM-ddTHH:mm:sszzz");
            // A null exit or entry date leaves dhSaiEnt null, so the serializer omits the element
            // instead of writing an empty one.
            ide.dhSaiEnt = nf.DataSaidaEntrada == null ? (string)null : Convert.ToDateTime(nf.DataSaidaEntrada).ToString("yyyy-MM-ddTHH:mm:sszzz");
            ide.tpNF = (TNFeInfNFeIdeTpNF)XmlController.getEnum(typeof(TNFeInfNFeIdeTpNF), ((int)nf.TipoOperacao).ToString());
            // idDest is read again later. Value 3 forces a foreign id for the recipient and blocks
            // the CNPJ IE rules, and value 2 drops the transport vehicle.
            ide.idDest = (TNFeInfNFeIdeIdDest)XmlController.getEnum(typeof(TNFeInfNFeIdeIdDest), ((int)nf.IndicadorLocalDestino).ToString());
            ide.cMunFG = nf.emitente.CodCidadeIBGE;
            // The print format is fixed here: tpImp is always 1, and procEmi below is always "0".
            // verProc takes the application version from the base class field.
            ide.tpImp = TNFeInfNFeIdeTpImp.Item1;
            ide.tpEmis = (TNFeInfNFeIdeTpEmis)XmlController.getEnum(typeof(TNFeInfNFeIdeTpEmis), ((int)nf.TipoEmissao).ToString());
            // The environment comes from configuration as text. The same _config.tpAmb value later
            // decides, when it is "2", that the recipient name is replaced.
            ide.tpAmb = (TAmb)XmlController.getEnum(typeof(TAmb), _config.tpAmb);
            ide.finNFe = (TFinNFe)XmlController.getEnum(typeof(TFinNFe), ((int)nf.FinalidadeEmissao).ToString());
            // indFinal is set from the request here, but the recipient IE rules further down can
            // force it to 1. Whatever value it holds last is the one serialized.
            ide.indFinal = (TNFeInfNFeIdeIndFinal)XmlController.getEnum(typeof(TNFeInfNFeIdeIndFinal), ((int)nf.IndicaConsumidorFinal).ToString());
            ide.indPres = (TNFeInfNFeIdeIndPres)XmlController.getEnum(typeof(TNFeInfNFeIdeIndPres), ((int)nf.IndicadorPresencaComprador).ToString());

            ide.procEmi = (TProcEmi)XmlController.getEnum(typeof(TProcEmi), "0");
            ide.verProc = _VersaoProcesso;

            // indIntermed is written only when the request supplies an intermediary indicator. The
            // Specified flag must be set, or XmlSerializer skips the value-type field. The
            // infIntermed group further down is added only for Intermediario1.
            if (nf.IndicadorIntermediario != null)
            {
                ide.indIntermed = (TNFeInfNFeIdeIndIntermed)XmlController.getEnum(typeof(TNFeInfNFeIdeIndIntermed), ((int)nf.IndicadorIntermediario).ToString());
                ide.indIntermedSpecified = true;
            }

            // The contingency date and the justification are tied together. Both come out null
            // when ContingenciaDataEntrada is null, so a justification given without a date is
            // dropped.
            ide.dhCont = nf.ContingenciaDataEntrada == null ? (string)null : Convert.ToDateTime(nf.ContingenciaDataEntrada).ToString("yyyy-MM-ddTHH:mm:sszzz");
            ide.xJust = nf.ContingenciaDataEntrada == null ? (string)null : nf.ContingenciaJustificativa;

            // AAMM is the emission date as a two-digit year followed by a two-digit month, as used
            // inside the access key.
            var AAMM = nf.DataEmissao.ToString("yyMM");
            // cNF is derived from the same fields that make up the key: UF, AAMM, emitter
            // document, model, series, number and emission type. The key is then built from those
            // fields plus cNF. Changing series, number or type after this point would leave cNF,
            // cDV and the Id describing a different key.
            var cNF = XmlController.getcNF(cUF, AAMM, nf.emitente.CPF_CNPJ, mod, ide.serie, ide.nNF, ((int)nf.TipoEmissao).ToString());
            var chNFe = XmlController.getChNFe(cUF, AAMM, nf.emitente.CPF_CNPJ, mod, ide.serie, ide.nNF, ((int)nf.TipoEmissao).ToString(), cNF);
            // The access key has 44 characters, and the last one, at index 43, is the check digit.
            // A shorter key would make Substring throw ArgumentOutOfRangeException.
            var cDv = chNFe.Substring(43, 1);
            ide.cNF = cNF;
            ide.cDV = cDv;

            Transacao.infNFe.ide = ide;

            // The Id attribute is "NFe" followed by the key, 47 characters in all. Signing below
            // references it as "#" plus this Id, and chNFe is reused later for the CSRT hash.
            Transacao.infNFe.Id = "NFe" + chNFe;

            //Grupo NFref
            List<TNFeInfNFeIdeNFref> ListNFref = new List<TNFeInfNFeIdeNFref>();

            // References are collected in a fixed order: NF-e keys, model 1 notes, producer notes,
            // CT-e keys and ECF receipts. The list order becomes the order of the NFref elements
            // in the XML. Each entry's ItemElementName picks which choice element the serializer
            // writes for its Item.
            TNFeInfNFeIdeNFref nfRef;
            if (nf.ListaNFeReferenciada != null)
            {
                foreach (var chaveNFe in nf.ListaNFeReferenciada)
                {
                    nfRef = new TNFeInfNFeIdeNFref();
                    // An NF-e key reference is the bare key string from the request, written as
                    // refNFe with no check of its length.
                    nfRef.Item = chaveNFe;
                    nfRef.ItemElementName = ItemChoiceType1.refNFe;
                    ListNFref.Add(nfRef);
                }
            }

            TNFeInfNFeIdeNFrefRefNF refNF;
            if (nf.ListaNFReferenciada != null)
            {
                foreach (var item in nf.ListaNFReferenciada)
                {
                    refNF = new TNFeInfNFeIdeNFrefRefNF();
                    refNF.cUF = (TCodUfIBGE)XmlController.getEnum(typeof(TCodUfIBGE), ((int)item.UF).ToString());
                    refNF.AAMM = item.AnoMesEmissao;
                    refNF.CNPJ = item.CNPJEmitente;
                    // Paper-note references always use model 01 here, whatever the request holds
                    // for that document.
                    refNF.mod = TNFeInfNFeIdeNFrefRefNFMod.Item01;
                    refNF.serie = item.SerieDocumento;
                    refNF.nNF = item.NumeroDocumento;

                    nfRef = new TNFeInfNFeIdeNFref();
                    nfRef.Item = refNF;
                    nfRef.ItemElementName = ItemChoiceType1.refNF;

                    ListNFref.Add(nfRef);
                }
            }

            TNFeInfNFeIdeNFrefRefNFP refNFP;
            if (nf.ListaNFPReferenciada != null)
            {
                foreach (var item in nf.ListaNFPReferenciada)
                {
                    refNFP = new TNFeInfNFeIdeNFrefRefNFP();
                    refNFP.cUF = (TCodUfIBGE)XmlController.getEnum(typeof(TCodUfIBGE), ((int)item.UF).ToString());
                    refNFP.AAMM = item.AnoMesEmissao;

                    // A 14-character document is sent as CNPJ, and any other length, such as 11,
                    // as CPF. The text is not validated here.
                    if (item.CPF_CNPJEmitente.Length == 14)
                        refNFP.ItemElementName = ItemChoiceType.CNPJ;
                    else
                        refNFP.ItemElementName = ItemChoiceType.CPF;
                    refNFP.Item = item.CPF_CNPJEmitente;
                    refNFP.IE = item.IEEmitente;
                    // The producer-note model is given as text and matched directly, without an
                    // int cast.
                    refNFP.mod = (TNFeInfNFeIdeNFrefRefNFPMod)XmlController.getEnum(typeof(TNFeInfNFeIdeNFrefRefNFPMod), item.ModeloDocumento);
                    refNFP.serie = item.SerieDocumento;
                    refNFP.nNF = item.NumeroDocumento;

                    nfRef = new TNFeInfNFeIdeNFref();
                    nfRef.Item = refNFP;
                    nfRef.ItemElementName = ItemChoiceType1.refNFP;

                    ListNFref.Add(nfRef);
                }
            }

            if (nf.ListaCTeReferenciada != null)
            {
                foreach (var chave in nf.ListaCTeReferenciada)
                {
                    nfRef = new TNFeInfNFeIdeNFref();
                    nfRef.Item = chave;
                    nfRef.ItemElementName = ItemChoiceType1.refCTe;
                    ListNFref.Add(nfRef);
                }
            }

            TNFeInfNFeIdeNFrefRefECF refECF;
            if (nf.ListaECFReferenciada != null)
            {
                foreach (var item in nf.ListaECFReferenciada)
                {
                    refECF = new TNFeInfNFeIdeNFrefRefECF();
                    // ECF references always carry model 2D, regardless of input.
                    refECF.mod = TNFeInfNFeIdeNFrefRefECFMod.Item2D;
                    refECF.nCOO = item.NumeroDoCOO;
                    refECF.nECF = item.NumeroDaECF;

                    nfRef = new TNFeInfNFeIdeNFref();
                    nfRef.Item = refECF;
                    nfRef.ItemElementName = ItemChoiceType1.refECF;

                    ListNFref.Add(nfRef);
                }
            }

            // NFref is set only when at least one reference was added, so a note without
            // references has no empty NFref array.
            if (ListNFref.Count > 0)
                Transacao.infNFe.ide.NFref = ListNFref.ToArray();

            //Dados do Emitente
            var emit = new TNFeInfNFeEmit();

            // The emitter is typed by length alone: 14 characters give CNPJ and anything else
            // gives CPF. The CPF and CNPJ validators used for other parties are not applied here.
            if (nf.emitente.CPF_CNPJ.Length == 14)
                emit.ItemElementName = ItemChoiceType2.CNPJ;
            else
                emit.ItemElementName = ItemChoiceType2.CPF;
            // The document string is written exactly as it arrives; nothing is stripped from it
            // here.
            emit.Item = nf.emitente.CPF_CNPJ;
            emit.xNome = nf.emitente.RazaoSocial;
            emit.xFant = nf.emitente.NomeFantasia;
            emit.enderEmit = new TEnderEmi();
            emit.enderEmit.xLgr = nf.emitente.Logradouro;
            emit.enderEmit.nro = nf.emitente.Numero;
            // TratarStringVazia is applied to optional fields such as complement, phone, IEST, IM
            // and CNAE. Mandatory address fields are copied as given.
            emit.enderEmit.xCpl = Commom.Extensions.TratarStringVazia(nf.emitente.Complemento);
            emit.enderEmit.xBairro = nf.emitente.Bairro;
            emit.enderEmit.cMun = nf.emitente.CodCidadeIBGE;
            emit.enderEmit.xMun = nf.emitente.Cidade;
            // The emitter UF enum is matched by name into TUfEmi, while cUF above used its number.
            emit.enderEmit.UF = (TUfEmi)XmlController.getEnum(typeof(TUfEmi), nf.emitente.UF.ToString());
            emit.enderEmit.CEP = nf.emitente.CEP;
            emit.enderEmit.cPaisSpecified = true;
            // The emitter country is fixed to code 1058 with the matching enum name. Both
            // Specified flags must be true for XmlSerializer to write these value-type fields.
            emit.enderEmit.cPais = TEnderEmiCPais.Item1058;
            emit.enderEmit.xPaisSpecified = true;
            emit.enderEmit.xPais = TEnderEmiXPais.BRASIL1;
            // The phone is reduced to digits by SomenteNumeros before TratarStringVazia runs on
            // the result.
            emit.enderEmit.fone = Commom.Extensions.TratarStringVazia(Commom.Extensions.SomenteNumeros(nf.emitente.Telefone));
            // IE is copied without TratarStringVazia, unlike IEST, IM and CNAE on the following
            // lines.
            emit.IE = nf.emitente.InscricaoEstadual;
            emit.IEST = Commom.Extensions.TratarStringVazia(nf.emitente.InscricaoEstadualST);
            emit.IM = Commom.Extensions.TratarStringVazia(nf.emitente.InscricaoMunicipal);
            emit.CNAE = Commom.Extensions.TratarStringVazia(nf.emitente.CNAEMunicipal);
            // CRT comes from the emitter's CodCRT cast to int. Nothing else here reads it: each
            // item's ICMS group is chosen only by that item's CST_CSOSN.
            emit.CRT = (TNFeInfNFeEmitCRT)XmlController.getEnum(typeof(TNFeInfNFeEmitCRT), ((int)nf.emitente.CodCRT).ToString());
            Transacao.infNFe.emit = emit;

            //Dados do Destinatário
            var dest = new TNFeInfNFeDest();
            // This picks the recipient document type. With AtivarVerificacaoTipoID, the request's
            // TipoID decides outright, and any value other than CPF or CNPJ means foreign id.
            // Otherwise the document is tested with Util.IsCpf and then Util.IsCnpj, but
            // operations with idDest 3 always fall to idEstrangeiro. A null document also gives
            // idEstrangeiro.
            if (nf.destinatario.AtivarVerificacaoTipoID)
            {
                if (nf.destinatario.TipoID == Models.Enums.enumDestinatarioIndicadorID.CPF)
                    dest.ItemElementName = ItemChoiceType3.CPF;
                else if (nf.destinatario.TipoID == Models.Enums.enumDestinatarioIndicadorID.CNPJ)
                    dest.ItemElementName = ItemChoiceType3.CNPJ;
                else
                    dest.ItemElementName = ItemChoiceType3.idEstrangeiro;
            }
            else
            {
                if (nf.destinatario.CPF_CNPJ_IDEstrangeiro != null)
                {
                    if (Util.IsCpf(nf.destinatario.CPF_CNPJ_IDEstrangeiro) && ide.idDest != TNFeInfNFeIdeIdDest.Item3)
                        dest.ItemElementName = ItemChoiceType3.CPF;
                    else if (Util.IsCnpj(nf.destinatario.CPF_CNPJ_IDEstrangeiro) && ide.idDest != TNFeInfNFeIdeIdDest.Item3)
                        dest.ItemElementName = ItemChoiceType3.CNPJ;
                    else
                        dest.ItemElementName = ItemChoiceType3.idEstrangeiro;
                }
                else
                    dest.ItemElementName = ItemChoiceType3.idEstrangeiro;
            }

            // This sets IE and indIEDest. Only a CNPJ recipient outside idDest 3 reads
            // IndicadorInscricaoEstadual. Value 1 writes the IE with indicator 1. Value 9 writes
            // the IE with indicator 9 and forces final consumer. Value 2 sends no IE with
            // indicator 2. Any other value gives indicator 9 and final consumer. A CPF recipient
            // whose IE is non-empty after ValidacaoIE gets indicator 1. Every other recipient gets
            // indicator 9, no IE and final consumer.
            if (dest.ItemElementName == ItemChoiceType3.CNPJ && ide.idDest != TNFeInfNFeIdeIdDest.Item3)
            {
                if (nf.destinatario.IndicadorInscricaoEstadual == Models.Enums.enumIndicadorIEDest.Indicador1)
                {
                    dest.IE = Commom.Extensions.ValidacaoIE(nf.destinatario.InscricaoEstadual);
                    dest.indIEDest = TNFeInfNFeDestIndIEDest.Item1;

                    ide.indFinal = (TNFeInfNFeIdeIndFinal)XmlController.getEnum(typeof(TNFeInfNFeIdeIndFinal), ((int)nf.IndicaConsumidorFinal).ToString());
                }
                else if (nf.destinatario.IndicadorInscricaoEstadual == Models.Enums.enumIndicadorIEDest.Indicador9)
                {
                    dest.IE = Commom.Extensions.ValidacaoIE(nf.destinatario.InscricaoEstadual);
                    dest.indIEDest = TNFeInfNFeDestIndIEDest.Item9;

                    // ide was already attached to Transacao.infNFe, so forcing indFinal to 1 here
                    // changes the serialized ide group directly.
                    ide.indFinal = TNFeInfNFeIdeIndFinal.Item1;
                }
                else if (nf.destinatario.IndicadorInscricaoEstadual == Models.Enums.enumIndicadorIEDest.Indicador2)
                {
                    dest.IE = null;
                    dest.indIEDest = TNFeInfNFeDestIndIEDest.Item2;
                }
                else
                {
                    // An unlisted indicator leaves dest.IE unset, so no IE element is sent for
                    // this recipient.
                    dest.indIEDest = TNFeInfNFeDestIndIEDest.Item9;
                    ide.indFinal = TNFeInfNFeIdeIndFinal.Item1;
                }
            }
            else if (dest.ItemElementName == ItemChoiceType3.CPF && !String.IsNullOrEmpty(Commom.Extensions.ValidacaoIE(nf.destinatario.InscricaoEstadual)))
            {
                // ValidacaoIE is called again to get the value itself; the condition above only
                // checked that its result is non-empty.
                dest.IE = Commom.Extensions.ValidacaoIE(nf.destinatario.InscricaoEstadual);
                dest.indIEDest = TNFeInfNFeDestIndIEDest.Item1;
            }
            else
            {
                dest.IE = null;
                dest.indIEDest = TNFeInfNFeDestIndIEDest.Item9;
                ide.indFinal = TNFeInfNFeIdeIndFinal.Item1;
            }

            // The document text is copied as given. The ItemElementName chosen above decides
            // whether it is written as CPF, CNPJ or idEstrangeiro.
            dest.Item = nf.destinatario.CPF_CNPJ_IDEstrangeiro;
            // In environment "2" the recipient name is replaced by a fixed text, whatever the
            // request holds. Any other environment value sends the real name.
            if (_config.tpAmb == "2")
                dest.xNome = "NF-E EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL";
            else
                dest.xNome = nf.destinatario.Nome_RazaoSocial;
            // The recipient address is always created. Optional parts pass through
            // TratarStringVazia and mandatory ones are copied as given.
            dest.enderDest = new TEndereco();
            dest.enderDest.xLgr = nf.destinatario.Logradouro;
            dest.enderDest.nro = nf.destinatario.Numero;
            dest.enderDest.xCpl = Commom.Extensions.TratarStringVazia(nf.destinatario.Complemento);
            dest.enderDest.xBairro = nf.destinatario.Bairro;
            dest.enderDest.cMun = nf.destinatario.CodCidadeIBGE;
            dest.enderDest.xMun = nf.destinatario.Cidade;
            // UF enums are converted through their names with ToString, unlike cUF, which uses the
            // number.
            dest.enderDest.UF = (TUf)XmlController.getEnum(typeof(TUf), nf.destinatario.UF.ToString());
            dest.enderDest.CEP = Commom.Extensions.TratarStringVazia(nf.destinatario.CEP);
            // Country code and name are copied from the request; only the name goes through
            // TratarStringVazia.
            dest.enderDest.cPais = nf.destinatario.CodPais;
            dest.enderDest.xPais = Commom.Extensions.TratarStringVazia(nf.destinatario.NomePais);
            dest.enderDest.fone = Commom.Extensions.TratarStringVazia(Commom.Extensions.SomenteNumeros(nf.destinatario.Telefone));
            dest.ISUF = Commom.Extensions.TratarStringVazia(nf.destinatario.InscricaoSuframa);
            dest.IM = Commom.Extensions.TratarStringVazia(nf.destinatario.InscricaoMunicipal);
            dest.email = Commom.Extensions.TratarStringVazia(nf.destinatario.Email);
            Transacao.infNFe.dest = dest;

            //Local de Retirada
            TLocal lRet;
            // The pickup-location group is sent only when a location with a non-null document
            // exists. CPF is tested before CNPJ. Pickup fields are copied straight from the
            // request, without TratarStringVazia, unlike the recipient's.
            if (nf.localRetirada != null)
            {
                if (nf.localRetirada.CPF_CNPJ != null)
                {
                    lRet = new TLocal();
                    lRet.xNome = nf.localRetirada.Nome;
                    if (Util.IsCpf(nf.localRetirada.CPF_CNPJ))
                        lRet.ItemElementName = ItemChoiceType4.CPF;
                    else if (Util.IsCnpj(nf.localRetirada.CPF_CNPJ))
                        lRet.ItemElementName = ItemChoiceType4.CNPJ;

                    lRet.Item = nf.localRetirada.CPF_CNPJ;
                    lRet.xLgr = nf.localRetirada.Logradouro;
                    lRet.nro = nf.localRetirada.Numero;
                    lRet.xCpl = nf.localRetirada.Complemento;
                    lRet.xBairro = nf.localRetirada.Bairro;
                    lRet.cMun = nf.localRetirada.CodCidadeIBGE;
                    lRet.xMun = nf.localRetirada.Cidade;
                    lRet.UF = (TUf)XmlController.getEnum(typeof(TUf), nf.localRetirada.UF.ToString());
                    lRet.CEP = nf.localRetirada.CEP;
                    lRet.cPais = nf.localRetirada.CodigoPais;
                    lRet.xPais = nf.localRetirada.Pais;
                    lRet.fone = nf.localRetirada.Telefone;
                    lRet.email = nf.localRetirada.Email;
                    lRet.IE = nf.localRetirada.InscricaoEstadual;

                    Transacao.infNFe.retirada = lRet;
                }
            }

            //Local de Entrega
            TLocal lEnt;
            // Delivery uses the same shape and condition as pickup, written here as one combined
            // test.
            if (nf.localEntrega != null && nf.localEntrega.CPF_CNPJ != null)
            {
                lEnt = new TLocal();
                lEnt.xNome = nf.localEntrega.Nome;
                if (Util.IsCpf(nf.localEntrega.CPF_CNPJ))
                    lEnt.ItemElementName = ItemChoiceType4.CPF;
                else if (Util.IsCnpj(nf.localEntrega.CPF_CNPJ))
                    lEnt.ItemElementName = ItemChoiceType4.CNPJ;

                lEnt.Item = nf.localEntrega.CPF_CNPJ;
                lEnt.xLgr = nf.localEntrega.Logradouro;
                lEnt.nro = nf.localEntrega.Numero;
                lEnt.xCpl = nf.localEntrega.Complemento;
                lEnt.xBairro = nf.localEntrega.Bairro;
                lEnt.cMun = nf.localEntrega.CodCidadeIBGE;
                lEnt.xMun = nf.localEntrega.Cidade;
                lEnt.UF = (TUf)XmlController.getEnum(typeof(TUf), nf.localEntrega.UF.ToString());
                lEnt.CEP = nf.localEntrega.CEP;
                lEnt.cPais = nf.localEntrega.CodigoPais;
                lEnt.xPais = nf.localEntrega.Pais;
                lEnt.fone = nf.localEntrega.Telefone;
                lEnt.email = nf.localEntrega.Email;
                lEnt.IE = nf.localEntrega.InscricaoEstadual;

                Transacao.infNFe.entrega = lEnt;
            }

            //Autorizado XML
            var _AXML = new List<TNFeInfNFeAutXML>();
            TNFeInfNFeAutXML AXml;
            // This builds the authorized XML readers. The recipient's document is first removed
            // from the request's own list, so the caller's list is changed. Each remaining entry
            // goes in only if it passes the CPF or CNPJ check; null and invalid entries are
            // dropped. Example: a list of the recipient's document, one valid CNPJ and "abc" gives
            // a single autXML entry.
            if (nf.AutorizadoXMLCPF_CNPJ != null)
            {
                // List.Remove drops only the first match, so a document listed twice still appears
                // once after this.
                if (nf.destinatario != null ? nf.AutorizadoXMLCPF_CNPJ.Contains(nf.destinatario.CPF_CNPJ_IDEstrangeiro) : false)
                {
                    nf.AutorizadoXMLCPF_CNPJ.Remove(nf.destinatario.CPF_CNPJ_IDEstrangeiro);
                }

                foreach (var cpfCNPJ in nf.AutorizadoXMLCPF_CNPJ)
                {
                    AXml = new TNFeInfNFeAutXML();
                    if (cpfCNPJ != null)
                    {
                        if (Util.IsCpf(cpfCNPJ))
                        {
                            AXml.ItemElementName = ItemChoiceType5.CPF;
                            AXml.Item = cpfCNPJ;
                            _AXML.Add(AXml);
                        }
                        else if (Util.IsCnpj(cpfCNPJ))
                        {
                            AXml.ItemElementName = ItemChoiceType5.CNPJ;
                            AXml.Item = cpfCNPJ;
                            _AXML.Add(AXml);
                        }
                    }
                }

                // For emitters in BA, a fixed CNPJ is appended unless the request list already
                // holds it. The check runs against the request list after the removal above, so
                // the constant is never added twice. Without any list at all, the else branch
                // still gives BA emitters this one entry.
                if (nf.emitente.UF == Models.Enums.enumCodigoUFs.BA && !nf.AutorizadoXMLCPF_CNPJ.Contains("13937073000156"))
                {
                    var AXmlS = new TNFeInfNFeAutXML();
                    AXmlS.ItemElementName = ItemChoiceType5.CNPJ;
                    AXmlS.Item = "13937073000156";
                    _AXML.Add(AXmlS);
                }
            }
            else if (nf.emitente.UF == Models.Enums.enumCodigoUFs.BA)
            {
                var AXmlS = new TNFeInfNFeAutXML();
                AXmlS.ItemElementName = ItemChoiceType5.CNPJ;
                AXmlS.Item = "13937073000156";
                _AXML.Add(AXmlS);
            }

            // autXML stays unset when no entry survived, rather than sending an empty array.
            if (_AXML.Count > 0)
                Transacao.infNFe.autXML = _AXML.ToArray();

            // Informações do Intermediador
            if (nf.IndicadorIntermediario != null && nf.IndicadorIntermediario.GetValueOrDefault() == Models.Enums.enumIndicadorIntermediario.Intermediario1)
            {
                // This group requires nf.InfIntermed to be present whenever the indicator is
                // Intermediario1. Other indicator values write only indIntermed in ide.
                Transacao.infNFe.infIntermed = new TNFeInfNFeInfIntermed();
                Transacao.infNFe.infIntermed.CNPJ = nf.InfIntermed.CNPJ;
                Transacao.infNFe.infIntermed.idCadIntTran = nf.InfIntermed.idCadIntTran;
            }

            //Detalhamento Produtos
            var detalhes = new List<TNFeInfNFeDet>();
            // Sequencial counts every item processed, starting at 1. It is the fallback item
            // number when OrdemProduto is not positive, and it advances even for items that use
            // their own order.
            short Sequencial = 1;
            // Items are processed in ascending OrdemProduto, and that order becomes the order of
            // the det elements. Example: orders 0, 2 and 5 give nItem "1", "2" and "5", because
            // the first item has no order and takes the counter.
            foreach (var item in nf.ProdutosOuServicos.OrderBy(x => x.OrdemProduto))
            {
                //Campo Produtos
                var prod = new TNFeInfNFeDetProd();
                prod.cProd = item.CodigoProdutoOuServico;
                // A GTIN whose length is not 8, 12, 13 or 14 is blanked in the request item
                // itself. Any blank value is then sent as "SEM GTIN". Example: a 7-digit code
                // becomes "SEM GTIN". The taxable GTIN further down follows the same rule.
                if (!String.IsNullOrEmpty(item.cEAN))
                {
                    if (item.cEAN.Length != 8 && item.cEAN.Length != 12 && item.cEAN.Length != 13 && item.cEAN.Length != 14)
                        item.cEAN = "";
                }
                prod.cEAN = String.IsNullOrEmpty(item.cEAN) ? "SEM GTIN" : item.cEAN;
                prod.xProd = item.DescricaoProdutoOuServico;
                prod.NCM = item.NCM;
                // Empty CEST and cBenef become null, so the serializer omits them instead of
                // writing empty elements.
                prod.CEST = String.IsNullOrEmpty(item.CEST) ? null : item.CEST;

                prod.indEscalaSpecified = false;
                // indEscala and CNPJFab are sent only when the scale flag has a value: true gives
                // S and false gives N. A null flag leaves both out.
                if (item.ProduzidoEscalaRelevante.HasValue)
                {
                    prod.indEscalaSpecified = true;
                    prod.indEscala = item.ProduzidoEscalaRelevante.GetValueOrDefault() ? TNFeInfNFeDetProdIndEscala.S : TNFeInfNFeDetProdIndEscala.N;
                    prod.CNPJFab = item.CNPJFabricante;
                }

                prod.cBenef = String.IsNullOrEmpty(item.CodigoBeneficioFiscal) ? null : item.CodigoBeneficioFiscal;
                prod.EXTIPI = item.ExIPI;
                prod.CFOP = item.CFOP.ToString(); // Revisão Detalhamento Produtos, Corrigido de String para Int para string.
                prod.uCom = item.UnidadeComercial;
                // Quantities use 4 decimals, unit prices 10 and the product total 2. Freight,
                // insurance, discount and other charges pass two more arguments to
                // DecimalToStringNFeSafe that the product total does not.
                prod.qCom = item.QuantidadeComercial.DecimalToStringNFeSafe(4);
                prod.vUnCom = item.ValorUnitarioComercial.DecimalToStringNFeSafe(10);
                prod.vProd = item.ValorTotalBruto.DecimalToStringNFeSafe(2);
                if (!String.IsNullOrEmpty(item.cEANTributavel))
                {
                    if (item.cEANTributavel.Length != 8 && item.cEANTributavel.Length != 12 && item.cEANTributavel.Length != 13 && item.cEANTributavel.Length != 14)
                        item.cEANTributavel = "";
                }
                prod.cEANTrib = String.IsNullOrEmpty(item.cEANTributavel) ? "SEM GTIN" : item.cEANTributavel;
                prod.uTrib = item.UnidadeTributavel;
                prod.qTrib = item.QuantidadeTributavel.DecimalToStringNFeSafe(4);
                prod.vUnTrib = item.ValorUnitarioTributavel.DecimalToStringNFeSafe(10);
                prod.vFrete = item.ValorFrete.DecimalToStringNFeSafe(2, true, true);
                prod.vSeg = item.ValorSeguro.DecimalToStringNFeSafe(2, true, true);
                prod.vDesc = item.ValorDesconto.DecimalToStringNFeSafe(2, true, true);
                prod.vOutro = item.ValorOutrasDespesas.DecimalToStringNFeSafe(2, true, true);
                // indTot is matched from the text of ValorEntraNoTotalDaNF directly, not from an
                // int cast.
                prod.indTot = (TNFeInfNFeDetProdIndTot)XmlController.getEnum(typeof(TNFeInfNFeDetProdIndTot), item.ValorEntraNoTotalDaNF.ToString());

                // Registro de Importação
                var DI = new List<TNFeInfNFeDetProdDI>();
                // Each import declaration becomes one DI, with its dates as yyyy-MM-dd. An
                // acquirer document that fails the CPF check is sent as CNPJ. UFTerceiro is sent
                // only when a UF is given, together with its Specified flag.
                if (item.DeclaracaoImportacao != null)
                {
                    foreach (var DecImp in item.DeclaracaoImportacao)
                    {
                        var diItem = new TNFeInfNFeDetProdDI();
                        diItem.nDI = DecImp.NumeroDocImportacao;
                        diItem.dDI = DecImp.DataRegistroDocumento.ToString("yyyy-MM-dd");
                        diItem.xLocDesemb = DecImp.LocalDesembaracoAduaneiro;
                        diItem.UFDesemb = (TUfEmi)XmlController.getEnum(typeof(TUfEmi), DecImp.UFDesembaraco.ToString());
                        diItem.dDesemb = DecImp.DataDesembaracoAduaneiro.ToString("yyyy-MM-dd");
                        diItem.tpViaTransp = (TNFeInfNFeDetProdDITpViaTransp)XmlController.getEnum(typeof(TNFeInfNFeDetProdDITpViaTransp), ((int)DecImp.TipoViaTransporte).ToString());
                        diItem.vAFRMM = DecImp.ValorAFRMM.DecimalToStringNFeSafe(2, true, false);
                        diItem.tpIntermedio = (TNFeInfNFeDetProdDITpIntermedio)XmlController.getEnum(typeof(TNFeInfNFeDetProdDITpViaTransp), ((int)DecImp.FormaImportacao).ToString());
                        if (Util.IsCpf(DecImp.CPF_CNPJAdquirenteEncomendante))
                            diItem.ItemElementName = ItemChoiceType6.CPF;
                        else
                            diItem.ItemElementName = ItemChoiceType6.CNPJ;
                        diItem.Item = DecImp.CPF_CNPJAdquirenteEncomendante;
                        if (DecImp.UFAdquirenteEncomendante != null)
                        {
                            diItem.UFTerceiroSpecified = true;
                            diItem.UFTerceiro = (TUfEmi)XmlController.getEnum(typeof(TUfEmi), DecImp.UFAdquirenteEncomendante.ToString());
                        }
                        diItem.cExportador = DecImp.CodigoExportador;

                        // Adições da Registro de Importação (Somente informar dados de imposto em um deles)
                        var diItemAdi = new List<TNFeInfNFeDetProdDIAdi>();
                        // Each addition of the declaration is mapped one to one. adi is set
                        // whenever the request supplies a list, even an empty one.
                        if (DecImp.Adicoes != null)
                        {
                            foreach (var DecImpAdicoes in DecImp.Adicoes)
                            {
                                var diItemAdicoes = new TNFeInfNFeDetProdDIAdi();
                                // Addition number and sequence go out as the decimal text of the
                                // request numbers.
                                diItemAdicoes.nAdicao = DecImpAdicoes.NumeroAdicao.ToString();
                                diItemAdicoes.nSeqAdic = DecImpAdicoes.SequencialAdicao.ToString();
                                diItemAdicoes.cFabricante = DecImpAdicoes.CodigoFabricanteEstrangeiro;
                                diItemAdicoes.vDescDI = DecImpAdicoes.ValorDescontoItemDI.DecimalToStringNFeSafe(2, true, false);
                                diItemAdicoes.nDraw = DecImpAdicoes.NumeroDrawBack;
                                diItemAdi.Add(diItemAdicoes);
                            }

                            diItem.adi = diItemAdi.ToArray();
                        }

                        DI.Add(diItem);
                    }

                }
                // DI is assigned only when at least one declaration exists.
                if (DI.Count > 0)
                    prod.DI = DI.ToArray();


                //Detalhes de Exportação
                var De = new List<TNFeInfNFeDetProdDetExport>();
                // This maps export details. exportInd is created only for entries with
                // indirect-export data. detExport is set only when the request list is present and
                // non-empty.
                if (item.DeclaracaoExportacao != null)
                {
                    foreach (var dec in item.DeclaracaoExportacao)
                    {
                        var deItem = new TNFeInfNFeDetProdDetExport();
                        deItem.nDraw = dec.NumeroDrawBack;
                        if (dec.ExportacaoIndireta != null)
                        {
                            deItem.exportInd = new TNFeInfNFeDetProdDetExportExportInd();
                            deItem.exportInd.nRE = dec.ExportacaoIndireta.NumeroRegExportacao;
                            deItem.exportInd.chNFe = dec.ExportacaoIndireta.ChaveAcessoEspecExportacao;
                            deItem.exportInd.qExport = dec.ExportacaoIndireta.QuantidadeRealmenteExportada.DecimalToStringNFeSafe( 4);
                        }
                        De.Add(deItem);
                    }

                    if (De.Count > 0)
                        prod.detExport = De.ToArray();
                }

                // Order number, order item and FCI number are copied as given.
                prod.xPed = item.PedidoDeCompraNumero;
                prod.nItemPed = item.PedidoDeCompraItemNumero;
                prod.nFCI = item.NumeroFCI;

                //Rastreabilidade de determinados produtos
                var rastro = new List<TNFeInfNFeDetProdRastro>();
                // Traceability batches come from the request, with quantity at 3 decimals and
                // dates as yyyy-MM-dd. The medicine case below can add more batches to this same
                // list.
                if (item.Rastreabilidade != null)
                {
                    foreach (var rastItem in item.Rastreabilidade)
                    {
                        var rast = new TNFeInfNFeDetProdRastro();
                        rast.nLote = rastItem.NumeroLote;
                        rast.qLote = rastItem.QuantidadeProdutoNoLote.DecimalToStringNFeSafe(3);
                        rast.dFab = rastItem.DataFabricacao.ToString("yyyy-MM-dd");
                        rast.dVal = rastItem.DataValidade.ToString("yyyy-MM-dd");
                        rast.cAgreg = rastItem.CodigoAgregacao;
                        rastro.Add(rast);
                    }

                }

                //Detalhamento Específico do Produto
                if (item.ItemEspecifico != null)
                {
                    // Only one specific-product kind is filled per item, since every case assigns
                    // prod.Items. The kind comes from ItemEspecifico. A case whose data is null
                    // leaves Items unset.
                    switch (item.ItemEspecifico)
                    {
                        // Detalhamento Específico de Combustíveis
                        case Models.Enums.enumItemEspecifico.Combustiveis:

                            // For fuel, one comb element is built. The three GLP percentages are
                            // written only for the single ANP code tested below; every other code
                            // leaves them out.
                            if (item.ItemEspecificoCombustivel != null)
                            {
                                var combComb = new List<TNFeInfNFeDetProdComb>();
                                var comb = new TNFeInfNFeDetProdComb();
                                // ANP code and description come straight from the request.
                                comb.cProdANP = item.ItemEspecificoCombustivel.CodigoProdutoANP;
                                comb.descANP = item.ItemEspecificoCombustivel.DescricaoProdutoANP;
                                if (item.ItemEspecificoCombustivel.CodigoProdutoANP == "210203001")
                                {
                                    comb.pGLP = item.ItemEspecificoCombustivel.PercentualGLP.DecimalToStringNFeSafe( 4, true, true);
                                    comb.pGNn = item.ItemEspecificoCombustivel.PercentualGLPNacional.DecimalToStringNFeSafe( 4, true, true);
                                    comb.pGNi = item.ItemEspecificoCombustivel.PercentualGLPInternacional.DecimalToStringNFeSafe( 4, true, true);
                                }
                                comb.vPart = item.ItemEspecificoCombustivel.ValorPartida.DecimalToStringNFeSafe( 2, true, false);
                                comb.CODIF = item.ItemEspecificoCombustivel.CodigoCODIF;
                                comb.qTemp = item.ItemEspecificoCombustivel.QuantidadeCombustivelTemperaturaAmbiente.DecimalToStringNFeSafe( 4, true, true);
                                comb.UFCons = (TUf)XmlController.getEnum(typeof(TUf), item.ItemEspecificoCombustivel.UFConsumo.ToString());
                                comb.pBio = item.ItemEspecificoCombustivel.PercentualMisturaBiodiesel.DecimalToStringNFeSafe( 4, true, true);

                                // CIDE is included only when its base is set, and the pump-reading
                                // group only when a nozzle number is set. Pump and tank numbers
                                // inside that group may each be null and are then omitted.
                                if (item.ItemEspecificoCombustivel.CIDEBaseCalculo != null)
                                {
                                    comb.CIDE = new TNFeInfNFeDetProdCombCIDE();
                                    comb.CIDE.qBCProd = item.ItemEspecificoCombustivel.CIDEBaseCalculo.DecimalToStringNFeSafe( 4, true, false);
                                    comb.CIDE.vAliqProd = item.ItemEspecificoCombustivel.CIDEALiquota.DecimalToStringNFeSafe( 4, true, false);
                                    comb.CIDE.vCIDE = item.ItemEspecificoCombustivel.CIDEValor.DecimalToStringNFeSafe( 2, true, false);
                                }

                                if (item.ItemEspecificoCombustivel.EncerranteNumeroBico != null)
                                {
                                    comb.encerrante = new TNFeInfNFeDetProdCombEncerrante();
                                    comb.encerrante.nBico = item.ItemEspecificoCombustivel.EncerranteNumeroBico.ToString();
                                    comb.encerrante.nBomba = item.ItemEspecificoCombustivel.EncerranteNumeroBomba != null ? item.ItemEspecificoCombustivel.EncerranteNumeroBomba.ToString() : null;
                                    comb.encerrante.nTanque = item.ItemEspecificoCombustivel.EncerranteNumeroTanque != null ? item.ItemEspecificoCombustivel.EncerranteNumeroTanque.ToString() : null;
                                    comb.encerrante.vEncIni = item.ItemEspecificoCombustivel.EncerranteNumeroInicial.DecimalToStringNFeSafe( 3, true, false);
                                    comb.encerrante.vEncFin = item.ItemEspecificoCombustivel.EncerranteNumeroFinal.DecimalToStringNFeSafe( 3, true, false);
                                }

                                var origComb = new List<TNFeInfNFeDetProdCombOrigComb>();
                                // Origin entries whose formatted percentage comes back null are
                                // skipped. origComb stays unset when none remain.
                                if (item.ItemEspecificoCombustivel.OrigemCombustivel != null)
                                {
                                    foreach (var ItemOrig in item.ItemEspecificoCombustivel.OrigemCombustivel)
                                    {
                                        var subCombToOrigComb = new TNFeInfNFeDetProdCombOrigComb();
                                        subCombToOrigComb.indImport = (TNFeInfNFeDetProdCombOrigCombIndImport)XmlController.getEnum(typeof(TNFeInfNFeDetProdCombOrigCombIndImport), ((int)ItemOrig.IndicadorImportacao).ToString());
                                        subCombToOrigComb.cUFOrig = (TCodUfIBGE)XmlController.getEnum(typeof(TCodUfIBGE), ((int)ItemOrig.cUFOrigem).ToString());
                                        subCombToOrigComb.pOrig = ItemOrig.PercentualOrigemUF.DecimalToStringNFeSafe( 4, true, true);

                                        if (subCombToOrigComb.pOrig != null)
                                            origComb.Add(subCombToOrigComb);

                                    }
                                }
                                if (origComb.Count > 0)
                                    comb.origComb = origComb.ToArray();

                                combComb.Add(comb);
                                prod.Items = combComb.ToArray();
                            }

                            break;

                        // Detalhamento Específico de Veículos novos
                        case Models.Enums.enumItemEspecifico.VeiculosNovos:

                            // For new vehicles, one veicProd element is built. VIN is N only for
                            // the NORMAL condition and R for anything else. Numeric codes are
                            // written as their ToString text.
                            if (item.ItemEspecificoVeiculo != null)
                            {
                                // Detalhamento Específico de Veículos novos
                                var veicProd = new TNFeInfNFeDetProdVeicProd();
                                veicProd.tpOp = (TNFeInfNFeDetProdVeicProdTpOp)XmlController.getEnum(typeof(TNFeInfNFeDetProdVeicProdTpOp), ((int)item.ItemEspecificoVeiculo.TipoOperacao).ToString());
                                veicProd.chassi = item.ItemEspecificoVeiculo.Chassi;
                                veicProd.cCor = item.ItemEspecificoVeiculo.CodigoCorMontadora.ToString();
                                veicProd.xCor = item.ItemEspecificoVeiculo.DescricaoCor;
                                veicProd.pot = item.ItemEspecificoVeiculo.PotenciaMotor;
                                veicProd.cilin = item.ItemEspecificoVeiculo.Cilindradas;
                                veicProd.pesoL = item.ItemEspecificoVeiculo.PesoLiquido;
                                veicProd.pesoB = item.ItemEspecificoVeiculo.PesoBruto;
                                veicProd.nSerie = item.ItemEspecificoVeiculo.NumeroSerie;
                                veicProd.tpComb = item.ItemEspecificoVeiculo.TipoCombustivel;
                                veicProd.nMotor = item.ItemEspecificoVeiculo.NumeroMotor;
                                veicProd.CMT = item.ItemEspecificoVeiculo.CapacidadeMaximaTracao;
                                veicProd.dist = item.ItemEspecificoVeiculo.DistanciaEntreEixos;
                                // Model year and manufacture year are the decimal text of the
                                // request numbers.
                                veicProd.anoMod = item.ItemEspecificoVeiculo.AnoModelo.ToString();
                                veicProd.anoFab = item.ItemEspecificoVeiculo.AnoFabricacao.ToString();
                                veicProd.tpPint = item.ItemEspecificoVeiculo.TipoPintura;
                                veicProd.tpVeic = item.ItemEspecificoVeiculo.TipoVeiculo;
                                veicProd.espVeic = item.ItemEspecificoVeiculo.EspecieVeiculo.ToString();
                                veicProd.VIN = item.ItemEspecificoVeiculo.CondicaoDoVinChassi == Models.Enums.enumCondicaoChassiVIM.NORMAL ? TNFeInfNFeDetProdVeicProdVIN.N : TNFeInfNFeDetProdVeicProdVIN.R;
                                veicProd.condVeic = (TNFeInfNFeDetProdVeicProdCondVeic)XmlController.getEnum(typeof(TNFeInfNFeDetProdVeicProdCondVeic), ((int)item.ItemEspecificoVeiculo.CondicaoDoVeiculo).ToString());
                                veicProd.cMod = item.ItemEspecificoVeiculo.CodigoMarcaModelo.ToString();
                                veicProd.cCorDENATRAN = item.ItemEspecificoVeiculo.CodigoCorDenatran.ToString();
                                veicProd.lota = item.ItemEspecificoVeiculo.CapacidadeMaxima.ToString();
                                // The restriction is matched from the text of Resticao directly,
                                // not from an int cast.
                                veicProd.tpRest = (TNFeInfNFeDetProdVeicProdTpRest)XmlController.getEnum(typeof(TNFeInfNFeDetProdVeicProdTpRest), item.ItemEspecificoVeiculo.Resticao.ToString());

                                var veicProdToProd = new List<TNFeInfNFeDetProdVeicProd>();
                                veicProdToProd.Add(veicProd);
                                prod.Items = veicProdToProd.ToArray();
                            }
                            break;

                        // Detalhamento Específico de Medicamentos e de matérias-primas farmacêuticas
                        case Models.Enums.enumItemEspecifico.Medicamentos:

                            // For medicines, one med element is built per request entry, each with
                            // its ANVISA number, exemption reason and maximum consumer price.
                            if (item.ItemEspecificoMedicamento != null)
                            {
                                var med = new List<TNFeInfNFeDetProdMed>();
                                foreach (var itemMed in item.ItemEspecificoMedicamento)
                                {
                                    var medMedicamento = new TNFeInfNFeDetProdMed();
                                    medMedicamento.cProdANVISA = itemMed.NumeroAnvisa;
                                    medMedicamento.xMotivoIsencao = itemMed.MotivoIsencaoAnvisa;
                                    medMedicamento.vPMC = itemMed.PrecoMaximoConsumidor.DecimalToStringNFeSafe( 2);
                                    med.Add(medMedicamento);
                                }
                                prod.Items = med.ToArray();

                                // Batch data on medicine entries is used only when the item has no
                                // separate traceability list, so the two sources never mix.
                                // Entries without a batch number are skipped. The quantity here
                                // uses 2 decimals instead of the 3 used above.
                                if (item.Rastreabilidade == null)
                                {
                                    foreach (var itemMed in item.ItemEspecificoMedicamento)
                                    {
                                        if (itemMed.NumeroLote != null)
                                        {
                                            var rast = new TNFeInfNFeDetProdRastro();
                                            rast.nLote = itemMed.NumeroLote;
                                            rast.qLote = itemMed.QuantidadeProdutoNoLote.DecimalToStringNFeSafe( 2);
                                            rast.dFab = itemMed.DataFabricacao.ToString("yyyy-MM-dd");
                                            rast.dVal = itemMed.DataValidade.ToString("yyyy-MM-dd");
                                            rast.cAgreg = itemMed.CodigoAgregacao;
                                            rastro.Add(rast);
                                        }
                                    }
                                }
                            }
                            break;

                        // Detalhamento Específico de Armamentos
                        case Models.Enums.enumItemEspecifico.Armamentos:

                            // For weapons, one arma element is built per entry, with the weapon
                            // type taken from its int code.
                            if (item.ItemEspecificoArma != null)
                            {
                                var arma = new List<TNFeInfNFeDetProdArma>();
                                foreach (var itemArma in item.ItemEspecificoArma)
                                {
                                    var armaArma = new TNFeInfNFeDetProdArma();
                                    armaArma.tpArma = (TNFeInfNFeDetProdArmaTpArma)XmlController.getEnum(typeof(TNFeInfNFeDetProdArmaTpArma), ((int)itemArma.TipoArma).ToString());
                                    armaArma.nSerie = itemArma.NumeroSerieArma;
                                    armaArma.nCano = itemArma.NumeroSerieCano;
                                    armaArma.descr = itemArma.DescricaoCompletaArma;
                                    arma.Add(armaArma);
                                }

                                prod.Items = arma.ToArray();
                            }
                            break;
                    }
                }



                // rastro is always assigned, as an empty array when no batch was found.
                prod.rastro = rastro.ToArray();

                //IMPOSTOS

                var imposto = new TNFeInfNFeDetImposto();

                /* Tributos Totais*/
                imposto.vTotTrib = item.ValorTotalTributos.DecimalToStringNFeSafe( 2, true, false);

                // detItens collects the choice elements of imposto: ICMS, IPI, II and ISSQN. The
                // order in which they are added becomes their order in the XML. PIS, COFINS, their
                // ST groups and ICMSUFDest are set as separate properties instead.
                var detItens = new List<object>();
                // icms is created for every item and added to detItens further down. Its Item is
                // filled only by the product branches that follow.
                var icms = new TNFeInfNFeDetImpostoICMS();
                if (item.TipoItem_ProdutoOuServico == Models.Enums.enumTipoItem.Produto)
                {
                    #region ProcessamentoICMS

                    // The ICMS group is chosen by CST_CSOSN. Regular codes 00 to 90 and Simples
                    // Nacional codes 101 to 900 each map to their own schema class. A code with no
                    // case leaves icms.Item unset.
                    if (item.ICMS != null)
                    {
                        switch (item.ICMS.CST_CSOSN)
                        {
                            /*ANEXO V:Tributação pelo ICMS */
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib00:

                                // Every ICMS class starts with the origin, from the item's Origem
                                // int code, and a CST or CSOSN fixed by its case.
                                var Icms00 = new TNFeInfNFeDetImpostoICMSICMS00();
                                Icms00.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                Icms00.CST = TNFeInfNFeDetImpostoICMSICMS00CST.Item00;
                                Icms00.modBC = (TNFeInfNFeDetImpostoICMSICMS00ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS00ModBC), ((int)item.ICMS.ModalidadeBaseCalculoICMS).ToString());
                                // Base, rate and value for CST 00 are copied as given, with the
                                // rate at 4 decimals and the amounts at 2.
                                Icms00.vBC = item.ICMS.BaseICMS.DecimalToStringNFeSafe( 2, false, false);
                                Icms00.pICMS = item.ICMS.AliquotaICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icms00.vICMS = item.ICMS.ValorICMS.DecimalToStringNFeSafe( 2, false, false);
                                // FCP is written inside the ICMS group only when both value and
                                // rate are positive and the item has no DIFAL data. With DIFAL,
                                // FCP goes to ICMSUFDest instead. The other CST groups use the
                                // base and the rate for the same test.
                                if (item.ICMS.FCP_Valor > 0 && item.ICMS.FCP_Aliquota > 0 && item.DIFAL == null)
                                {
                                    Icms00.pFCP = item.ICMS.FCP_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icms00.vFCP = item.ICMS.FCP_Valor.DecimalToStringNFeSafe( 2);
                                }
                                icms.Item = Icms00;
                                break;

                            // CST 02 carries only the monophase fuel quantity, the ad rem rate and
                            // the ICMS value.
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib02:
                                var Icms02 = new TNFeInfNFeDetImpostoICMSICMS02();
                                Icms02.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                Icms02.CST = TNFeInfNFeDetImpostoICMSICMS02CST.Item02;
                                Icms02.qBCMono = item.ICMS.MonoCombQuantidadeTributada.DecimalToStringNFeSafe( 4, false, false);
                                Icms02.adRemICMS = item.ICMS.MonoCombAliquotaAdRem.DecimalToStringNFeSafe( 4, false, false);
                                Icms02.vICMSMono = item.ICMS.MonoCombValorICMS.DecimalToStringNFeSafe( 2, false, false);
                                icms.Item = Icms02;
                                break;

                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib10:
                                var Icms10 = new TNFeInfNFeDetImpostoICMSICMS10();
                                Icms10.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                Icms10.CST = TNFeInfNFeDetImpostoICMSICMS10CST.Item10;
                                Icms10.modBC = (TNFeInfNFeDetImpostoICMSICMS10ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS10ModBC), ((int)item.ICMS.ModalidadeBaseCalculoICMS).ToString());
                                Icms10.vBC = item.ICMS.BaseICMS.DecimalToStringNFeSafe( 2, false, false);
                                Icms10.pICMS = item.ICMS.AliquotaICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icms10.vICMS = item.ICMS.ValorICMS.DecimalToStringNFeSafe( 2, false, false);


                                Icms10.modBCST = (TNFeInfNFeDetImpostoICMSICMS10ModBCST)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS10ModBCST), ((int)item.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                // pMVAST is written only for modBCST 4; for other modes it stays
                                // null and is omitted. The CST 30, 70 and 90 groups and the CSOSN
                                // 201, 202 and 900 groups follow the same rule.
                                if (Icms10.modBCST == TNFeInfNFeDetImpostoICMSICMS10ModBCST.Item4)
                                    Icms10.pMVAST = item.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe( 4, true, false);
                                Icms10.pRedBCST = item.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe( 4, true, false);
                                Icms10.vBCST = item.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                Icms10.pICMSST = item.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icms10.vICMSST = item.ICMS.ST_ValorICMS.DecimalToStringNFeSafe( 2, false, false);
                                if (item.ICMS.FCP_BaseCalculo > 0 && item.ICMS.FCP_Aliquota > 0 && item.DIFAL == null)
                                {
                                    Icms10.vBCFCP = item.ICMS.FCP_BaseCalculo.DecimalToStringNFeSafe( 2);
                                    Icms10.pFCP = item.ICMS.FCP_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icms10.vFCP = item.ICMS.FCP_Valor.DecimalToStringNFeSafe( 2);
                                }
                                // FCP-ST does not depend on DIFAL; it needs only a positive base
                                // and a positive rate.
                                if (item.ICMS.FCPST_BaseCalculo > 0 && item.ICMS.FCPST_Aliquota > 0)
                                {
                                    Icms10.vBCFCPST = item.ICMS.FCPST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                    Icms10.pFCPST = item.ICMS.FCPST_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icms10.vFCPST = item.ICMS.FCPST_Valor.DecimalToStringNFeSafe( 2);
                                }
                                icms.Item = Icms10;
                                break;

                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib15:

                                // CST 15 carries both the own monophase amounts and the retention
                                // amounts, each copied from the request.
                                var Icms15 = new TNFeInfNFeDetImpostoICMSICMS15();
                                Icms15.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                Icms15.CST = TNFeInfNFeDetImpostoICMSICMS15CST.Item15;
                                Icms15.qBCMono = item.ICMS.MonoCombQuantidadeTributada.DecimalToStringNFeSafe( 4, false, false);
                                Icms15.adRemICMS = item.ICMS.MonoCombAliquotaAdRem.DecimalToStringNFeSafe( 4, false, false);
                                Icms15.vICMSMono = item.ICMS.MonoCombValorICMS.DecimalToStringNFeSafe( 2, false, false);
                                Icms15.qBCMonoReten = item.ICMS.MonoCombQuantidadeTributadaRetencao.DecimalToStringNFeSafe( 4, false, false);
                                Icms15.adRemICMSReten = item.ICMS.MonoCombAliquotaAdRemReten.DecimalToStringNFeSafe( 4, false, false);
                                Icms15.vICMSMonoReten = item.ICMS.MonoCombValorICMSReten.DecimalToStringNFeSafe( 2, false, false);
                                // The reduction reason is converted first. It is written together
                                // with pRedAdRem only when both the percentage and the reason code
                                // are above zero.
                                TNFeInfNFeDetImpostoICMSICMS15MotRedAdRem MotRed = (TNFeInfNFeDetImpostoICMSICMS15MotRedAdRem)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS15MotRedAdRem), ((int)item.ICMS.MonoCombMotivoReducaoAdRem).ToString());
                                if ((item.ICMS.MonoCombPercReducaoAdRem > 0) && ((int)item.ICMS.MonoCombMotivoReducaoAdRem > 0))
                                {
                                    Icms15.motRedAdRemSpecified = true;
                                    Icms15.pRedAdRem = item.ICMS.MonoCombPercReducaoAdRem.DecimalToStringNFeSafe( 2, false, false);
                                    Icms15.motRedAdRem = MotRed;
                                }
                                icms.Item = Icms15;
                                break;

                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib20:

                                /* Mudança de Layout */
                                var Icms20 = new TNFeInfNFeDetImpostoICMSICMS20();
                                Icms20.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                Icms20.CST = TNFeInfNFeDetImpostoICMSICMS20CST.Item20;
                                Icms20.modBC = (TNFeInfNFeDetImpostoICMSICMS20ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS20ModBC), ((int)item.ICMS.ModalidadeBaseCalculoICMS).ToString());
                                Icms20.pRedBC = item.ICMS.PercentualReducaoICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icms20.vBC = item.ICMS.BaseICMS.DecimalToStringNFeSafe( 2, false, false);
                                Icms20.pICMS = item.ICMS.AliquotaICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icms20.vICMS = item.ICMS.ValorICMS.DecimalToStringNFeSafe( 2, false, false);
                                // Relief fields are written only for a positive relieved amount.
                                // motDesICMSSpecified is what makes the reason appear in the XML.
                                if (item.ICMS.ValorICMSDesonerado > 0)
                                {
                                    Icms20.motDesICMSSpecified = true;
                                    // The reason is cast from a nullable value. A positive
                                    // relieved amount with no reason given falls back to code 9,
                                    // as in CST 40.
                                    Icms20.motDesICMS = item.ICMS.MotivoDesoneracaoICMS != null ? (TNFeInfNFeDetImpostoICMSICMS20MotDesICMS)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS20MotDesICMS), ((int)item.ICMS.MotivoDesoneracaoICMS).ToString()) : TNFeInfNFeDetImpostoICMSICMS20MotDesICMS.Item9;
                                    Icms20.vICMSDeson = item.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe( 2, false, false);

                                    // indDeduzDeson needs both a reason and the indicator. When
                                    // the reason is missing, the fallback code 9 is sent but no
                                    // indicator.
                                    if (item.ICMS.MotivoDesoneracaoICMS != null && item.ICMS.IndicadorDeduzDeson != null)
                                    {
                                        Icms20.indDeduzDeson = (TNFeInfNFeDetImpostoICMSICMS20IndDeduzDeson)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS20IndDeduzDeson), ((int)item.ICMS.IndicadorDeduzDeson).ToString());
                                        Icms20.indDeduzDesonSpecified = true;
                                    }
                                }

                                if (item.ICMS.FCP_BaseCalculo > 0 && item.ICMS.FCP_Aliquota > 0 && item.DIFAL == null)
                                {
                                    Icms20.vBCFCP = item.ICMS.FCP_BaseCalculo.DecimalToStringNFeSafe( 2);
                                    Icms20.pFCP = item.ICMS.FCP_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icms20.vFCP = item.ICMS.FCP_Valor.DecimalToStringNFeSafe( 2);
                                }

                                icms.Item = Icms20;

                                break;

                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib30:
                                var Icms30 = new TNFeInfNFeDetImpostoICMSICMS30();
                                Icms30.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());

                                Icms30.CST = TNFeInfNFeDetImpostoICMSICMS30CST.Item30;
                                // CST 30 has no own ICMS base or value, only ST fields, relief and
                                // FCP-ST.
                                Icms30.modBCST = (TNFeInfNFeDetImpostoICMSICMS30ModBCST)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS30ModBCST), ((int)item.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                if (Icms30.modBCST == TNFeInfNFeDetImpostoICMSICMS30ModBCST.Item4)
                                    Icms30.pMVAST = item.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe( 4, true, false);
                                Icms30.pRedBCST = item.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe( 4, true, false);
                                Icms30.vBCST = item.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                Icms30.pICMSST = item.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icms30.vICMSST = item.ICMS.ST_ValorICMS.DecimalToStringNFeSafe( 2, false, false);
                                if (item.ICMS.ValorICMSDesonerado > 0)
                                {
                                    Icms30.motDesICMSSpecified = true;
                                    Icms30.motDesICMS = item.ICMS.MotivoDesoneracaoICMS != null ? (TNFeInfNFeDetImpostoICMSICMS30MotDesICMS)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS30MotDesICMS), ((int)item.ICMS.MotivoDesoneracaoICMS).ToString()) : TNFeInfNFeDetImpostoICMSICMS30MotDesICMS.Item9;
                                    Icms30.vICMSDeson = item.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe( 2, false, false);

                                    if (item.ICMS.MotivoDesoneracaoICMS != null && item.ICMS.IndicadorDeduzDeson != null)
                                    {
                                        Icms30.indDeduzDeson = (TNFeInfNFeDetImpostoICMSICMS30IndDeduzDeson)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS30IndDeduzDeson), ((int)item.ICMS.IndicadorDeduzDeson).ToString());
                                        Icms30.indDeduzDesonSpecified = true;
                                    }

                                }
                                if (item.ICMS.FCPST_BaseCalculo > 0 && item.ICMS.FCPST_Aliquota > 0)
                                {
                                    Icms30.vBCFCPST = item.ICMS.FCPST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                    Icms30.pFCPST = item.ICMS.FCPST_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icms30.vFCPST = item.ICMS.FCPST_Valor.DecimalToStringNFeSafe( 2);
                                }
                                icms.Item = Icms30;
                                break;

                            // CSTs 40, 41 and 50 share one schema class; the CST element is picked
                            // from the code in the request.
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib40:
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib41:
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib50:
                                var Icms40 = new TNFeInfNFeDetImpostoICMSICMS40();
                                Icms40.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                if (item.ICMS.CST_CSOSN == Models.Enums.enumImpostosICMSCST_CSOSN.Trib40)
                                    Icms40.CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item40;
                                else if (item.ICMS.CST_CSOSN == Models.Enums.enumImpostosICMSCST_CSOSN.Trib41)
                                    Icms40.CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item41;
                                else
                                    Icms40.CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item50;
                                // This follows the same relief rule as the other groups: the
                                // reason comes from the request or falls back to code 9, and
                                // indDeduzDeson is written only when both reason and indicator
                                // exist.
                                if (item.ICMS.ValorICMSDesonerado > 0)
                                {
                                    Icms40.motDesICMSSpecified = true;

                                    if (item.ICMS.MotivoDesoneracaoICMS != null)
                                    {
                                        if (item.ICMS.IndicadorDeduzDeson != null)
                                        {
                                            Icms40.indDeduzDeson = (TNFeInfNFeDetImpostoICMSICMS40IndDeduzDeson)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS40IndDeduzDeson), ((int)item.ICMS.IndicadorDeduzDeson).ToString());
                                            Icms40.indDeduzDesonSpecified = true;
                                        }
                                        Icms40.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS40MotDesICMS)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS40MotDesICMS), ((int)item.ICMS.MotivoDesoneracaoICMS).ToString());
                                    }
                                    else
                                        Icms40.motDesICMS = TNFeInfNFeDetImpostoICMSICMS40MotDesICMS.Item9;

                                    Icms40.vICMSDeson = item.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe( 2, false, false);

                                }
                                icms.Item = Icms40;
                                break;

                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib51:
                                var Icms51 = new TNFeInfNFeDetImpostoICMSICMS51();
                                Icms51.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                Icms51.CST = TNFeInfNFeDetImpostoICMSICMS51CST.Item51;
                                // For CST 51, modBC is optional. It is sent only when the request
                                // has a value, together with its Specified flag.
                                if (item.ICMS.ModalidadeBaseCalculoICMS != null)
                                {
                                    Icms51.modBCSpecified = true;
                                    Icms51.modBC = (TNFeInfNFeDetImpostoICMSICMS51ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS51ModBC), ((int)item.ICMS.ModalidadeBaseCalculoICMS).ToString());
                                }
                                Icms51.vBC = item.ICMS.BaseICMS.DecimalToStringNFeSafe( 2, true, false);
                                Icms51.pICMS = item.ICMS.AliquotaICMS.DecimalToStringNFeSafe( 4, true, false);
                                // The operation ICMS, the deferral percentage, the deferred amount
                                // and the ICMS due are all copied from the request. None of them
                                // is computed here.
                                Icms51.vICMSOp = item.ICMS.Diferimento_ValorICMSOperacao.DecimalToStringNFeSafe( 2, true, false); 
                                Icms51.pDif = item.ICMS.Diferimento_Percentual.DecimalToStringNFeSafe( 4, true, true);
                                Icms51.vICMSDif = item.ICMS.Diferimento_ValorICMSDiferido.DecimalToStringNFeSafe( 2, true, false);
                                Icms51.vICMS = item.ICMS.ValorICMS.DecimalToStringNFeSafe( 2, true, false);
                                Icms51.pRedBC = item.ICMS.PercentualReducaoICMS.DecimalToStringNFeSafe( 4, true, false);
                                if (item.ICMS.FCP_BaseCalculo > 0 && item.ICMS.FCP_Aliquota > 0 && item.DIFAL == null)
                                {
                                    Icms51.vBCFCP = item.ICMS.FCP_BaseCalculo.DecimalToStringNFeSafe( 2);
                                    Icms51.pFCP = item.ICMS.FCP_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icms51.vFCP = item.ICMS.FCP_Valor.DecimalToStringNFeSafe( 2);
                                }
                                icms.Item = Icms51;
                                break;

                            // CST 53 carries monophase fields with deferral. Its amounts are
                            // copied as given, not derived from one another.
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib53:
                                var Icms53 = new TNFeInfNFeDetImpostoICMSICMS53();
                                Icms53.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                Icms53.CST = TNFeInfNFeDetImpostoICMSICMS53CST.Item53;
                                Icms53.qBCMono = item.ICMS.MonoCombQuantidadeTributada.DecimalToStringNFeSafe( 4, false, false);
                                Icms53.adRemICMS = item.ICMS.MonoCombAliquotaAdRem.DecimalToStringNFeSafe( 4, false, false);
                                Icms53.vICMSMonoOp = item.ICMS.MonoCombValorICMSOperacao.DecimalToStringNFeSafe( 2, false, false);
                                Icms53.pDif = item.ICMS.Diferimento_Percentual.DecimalToStringNFeSafe( 4, false, false);
                                Icms53.vICMSMonoDif = item.ICMS.MonoCombValorICMSDiferido.DecimalToStringNFeSafe( 2, false, false);
                                Icms53.vICMSMono = item.ICMS.MonoCombValorICMS.DecimalToStringNFeSafe( 2, false, false);
                                icms.Item = Icms53;
                                break;

                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib60:
                                var Icms60 = new TNFeInfNFeDetImpostoICMSICMS60();
                                Icms60.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                Icms60.CST = TNFeInfNFeDetImpostoICMSICMS60CST.Item60;
                                // The retained-ST fields are written only when the note is not for
                                // a final consumer (indicator 0). The effective-ICMS fields below
                                // are sent in every case.
                                if (nf.IndicaConsumidorFinal == Models.Enums.enumIndicaConsumidorFinal.Item0)
                                { // Não obrigatório para Consumidor Final

                                    Icms60.vBCSTRet = item.ICMS.ST_BaseCalculoRetido.DecimalToStringNFeSafe( 2, false, false);
                                    Icms60.vICMSSTRet = item.ICMS.ST_ValorICMSRetido.DecimalToStringNFeSafe( 2, false, false);
                                    Icms60.pST = item.ICMS.ST_AliquotaICMSSuportadaConsumidorFinal.DecimalToStringNFeSafe( 2, false, false);
                                    Icms60.vICMSSubstituto = item.ICMS.ST_SubstitutoCobradoOperacaoAnterior.DecimalToStringNFeSafe( 2, false, false);
                                }
                                // Retained FCP-ST needs both a positive base and a positive rate.
                                if (item.ICMS.FCPRetidoST_BaseCalculo > 0 && item.ICMS.FCPRetidoST_Aliquota > 0)
                                {
                                    Icms60.vBCFCPSTRet = item.ICMS.FCPRetidoST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                    Icms60.pFCPSTRet = item.ICMS.FCPRetidoST_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icms60.vFCPSTRet = item.ICMS.FCPRetidoST_Valor.DecimalToStringNFeSafe( 2);
                                }
                                Icms60.pRedBCEfet = item.ICMS.STEfetivo_PercentualReducao.DecimalToStringNFeSafe( 4);
                                Icms60.vBCEfet = item.ICMS.STEfetivo_BaseCalculo.DecimalToStringNFeSafe( 2);
                                Icms60.pICMSEfet = item.ICMS.STEfetivo_Aliquota.DecimalToStringNFeSafe( 4);
                                Icms60.vICMSEfet = item.ICMS.STEfetivo_Valor.DecimalToStringNFeSafe( 2);
                                icms.Item = Icms60;
                                break;

                            // CST 61 carries only the retained monophase quantity, rate and value.
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib61:
                                var Icms61 = new TNFeInfNFeDetImpostoICMSICMS61();
                                Icms61.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                Icms61.CST = TNFeInfNFeDetImpostoICMSICMS61CST.Item61;
                                Icms61.qBCMonoRet = item.ICMS.MonoCombQuantidadeTributadaRetido.DecimalToStringNFeSafe( 4, false, false);
                                Icms61.adRemICMSRet = item.ICMS.MonoCombAliquotaAdRemRetido.DecimalToStringNFeSafe( 4, false, false);
                                Icms61.vICMSMonoRet = item.ICMS.MonoCombValorICMSRetido.DecimalToStringNFeSafe( 2, false, false);
                                icms.Item = Icms61;
                                break;

                            // CST 70 combines base reduction, own ICMS, ST, relief, FCP and
                            // FCP-ST. It uses the same conditions as the CST 10 and CST 20 groups.
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib70:
                                var Icms70 = new TNFeInfNFeDetImpostoICMSICMS70();
                                Icms70.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                Icms70.CST = TNFeInfNFeDetImpostoICMSICMS70CST.Item70;
                                Icms70.modBC = (TNFeInfNFeDetImpostoICMSICMS70ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS70ModBC), ((int)item.ICMS.ModalidadeBaseCalculoICMS).ToString());
                                Icms70.pRedBC = item.ICMS.PercentualReducaoICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icms70.vBC = item.ICMS.BaseICMS.DecimalToStringNFeSafe( 2, false, false);
                                Icms70.pICMS = item.ICMS.AliquotaICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icms70.vICMS = item.ICMS.ValorICMS.DecimalToStringNFeSafe( 2, false, false);
                                Icms70.modBCST = (TNFeInfNFeDetImpostoICMSICMS70ModBCST)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS70ModBCST), ((int)item.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                if (Icms70.modBCST == TNFeInfNFeDetImpostoICMSICMS70ModBCST.Item4)
                                    Icms70.pMVAST = item.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe( 4, true, false);
                                Icms70.pRedBCST = item.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe( 4, true, false);
                                Icms70.vBCST = item.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                Icms70.pICMSST = item.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icms70.vICMSST = item.ICMS.ST_ValorICMS.DecimalToStringNFeSafe( 2, false, false);
                                if (item.ICMS.ValorICMSDesonerado > 0)
                                {
                                    Icms70.motDesICMSSpecified = true;
                                    Icms70.motDesICMS = item.ICMS.MotivoDesoneracaoICMS != null ? (TNFeInfNFeDetImpostoICMSICMS70MotDesICMS)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS70MotDesICMS), ((int)item.ICMS.MotivoDesoneracaoICMS).ToString()) : TNFeInfNFeDetImpostoICMSICMS70MotDesICMS.Item9;
                                    Icms70.vICMSDeson = item.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe( 2, false, false);

                                    if (item.ICMS.MotivoDesoneracaoICMS != null && item.ICMS.IndicadorDeduzDeson != null)
                                    {
                                        Icms70.indDeduzDeson = (TNFeInfNFeDetImpostoICMSICMS70IndDeduzDeson)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS70IndDeduzDeson), ((int)item.ICMS.IndicadorDeduzDeson).ToString());
                                        Icms70.indDeduzDesonSpecified = true;
                                    }
                                }
                                if (item.ICMS.FCP_BaseCalculo > 0 && item.ICMS.FCP_Aliquota > 0 && item.DIFAL == null)
                                {
                                    Icms70.vBCFCP = item.ICMS.FCP_BaseCalculo.DecimalToStringNFeSafe( 2);
                                    Icms70.pFCP = item.ICMS.FCP_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icms70.vFCP = item.ICMS.FCP_Valor.DecimalToStringNFeSafe( 2);
                                }
                                if (item.ICMS.FCPST_BaseCalculo > 0 && item.ICMS.FCPST_Aliquota > 0)
                                {
                                    Icms70.vBCFCPST = item.ICMS.FCPST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                    Icms70.pFCPST = item.ICMS.FCPST_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icms70.vFCPST = item.ICMS.FCPST_Valor.DecimalToStringNFeSafe( 2);
                                }
                                icms.Item = Icms70;
                                break;

                            // CST 90 uses the same field set and the same conditions as CST 70.
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib90:
                                var Icms90 = new TNFeInfNFeDetImpostoICMSICMS90();
                                Icms90.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());

                                Icms90.CST = TNFeInfNFeDetImpostoICMSICMS90CST.Item90;
                                Icms90.modBC = (TNFeInfNFeDetImpostoICMSICMS90ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS90ModBC), ((int)item.ICMS.ModalidadeBaseCalculoICMS).ToString());
                                Icms90.pRedBC = item.ICMS.PercentualReducaoICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icms90.vBC = item.ICMS.BaseICMS.DecimalToStringNFeSafe( 2, false, false);
                                Icms90.pICMS = item.ICMS.AliquotaICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icms90.vICMS = item.ICMS.ValorICMS.DecimalToStringNFeSafe( 2, false, false);
                                Icms90.modBCST = (TNFeInfNFeDetImpostoICMSICMS90ModBCST)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS90ModBCST), ((int)item.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                if (Icms90.modBCST == TNFeInfNFeDetImpostoICMSICMS90ModBCST.Item4)
                                    Icms90.pMVAST = item.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe( 4, true, false);
                                Icms90.pRedBCST = item.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe( 4, true, false);
                                Icms90.vBCST = item.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                Icms90.pICMSST = item.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icms90.vICMSST = item.ICMS.ST_ValorICMS.DecimalToStringNFeSafe( 2, false, false);
                                if (item.ICMS.ValorICMSDesonerado > 0)
                                {
                                    Icms90.motDesICMSSpecified = true;
                                    Icms90.motDesICMS = item.ICMS.MotivoDesoneracaoICMS != null ? (TNFeInfNFeDetImpostoICMSICMS90MotDesICMS)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS90MotDesICMS), ((int)item.ICMS.MotivoDesoneracaoICMS).ToString()) : TNFeInfNFeDetImpostoICMSICMS90MotDesICMS.Item9;
                                    Icms90.vICMSDeson = item.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe( 2, false, false);

                                    if (item.ICMS.MotivoDesoneracaoICMS != null && item.ICMS.IndicadorDeduzDeson != null)
                                    {
                                        Icms90.indDeduzDeson = (TNFeInfNFeDetImpostoICMSICMS90IndDeduzDeson)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS90IndDeduzDeson), ((int)item.ICMS.IndicadorDeduzDeson).ToString());
                                        Icms90.indDeduzDesonSpecified = true;
                                    }
                                }
                                if (item.ICMS.FCP_BaseCalculo > 0 && item.ICMS.FCP_Aliquota > 0 && item.DIFAL == null)
                                {
                                    Icms90.vBCFCP = item.ICMS.FCP_BaseCalculo.DecimalToStringNFeSafe( 2);
                                    Icms90.pFCP = item.ICMS.FCP_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icms90.vFCP = item.ICMS.FCP_Valor.DecimalToStringNFeSafe( 2);
                                }
                                if (item.ICMS.FCPST_BaseCalculo > 0 && item.ICMS.FCPST_Aliquota > 0)
                                {
                                    Icms90.vBCFCPST = item.ICMS.FCPST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                    Icms90.pFCPST = item.ICMS.FCPST_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icms90.vFCPST = item.ICMS.FCPST_Valor.DecimalToStringNFeSafe( 2);
                                }
                                icms.Item = Icms90;
                                break;

                            /*ANEXO VI: Tributação no regime Simples Nacional CSOSN*/
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib101:
                                // CSOSN 101 writes only the credit rate and the credit value.
                                var Icmssn101 = new TNFeInfNFeDetImpostoICMSICMSSN101();
                                Icmssn101.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                Icmssn101.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN101CSOSN.Item101;
                                Icmssn101.pCredSN = item.ICMS.Simples_AliquotaCalculoCredito.DecimalToStringNFeSafe( 4, true, false);
                                Icmssn101.vCredICMSSN = item.ICMS.Simples_ValorCreditoICMSAproveitavel.DecimalToStringNFeSafe( 2, true, false);
                                icms.Item = Icmssn101;
                                break;

                            // CSOSN 102, 103, 300 and 400 share one class that holds only the
                            // origin and the code.
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib102:
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib103:
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib300:
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib400:
                                var Icmssn102 = new TNFeInfNFeDetImpostoICMSICMSSN102();
                                Icmssn102.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                if (item.ICMS.CST_CSOSN == Models.Enums.enumImpostosICMSCST_CSOSN.Trib102)
                                    Icmssn102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item102;
                                else if (item.ICMS.CST_CSOSN == Models.Enums.enumImpostosICMSCST_CSOSN.Trib103)
                                    Icmssn102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item103;
                                else if (item.ICMS.CST_CSOSN == Models.Enums.enumImpostosICMSCST_CSOSN.Trib300)
                                    Icmssn102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item300;
                                else
                                    Icmssn102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item400;
                                icms.Item = Icmssn102;
                                break;

                            // CSOSN 201 adds ST and credit fields. Its FCP-ST depends only on a
                            // positive rate, while the regular CST groups also test the base.
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib201:
                                var Icmssn201 = new TNFeInfNFeDetImpostoICMSICMSSN201();
                                Icmssn201.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                Icmssn201.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN201CSOSN.Item201;
                                Icmssn201.modBCST = (TNFeInfNFeDetImpostoICMSICMSSN201ModBCST)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN201ModBCST), ((int)item.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                if (Icmssn201.modBCST == TNFeInfNFeDetImpostoICMSICMSSN201ModBCST.Item4)
                                    Icmssn201.pMVAST = item.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe( 4, true, false);
                                Icmssn201.pRedBCST = item.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe( 4, true, false);
                                Icmssn201.vBCST = item.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                Icmssn201.pICMSST = item.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icmssn201.vICMSST = item.ICMS.ST_ValorICMS.DecimalToStringNFeSafe( 2, false, false);
                                Icmssn201.pCredSN = item.ICMS.Simples_AliquotaCalculoCredito.DecimalToStringNFeSafe( 4, true, false);
                                Icmssn201.vCredICMSSN = item.ICMS.Simples_ValorCreditoICMSAproveitavel.DecimalToStringNFeSafe( 2, true, false);
                                if (item.ICMS.FCPST_Aliquota > 0)
                                {
                                    Icmssn201.vBCFCPST = item.ICMS.FCPST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                    Icmssn201.pFCPST = item.ICMS.FCPST_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icmssn201.vFCPST = item.ICMS.FCPST_Valor.DecimalToStringNFeSafe( 2);
                                }
                                icms.Item = Icmssn201;
                                break;

                            // CSOSN 202 and 203 share one class: ST fields without credit.
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib202:
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib203:
                                var Icmssn202 = new TNFeInfNFeDetImpostoICMSICMSSN202();
                                Icmssn202.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                if (item.ICMS.CST_CSOSN == Models.Enums.enumImpostosICMSCST_CSOSN.Trib202)
                                    Icmssn202.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN202CSOSN.Item202;
                                else
                                    Icmssn202.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN202CSOSN.Item203;
                                Icmssn202.modBCST = (TNFeInfNFeDetImpostoICMSICMSSN202ModBCST)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN202ModBCST), ((int)item.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                if (Icmssn202.modBCST == TNFeInfNFeDetImpostoICMSICMSSN202ModBCST.Item4)
                                    Icmssn202.pMVAST = item.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe( 4, true, false);
                                Icmssn202.pRedBCST = item.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe( 4, true, false);
                                Icmssn202.vBCST = item.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                Icmssn202.pICMSST = item.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icmssn202.vICMSST = item.ICMS.ST_ValorICMS.DecimalToStringNFeSafe( 2, false, false);
                                if (item.ICMS.FCPST_Aliquota > 0)
                                {
                                    Icmssn202.vBCFCPST = item.ICMS.FCPST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                    Icmssn202.pFCPST = item.ICMS.FCPST_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icmssn202.vFCPST = item.ICMS.FCPST_Valor.DecimalToStringNFeSafe( 2);
                                }
                                icms.Item = Icmssn202;
                                break;

                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib500:
                                // CSOSN 500 follows the CST 60 pattern for retained ST and
                                // retained FCP-ST.
                                var Icmssn500 = new TNFeInfNFeDetImpostoICMSICMSSN500();
                                Icmssn500.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                Icmssn500.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN500CSOSN.Item500;
                                if (nf.IndicaConsumidorFinal == Models.Enums.enumIndicaConsumidorFinal.Item0)
                                {// Não obrigatório para Consumidor Final

                                    Icmssn500.vBCSTRet = item.ICMS.ST_BaseCalculoRetido.DecimalToStringNFeSafe( 2, false, false);
                                    Icmssn500.vICMSSTRet = item.ICMS.ST_ValorICMSRetido.DecimalToStringNFeSafe( 2, false, false);
                                    Icmssn500.pST = item.ICMS.ST_AliquotaICMSSuportadaConsumidorFinal.DecimalToStringNFeSafe( 2, false, false);
                                    Icmssn500.vICMSSubstituto = item.ICMS.ST_SubstitutoCobradoOperacaoAnterior.DecimalToStringNFeSafe( 2, false, false);
                                }
                                // For CSOSN 500, retained FCP-ST needs both a positive base and
                                // a positive rate, as in CST 60.
                                if (item.ICMS.FCPRetidoST_BaseCalculo > 0 && item.ICMS.FCPRetidoST_Aliquota > 0)
                                {
                                    Icmssn500.vBCFCPSTRet = item.ICMS.FCPRetidoST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                    Icmssn500.pFCPSTRet = item.ICMS.FCPRetidoST_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icmssn500.vFCPSTRet = item.ICMS.FCPRetidoST_Valor.DecimalToStringNFeSafe( 2);
                                }
                                // For CSOSN 500 the effective-ICMS fields are always sent as zero,
                                // whatever the request holds.
                                Icmssn500.pRedBCEfet = decimal.Zero.DecimalToStringNFeSafe( 4);
                                Icmssn500.vBCEfet = decimal.Zero.DecimalToStringNFeSafe( 2);
                                Icmssn500.pICMSEfet = decimal.Zero.DecimalToStringNFeSafe( 4);
                                Icmssn500.vICMSEfet = decimal.Zero.DecimalToStringNFeSafe( 2);
                                icms.Item = Icmssn500;
                                break;

                            /* * ANEXO VII: Tributação no simples nacional para as empresas da faixa de receita bruta e com o CSOSN indicando: 900 - Outras (v2.0) * */
                            case Models.Enums.enumImpostosICMSCST_CSOSN.Trib900:
                                var Icmssn900 = new TNFeInfNFeDetImpostoICMSICMSSN900();
                                Icmssn900.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                Icmssn900.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN900CSOSN.Item900;
                                Icmssn900.modBC = (TNFeInfNFeDetImpostoICMSICMSSN900ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN900ModBC), ((int)item.ICMS.ModalidadeBaseCalculoICMS).ToString());
                                // pRedBC is formatted here with 2 decimals; the regular CST groups
                                // format it with 4.
                                Icmssn900.pRedBC = item.ICMS.PercentualReducaoICMS.DecimalToStringNFeSafe( 2, false, false);
                                Icmssn900.vBC = item.ICMS.BaseICMS.DecimalToStringNFeSafe( 2, false, false);
                                Icmssn900.pICMS = item.ICMS.AliquotaICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icmssn900.vICMS = item.ICMS.ValorICMS.DecimalToStringNFeSafe( 2, false, false);
                                Icmssn900.modBCST = (TNFeInfNFeDetImpostoICMSICMSSN900ModBCST)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN900ModBCST), ((int)item.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                if (Icmssn900.modBCST == TNFeInfNFeDetImpostoICMSICMSSN900ModBCST.Item4)
                                    Icmssn900.pMVAST = item.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe( 4, true, false);
                                Icmssn900.pRedBCST = item.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe( 4, true, false);
                                Icmssn900.vBCST = item.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                Icmssn900.pICMSST = item.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe( 4, false, false);
                                Icmssn900.vICMSST = item.ICMS.ST_ValorICMS.DecimalToStringNFeSafe( 2, true, false);
                                // Credit fields for CSOSN 900 are sent only when the credit rate
                                // is positive.
                                if (item.ICMS.Simples_AliquotaCalculoCredito > 0)
                                {
                                    Icmssn900.pCredSN = item.ICMS.Simples_AliquotaCalculoCredito.DecimalToStringNFeSafe( 4, true, false);
                                    Icmssn900.vCredICMSSN = item.ICMS.Simples_ValorCreditoICMSAproveitavel.DecimalToStringNFeSafe( 2, true, false);
                                }
                                if (item.ICMS.FCPST_Aliquota > 0)
                                {
                                    Icmssn900.vBCFCPST = item.ICMS.FCPST_BaseCalculo.DecimalToStringNFeSafe( 2);
                                    Icmssn900.pFCPST = item.ICMS.FCPST_Aliquota.DecimalToStringNFeSafe( 4);
                                    Icmssn900.vFCPST = item.ICMS.FCPST_Valor.DecimalToStringNFeSafe( 2);
                                }
                                icms.Item = Icmssn900;
                                break;
                        }
                    }

                    #endregion ProcessamentoICMS
                }

                // ICMS passed on to another state (ICMSRepasse) replaces the group built above,
                // but only for CST 41 and 60. For any other code the ICMSST object is built and
                // then dropped, so the earlier group stays in place.
                if (item.TipoItem_ProdutoOuServico == Models.Enums.enumTipoItem.Produto && item.ICMS != null && item.ICMS.ICMSRepasse)
                {
                    var IcmsST = new TNFeInfNFeDetImpostoICMSICMSST();
                    // The repasse group reuses the retained ST base and value and adds the
                    // destination base and value.
                    IcmsST.orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                    IcmsST.vBCSTRet = item.ICMS.ST_BaseCalculoRetido.DecimalToStringNFeSafe( 2, false, false);
                    IcmsST.vICMSSTRet = item.ICMS.ST_ValorICMSRetido.DecimalToStringNFeSafe( 2, false, false);
                    IcmsST.vBCSTDest = item.ICMS.STRepasse_BaseCalculoDestino.DecimalToStringNFeSafe( 2, false, false);
                    IcmsST.vICMSSTDest = item.ICMS.STRepasse_ValorICMSDestino.DecimalToStringNFeSafe( 2, false, false);


                    if (nf.IndicaConsumidorFinal == Models.Enums.enumIndicaConsumidorFinal.Item0)
                    { // Não obrigatório para Consumidor Final
                        IcmsST.vBCSTRet = item.ICMS.ST_BaseCalculoRetido.DecimalToStringNFeSafe( 2, false, false);
                        IcmsST.vICMSSTRet = item.ICMS.ST_ValorICMSRetido.DecimalToStringNFeSafe( 2, false, false);
                        IcmsST.pST = item.ICMS.ST_AliquotaICMSSuportadaConsumidorFinal.DecimalToStringNFeSafe( 2, false, false);
                        IcmsST.vICMSSubstituto = item.ICMS.ST_SubstitutoCobradoOperacaoAnterior.DecimalToStringNFeSafe( 2, false, false);
                    }

                    switch (item.ICMS.CST_CSOSN)
                    {
                        case Models.Enums.enumImpostosICMSCST_CSOSN.Trib41:
                            IcmsST.CST = TNFeInfNFeDetImpostoICMSICMSSTCST.Item41;
                            icms.Item = IcmsST;
                            break;

                        case Models.Enums.enumImpostosICMSCST_CSOSN.Trib60:
                            IcmsST.CST = TNFeInfNFeDetImpostoICMSICMSSTCST.Item60;
                            icms.Item = IcmsST;
                            break;
                    }
                }

                // The ICMS element is added first, so in imposto it comes before IPI, II and
                // ISSQN.
                if (icms != null)
                    detItens.Add(icms);

                #region DIFAL - LC 190

                // For products with DIFAL data, DIFAL goes into ICMSUFDest. The same DIFAL
                // presence is what kept FCP out of the ICMS groups above.
                if (item.TipoItem_ProdutoOuServico == Models.Enums.enumTipoItem.Produto)
                {
                    if (item.DIFAL != null)
                    {
                        var difalToImposto = new TNFeInfNFeDetImpostoICMSUFDest();
                        difalToImposto.vBCUFDest = item.DIFAL.BaseICMS_UFDestino.DecimalToStringNFeSafe( 2);
                        difalToImposto.vBCFCPUFDest = item.DIFAL.BaseFCP_UFDestino.DecimalToStringNFeSafe( 2);
                        difalToImposto.pFCPUFDest = item.DIFAL.PercFCP_UFDestino.DecimalToStringNFeSafe( 4);
                        difalToImposto.pICMSUFDest = item.DIFAL.AliquotaInterna_UFDestino.DecimalToStringNFeSafe( 4);
                        // AECI is compared with exact decimal equality, so 4.00 and 4 both match.
                        decimal AECI = item.DIFAL.AliquotaInterestadual;

                        // The interstate rate becomes one of three schema values. Exactly 4 gives
                        // 4.00, exactly 7 gives 7.00, and any other value, 12 or not, gives 12.00.
                        // Example: 4.5 is sent as 12.00.
                        if (AECI == (decimal)4)
                            difalToImposto.pICMSInter = TNFeInfNFeDetImpostoICMSUFDestPICMSInter.Item400;
                        else if (AECI == (decimal)7)
                            difalToImposto.pICMSInter = TNFeInfNFeDetImpostoICMSUFDestPICMSInter.Item700;
                        else
                            difalToImposto.pICMSInter = TNFeInfNFeDetImpostoICMSUFDestPICMSInter.Item1200;

                        // The sharing percentage, the destination FCP and the destination and
                        // origin ICMS amounts are copied, not computed.
                        difalToImposto.pICMSInterPart = item.DIFAL.PercentualPartilha.DecimalToStringNFeSafe( 4);
                        difalToImposto.vFCPUFDest = item.DIFAL.ValorICMSFCP_UFDestino.DecimalToStringNFeSafe( 2);
                        difalToImposto.vICMSUFDest = item.DIFAL.ValorICMS_UFDestino.DecimalToStringNFeSafe( 2);
                        difalToImposto.vICMSUFRemet = item.DIFAL.ValorICMS_UFOrigem.DecimalToStringNFeSafe( 2);

                        imposto.ICMSUFDest = difalToImposto;
                    }
                }
                #endregion DIFAL - LC 190

                #region IPI
                // This builds IPI for products. The producer CNPJ and the seal code are copied,
                // and qSelo is sent only for a positive quantity.
                if (item.TipoItem_ProdutoOuServico == Models.Enums.enumTipoItem.Produto)
                {
                    if (item.IPI != null)
                    {
                        var ipi = new TIpi();
                        ipi.CNPJProd = item.IPI.CNPJProdutorExprotacao;
                        ipi.cSelo = item.IPI.CodigoSelo;
                        if (item.IPI.QuantidadeSelo != null && item.IPI.QuantidadeSelo > 0)
                            ipi.qSelo = item.IPI.QuantidadeSelo.IntToStringSafe(true);
                        // An enquadramento code of 0 becomes "999"; any other code is padded to
                        // three digits, so 5 becomes "005".
                        if (item.IPI.CodigoEnquadramento == 0)
                            ipi.cEnq = "999";
                        else
                            ipi.cEnq = item.IPI.CodigoEnquadramento.ToString("000");

                        // Taxed CSTs 00, 49, 50 and 99 go into IPITrib, and the non-taxed ones
                        // into IPINT. The element-name list and the value list are filled in pairs
                        // and must stay in step, because the serializer pairs them by position.
                        switch (item.IPI.CST)
                        {
                            case Models.Enums.enumImpostosIPI.Trib00:
                            case Models.Enums.enumImpostosIPI.Trib49:
                            case Models.Enums.enumImpostosIPI.Trib50:
                            case Models.Enums.enumImpostosIPI.Trib99:
                                TIpiIPITrib IpiTrib = new TIpiIPITrib();


                                if (item.IPI.CST == Models.Enums.enumImpostosIPI.Trib00)
                                    IpiTrib.CST = TIpiIPITribCST.Item00;
                                else if (item.IPI.CST == Models.Enums.enumImpostosIPI.Trib49)
                                    IpiTrib.CST = TIpiIPITribCST.Item49;
                                else if (item.IPI.CST == Models.Enums.enumImpostosIPI.Trib50)
                                    IpiTrib.CST = TIpiIPITribCST.Item50;
                                else
                                    IpiTrib.CST = TIpiIPITribCST.Item99;
                                var ItemsElementNameIpiTrib = new List<ItemsChoiceType>();
                                var ItemsIpiTrib = new List<string>();
                                // A positive quantity chooses the per-unit form, with units and
                                // value per unit. Otherwise the base and percentage form is sent.
                                // Example: QuantidadeIPI 0 with base 100 and rate 10 takes the vBC
                                // and pIPI path.
                                if (item.IPI.QuantidadeIPI > decimal.Zero)
                                {
                                    ItemsElementNameIpiTrib.Add(ItemsChoiceType.qUnid);
                                    ItemsIpiTrib.Add(item.IPI.QuantidadeIPI.DecimalToStringNFeSafe( 4));
                                    ItemsElementNameIpiTrib.Add(ItemsChoiceType.vUnid);
                                    ItemsIpiTrib.Add(item.IPI.ValorPorUnidadeIPI.DecimalToStringNFeSafe( 4));
                                    IpiTrib.ItemsElementName = ItemsElementNameIpiTrib.ToArray();
                                    IpiTrib.Items = ItemsIpiTrib.ToArray();
                                }
                                else
                                {
                                    ItemsElementNameIpiTrib.Add(ItemsChoiceType.vBC);
                                    ItemsIpiTrib.Add(item.IPI.BaseIPI.DecimalToStringNFeSafe( 2));
                                    ItemsElementNameIpiTrib.Add(ItemsChoiceType.pIPI);
                                    ItemsIpiTrib.Add(item.IPI.AliquotaIPI.DecimalToStringNFeSafe( 4));
                                    IpiTrib.ItemsElementName = ItemsElementNameIpiTrib.ToArray();
                                    IpiTrib.Items = ItemsIpiTrib.ToArray();
                                }

                                // NFe de Devolução tem que ter valor de IPI igual a 0,00 (Verificar extração)
                                if (nf.FinalidadeEmissao == Models.Enums.enumFinalidadeEmissao.Finalidade4 && (item.CFOP != 1201 && item.CFOP != 2201))
                                    IpiTrib.vIPI = decimal.Zero.DecimalToStringNFeSafe( 2);
                                else
                                    IpiTrib.vIPI = item.IPI.ValorIPI.DecimalToStringNFeSafe( 2);

                                // For finalidade 4 outside CFOP 1201 and 2201, vIPI was zeroed
                                // above. The return block further down then carries the item's IPI
                                // in impostoDevol.
                                ipi.Item = IpiTrib;
                                break;
                            case Models.Enums.enumImpostosIPI.Trib01:
                            case Models.Enums.enumImpostosIPI.Trib02:
                            case Models.Enums.enumImpostosIPI.Trib03:
                            case Models.Enums.enumImpostosIPI.Trib04:
                            case Models.Enums.enumImpostosIPI.Trib05:
                            case Models.Enums.enumImpostosIPI.Trib51:
                            case Models.Enums.enumImpostosIPI.Trib52:
                            case Models.Enums.enumImpostosIPI.Trib53:
                            case Models.Enums.enumImpostosIPI.Trib54:
                            case Models.Enums.enumImpostosIPI.Trib55:
                                TIpiIPINT IpiNt = new TIpiIPINT();

                                if (item.IPI.CST == Models.Enums.enumImpostosIPI.Trib01)
                                    IpiNt.CST = TIpiIPINTCST.Item01;
                                else if (item.IPI.CST == Models.Enums.enumImpostosIPI.Trib02)
                                    IpiNt.CST = TIpiIPINTCST.Item02;
                                else if (item.IPI.CST == Models.Enums.enumImpostosIPI.Trib03)
                                    IpiNt.CST = TIpiIPINTCST.Item03;
                                else if (item.IPI.CST == Models.Enums.enumImpostosIPI.Trib04)
                                    IpiNt.CST = TIpiIPINTCST.Item04;
                                else if (item.IPI.CST == Models.Enums.enumImpostosIPI.Trib05)
                                    IpiNt.CST = TIpiIPINTCST.Item05;
                                else if (item.IPI.CST == Models.Enums.enumImpostosIPI.Trib51)
                                    IpiNt.CST = TIpiIPINTCST.Item51;
                                else if (item.IPI.CST == Models.Enums.enumImpostosIPI.Trib52)
                                    IpiNt.CST = TIpiIPINTCST.Item52;
                                else if (item.IPI.CST == Models.Enums.enumImpostosIPI.Trib53)
                                    IpiNt.CST = TIpiIPINTCST.Item53;
                                else if (item.IPI.CST == Models.Enums.enumImpostosIPI.Trib54)
                                    IpiNt.CST = TIpiIPINTCST.Item54;
                                else
                                    IpiNt.CST = TIpiIPINTCST.Item55;

                                ipi.Item = IpiNt;
                                break;
                        }
                        // The IPI element is appended after ICMS and before II.
                        detItens.Add(ipi);
                    }
                }
                #endregion

                #region Imposto Importação
                if (item.TipoItem_ProdutoOuServico == Models.Enums.enumTipoItem.Produto)
                {
                    if (item.IImportacao != null)
                    {
                        // II values are copied as sent, each with 2 decimals.
                        var ii = new TNFeInfNFeDetImpostoII();
                        ii.vBC = item.IImportacao.BaseII.DecimalToStringNFeSafe( 2);
                        ii.vDespAdu = item.IImportacao.DespesasAduaneiras.DecimalToStringNFeSafe( 2);
                        ii.vII = item.IImportacao.ValorII.DecimalToStringNFeSafe( 2);
                        ii.vIOF = item.IImportacao.ValorIOF.DecimalToStringNFeSafe( 2);

                        detItens.Add(ii);
                    }
                }
                #endregion

                #region PIS
                // The PIS group is chosen by CST: 01 and 02 use a rate on a base, 03 uses a
                // quantity, 04 to 09 are non-taxed, and 49 to 99 go to PISOutr. A CST with no case
                // leaves pis.Item unset, while imposto.PIS is still assigned.
                if (item.PIS != null)
                {
                    var pis = new TNFeInfNFeDetImpostoPIS();
                    switch (item.PIS.CST)
                    {
                        case Models.Enums.enumImpostosPISCOFINS.Trib01:
                        case Models.Enums.enumImpostosPISCOFINS.Trib02:
                            // CSTs 01 and 02 share PISAliq, which holds the base, the percentage
                            // rate and the value.
                            var pisAliq = new TNFeInfNFeDetImpostoPISPISAliq();
                            if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib01)
                                pisAliq.CST = TNFeInfNFeDetImpostoPISPISAliqCST.Item01;
                            else
                                pisAliq.CST = TNFeInfNFeDetImpostoPISPISAliqCST.Item02;
                            pisAliq.vBC = item.PIS.BasePIS.DecimalToStringNFeSafe( 2);
                            pisAliq.pPIS = item.PIS.AliquotaPIS.DecimalToStringNFeSafe( 4);
                            pisAliq.vPIS = item.PIS.ValorPIS.DecimalToStringNFeSafe( 2);
                            pis.Item = pisAliq;
                            break;

                        // CST 03 holds the quantity and a money rate per unit, with the value
                        // copied alongside.
                        case Models.Enums.enumImpostosPISCOFINS.Trib03:
                            var pisQtde = new TNFeInfNFeDetImpostoPISPISQtde();
                            pisQtde.CST = TNFeInfNFeDetImpostoPISPISQtdeCST.Item03;
                            pisQtde.qBCProd = item.PIS.QuantidadePIS.DecimalToStringNFeSafe( 4);
                            pisQtde.vAliqProd = item.PIS.AliquotaPISReais.DecimalToStringNFeSafe( 4);
                            pisQtde.vPIS = item.PIS.ValorPIS.DecimalToStringNFeSafe( 2);
                            pis.Item = pisQtde;
                            break;

                        case Models.Enums.enumImpostosPISCOFINS.Trib04:
                        case Models.Enums.enumImpostosPISCOFINS.Trib05:
                        case Models.Enums.enumImpostosPISCOFINS.Trib06:
                        case Models.Enums.enumImpostosPISCOFINS.Trib07:
                        case Models.Enums.enumImpostosPISCOFINS.Trib08:
                        case Models.Enums.enumImpostosPISCOFINS.Trib09:
                            var pisNT = new TNFeInfNFeDetImpostoPISPISNT();
                            if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib04)
                                pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item04;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib05)
                            {
                                pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item05;
                                // Under CST 05, a positive PIS value also produces a PISST group
                                // next to the non-taxed PIS group. It uses quantity when
                                // QuantidadePIS is positive, and base and rate otherwise.
                                if (item.PIS.ValorPIS > 0)
                                {
                                    //ST
                                    var pisST = new TNFeInfNFeDetImpostoPISST();
                                    var ItemsElementNamePisST = new List<ItemsChoiceType2>();
                                    var ItemsPisST = new List<string>();
                                    if (item.PIS.QuantidadePIS > decimal.Zero)
                                    {
                                        ItemsElementNamePisST.Add(ItemsChoiceType2.qBCProd);
                                        ItemsPisST.Add(item.PIS.QuantidadePIS.DecimalToStringNFeSafe( 4));
                                        ItemsElementNamePisST.Add(ItemsChoiceType2.vAliqProd);
                                        ItemsPisST.Add(item.PIS.AliquotaPISReais.DecimalToStringNFeSafe( 4));
                                        pisST.ItemsElementName = ItemsElementNamePisST.ToArray();
                                        pisST.Items = ItemsPisST.ToArray();
                                    }
                                    else
                                    {
                                        ItemsElementNamePisST.Add(ItemsChoiceType2.vBC);
                                        ItemsPisST.Add(item.PIS.BasePIS.DecimalToStringNFeSafe( 2));
                                        ItemsElementNamePisST.Add(ItemsChoiceType2.pPIS);
                                        ItemsPisST.Add(item.PIS.AliquotaPIS.DecimalToStringNFeSafe( 4));
                                        pisST.ItemsElementName = ItemsElementNamePisST.ToArray();
                                        pisST.Items = ItemsPisST.ToArray();
                                    }
                                    pisST.vPIS = item.PIS.ValorPIS.DecimalToStringNFeSafe( 2);
                                    imposto.PISST = pisST;
                                }
                            }
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib06)
                                pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item06;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib07)
                                pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item07;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib08)
                                pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item08;
                            else
                                pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item09;

                            pis.Item = pisNT;
                            break;

                        case Models.Enums.enumImpostosPISCOFINS.Trib49:
                        case Models.Enums.enumImpostosPISCOFINS.Trib50:
                        case Models.Enums.enumImpostosPISCOFINS.Trib51:
                        case Models.Enums.enumImpostosPISCOFINS.Trib52:
                        case Models.Enums.enumImpostosPISCOFINS.Trib53:
                        case Models.Enums.enumImpostosPISCOFINS.Trib54:
                        case Models.Enums.enumImpostosPISCOFINS.Trib55:
                        case Models.Enums.enumImpostosPISCOFINS.Trib56:
                        case Models.Enums.enumImpostosPISCOFINS.Trib60:
                        case Models.Enums.enumImpostosPISCOFINS.Trib61:
                        case Models.Enums.enumImpostosPISCOFINS.Trib62:
                        case Models.Enums.enumImpostosPISCOFINS.Trib63:
                        case Models.Enums.enumImpostosPISCOFINS.Trib64:
                        case Models.Enums.enumImpostosPISCOFINS.Trib65:
                        case Models.Enums.enumImpostosPISCOFINS.Trib66:
                        case Models.Enums.enumImpostosPISCOFINS.Trib67:
                        case Models.Enums.enumImpostosPISCOFINS.Trib70:
                        case Models.Enums.enumImpostosPISCOFINS.Trib71:
                        case Models.Enums.enumImpostosPISCOFINS.Trib72:
                        case Models.Enums.enumImpostosPISCOFINS.Trib73:
                        case Models.Enums.enumImpostosPISCOFINS.Trib74:
                        case Models.Enums.enumImpostosPISCOFINS.Trib75:
                        case Models.Enums.enumImpostosPISCOFINS.Trib98:
                        case Models.Enums.enumImpostosPISCOFINS.Trib99:
                            var pisOutr = new TNFeInfNFeDetImpostoPISPISOutr();

                            if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib49)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item49;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib50)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item50;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib51)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item51;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib52)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item52;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib53)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item53;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib54)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item54;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib55)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item55;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib56)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item56;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib60)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item60;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib61)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item61;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib62)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item62;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib63)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item63;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib64)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item64;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib65)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item65;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib66)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item66;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib67)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item67;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib70)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item70;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib71)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item71;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib72)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item72;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib73)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item73;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib74)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item74;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib75)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item75;
                            else if (item.PIS.CST == Models.Enums.enumImpostosPISCOFINS.Trib98)
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item98;
                            else
                                pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item99;

                            // PISOutr holds either quantity with unit rate or base with
                            // percentage, chosen by QuantidadePIS being greater than zero; a
                            // quantity of 0 takes base and rate. Names and values are paired by
                            // position.
                            var ItemsElementNamePIS = new List<ItemsChoiceType1>();
                            var ItemsPIS = new List<string>();
                            if (item.PIS.QuantidadePIS > decimal.Zero)
                            {
                                ItemsElementNamePIS.Add(ItemsChoiceType1.qBCProd);
                                ItemsPIS.Add(item.PIS.QuantidadePIS.DecimalToStringNFeSafe( 4));
                                ItemsElementNamePIS.Add(ItemsChoiceType1.vAliqProd);
                                ItemsPIS.Add(item.PIS.AliquotaPISReais.DecimalToStringNFeSafe( 4));
                                pisOutr.ItemsElementName = ItemsElementNamePIS.ToArray();
                                pisOutr.Items = ItemsPIS.ToArray();
                            }
                            else
                            {
                                ItemsElementNamePIS.Add(ItemsChoiceType1.vBC);
                                ItemsPIS.Add(item.PIS.BasePIS.DecimalToStringNFeSafe( 2));
                                ItemsElementNamePIS.Add(ItemsChoiceType1.pPIS);
                                ItemsPIS.Add(item.PIS.AliquotaPIS.DecimalToStringNFeSafe( 4));
                                pisOutr.ItemsElementName = ItemsElementNamePIS.ToArray();
                                pisOutr.Items = ItemsPIS.ToArray();
                            }

                            pisOutr.vPIS = item.PIS.ValorPIS.DecimalToStringNFeSafe( 2);

                            pis.Item = pisOutr;
                            break;
                    }
                    imposto.PIS = pis;
                }
                #endregion

                #region COFINS
                // COFINS mirrors PIS case for case, and its CST 05 adds COFINSST when the COFINS
                // value is positive.
                if (item.COFINS != null)
                {
                    var cofins = new TNFeInfNFeDetImpostoCOFINS();

                    switch (item.COFINS.CST)
                    {
                        case Models.Enums.enumImpostosPISCOFINS.Trib01:
                        case Models.Enums.enumImpostosPISCOFINS.Trib02:
                            var cofinsAliq = new TNFeInfNFeDetImpostoCOFINSCOFINSAliq();
                            if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib01)
                                cofinsAliq.CST = TNFeInfNFeDetImpostoCOFINSCOFINSAliqCST.Item01;
                            else
                                cofinsAliq.CST = TNFeInfNFeDetImpostoCOFINSCOFINSAliqCST.Item02;
                            cofinsAliq.vBC = item.COFINS.BaseCOFINS.DecimalToStringNFeSafe( 2);
                            cofinsAliq.pCOFINS = item.COFINS.AliquotaCOFINS.DecimalToStringNFeSafe( 4);
                            cofinsAliq.vCOFINS = item.COFINS.ValorCOFINS.DecimalToStringNFeSafe( 2);
                            cofins.Item = cofinsAliq;
                            break;

                        case Models.Enums.enumImpostosPISCOFINS.Trib03:
                            var cofinsQtde = new TNFeInfNFeDetImpostoCOFINSCOFINSQtde();
                            cofinsQtde.CST = TNFeInfNFeDetImpostoCOFINSCOFINSQtdeCST.Item03;
                            cofinsQtde.qBCProd = item.COFINS.QuantidadeCOFINS.DecimalToStringNFeSafe( 4);
                            cofinsQtde.vAliqProd = item.COFINS.AliquotaCOFINSReais.DecimalToStringNFeSafe( 4);
                            cofinsQtde.vCOFINS = item.COFINS.ValorCOFINS.DecimalToStringNFeSafe( 2);
                            cofins.Item = cofinsQtde;
                            break;

                        case Models.Enums.enumImpostosPISCOFINS.Trib04:
                        case Models.Enums.enumImpostosPISCOFINS.Trib05:
                        case Models.Enums.enumImpostosPISCOFINS.Trib06:
                        case Models.Enums.enumImpostosPISCOFINS.Trib07:
                        case Models.Enums.enumImpostosPISCOFINS.Trib08:
                        case Models.Enums.enumImpostosPISCOFINS.Trib09:
                            var cofinsNT = new TNFeInfNFeDetImpostoCOFINSCOFINSNT();
                            if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib04)
                                cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item04;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib05)
                            {
                                cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item05;
                                if (item.COFINS.ValorCOFINS > 0)
                                {
                                    //ST
                                    var cofinsST = new TNFeInfNFeDetImpostoCOFINSST();
                                    var ItemsElementNameCofinsST = new List<ItemsChoiceType4>();
                                    var ItemsCofinsST = new List<string>();
                                    if (item.COFINS.QuantidadeCOFINS > decimal.Zero)
                                    {
                                        ItemsElementNameCofinsST.Add(ItemsChoiceType4.qBCProd);
                                        ItemsCofinsST.Add(item.COFINS.QuantidadeCOFINS.DecimalToStringNFeSafe( 4));
                                        ItemsElementNameCofinsST.Add(ItemsChoiceType4.vAliqProd);
                                        ItemsCofinsST.Add(item.COFINS.AliquotaCOFINSReais.DecimalToStringNFeSafe( 4));
                                        cofinsST.ItemsElementName = ItemsElementNameCofinsST.ToArray();
                                        cofinsST.Items = ItemsCofinsST.ToArray();
                                    }
                                    else
                                    {
                                        ItemsElementNameCofinsST.Add(ItemsChoiceType4.vBC);
                                        ItemsCofinsST.Add(item.COFINS.BaseCOFINS.DecimalToStringNFeSafe( 2));
                                        ItemsElementNameCofinsST.Add(ItemsChoiceType4.pCOFINS);
                                        ItemsCofinsST.Add(item.COFINS.AliquotaCOFINS.DecimalToStringNFeSafe( 4));
                                        cofinsST.ItemsElementName = ItemsElementNameCofinsST.ToArray();
                                        cofinsST.Items = ItemsCofinsST.ToArray();
                                    }
                                    cofinsST.vCOFINS = item.COFINS.ValorCOFINS.DecimalToStringNFeSafe( 2);
                                    imposto.COFINSST = cofinsST;
                                }
                            }
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib06)
                                cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item06;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib07)
                                cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item07;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib08)
                                cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item08;
                            else
                                cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item09;
                            cofins.Item = cofinsNT;
                            break;

                        case Models.Enums.enumImpostosPISCOFINS.Trib49:
                        case Models.Enums.enumImpostosPISCOFINS.Trib50:
                        case Models.Enums.enumImpostosPISCOFINS.Trib51:
                        case Models.Enums.enumImpostosPISCOFINS.Trib52:
                        case Models.Enums.enumImpostosPISCOFINS.Trib53:
                        case Models.Enums.enumImpostosPISCOFINS.Trib54:
                        case Models.Enums.enumImpostosPISCOFINS.Trib55:
                        case Models.Enums.enumImpostosPISCOFINS.Trib56:
                        case Models.Enums.enumImpostosPISCOFINS.Trib60:
                        case Models.Enums.enumImpostosPISCOFINS.Trib61:
                        case Models.Enums.enumImpostosPISCOFINS.Trib62:
                        case Models.Enums.enumImpostosPISCOFINS.Trib63:
                        case Models.Enums.enumImpostosPISCOFINS.Trib64:
                        case Models.Enums.enumImpostosPISCOFINS.Trib65:
                        case Models.Enums.enumImpostosPISCOFINS.Trib66:
                        case Models.Enums.enumImpostosPISCOFINS.Trib67:
                        case Models.Enums.enumImpostosPISCOFINS.Trib70:
                        case Models.Enums.enumImpostosPISCOFINS.Trib71:
                        case Models.Enums.enumImpostosPISCOFINS.Trib72:
                        case Models.Enums.enumImpostosPISCOFINS.Trib73:
                        case Models.Enums.enumImpostosPISCOFINS.Trib74:
                        case Models.Enums.enumImpostosPISCOFINS.Trib75:
                        case Models.Enums.enumImpostosPISCOFINS.Trib98:
                        case Models.Enums.enumImpostosPISCOFINS.Trib99:
                            var cofinsOutr = new TNFeInfNFeDetImpostoCOFINSCOFINSOutr();

                            if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib49)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item49;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib50)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item50;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib51)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item51;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib52)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item52;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib53)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item53;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib54)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item54;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib55)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item55;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib56)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item56;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib60)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item60;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib61)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item61;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib62)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item62;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib63)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item63;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib64)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item64;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib65)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item65;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib66)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item66;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib67)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item67;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib70)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item70;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib71)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item71;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib72)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item72;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib73)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item73;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib74)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item74;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib75)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item75;
                            else if (item.COFINS.CST == Models.Enums.enumImpostosPISCOFINS.Trib98)
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item98;
                            else
                                cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item99;

                            // COFINSOutr uses the same pairing as PIS: quantity when positive,
                            // otherwise base and rate.
                            var ItemsElementNameCOFINS = new List<ItemsChoiceType3>();
                            var ItemsCOFINS = new List<string>();
                            if (item.COFINS.QuantidadeCOFINS > decimal.Zero)
                            {
                                ItemsElementNameCOFINS.Add(ItemsChoiceType3.qBCProd);
                                ItemsCOFINS.Add(item.COFINS.QuantidadeCOFINS.DecimalToStringNFeSafe( 4));
                                ItemsElementNameCOFINS.Add(ItemsChoiceType3.vAliqProd);
                                ItemsCOFINS.Add(item.COFINS.AliquotaCOFINSReais.DecimalToStringNFeSafe( 4));
                                cofinsOutr.ItemsElementName = ItemsElementNameCOFINS.ToArray();
                                cofinsOutr.Items = ItemsCOFINS.ToArray();
                            }
                            else
                            {
                                ItemsElementNameCOFINS.Add(ItemsChoiceType3.vBC);
                                ItemsCOFINS.Add(item.COFINS.BaseCOFINS.DecimalToStringNFeSafe( 2));
                                ItemsElementNameCOFINS.Add(ItemsChoiceType3.pCOFINS);
                                ItemsCOFINS.Add(item.COFINS.AliquotaCOFINS.DecimalToStringNFeSafe( 4));
                                cofinsOutr.ItemsElementName = ItemsElementNameCOFINS.ToArray();
                                cofinsOutr.Items = ItemsCOFINS.ToArray();
                            }

                            cofinsOutr.vCOFINS = item.COFINS.ValorCOFINS.DecimalToStringNFeSafe( 2);
                            cofins.Item = cofinsOutr;

                            break;
                    }

                    imposto.COFINS = cofins;
                }
                #endregion

                #region Serviços

                // ISSQN is filled only for service items. Product items never get it, and service
                // items skip the ICMS content, IPI, II and DIFAL blocks above.
                if (item.TipoItem_ProdutoOuServico == Models.Enums.enumTipoItem.Servico)
                {
                    if (item.ISS != null)
                    {
                        var iss = new TNFeInfNFeDetImpostoISSQN();
                        iss.vBC = item.ISS.BaseISS.DecimalToStringNFeSafe( 2);
                        iss.vAliq = item.ISS.AliquotaISS.DecimalToStringNFeSafe( 4);
                        iss.vISSQN = item.ISS.ValorISS.DecimalToStringNFeSafe( 2);
                        iss.cMunFG = item.ISS.CodigoMunicipioFatoGerador;
                        iss.cListServ = item.ISS.ItemListaServico.ToString();
                        iss.vDeducao = item.ISS.ValorDeducaoBaseISS.DecimalToStringNFeSafe( 2, true, false);
                        iss.vOutro = item.ISS.ValorOutrasRetencoes.DecimalToStringNFeSafe( 2, true, false);
                        iss.vDescIncond = item.ISS.ValorDescontoIncondicionado.DecimalToStringNFeSafe( 2, true, false);
                        iss.vDescCond = item.ISS.ValorDescontoCondicionado.DecimalToStringNFeSafe( 2, true, false);
                        iss.vISSRet = item.ISS.ValorRetencaoISS.DecimalToStringNFeSafe( 2, true, false);
                        iss.cServico = item.ISS.CodigoServicoPrestado;
                        iss.cMun = item.ISS.CodigoMunicipioIncidenciaImposto;
                        iss.cPais = item.ISS.CodigoPaisServidoPrestado.ToString();
                        iss.nProcesso = item.ISS.NumeroProcessoJudicialExibilidadeSuspensa;
                        // indIncentivo is matched from the indicator's text directly.
                        iss.indIncentivo = (TNFeInfNFeDetImpostoISSQNIndIncentivo)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoISSQNIndIncentivo), item.ISS.IndicadorIncentivoFiscal.ToString());
                        detItens.Add(iss);
                    }
                }

                #endregion Serviços

                #region Devolução de IPI - FIM DE 2012

                //Grupo de Valores de Devolução de Mercadorias
                var impostoDevol = new TNFeInfNFeDetImpostoDevol(); //Percentual da mercadoria devolvida

                // For returned goods, explicit data with a positive returned IPI is used first.
                // Otherwise, a finalidade 4 note with positive IPI outside CFOP 1201 and 2201 gets
                // a generated record of 100 percent holding the whole item IPI. In every other
                // case item.IDevolucao is cleared, so any zero-valued record in the request is
                // removed.
                if (item.IDevolucao != null && item.IDevolucao.ValorIPIDevolvido > decimal.Zero)
                {
                    impostoDevol.pDevol = item.IDevolucao.PercentualMercadoriaDevolvida.DecimalToStringNFeSafe( 2);
                    impostoDevol.IPI = new TNFeInfNFeDetImpostoDevolIPI { vIPIDevol = item.IDevolucao.ValorIPIDevolvido.DecimalToStringNFeSafe( 2) };
                }
                else if (nf.FinalidadeEmissao == Models.Enums.enumFinalidadeEmissao.Finalidade4 && item.IPI != null && item.IPI.ValorIPI > decimal.Zero && (item.CFOP != 1201 && item.CFOP != 2201))
                {
                    // The generated record is stored on the request item, so the caller sees it
                    // after this method returns.
                    item.IDevolucao = new Models.ImpostosDevolucao();
                    item.IDevolucao.PercentualMercadoriaDevolvida = 100;
                    item.IDevolucao.ValorIPIDevolvido = item.IPI.ValorIPI;

                    impostoDevol.pDevol = item.IDevolucao.PercentualMercadoriaDevolvida.DecimalToStringNFeSafe( 2);
                    impostoDevol.IPI = new TNFeInfNFeDetImpostoDevolIPI { vIPIDevol = item.IPI.ValorIPI.DecimalToStringNFeSafe( 2) };
                }
                else
                {
                    item.IDevolucao = null;
                }

                #endregion FIM DE 2012
                // The choice elements are fixed on imposto only after every tax block has run.
                imposto.Items = detItens.ToArray();


                // The det for an item is built last, after all tax groups. It holds the item
                // number, the taxes, the return data, the extra text and the product.
                var det = new TNFeInfNFeDet();
                //Campo Itens
                if (item.OrdemProduto > 0)
                    det.nItem = item.OrdemProduto.ToString();
                else
                    det.nItem = Sequencial.ToString();
                det.imposto = imposto;

                // impostoDevol is attached only when a positive returned IPI ended up in
                // IDevolucao, which happens only in the first two branches of the return block.
                if (item.IDevolucao != null && item.IDevolucao.ValorIPIDevolvido > decimal.Zero)
                    det.impostoDevol = impostoDevol;

                det.infAdProd = item.InformacoesAdicionais;
                det.prod = prod;
                detalhes.Add(det);
                // Convert.ToInt16 throws OverflowException once the counter would pass 32767.
                Sequencial = Convert.ToInt16(Sequencial + 1);
            }
            Transacao.infNFe.det = detalhes.ToArray();

            //Dados Totais
            var total = new TNFeInfNFeTotal();
            // These are the totals. When the request asks for automatic totals, every ICMSTot
            // field comes from TotalCalculado, and no ISSQNtot is written. Otherwise nf.Total
            // supplies most fields.
            if (nf.TotaisCalcularAutomaticamente)
            {
                var ICMSTot = new TNFeInfNFeTotalICMSTot();
                // Each automatic total is formatted from TotalCalculado as computed elsewhere;
                // nothing is summed from the items in this method.
                ICMSTot.vBC = nf.TotalCalculado.ICMSTotal.BaseICMS.DecimalToStringNFeSafe( 2);
                ICMSTot.vICMS = nf.TotalCalculado.ICMSTotal.ValorICMS.DecimalToStringNFeSafe( 2);
                ICMSTot.vICMSDeson = nf.TotalCalculado.ICMSTotal.ValorICMSDesonerado.DecimalToStringNFeSafe( 2);
                ICMSTot.vBCST = nf.TotalCalculado.ICMSTotal.BaseICMSST.DecimalToStringNFeSafe( 2);
                ICMSTot.vST = nf.TotalCalculado.ICMSTotal.ValorICMSST.DecimalToStringNFeSafe( 2);
                ICMSTot.vProd = nf.TotalCalculado.ICMSTotal.ValorProdutos.DecimalToStringNFeSafe( 2);
                ICMSTot.vFrete = nf.TotalCalculado.ICMSTotal.ValorFrete.DecimalToStringNFeSafe( 2);
                ICMSTot.vSeg = nf.TotalCalculado.ICMSTotal.ValorSeguro.DecimalToStringNFeSafe( 2);
                ICMSTot.vDesc = nf.TotalCalculado.ICMSTotal.ValorDesconto.DecimalToStringNFeSafe( 2);
                ICMSTot.vII = nf.TotalCalculado.ICMSTotal.ValorII.DecimalToStringNFeSafe( 2);
                ICMSTot.vIPI = nf.TotalCalculado.ICMSTotal.ValorIPI.DecimalToStringNFeSafe( 2);
                ICMSTot.vPIS = nf.TotalCalculado.ICMSTotal.ValorPIS.DecimalToStringNFeSafe( 2);
                ICMSTot.vCOFINS = nf.TotalCalculado.ICMSTotal.ValorCOFINS.DecimalToStringNFeSafe( 2);
                ICMSTot.vOutro = nf.TotalCalculado.ICMSTotal.ValorOutrasDespesas.DecimalToStringNFeSafe( 2);
                ICMSTot.vNF = nf.TotalCalculado.ICMSTotal.ValorTotalNFe.DecimalToStringNFeSafe( 2);
                ICMSTot.vTotTrib = nf.TotalCalculado.ICMSTotal.ValorAproximadoTributos.DecimalToStringNFeSafe( 2);

                ICMSTot.vFCPUFDest = nf.TotalCalculado.ICMSTotal.Difal_ValorFCP_UFDestino.DecimalToStringNFeSafe( 2);
                ICMSTot.vICMSUFDest = nf.TotalCalculado.ICMSTotal.Difal_ValorICMS_UFDestino.DecimalToStringNFeSafe( 2);
                ICMSTot.vICMSUFRemet = nf.TotalCalculado.ICMSTotal.Difal_ValorICMS_UFOrigem.DecimalToStringNFeSafe( 2);
                ICMSTot.vFCP = nf.TotalCalculado.ICMSTotal.FCP_Valor.DecimalToStringNFeSafe( 2);
                ICMSTot.vFCPST = nf.TotalCalculado.ICMSTotal.FCPST_Valor.DecimalToStringNFeSafe( 2);
                ICMSTot.vFCPSTRet = nf.TotalCalculado.ICMSTotal.FCPRetidoST_Valor.DecimalToStringNFeSafe( 2);
                ICMSTot.vIPIDevol = nf.TotalCalculado.ICMSTotal.ValorIPIDevolvido.DecimalToStringNFeSafe( 2);

                ICMSTot.qBCMono = nf.TotalCalculado.ICMSTotal.MonoCombQuantidadeTributada.DecimalToStringNFeSafe( 2);
                ICMSTot.vICMSMono = nf.TotalCalculado.ICMSTotal.MonoCombValorICMS.DecimalToStringNFeSafe( 2);
                ICMSTot.qBCMonoReten = nf.TotalCalculado.ICMSTotal.MonoCombQuantidadeTributadaRetencao.DecimalToStringNFeSafe( 2);
                ICMSTot.vICMSMonoReten = nf.TotalCalculado.ICMSTotal.MonoCombValorICMSRetencao.DecimalToStringNFeSafe( 2);
                ICMSTot.qBCMonoRet = nf.TotalCalculado.ICMSTotal.MonoCombQuantidadeTributadaRetido.DecimalToStringNFeSafe( 2);
                ICMSTot.vICMSMonoRet = nf.TotalCalculado.ICMSTotal.MonoCombValorICMSRetido.DecimalToStringNFeSafe( 2);
                total.ICMSTot = ICMSTot;

                // retTrib is written only when the calculated totals hold retention data.
                if (nf.TotalCalculado.RetTribTotal != null)
                {
                    var RetTribTot = new TNFeInfNFeTotalRetTrib();
                    RetTribTot.vRetPIS = nf.TotalCalculado.RetTribTotal.vRetPIS.DecimalToStringNFeSafe( 2, true, true);
                    RetTribTot.vRetCOFINS = nf.TotalCalculado.RetTribTotal.vRetCOFINS.DecimalToStringNFeSafe( 2, true, true);
                    RetTribTot.vRetCSLL = nf.TotalCalculado.RetTribTotal.vRetCSLL.DecimalToStringNFeSafe( 2, true, true);
                    RetTribTot.vBCIRRF = nf.TotalCalculado.RetTribTotal.vBCIRRF.DecimalToStringNFeSafe( 2, true, true);
                    RetTribTot.vIRRF = nf.TotalCalculado.RetTribTotal.vIRRF.DecimalToStringNFeSafe( 2, true, true);
                    RetTribTot.vBCRetPrev = nf.TotalCalculado.RetTribTotal.vBCRetPrev.DecimalToStringNFeSafe( 2, true, true);
                    RetTribTot.vRetPrev = nf.TotalCalculado.RetTribTotal.vRetPrev.DecimalToStringNFeSafe( 2, true, true);
                    total.retTrib = RetTribTot;
                }

            }
            else
            {
                // With manual totals and no nf.Total at all, total stays an empty group.
                if (nf.Total != null)
                {
                    if (nf.Total.ICMSTotal != null)
                    {
                        var ICMSTot = new TNFeInfNFeTotalICMSTot();
                        ICMSTot.vBC = nf.Total.ICMSTotal.BaseICMS.DecimalToStringNFeSafe( 2);
                        ICMSTot.vICMS = nf.Total.ICMSTotal.ValorICMS.DecimalToStringNFeSafe( 2);
                        ICMSTot.vICMSDeson = nf.Total.ICMSTotal.ValorICMSDesonerado.DecimalToStringNFeSafe( 2);
                        ICMSTot.vBCST = nf.Total.ICMSTotal.BaseICMSST.DecimalToStringNFeSafe( 2);
                        ICMSTot.vST = nf.Total.ICMSTotal.ValorICMSST.DecimalToStringNFeSafe( 2);
                        ICMSTot.vProd = nf.Total.ICMSTotal.ValorProdutos.DecimalToStringNFeSafe( 2);
                        ICMSTot.vFrete = nf.Total.ICMSTotal.ValorFrete.DecimalToStringNFeSafe( 2);
                        ICMSTot.vSeg = nf.Total.ICMSTotal.ValorSeguro.DecimalToStringNFeSafe( 2);
                        ICMSTot.vDesc = nf.Total.ICMSTotal.ValorDesconto.DecimalToStringNFeSafe( 2);
                        ICMSTot.vII = nf.Total.ICMSTotal.ValorII.DecimalToStringNFeSafe( 2);
                        ICMSTot.vIPI = nf.Total.ICMSTotal.ValorIPI.DecimalToStringNFeSafe( 2);
                        ICMSTot.vPIS = nf.Total.ICMSTotal.ValorPIS.DecimalToStringNFeSafe( 2);
                        ICMSTot.vCOFINS = nf.Total.ICMSTotal.ValorCOFINS.DecimalToStringNFeSafe( 2);
                        ICMSTot.vOutro = nf.Total.ICMSTotal.ValorOutrasDespesas.DecimalToStringNFeSafe( 2);
                        ICMSTot.vNF = nf.Total.ICMSTotal.ValorTotalNFe.DecimalToStringNFeSafe( 2);
                        ICMSTot.vTotTrib = nf.Total.ICMSTotal.ValorAproximadoTributos.DecimalToStringNFeSafe( 2);

                        // In manual mode, DIFAL totals are written only for destination indicator
                        // 2; in automatic mode they are always written.
                        if (nf.IndicadorLocalDestino == Models.Enums.enumLocalDestinoOperacao.Destino2)
                        {// Mudança de layout

                            ICMSTot.vFCPUFDest = nf.Total.ICMSTotal.Difal_ValorFCP_UFDestino.DecimalToStringNFeSafe( 2);
                            ICMSTot.vICMSUFDest = nf.Total.ICMSTotal.Difal_ValorICMS_UFDestino.DecimalToStringNFeSafe( 2);
                            ICMSTot.vICMSUFRemet = nf.Total.ICMSTotal.Difal_ValorICMS_UFOrigem.DecimalToStringNFeSafe( 2);
                        }

                        // A zero FCP total in the request falls back to the calculated one.
                        // Example: a request FCP of 0 with a calculated 12.34 sends 12.34, while a
                        // request value of 5 sends 5 whatever the calculation gives. The FCP-ST
                        // and retained FCP-ST totals follow the same rule.
                        if (nf.Total.ICMSTotal.FCP_Valor == decimal.Zero)
                            ICMSTot.vFCP = nf.TotalCalculado.ICMSTotal.FCP_Valor.DecimalToStringNFeSafe( 2);
                        else
                            ICMSTot.vFCP = nf.Total.ICMSTotal.FCP_Valor.DecimalToStringNFeSafe( 2);
                        if (nf.Total.ICMSTotal.FCPST_Valor == decimal.Zero)
                            ICMSTot.vFCPST = nf.TotalCalculado.ICMSTotal.FCPST_Valor.DecimalToStringNFeSafe( 2);
                        else
                            ICMSTot.vFCPST = nf.Total.ICMSTotal.FCPST_Valor.DecimalToStringNFeSafe( 2);
                        if (nf.Total.ICMSTotal.FCPRetidoST_Valor == decimal.Zero)
                            ICMSTot.vFCPSTRet = nf.TotalCalculado.ICMSTotal.FCPRetidoST_Valor.DecimalToStringNFeSafe( 2);
                        else
                            ICMSTot.vFCPSTRet = nf.Total.ICMSTotal.FCPRetidoST_Valor.DecimalToStringNFeSafe( 2);
                        // Returned IPI, IPI and the monophase totals always come from
                        // TotalCalculado, even in manual mode.
                        ICMSTot.vIPIDevol = nf.TotalCalculado.ICMSTotal.ValorIPIDevolvido.DecimalToStringNFeSafe( 2);
                        ICMSTot.vIPI = nf.TotalCalculado.ICMSTotal.ValorIPI.DecimalToStringNFeSafe( 2);

                        ICMSTot.qBCMono = nf.TotalCalculado.ICMSTotal.MonoCombQuantidadeTributada.DecimalToStringNFeSafe( 2);
                        ICMSTot.vICMSMono = nf.TotalCalculado.ICMSTotal.MonoCombValorICMS.DecimalToStringNFeSafe( 2);
                        ICMSTot.qBCMonoReten = nf.TotalCalculado.ICMSTotal.MonoCombQuantidadeTributadaRetencao.DecimalToStringNFeSafe( 2);
                        ICMSTot.vICMSMonoReten = nf.TotalCalculado.ICMSTotal.MonoCombValorICMSRetencao.DecimalToStringNFeSafe( 2);
                        ICMSTot.qBCMonoRet = nf.TotalCalculado.ICMSTotal.MonoCombQuantidadeTributadaRetido.DecimalToStringNFeSafe( 2);
                        ICMSTot.vICMSMonoRet = nf.TotalCalculado.ICMSTotal.MonoCombValorICMSRetido.DecimalToStringNFeSafe( 2);

                        total.ICMSTot = ICMSTot;
                    }
                    // ISSQNtot is written only in manual mode and only when the request has ISS
                    // totals. cRegTrib needs its Specified flag.
                    if (nf.Total.ISSTotal != null)
                    {
                        var ISSQNTot = new TNFeInfNFeTotalISSQNtot();
                        ISSQNTot.vServ = nf.Total.ISSTotal.ValorServicos.DecimalToStringNFeSafe( 2);
                        ISSQNTot.vBC = nf.Total.ISSTotal.BaseISS.DecimalToStringNFeSafe( 2, true, false);
                        ISSQNTot.vISS = nf.Total.ISSTotal.ValorISS.DecimalToStringNFeSafe( 2, true, false);
                        ISSQNTot.vPIS = nf.Total.ISSTotal.ValorPISSobreServicos.DecimalToStringNFeSafe( 2, true, false);
                        ISSQNTot.vCOFINS = nf.Total.ISSTotal.ValorCOFINSSobreServicos.DecimalToStringNFeSafe( 2, true, false);
                        // The service date is written as yyyy-MM-dd.
                        ISSQNTot.dCompet = nf.Total.ISSTotal.DataPrestacaoServico.ToString("yyyy-MM-dd");
                        ISSQNTot.vDeducao = nf.Total.ISSTotal.ValorDeducao.DecimalToStringNFeSafe( 2, true, false);
                        ISSQNTot.vDescIncond = nf.Total.ISSTotal.ValorDescontoIncondicionado.DecimalToStringNFeSafe( 2, true, false);
                        ISSQNTot.vDescCond = nf.Total.ISSTotal.ValorDescontoCondicionado.DecimalToStringNFeSafe( 2, true, false);
                        ISSQNTot.vISSRet = nf.Total.ISSTotal.ValorRetencaoISS.DecimalToStringNFeSafe( 2, true, false);
                        if (nf.Total.ISSTotal.CodigoRegimeEspecialTributacao != null)
                        {
                            ISSQNTot.cRegTribSpecified = true;
                            ISSQNTot.cRegTrib = (TNFeInfNFeTotalISSQNtotCRegTrib)XmlController.getEnum(typeof(TNFeInfNFeTotalISSQNtotCRegTrib), ((int)nf.Total.ISSTotal.CodigoRegimeEspecialTributacao).ToString());
                        }
                        total.ISSQNtot = ISSQNTot;
                    }

                    if (nf.Total.RetTribTotal != null)
                    {
                        var RetTribTot = new TNFeInfNFeTotalRetTrib();
                        RetTribTot.vRetPIS = nf.Total.RetTribTotal.vRetPIS.DecimalToStringNFeSafe( 2, true, true);
                        RetTribTot.vRetCOFINS = nf.Total.RetTribTotal.vRetCOFINS.DecimalToStringNFeSafe( 2, true, true);
                        RetTribTot.vRetCSLL = nf.Total.RetTribTotal.vRetCSLL.DecimalToStringNFeSafe( 2, true, true);
                        RetTribTot.vBCIRRF = nf.Total.RetTribTotal.vBCIRRF.DecimalToStringNFeSafe( 2, true, true);
                        RetTribTot.vIRRF = nf.Total.RetTribTotal.vIRRF.DecimalToStringNFeSafe( 2, true, true);
                        RetTribTot.vBCRetPrev = nf.Total.RetTribTotal.vBCRetPrev.DecimalToStringNFeSafe( 2, true, true);
                        RetTribTot.vRetPrev = nf.Total.RetTribTotal.vRetPrev.DecimalToStringNFeSafe( 2, true, true);
                        total.retTrib = RetTribTot;
                    }
                }
            }
            Transacao.infNFe.total = total;

            //Transporte
            var transp = new TNFeInfNFeTransp();
            // The transport group is attached only when the request has Transp; without it,
            // infNFe.transp stays null.
            if (nf.Transp != null)
            {
                // The freight mode comes from the int code in the request.
                transp.modFrete = (TNFeInfNFeTranspModFrete)XmlController.getEnum(typeof(TNFeInfNFeTranspModFrete), ((int)nf.Transp.ModalidadeFrete).ToString());
                // transporta is sent when either a document or a name exists. Here 11 characters
                // mean CPF and any other length means CNPJ, which is the reverse of the emitter's
                // length test. UFSpecified is always set, so a UF is written whenever this group
                // exists.
                if (nf.Transp.CPF_CNPJ != null || nf.Transp.RazaoSocial_Nome != null)
                {
                    var transporta = new TNFeInfNFeTranspTransporta();
                    if (nf.Transp.CPF_CNPJ != null)
                    {
                        if (nf.Transp.CPF_CNPJ.Length == 11)
                            transporta.ItemElementName = ItemChoiceType8.CPF;
                        else
                            transporta.ItemElementName = ItemChoiceType8.CNPJ;
                        transporta.Item = nf.Transp.CPF_CNPJ;
                    }
                    transporta.xNome = nf.Transp.RazaoSocial_Nome;
                    transporta.IE = nf.Transp.InscricaoEstadual;
                    transporta.xEnder = nf.Transp.Endereco;
                    transporta.xMun = nf.Transp.Cidade;
                    transporta.UF = (TUf)XmlController.getEnum(typeof(TUf), nf.Transp.UF.ToString());
                    transporta.UFSpecified = true;
                    transp.transporta = transporta;
                }

                if (nf.Transp.Retencao != null)
                {
                    var retTransp = new TNFeInfNFeTranspRetTransp();
                    // Retention values are copied from the request, and the CFOP is written as its
                    // number text.
                    retTransp.vServ = nf.Transp.Retencao.ValorServico.DecimalToStringNFeSafe( 2);
                    retTransp.vBCRet = nf.Transp.Retencao.BaseRetencao.DecimalToStringNFeSafe( 2);
                    retTransp.pICMSRet = nf.Transp.Retencao.AliquotaRetencao.DecimalToStringNFeSafe( 4);
                    retTransp.vICMSRet = nf.Transp.Retencao.ValorICMSRetido.DecimalToStringNFeSafe( 2);
                    retTransp.CFOP = nf.Transp.Retencao.CFOP.ToString();
                    retTransp.cMunFG = nf.Transp.Retencao.CodigoMunicipioFatoGerador;
                    transp.retTransp = retTransp;
                }

                // Vehicle data is skipped for idDest 2, even when given. Otherwise the vehicle
                // goes into a one-element choice list tagged veicTransp.
                if (nf.Transp.Veiculo != null && (ide.idDest != TNFeInfNFeIdeIdDest.Item2))
                {
                    var veicTransp = new TVeiculo();
                    veicTransp.placa = nf.Transp.Veiculo.Placa;
                    if (nf.Transp.Veiculo.UFPlaca != null)
                        veicTransp.UF = (TUf)XmlController.getEnum(typeof(TUf), nf.Transp.Veiculo.UFPlaca.ToString());
                    veicTransp.RNTC = nf.Transp.Veiculo.RegistroANTT;

                    var ItemsElementNameVeiculoTransp = new List<ItemsChoiceType5>();
                    var ItemsVeiculoTransp = new List<object>();
                    ItemsElementNameVeiculoTransp.Add(ItemsChoiceType5.veicTransp);
                    ItemsVeiculoTransp.Add(veicTransp);
                    transp.ItemsElementName = ItemsElementNameVeiculoTransp.ToArray();
                    transp.Items = ItemsVeiculoTransp.ToArray();
                }

                // Each volume maps to one vol element. lacres is set only when at least one seal
                // number exists.
                if (nf.Transp.Volumes != null)
                {
                    var vol = new List<TNFeInfNFeTranspVol>();
                    foreach (var item in nf.Transp.Volumes)
                    {
                        var volItem = new TNFeInfNFeTranspVol();
                        // Volume counts and weights (at 3 decimals) are formatted; species, brand
                        // and numbering are copied.
                        volItem.qVol = item.QuantidadeVolumesTransportados.IntToStringSafe( true);
                        volItem.esp = item.EspecieVolumeTransportados;
                        volItem.marca = item.MarcaVolumesTransportados;
                        volItem.nVol = item.NumeracaoVolumesTransportados;
                        volItem.pesoL = item.PesoLiquido.DecimalToStringNFeSafe( 3, true, false);
                        volItem.pesoB = item.PesoBruto.DecimalToStringNFeSafe( 3, true, false);

                        var volLacre = new List<TNFeInfNFeTranspVolLacres>();
                        if (item.NumeroLacres != null)
                        {
                            foreach (var numLacre in item.NumeroLacres)
                            {
                                TNFeInfNFeTranspVolLacres lacre = new TNFeInfNFeTranspVolLacres();
                                lacre.nLacre = numLacre;

                                volLacre.Add(lacre);
                            }
                        }

                        if (volLacre.Count > 0)
                            volItem.lacres = volLacre.ToArray();

                        vol.Add(volItem);
                    }

                    transp.vol = vol.ToArray();
                }
                Transacao.infNFe.transp = transp;
            }

            //Cobrança
            TNFeInfNFeCobr cobr;

            // Billing appears when either an invoice or an installment list exists. The fat group
            // additionally needs a positive original or net value.
            if (nf.Fatura != null || nf.Duplicata != null)
            {
                cobr = new TNFeInfNFeCobr();
                if (nf.Fatura != null && (nf.Fatura.ValorOriginalFatura > decimal.Zero || nf.Fatura.ValorLiquidoFatura > decimal.Zero))
                {
                    var cobrItemFat = new TNFeInfNFeCobrFat();
                    cobrItemFat.nFat = nf.Fatura.NumeroFatura;
                    cobrItemFat.vOrig = nf.Fatura.ValorOriginalFatura.DecimalToStringNFeSafe( 2);
                    cobrItemFat.vDesc = nf.Fatura.ValorDesconto.DecimalToStringNFeSafe( 2);
                    cobrItemFat.vLiq = nf.Fatura.ValorLiquidoFatura.DecimalToStringNFeSafe( 2);
                    cobr.fat = cobrItemFat;
                }

                if (nf.Duplicata != null && nf.Duplicata.Count > 0)
                {
                    var cob = new List<TNFeInfNFeCobrDup>();

                    DateTime data;
                    var sequencial = 1;
                    // Only installments with a positive value are sent, sorted by due date and
                    // numbered from "001" by their position after filtering. Example: values 50, 0
                    // and 30 due in that order give "001" for 50 and "002" for 30.
                    foreach (var item in nf.Duplicata.Where(w => w.ValorDuplicata > decimal.Zero).OrderBy(o => o.DataVencimento))
                    {
                        // A due date more than 50 years before now, such as DateTime.MinValue from
                        // Convert.ToDateTime on null, is replaced by the current date.
                        data = Convert.ToDateTime(item.DataVencimento);
                        if (data < DateTime.Now.AddYears(-50))
                            data = DateTime.Now;

                        var cobrItem = new TNFeInfNFeCobrDup();
                        // nDup is a three-digit counter, not a field from the request.
                        cobrItem.nDup = sequencial.ToString("000");
                        sequencial++;
                        cobrItem.dVenc = data.ToString("yyyy-MM-dd");
                        cobrItem.vDup = item.ValorDuplicata.DecimalToStringNFeSafe( 2);
                        cob.Add(cobrItem);
                    }
                    cobr.dup = cob.ToArray();
                }
                Transacao.infNFe.cobr = cobr;
            }

            //Pagamento
            TNFeInfNFePag pag;
            // This builds the payment group. An empty FormaPagamento list writes no pag group at
            // all; the fallbacks below apply only when the list is null.
            if (nf.FormaPagamento != null)
            {
                if (nf.FormaPagamento.Count > 0)
                {
                    // One detPag is built per request entry, kept in request order.
                    pag = new TNFeInfNFePag();
                    var detPag = new List<TNFeInfNFePagDetPag>();
                    foreach (var item in nf.FormaPagamento)
                    {
                        var pagItem = new TNFeInfNFePagDetPag();
                        // For payment type 99, xPag starts as the enum's DescricaoEnumNF name. Any
                        // DescricaoPagamento then overrides it, for every type.
                        if (item.FormaPagamento == Models.Enums.enumFormaPagamento.Item99)
                            pagItem.xPag = item.FormaPagamento.GetAttributeOfType<Models.Attributes.DescricaoEnumNF>().Name;

                        if (item.DescricaoPagamento != null)
                            pagItem.xPag = item.DescricaoPagamento;

                        // tPag is the enum's int padded to two digits, so 3 becomes "03". The card
                        // test below compares these strings.
                        pagItem.tPag = ((int)item.FormaPagamento).ToString("00");
                        pagItem.vPag = item.ValorPagamento.DecimalToStringNFeSafe( 2);

                        // A card group is built for types 03 and 04, and for 17 unless
                        // FormaPagamentoParaImpressaoNFCe is "PIX OFF". CNPJ, brand and
                        // authorization are written only with a non-empty Cartao_CNPJ.
                        if (pagItem.tPag == "03" || pagItem.tPag == "04" || (pagItem.tPag == "17" && item.FormaPagamentoParaImpressaoNFCe != "PIX OFF"))
                        {
                            pagItem.card = new TNFeInfNFePagDetPagCard();
                            pagItem.card.tpIntegra = (TNFeInfNFePagDetPagCardTpIntegra)XmlController.getEnum(typeof(TNFeInfNFePagDetPagCardTpIntegra), ((int)item.Cartao_TipoIntegracao).ToString());
                            if (item.Cartao_CNPJ != null && item.Cartao_CNPJ.Length > 0)
                            {
                                pagItem.card.CNPJ = item.Cartao_CNPJ;

                                // The card brand is written only for non-17 payments with
                                // integration type 1.
                                if (pagItem.tPag != "17" && pagItem.card.tpIntegra == TNFeInfNFePagDetPagCardTpIntegra.Item1)
                                    pagItem.card.tBand = ((int)item.Cartao_Bandeira).ToString("00");

                                // The authorization code is set only together with the card CNPJ.
                                pagItem.card.cAut = item.Cartao_NumAutorizacao;
                            }
                        }
                        detPag.Add(pagItem);
                    }

                    pag.detPag = detPag.ToArray();

                    // vPag is parsed back with the invariant culture, which reads the point as
                    // the decimal separator. For example, "10.50" is 10.5.
                    var somaDetPag = pag.detPag.Sum(s => Convert.ToDecimal(s.vPag, System.Globalization.CultureInfo.InvariantCulture));
                    // The expected total is the ICMS note total plus the services value when that
                    // is positive. It comes from calculated or manual totals according to the same
                    // flag.
                    decimal SomaTotal = 0, SomaISSQN = 0;
                    if (nf.TotaisCalcularAutomaticamente)
                    {
                        SomaTotal = nf.TotalCalculado.ICMSTotal.ValorTotalNFe;
                        if (nf.TotalCalculado.ISSTotal != null)
                        {
                            if (nf.TotalCalculado.ISSTotal.ValorServicos > 0)
                                SomaISSQN = Convert.ToDecimal(nf.TotalCalculado.ISSTotal.ValorServicos);
                        }
                    }
                    else
                    {
                        // In manual mode, nf.Total and its ICMSTotal are read here without a null
                        // test, so both must be present.
                        SomaTotal = nf.Total.ICMSTotal.ValorTotalNFe;
                        if (nf.Total.ISSTotal != null)
                        {
                            if (nf.Total.ISSTotal.ValorServicos > 0)
                                SomaISSQN = Convert.ToDecimal(nf.Total.ISSTotal.ValorServicos);
                        }
                    }

                    // Change is the excess of payments over that total. Example: payments of
                    // 100.00 against a note total of 90.00 and services of 5.00 give a vTroco of
                    // 5.00. Equal or lower sums write no vTroco.
                    if (somaDetPag > (SomaTotal + SomaISSQN))
                        pag.vTroco = (somaDetPag - (SomaTotal + SomaISSQN)).DecimalToStringNFeSafe( 2);

                    Transacao.infNFe.pag = pag;
                }
            }
            else
            {
                // With no payment list, any finalidade other than 1 and 2 gets a single type 90
                // line with zero value.
                if (nf.FinalidadeEmissao != Models.Enums.enumFinalidadeEmissao.Finalidade1 && nf.FinalidadeEmissao != Models.Enums.enumFinalidadeEmissao.Finalidade2)
                {
                    pag = new TNFeInfNFePag();
                    var detPag = new List<TNFeInfNFePagDetPag>();
                    var pagItem = new TNFeInfNFePagDetPag();
                    pagItem.tPag = "90";
                    pagItem.vPag = "0.00";
                    detPag.Add(pagItem);
                    pag.detPag = detPag.ToArray();
                    Transacao.infNFe.pag = pag;
                }
                else if (nf.Duplicata != null)
                {
                    // For finalidade 1 or 2 with installments, each installment becomes a payment
                    // line, type 15 when it has no TipoPagamento. Unlike billing, zero-value
                    // installments are kept here.
                    pag = new TNFeInfNFePag();
                    var detPag = new List<TNFeInfNFePagDetPag>();
                    foreach (var item in nf.Duplicata)
                    {
                        var pagItem = new TNFeInfNFePagDetPag();

                        if (item.TipoPagamento != null)
                            pagItem.tPag = ((int)item.TipoPagamento).ToString("00");
                        else
                            pagItem.tPag = "15";
                        pagItem.vPag = item.ValorDuplicata.DecimalToStringNFeSafe( 2);
                        detPag.Add(pagItem);
                    }

                    pag.detPag = detPag.ToArray();

                    var somaDetPag = pag.detPag.Sum(s => Convert.ToDecimal(s.vPag, System.Globalization.CultureInfo.InvariantCulture));
                    // The total comes from calculated or manual totals by the flag; in manual mode
                    // nf.Total.ICMSTotal must exist.
                    var somaTotal = nf.TotaisCalcularAutomaticamente ? nf.TotalCalculado.ICMSTotal.ValorTotalNFe : nf.Total.ICMSTotal.ValorTotalNFe;
                    // Payments above the total write change, and a shortfall adds a type 01 line
                    // for the difference. Example: installments of 60 and 20 against a total of
                    // 100 add a 01 line of 20.00.
                    if (somaDetPag > somaTotal)
                        pag.vTroco = (somaDetPag - somaTotal).DecimalToStringNFeSafe( 2);
                    else if ((somaDetPag - somaTotal) < decimal.Zero)
                    {
                        var pagItem = new TNFeInfNFePagDetPag();
                        pagItem.tPag = "01";
                        pagItem.vPag = (somaTotal - somaDetPag).DecimalToStringNFeSafe( 2);
                        detPag.Add(pagItem);
                    }
                    // detPag is copied to the array again after the shortfall line may have been
                    // added, so that line is included.
                    pag.detPag = detPag.ToArray();

                    Transacao.infNFe.pag = pag;
                }
                else if (nf.Duplicata == null && (nf.IndicadorPagamento == Models.Enums.enumIndicadorFormaPagamento.IndicadorPagamento0))
                {
                    // With no installments and indicator 0, one type 01 line covers the whole note
                    // total, read from nf.Total.
                    pag = new TNFeInfNFePag();
                    var detPag = new List<TNFeInfNFePagDetPag>();
                    var pagItem = new TNFeInfNFePagDetPag();
                    pagItem.tPag = "01";
                    // This path reads nf.Total regardless of TotaisCalcularAutomaticamente, so
                    // nf.Total.ICMSTotal must be present here.
                    pagItem.vPag = nf.Total.ICMSTotal.ValorTotalNFe.DecimalToStringNFeSafe( 2);
                    detPag.Add(pagItem);

                    pag.detPag = detPag.ToArray();
                    Transacao.infNFe.pag = pag;
                }
                else if (nf.Duplicata == null && (nf.IndicadorPagamento == Models.Enums.enumIndicadorFormaPagamento.IndicadorPagamento1 || nf.IndicadorPagamento == Models.Enums.enumIndicadorFormaPagamento.IndicadorPagamento2))
                {
                    // Indicators 1 and 2 without installments give one type 15 line for the note
                    // total. Any other indicator writes no pag group.
                    pag = new TNFeInfNFePag();
                    var detPag = new List<TNFeInfNFePagDetPag>();
                    var pagItem = new TNFeInfNFePagDetPag();
                    pagItem.tPag = "15";
                    pagItem.vPag = nf.Total.ICMSTotal.ValorTotalNFe.DecimalToStringNFeSafe( 2);
                    detPag.Add(pagItem);
                    pag.detPag = detPag.ToArray();
                    Transacao.infNFe.pag = pag;
                }
            }

            //Informações Adicionais
            TNFeInfNFeInfAdic infAdic;
            // infAdic is sent when either text is non-empty or the free-use dictionary has
            // entries. Both texts are trimmed before they are written.
            if (!(string.IsNullOrEmpty(nf.InformacaoAdicionalInteresseFisco) && string.IsNullOrEmpty(nf.InformacaoAdicionalInteresseContribuinte)) || ((nf.InformacaoAdicionalUsoLivre != null ? nf.InformacaoAdicionalUsoLivre.Count : 0) > 0))
            {
                infAdic = new TNFeInfNFeInfAdic();
                if (!string.IsNullOrEmpty(nf.InformacaoAdicionalInteresseFisco))
                    infAdic.infAdFisco = nf.InformacaoAdicionalInteresseFisco.Trim();
                if (!string.IsNullOrEmpty(nf.InformacaoAdicionalInteresseContribuinte))
                    infAdic.infCpl = nf.InformacaoAdicionalInteresseContribuinte.Trim();
                if (nf.InformacaoAdicionalUsoLivre != null)
                {
                    if (nf.InformacaoAdicionalUsoLivre.Count > 0)
                    {
                        var obsCont = new List<TNFeInfNFeInfAdicObsCont>();
                        // Each key/value pair becomes one obsCont, with the key as xCampo. obsCont
                        // is reassigned on every pass, so after the loop it holds every pair.
                        foreach (var item in nf.InformacaoAdicionalUsoLivre)
                        {
                            var obsItem = new TNFeInfNFeInfAdicObsCont();
                            obsItem.xCampo = item.Key;
                            obsItem.xTexto = item.Value;
                            obsCont.Add(obsItem);
                            infAdic.obsCont = obsCont.ToArray();
                        }
                    }
                }
                Transacao.infNFe.infAdic = infAdic;
            }

            //Exportacao
            TNFeInfNFeExporta exporta;
            // Export data is written only when a boarding place is given; its UF is converted by
            // name.
            if (!string.IsNullOrEmpty(nf.Exportacao_LocalEmbarque))
            {
                exporta = new TNFeInfNFeExporta();
                exporta.UFSaidaPais = (TUfEmi)XmlController.getEnum(typeof(TUfEmi), nf.Exportacao_UFEmbarque.ToString());
                exporta.xLocExporta = nf.Exportacao_LocalEmbarque;
                exporta.xLocDespacho = nf.Exportacao_DescricaoDespacho;

                Transacao.infNFe.exporta = new TNFeInfNFeExporta();
                Transacao.infNFe.exporta = exporta;
            }

            //Responsável Técnico
            TInfRespTec infRespTec;
            // The technical-responsible group is sent only when a contact name exists. With a CSRT
            // code, idCSRT is padded to two digits and hashCSRT is computed from that code and the
            // access key, which ties the hash to this note.
            if (nf.ResponsavelTecnico != null && !string.IsNullOrEmpty(nf.ResponsavelTecnico.NomeContato))
            {
                infRespTec = new TInfRespTec();
                infRespTec.CNPJ = nf.ResponsavelTecnico.CNPJ;
                infRespTec.email = nf.ResponsavelTecnico.Email;
                infRespTec.fone = nf.ResponsavelTecnico.Fone;
                infRespTec.xContato = nf.ResponsavelTecnico.NomeContato;
                if (!String.IsNullOrEmpty(nf.ResponsavelTecnico.CodigoCSRT))
                {
                    infRespTec.idCSRT = nf.ResponsavelTecnico.idCSRT.ToString("00");
                    infRespTec.hashCSRT = Util.CalculoResponsavelTecnico(nf.ResponsavelTecnico.CodigoCSRT, chNFe);
                }
                Transacao.infNFe.infRespTec = new TInfRespTec();
                Transacao.infNFe.infRespTec = infRespTec;
            }

            // To sign the note, the TNFe alone is serialized and signed over the element
            // referenced by "#" plus its Id, using the configured certificate. The Signature is
            // then parsed back into SignatureType and attached. Nothing in Transacao may change
            // after this, or the signed content would differ from what is sent.
            XmlDocument xmlDoc = XmlController.CreateXmlDoc(Transacao, true, false);
            // NFeID is the signature reference: "#NFe" followed by the 44-character key.
            string NFeID = "#" + Transacao.infNFe.Id;

            var cert = new CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);
            Transacao.Signature = (SignatureType)XmlController.CreateObject(XmlController.AssinarXml(xmlDoc, NFeID, cert).OuterXml, new SignatureType());

            // The envelope carries only this note, matching the fixed idLote.
            Envelope.NFe = new TNFe[] { Transacao };

            // The envelope is serialized with the same options as the note, then passed through
            // AdicionarNamespaceFaltante, whose result is returned.
            retorno = XmlController.CreateXmlDoc(Envelope, true, false);
            return AdicionarNamespaceFaltante(retorno);
        }
    }
}
