/*
 * Builds the outgoing NF-e submission XML from a ReqNotaFiscal request and the instance
 * configuration. The single method fills an XSD-generated TNFe object block by block:
 * identification and access key, referenced documents, issuer, recipient, pickup and delivery
 * places, authorised downloaders, items with their taxes, totals, transport, billing, extra
 * information and export data. The access key is computed from the identification fields before
 * anything is serialized, because the same key becomes the infNFe Id that the XML signature points
 * to. After all blocks are set, the note is serialized, signed with the configured certificate,
 * wrapped in a TEnviNFe batch and serialized again. When the configured UF is "PR", an extra
 * namespace declaration is added to the final document before it is returned.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using NFeManager.Integracao.Controllers.Services.Abstraction;
using NFeManager.Integracao.Models;
using NFeManager.API.Models;
using NFeManager.API.Models.XSD;
using NFeManager.API.Controllers;
using NFeManager.Integracao.Commom;
using NFeManager.Integracao.Models.Enums;

namespace NFeManager.Integracao.Controllers.Services
{
    partial class NFe_310 : NF_Abstracao
    {
        /// <summary>
        /// Returns the signed batch as an XmlNode ready to send. EnvioSincrono only picks the
        /// indSinc flag. The method reads the shared fields vXML, _config and _VersaoProcesso, and
        /// leans on XmlController for enum lookup, key generation, serialization and signing. It
        /// assumes nf.emitente, nf.destinatario and nf.ProdutosOuServicos are set, since their
        /// members are read with no null check. Blocks that may be absent (transport, billing,
        /// references and similar) are attached only when their source data is present.
        /// </summary>
        private XmlNode getXmlEnviarNFe(ReqNotaFiscal nf, Boolean EnvioSincrono)
        {
            XmlNode retorno = null;

            // Two objects are built side by side: tNFe is the note itself and enviNFe is the batch
            // envelope that will hold it. The note is placed into the envelope only after it has
            // been signed near the end of the method.
            TNFe tNFe = new TNFe();
            TEnviNFe enviNFe = new TEnviNFe();
            // The model code is kept as plain text for the key and cNF generators, while ide.mod
            // below is set from the enum member Item55. The two must stay in step, or the access
            // key will not match the model written in the XML.
            string mod = "55";
            // Casts the issuer UF enum to its numeric value and pads it to two digits. For
            // example, a value of 35 gives "35" and a value of 5 gives "05". The same text feeds
            // both cUF and the key generators.
            string UF = ((int)nf.emitente.UF).ToString("00");
            enviNFe.versao = vXML;
            // Synchronous submission selects Item1 and anything else selects Item0. The flag sits
            // on the batch envelope, not on the note.
            if (EnvioSincrono) enviNFe.indSinc = TEnviNFeIndSinc.Item1;
            else enviNFe.indSinc = TEnviNFeIndSinc.Item0;
            // The batch always carries lot number "1", because each call places exactly one note
            // in the envelope.
            enviNFe.idLote = "1";
            // infNFe must exist before ide, emit and the other blocks are assigned to it below.
            // Its version is set to the same vXML value as the envelope.
            tNFe.infNFe = new TNFeInfNFe();
            tNFe.infNFe.versao = vXML;

            // Most fields follow one pattern: the request's enum is cast to int, turned into text,
            // and looked up by XmlController.getEnum in the matching XSD enum type. The request
            // enums' numeric values must therefore line up with the XSD item codes. Optional dates
            // become null when the request has no value, so they are left out of the output. xJust
            // depends on ContingenciaDataEntrada, not on whether a justification text exists.
            // procEmi is always looked up from "0", and tpImp is always Item1.
            TNFeInfNFeIde ide = new TNFeInfNFeIde
            {
                cUF = (TCodUfIBGE)XmlController.getEnum(typeof(TCodUfIBGE), UF),
                natOp = nf.NaturezaOperacao,
                indPag = (TNFeInfNFeIdeIndPag)XmlController.getEnum(typeof(TNFeInfNFeIdeIndPag), ((int)nf.IndicadorPagamento).ToString()),
                mod = TMod.Item55,
                serie = nf.Serie.ToString(),
                nNF = nf.NumeroNF.ToString(),
                dhEmi = nf.DataEmissao.ToString("yyyy-MM-ddTHH:mm:sszzz"),
                dhSaiEnt = !nf.DataSaidaEntrada.HasValue ? null : Convert.ToDateTime(nf.DataSaidaEntrada).ToString("yyyy-MM-ddTHH:mm:sszzz"),
                tpNF = (TNFeInfNFeIdeTpNF)XmlController.getEnum(typeof(TNFeInfNFeIdeTpNF), ((int)nf.TipoOperacao).ToString()),
                idDest = (TNFeInfNFeIdeIdDest)XmlController.getEnum(typeof(TNFeInfNFeIdeIdDest), ((int)nf.IndicadorLocalDestino).ToString()),
                cMunFG = nf.emitente.CodCidadeIBGE,
                tpImp = TNFeInfNFeIdeTpImp.Item1,
                tpEmis = (TNFeInfNFeIdeTpEmis)XmlController.getEnum(typeof(TNFeInfNFeIdeTpEmis), ((int)nf.TipoEmissao).ToString()),
                tpAmb = (TAmb)XmlController.getEnum(typeof(TAmb), _config.tpAmb),
                finNFe = (TFinNFe)XmlController.getEnum(typeof(TFinNFe), ((int)nf.FinalidadeEmissao).ToString()),
                indFinal = (TNFeInfNFeIdeIndFinal)XmlController.getEnum(typeof(TNFeInfNFeIdeIndFinal), ((int)nf.IndicaConsumidorFinal).ToString()),
                indPres = (TNFeInfNFeIdeIndPres)XmlController.getEnum(typeof(TNFeInfNFeIdeIndPres), ((int)nf.IndicadorPresencaComprador).ToString()),
                procEmi = (TProcEmi)XmlController.getEnum(typeof(TProcEmi), "0"),
                verProc = _VersaoProcesso,
                dhCont = !nf.ContingenciaDataEntrada.HasValue ? null : Convert.ToDateTime(nf.ContingenciaDataEntrada).ToString("yyyy-MM-ddTHH:mm:sszzz"),
                xJust = !nf.ContingenciaDataEntrada.HasValue ? null : nf.ContingenciaJustificativa,
            };

            // Formats the emission date as four digits, two for the year followed by two for the
            // month, which is the date segment passed to both key generators.
            string aa = nf.DataEmissao.ToString("yyMM");
            // cNF is generated from the same inputs as the key except the key itself. Serie and
            // number are read back from ide, so the key is built from exactly the text written in
            // those fields. It has to be computed first because getChNFe takes it as its last
            // argument.
            string cNF = XmlController.getcNF(UF, aa, nf.emitente.CPF_CNPJ, mod, ide.serie, ide.nNF, ((int)nf.TipoEmissao).ToString());
            string chNFe = XmlController.getChNFe(UF, aa, nf.emitente.CPF_CNPJ, mod, ide.serie, ide.nNF, ((int)nf.TipoEmissao).ToString(), cNF);
            // The check digit is taken as the 44th character of the key. If getChNFe ever returned
            // fewer than 44 characters, Substring would throw ArgumentOutOfRangeException here.
            string cDV = chNFe.Substring(43, 1);
            ide.cNF = cNF;
            ide.cDV = cDV;

            // ide is attached only after cNF and cDV are filled in, so the serialized
            // identification carries the same values the key was built from.
            tNFe.infNFe.ide = ide;
            // The Id is "NFe" followed by the 44-character key, 47 characters in all. The
            // signature later refers to it as "#" plus this Id, so it must not change after this
            // point.
            tNFe.infNFe.Id = "NFe" + chNFe;

            // All referenced-document kinds share one list of TNFeInfNFeIdeNFref. Each entry says
            // which choice element it stands for through ItemElementName. They are appended in a
            // fixed order: NF-e keys, model 1 notes, producer notes, CT-e keys, then fiscal
            // coupons.
            List<TNFeInfNFeIdeNFref> NFref = new List<TNFeInfNFeIdeNFref>();
            if (nf.ListaNFeReferenciada != null)
            {
                // Each referenced NF-e is a bare key string stored as the refNFe choice.
                foreach (string NFeReferenciada in nf.ListaNFeReferenciada)
                {
                    NFref.Add(new TNFeInfNFeIdeNFref()
                    {
                        Item = NFeReferenciada,
                        ItemElementName = ItemChoiceType1.refNFe
                    });
                }
            }
            if (nf.ListaNFReferenciada != null)
            {
                // Referenced model 1 notes always use the mod value Item01. Their UF goes through
                // the same int-to-text enum lookup as cUF.
                foreach (NFReferenciada o in nf.ListaNFReferenciada)
                {
                    TNFeInfNFeIdeNFrefRefNF NFRefRefNF = new TNFeInfNFeIdeNFrefRefNF
                    {
                        cUF = (TCodUfIBGE)XmlController.getEnum(typeof(TCodUfIBGE), ((int)o.UF).ToString()),
                        AAMM = o.AnoMesEmissao,
                        CNPJ = o.CNPJEmitente,
                        mod = TNFeInfNFeIdeNFrefRefNFMod.Item01,
                        serie = o.SerieDocumento,
                        nNF = o.NumeroDocumento
                    };
                    NFref.Add(new TNFeInfNFeIdeNFref()
                    {
                        Item = NFRefRefNF,
                        ItemElementName = ItemChoiceType1.refNF
                    });
                }
            }
            if (nf.ListaNFPReferenciada != null)
            {
                // For producer notes, a 14-character document is tagged as CNPJ and any other
                // length as CPF. The model is looked up directly from the request's text rather
                // than from a numeric cast.
                foreach (NFPReferenciada o in nf.ListaNFPReferenciada)
                {
                    TNFeInfNFeIdeNFrefRefNFP NFRefRefNFP = new TNFeInfNFeIdeNFrefRefNFP
                    {
                        cUF = (TCodUfIBGE)XmlController.getEnum(typeof(TCodUfIBGE), ((int)o.UF).ToString()),
                        AAMM = o.AnoMesEmissao,
                        ItemElementName = o.CPF_CNPJEmitente.Length == 14 ? ItemChoiceType.CNPJ : ItemChoiceType.CPF,
                        Item = o.CPF_CNPJEmitente,
                        IE = o.IEEmitente,
                        mod = (TNFeInfNFeIdeNFrefRefNFPMod)XmlController.getEnum(typeof(TNFeInfNFeIdeNFrefRefNFPMod), o.ModeloDocumento),
                        serie = o.SerieDocumento,
                        nNF = o.NumeroDocumento
                    };
                    NFref.Add(new TNFeInfNFeIdeNFref()
                    {
                        Item = NFRefRefNFP,
                        ItemElementName = ItemChoiceType1.refNFP
                    });
                }
            }
            if (nf.ListaCTeReferenciada != null)
            {
                // Referenced CT-e keys are added like NF-e keys, as bare strings, but under the
                // refCTe choice.
                foreach (string CTeReferenciada in nf.ListaCTeReferenciada)
                {
                    NFref.Add(new TNFeInfNFeIdeNFref()
                    {
                        Item = CTeReferenciada,
                        ItemElementName = ItemChoiceType1.refCTe
                    });
                }
            }
            if (nf.ListaECFReferenciada != null)
            {
                foreach (ECFReferenciada o in nf.ListaECFReferenciada)
                {
                    // Fiscal coupon references always use the mod value Item2D. Only the coupon
                    // and ECF numbers come from the request.
                    TNFeInfNFeIdeNFrefRefECF NFrefRefECF = new TNFeInfNFeIdeNFrefRefECF
                    {
                        mod = TNFeInfNFeIdeNFrefRefECFMod.Item2D,
                        nCOO = o.NumeroDoCOO,
                        nECF = o.NumeroDaECF,
                    };
                    NFref.Add(new TNFeInfNFeIdeNFref()
                    {
                        Item = NFrefRefECF,
                        ItemElementName = ItemChoiceType1.refECF,
                    });
                }
            }
            // The NFref array is set only when at least one reference was collected. With no
            // references the property stays null, and the element is left out of the serialized
            // XML.
            if (NFref.Count > 0) tNFe.infNFe.ide.NFref = NFref.ToArray();




            // Issuer block: a 14-character CPF_CNPJ is tagged as CNPJ and any other length as CPF.
            // The country is always fixed to Item1058 and Brasil. The issuer UF is looked up by
            // the enum's name text (ToString), while cUF above used its numeric value.
            tNFe.infNFe.emit = new TNFeInfNFeEmit
            {
                ItemElementName = nf.emitente.CPF_CNPJ.Length == 14 ? ItemChoiceType2.CNPJ : ItemChoiceType2.CPF,
                Item = nf.emitente.CPF_CNPJ,
                xNome = nf.emitente.RazaoSocial,
                xFant = nf.emitente.NomeFantasia,
                enderEmit = new TEnderEmi
                {
                    xLgr = nf.emitente.Logradouro,
                    nro = nf.emitente.Numero,
                    xCpl = nf.emitente.Complemento.TratarStringVazia(),
                    xBairro = nf.emitente.Bairro,
                    cMun = nf.emitente.CodCidadeIBGE,
                    xMun = nf.emitente.Cidade,
                    UF = (TUfEmi)XmlController.getEnum(typeof(TUfEmi), nf.emitente.UF.ToString()),
                    CEP = nf.emitente.CEP,
                    cPais = TEnderEmiCPais.Item1058,
                    xPais = TEnderEmiXPais.Brasil,
                    fone = nf.emitente.Telefone.SomenteNumeros().TratarStringVazia(),
                },
                IE = nf.emitente.InscricaoEstadual,
                IEST = nf.emitente.InscricaoEstadualST.TratarStringVazia(),
                IM = nf.emitente.InscricaoMunicipal.TratarStringVazia(),
                CNAE = nf.emitente.CNAEMunicipal.TratarStringVazia(),
                CRT = (TNFeInfNFeEmitCRT)XmlController.getEnum(typeof(TNFeInfNFeEmitCRT), ((int)nf.emitente.CodCRT).ToString())
            };

            // ItemElementName is not set here. It is chosen just below, and it decides whether
            // Item is written as CPF, CNPJ or idEstrangeiro.
            TNFeInfNFeDest dest = new TNFeInfNFeDest
            {
                Item = nf.destinatario.CPF_CNPJ_IDEstrangeiro,
                xNome = nf.destinatario.Nome_RazaoSocial,
                enderDest = new TEndereco
                {
                    xLgr = nf.destinatario.Logradouro,
                    nro = nf.destinatario.Numero,
                    xCpl = nf.destinatario.Complemento.TratarStringVazia(),
                    xBairro = nf.destinatario.Bairro,
                    cMun = nf.destinatario.CodCidadeIBGE,
                    xMun = nf.destinatario.Cidade,
                    UF = (TUf)XmlController.getEnum(typeof(TUf), nf.destinatario.UF.ToString()),
                    CEP = nf.destinatario.CEP.TratarStringVazia(),
                    cPais = nf.destinatario.CodPais,
                    xPais = nf.destinatario.NomePais.TratarStringVazia(),
                    fone = nf.destinatario.Telefone.SomenteNumeros().TratarStringVazia(),
                },
                ISUF = nf.destinatario.InscricaoSuframa.TratarStringVazia(),
                IM = nf.destinatario.InscricaoMunicipal.TratarStringVazia(),
                email = nf.destinatario.Email.TratarStringVazia(),
            };
            // When the request asks for explicit type checking, TipoID decides the tag directly:
            // CPF, CNPJ, or idEstrangeiro for any other value.
            if (nf.destinatario.AtivarVerificacaoTipoID)
            {
                if (nf.destinatario.TipoID == enumDestinatarioIndicadorID.CPF)
                    dest.ItemElementName = ItemChoiceType3.CPF;
                else if (nf.destinatario.TipoID == enumDestinatarioIndicadorID.CNPJ)
                    dest.ItemElementName = ItemChoiceType3.CNPJ;
                else
                    dest.ItemElementName = ItemChoiceType3.idEstrangeiro;
            }
            else
            {
                // Otherwise the tag is inferred from the document's content. A null document
                // always ends up as idEstrangeiro.
                if (nf.destinatario.CPF_CNPJ_IDEstrangeiro != null)
                {
                    // A valid CPF or CNPJ is tagged as such only when the destination indicator is
                    // not Item3. With Item3, even a valid Brazilian number is written as
                    // idEstrangeiro.
                    if (Util.IsCpf(nf.destinatario.CPF_CNPJ_IDEstrangeiro) && ide.idDest != TNFeInfNFeIdeIdDest.Item3)
                        dest.ItemElementName = ItemChoiceType3.CPF;
                    else if (Util.IsCnpj(nf.destinatario.CPF_CNPJ_IDEstrangeiro) && ide.idDest != TNFeInfNFeIdeIdDest.Item3)
                        dest.ItemElementName = ItemChoiceType3.CNPJ;
                    else
                        dest.ItemElementName = ItemChoiceType3.idEstrangeiro;
                }
                else
                    dest.ItemElementName =
                        ItemChoiceType3.idEstrangeiro;
            }


            // IE and the request's IE indicator are written only for a CNPJ recipient outside the
            // Item3 destination case.
            if (dest.ItemElementName == ItemChoiceType3.CNPJ && ide.idDest != TNFeInfNFeIdeIdDest.Item3)
            {
                dest.IE = nf.destinatario.InscricaoEstadual.TratarStringVazia();
                dest.indIEDest = (TNFeInfNFeDestIndIEDest)XmlController.getEnum(typeof(TNFeInfNFeDestIndIEDest), ((int)nf.destinatario.IndicadorInscricaoEstadual).ToString());
            }
            else
            {
                // Every other recipient, whether CPF, foreign, or a CNPJ under Item3, gets IE
                // indicator Item9. This branch also overwrites ide.indFinal with Item1, whatever
                // the request set. ide is the same object already attached to infNFe, so the
                // change reaches the output.
                dest.indIEDest = TNFeInfNFeDestIndIEDest.Item9;
                ide.indFinal = TNFeInfNFeIdeIndFinal.Item1;
            }
            // When the configured environment is "2", the name set in the initializer above is
            // replaced with the fixed homologation notice. Otherwise it is set back to the
            // request's name.
            if (_config.tpAmb == "2")
            {
                dest.xNome = "NF-E EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL";
            }
            else
            {
                dest.xNome = nf.destinatario.Nome_RazaoSocial;
            }
            tNFe.infNFe.dest = dest;

            // The pickup place is written only when both the object and its CPF_CNPJ are present.
            // An address with no document is dropped.
            if (nf.localRetirada != null)
            {
                if (nf.localRetirada.CPF_CNPJ != null)
                {
                    TLocal local = new TLocal();
                    // If the document passes neither Util check, ItemElementName keeps the enum's
                    // default value while Item still receives the text.
                    if (Util.IsCpf(nf.localRetirada.CPF_CNPJ))
                        local.ItemElementName = ItemChoiceType4.CPF;
                    else if (Util.IsCnpj(nf.localRetirada.CPF_CNPJ))
                        local.ItemElementName = ItemChoiceType4.CNPJ;
                    local.Item = nf.localRetirada.CPF_CNPJ;
                    local.xLgr = nf.localRetirada.Logradouro;
                    local.nro = nf.localRetirada.Numero;
                    local.xCpl = nf.localRetirada.Complemento;
                    local.xBairro = nf.localRetirada.Bairro;
                    local.cMun = nf.localRetirada.CodCidadeIBGE;
                    local.xMun = nf.localRetirada.Cidade;
                    // The pickup UF is looked up by the enum's ToString, like the delivery UF at
                    // line 291. The two properties are therefore mapped through the same text form.
                    local.UF = (TUf)XmlController.getEnum(typeof(TUf), nf.localRetirada.UF.ToString());
                    tNFe.infNFe.retirada = local;
                }
            }


            // The delivery place follows the same rules as pickup: it needs both the object and a
            // non-null CPF_CNPJ, and the same CPF and CNPJ checks decide its tag.
            if (nf.localEntrega != null)
            {
                if (nf.localEntrega.CPF_CNPJ != null)
                {
                    TLocal local = new TLocal();
                    if (Util.IsCpf(nf.localEntrega.CPF_CNPJ))
                        local.ItemElementName = ItemChoiceType4.CPF;
                    else if (Util.IsCnpj(nf.localEntrega.CPF_CNPJ))
                        local.ItemElementName = ItemChoiceType4.CNPJ;
                    local.Item = nf.localEntrega.CPF_CNPJ;
                    local.xLgr = nf.localEntrega.Logradouro;
                    local.nro = nf.localEntrega.Numero;
                    local.xCpl = nf.localEntrega.Complemento;
                    local.xBairro = nf.localEntrega.Bairro;
                    local.cMun = nf.localEntrega.CodCidadeIBGE;
                    local.xMun = nf.localEntrega.Cidade;
                    local.UF = (TUf)XmlController.getEnum(typeof(TUf), nf.localEntrega.UF.ToString());
                    tNFe.infNFe.entrega = local;
                }
            }


            // Builds the list of parties authorised to access the XML. A new TNFeInfNFeAutXML is
            // created for every entry, but only entries that validate as CPF or CNPJ are kept.
            List<TNFeInfNFeAutXML> autXMLs = new List<TNFeInfNFeAutXML>();
            if (nf.AutorizadoXMLCPF_CNPJ != null)
            {
                foreach (string AXCPF_CNPJ in nf.AutorizadoXMLCPF_CNPJ)
                {
                    TNFeInfNFeAutXML autXML = new TNFeInfNFeAutXML();
                    // Null entries and strings that are neither a valid CPF nor a valid CNPJ are
                    // skipped without any error, so a list made up only of invalid entries
                    // produces no autXML element.
                    if (AXCPF_CNPJ != null)
                    {
                        if (Util.IsCpf(AXCPF_CNPJ))
                        {
                            autXML.ItemElementName = ItemChoiceType5.CPF;
                            autXML.Item = AXCPF_CNPJ;
                            autXMLs.Add(autXML);
                        }
                        else if (Util.IsCnpj(AXCPF_CNPJ))
                        {
                            autXML.ItemElementName = ItemChoiceType5.CNPJ;
                            autXML.Item = AXCPF_CNPJ;
                            autXMLs.Add(autXML);
                        }

                    }
                }
                // The array is set only when at least one entry survived validation.
                if (autXMLs.Count > 0) tNFe.infNFe.autXML = autXMLs.ToArray();
            }

            // NumNFItem numbers the items 1, 2, 3 and so on in the order of ProdutosOuServicos. It
            // goes up once per item at the end of the loop body, so the numbers have no gaps.
            List<TNFeInfNFeDet> det = new List<TNFeInfNFeDet>();
            short NumNFItem = 1;
            // There is no null check on ProdutosOuServicos, so a null list throws
            // NullReferenceException here. An empty list yields an empty det array.
            foreach (Itens NFItem in nf.ProdutosOuServicos)
            {
                // Amounts go through DecimalToStringNFeSafe with a first argument that differs by
                // field: 4 for quantities, 10 for unit prices and 2 for totals and surcharges.
                // Null or empty barcode values become an empty string so the element is still
                // present, while an empty CEST becomes null and is left out.
                TNFeInfNFeDetProd prod = new TNFeInfNFeDetProd
                {
                    cProd = NFItem.CodigoProdutoOuServico,
                    cEAN = string.IsNullOrEmpty(NFItem.cEAN) ? "" : NFItem.cEAN,
                    xProd = NFItem.DescricaoProdutoOuServico,
                    NCM = NFItem.NCM,
                    CEST = string.IsNullOrEmpty(NFItem.CEST) ? (string)null : NFItem.CEST,
                    EXTIPI = NFItem.ExIPI,
                    CFOP = NFItem.CFOP.ToString(),
                    uCom = NFItem.UnidadeComercial,
                    qCom = NFItem.QuantidadeComercial.DecimalToStringNFeSafe(4),
                    vUnCom = NFItem.ValorUnitarioComercial.DecimalToStringNFeSafe(10),
                    vProd = (NFItem.ValorTotalBruto.DecimalToStringNFeSafe(2)),
                    cEANTrib = string.IsNullOrEmpty(NFItem.cEANTributavel) ? "" : NFItem.cEANTributavel,
                    uTrib = NFItem.UnidadeTributavel,
                    qTrib = NFItem.QuantidadeTributavel.DecimalToStringNFeSafe(4),
                    vUnTrib = NFItem.ValorUnitarioTributavel.DecimalToStringNFeSafe(10),
                    vFrete = NFItem.ValorFrete.DecimalToStringNFeSafe(2, true, true),
                    vSeg = NFItem.ValorSeguro.DecimalToStringNFeSafe(2, true, true),
                    vDesc = NFItem.ValorDesconto.DecimalToStringNFeSafe(2, true, true),
                    vOutro = NFItem.ValorOutrasDespesas.DecimalToStringNFeSafe(2, true, true),
                    indTot = (TNFeInfNFeDetProdIndTot)XmlController.getEnum(typeof(TNFeInfNFeDetProdIndTot), ((short)NFItem.ValorEntraNoTotalDaNF).ToString()),
                };

                // Import declarations are built per item. Each one carries formatted dates, the
                // clearance UF, the transport and intermediary enums and the optional additions.
                List<TNFeInfNFeDetProdDI> DI = new List<TNFeInfNFeDetProdDI>();
                if (NFItem.DeclaracaoImportacao != null)
                {
                    foreach (DecImp o in NFItem.DeclaracaoImportacao)
                    {
                        TNFeInfNFeDetProdDI DI1 = new TNFeInfNFeDetProdDI
                        {
                            nDI = o.NumeroDocImportacao,
                            dDI = o.DataRegistroDocumento.ToString("yyyy-MM-dd"),
                            xLocDesemb = o.LocalDesembaracoAduaneiro,
                            UFDesemb = (TUfEmi)XmlController.getEnum(typeof(TUfEmi), o.UFDesembaraco.ToString()),
                            dDesemb = o.DataDesembaracoAduaneiro.ToString("yyyy-MM-dd"),
                            tpViaTransp = (TNFeInfNFeDetProdDITpViaTransp)XmlController.getEnum(typeof(TNFeInfNFeDetProdDITpViaTransp), ((int)o.TipoViaTransporte).ToString()),
                            vAFRMM = o.ValorAFRMM.DecimalToStringNFeSafe(2, true, false),
                            tpIntermedio = (TNFeInfNFeDetProdDITpIntermedio)XmlController.getEnum(typeof(TNFeInfNFeDetProdDITpIntermedio), ((int)o.FormaImportacao).ToString()),
                            CNPJ = o.CPF_CNPJAdquirenteEncomendante,
                            cExportador = o.CodigoExportador,
                        };
                        // UFTerceiro is a value-type member, so it is written only when its
                        // Specified flag is true. Both are set only when the request supplies a
                        // UF.
                        if (o.UFAdquirenteEncomendante.HasValue)
                        {
                            DI1.UFTerceiroSpecified = true;
                            DI1.UFTerceiro = (TUfEmi)XmlController.getEnum(typeof(TUfEmi), o.UFAdquirenteEncomendante.ToString());
                        }
                        List<TNFeInfNFeDetProdDIAdi> DIAdi = new List<TNFeInfNFeDetProdDIAdi>();
                        // The additions array is assigned whenever the list is non-null, even when
                        // it is empty. A null list leaves adi unset.
                        if (o.Adicoes != null)
                        {
                            foreach (DecImpAdicoes oAdicao in o.Adicoes)
                            {
                                TNFeInfNFeDetProdDIAdi DIAdi1 = new TNFeInfNFeDetProdDIAdi
                                {
                                    nAdicao = oAdicao.NumeroAdicao.ToString(),
                                    nSeqAdic = oAdicao.SequencialAdicao.ToString(),
                                    cFabricante = oAdicao.CodigoFabricanteEstrangeiro,
                                    vDescDI = oAdicao.ValorDescontoItemDI.DecimalToStringNFeSafe(2, true, false),
                                    nDraw = oAdicao.NumeroDrawBack,
                                };
                                DIAdi.Add(DIAdi1);
                            }
                            DI1.adi = DIAdi.ToArray();
                        }
                        DI.Add(DI1);
                    }
                }
                // prod.DI is set only when at least one declaration was built.
                if (DI.Count > 0) prod.DI = DI.ToArray();

                // Export details: each entry always carries its drawback number, and the indirect
                // export block is added only when ExportacaoIndireta is present.
                List<TNFeInfNFeDetProdDetExport> detExports = new List<TNFeInfNFeDetProdDetExport>();
                if (NFItem.DeclaracaoExportacao != null)
                {
                    foreach (DecExp item in NFItem.DeclaracaoExportacao)
                    {
                        TNFeInfNFeDetProdDetExport detExport = new TNFeInfNFeDetProdDetExport();
                        detExport.nDraw = item.NumeroDrawBack;
                        // The indirect export quantity uses four places, like the commercial
                        // quantity.
                        if (item.ExportacaoIndireta != null)
                        {
                            detExport.exportInd = new TNFeInfNFeDetProdDetExportExportInd();
                            detExport.exportInd.nRE = item.ExportacaoIndireta.NumeroRegExportacao;
                            detExport.exportInd.chNFe = item.ExportacaoIndireta.ChaveAcessoEspecExportacao;
                            detExport.exportInd.qExport = item.ExportacaoIndireta.QuantidadeRealmenteExportada.DecimalToStringNFeSafe(4);
                        }
                        detExports.Add(detExport);
                    }
                    // Unlike DI, this check sits inside the null check, so a null list and an
                    // empty list both leave detExport unset.
                    if (detExports.Count > 0) prod.detExport = detExports.ToArray();
                }

                // Purchase order number, order item and FCI number are copied straight across;
                // null values simply leave the elements out.
                prod.xPed = NFItem.PedidoDeCompraNumero;
                prod.nItemPed = NFItem.PedidoDeCompraItemNumero;
                prod.nFCI = NFItem.NumeroFCI;
                // prod.Items receives at most one kind of specific data: fuel, vehicle, medicine
                // or weapons, picked by ItemEspecifico. If the matching detail object is null, or
                // the kind has no case, nothing is written.
                if (NFItem.ItemEspecifico.HasValue)
                {
                    switch (NFItem.ItemEspecifico)
                    {
                        case enumItemEspecifico.Combustiveis:
                            if (NFItem.ItemEspecificoCombustivel != null)
                            {
                                // The fuel block is always a one-element array, because prod.Items
                                // is an object array that can hold several entries.
                                List<TNFeInfNFeDetProdComb> combs = new List<TNFeInfNFeDetProdComb>();
                                TNFeInfNFeDetProdComb comb = new TNFeInfNFeDetProdComb
                                {
                                    cProdANP = NFItem.ItemEspecificoCombustivel.CodigoProdutoANP,
                                };
                                // pMixGN is filled only when the ANP product code equals this one
                                // literal code. For any other code it stays null and is left out.
                                if (NFItem.ItemEspecificoCombustivel.CodigoProdutoANP == "210203001")
                                    comb.pMixGN = NFItem.ItemEspecificoCombustivel.PercentualGasNatural.DecimalToStringNFeSafe(4,true,true);
                                comb.CODIF = NFItem.ItemEspecificoCombustivel.CodigoCODIF;
                                comb.qTemp = NFItem.ItemEspecificoCombustivel.QuantidadeCombustivelTemperaturaAmbiente.DecimalToStringNFeSafe(4, true,true);
                                comb.UFCons = (TUf)XmlController.getEnum(typeof(TUf), NFItem.ItemEspecificoCombustivel.UFConsumo.ToString());
                                // The CIDE group is built only when its base has a value. Rate and
                                // amount are then read even if they are null, and the extension
                                // method handles that.
                                if (NFItem.ItemEspecificoCombustivel.CIDEBaseCalculo.HasValue)
                                {
                                    comb.CIDE = new TNFeInfNFeDetProdCombCIDE
                                    {
                                        qBCProd = NFItem.ItemEspecificoCombustivel.CIDEBaseCalculo.DecimalToStringNFeSafe(4, true, false),
                                        vAliqProd = NFItem.ItemEspecificoCombustivel.CIDEALiquota.DecimalToStringNFeSafe(4, true,false),
                                        vCIDE = NFItem.ItemEspecificoCombustivel.CIDEValor.DecimalToStringNFeSafe(2, true, false),
                                    };
                                }
                                // The meter-reading group depends on the nozzle number. Pump and
                                // tank numbers are optional inside it and become null when absent,
                                // so their elements are left out.
                                if (NFItem.ItemEspecificoCombustivel.EncerranteNumeroBico.HasValue)
                                {
                                    comb.encerrante = new TNFeInfNFeDetProdCombEncerrante
                                    {
                                        nBico = NFItem.ItemEspecificoCombustivel.EncerranteNumeroBico.ToString(),
                                        nBomba = NFItem.ItemEspecificoCombustivel.EncerranteNumeroBomba.HasValue ? NFItem.ItemEspecificoCombustivel.EncerranteNumeroBomba.ToString() : null,
                                        nTanque = NFItem.ItemEspecificoCombustivel.EncerranteNumeroTanque.HasValue ? NFItem.ItemEspecificoCombustivel.EncerranteNumeroTanque.ToString() : null,
                                        vEncIni = NFItem.ItemEspecificoCombustivel.EncerranteNumeroInicial.DecimalToStringNFeSafe(3, true, false),
                                        vEncFin = NFItem.ItemEspecificoCombustivel.EncerranteNumeroFinal.DecimalToStringNFeSafe(3, true, false),
                                    };
                                }
                                combs.Add(comb);
                                prod.Items = combs.ToArray();
                            }
                            break;
                        case enumItemEspecifico.VeiculosNovos:
                            if (NFItem.ItemEspecificoVeiculo != null)
                            {
                                // The vehicle code enums are converted through their numeric
                                // value, like the rest of the file. VIN is N only for
                                // enumCondicaoChassiVIM.NORMAL; every other condition becomes R.
                                TNFeInfNFeDetProdVeicProd xVeiculo = new TNFeInfNFeDetProdVeicProd
                                {
                                    tpOp = (TNFeInfNFeDetProdVeicProdTpOp)XmlController.getEnum(typeof(TNFeInfNFeDetProdVeicProdTpOp), ((short)NFItem.ItemEspecificoVeiculo.TipoOperacao).ToString()),
                                    chassi = NFItem.ItemEspecificoVeiculo.Chassi,
                                    cCor = NFItem.ItemEspecificoVeiculo.CodigoCorMontadora.ToString(),
                                    xCor = NFItem.ItemEspecificoVeiculo.DescricaoCor,
                                    pot = NFItem.ItemEspecificoVeiculo.PotenciaMotor,
                                    cilin = NFItem.ItemEspecificoVeiculo.Cilindradas,
                                    pesoL = NFItem.ItemEspecificoVeiculo.PesoLiquido,
                                    pesoB = NFItem.ItemEspecificoVeiculo.PesoBruto,
                                    nSerie = NFItem.ItemEspecificoVeiculo.NumeroSerie,
                                    tpComb = NFItem.ItemEspecificoVeiculo.TipoCombustivel,
                                    nMotor = NFItem.ItemEspecificoVeiculo.NumeroMotor,
                                    CMT = NFItem.ItemEspecificoVeiculo.CapacidadeMaximaTracao,
                                    dist = NFItem.ItemEspecificoVeiculo.DistanciaEntreEixos,
                                    anoMod = NFItem.ItemEspecificoVeiculo.AnoModelo.ToString(),
                                    anoFab = NFItem.ItemEspecificoVeiculo.AnoFabricacao.ToString(),
                                    tpPint = NFItem.ItemEspecificoVeiculo.TipoPintura,
                                    tpVeic = NFItem.ItemEspecificoVeiculo.TipoVeiculo,
                                    espVeic = NFItem.ItemEspecificoVeiculo.EspecieVeiculo.ToString(),
                                    VIN = (NFItem.ItemEspecificoVeiculo.CondicaoDoVinChassi == enumCondicaoChassiVIM.NORMAL) ? TNFeInfNFeDetProdVeicProdVIN.N : TNFeInfNFeDetProdVeicProdVIN.R,
                                    condVeic = (TNFeInfNFeDetProdVeicProdCondVeic)XmlController.getEnum(typeof(TNFeInfNFeDetProdVeicProdCondVeic), ((int)NFItem.ItemEspecificoVeiculo.CondicaoDoVeiculo).ToString()),
                                    cMod = NFItem.ItemEspecificoVeiculo.CodigoMarcaModelo.ToString(),
                                    cCorDENATRAN = NFItem.ItemEspecificoVeiculo.CodigoCorDenatran.ToString(),
                                    lota = NFItem.ItemEspecificoVeiculo.CapacidadeMaxima.ToString(),
                                    tpRest = (TNFeInfNFeDetProdVeicProdTpRest)XmlController.getEnum(typeof(TNFeInfNFeDetProdVeicProdTpRest), ((int)NFItem.ItemEspecificoVeiculo.Resticao).ToString()),
                                };

                                // The single vehicle is wrapped in a list only to produce the
                                // object array that prod.Items expects.
                                List<TNFeInfNFeDetProdVeicProd> xVeiculos = new List<TNFeInfNFeDetProdVeicProd>();
                                xVeiculos.Add(xVeiculo);
                                prod.Items = xVeiculos.ToArray();
                            }
                            break;
                        case enumItemEspecifico.Medicamentos:
                            if (NFItem.ItemEspecificoMedicamento != null)
                            { 
                                // Medicines can have several batches per item. Each becomes one
                                // entry, with quantity and maximum price at two places and dates
                                // in year-month-day form.
                                List<TNFeInfNFeDetProdMed> Medss = new List<TNFeInfNFeDetProdMed>();
                                foreach( ItemEspecificoMedicamentos OMeds in NFItem.ItemEspecificoMedicamento)
                                {
                                    TNFeInfNFeDetProdMed Med = new TNFeInfNFeDetProdMed
                                    {
                                        nLote = OMeds.NumeroLote,
                                        qLote = OMeds.QuantidadeProdutoNoLote.DecimalToStringNFeSafe(2),
                                        dFab = OMeds.DataFabricacao.ToString("yyyy-MM-dd"),
                                        dVal = OMeds.DataValidade.ToString("yyyy-MM-dd"),
                                        vPMC = OMeds.PrecoMaximoConsumidor.DecimalToStringNFeSafe(2),
                                    };
                                    Medss.Add(Med);
                                }
                                prod.Items = Medss.ToArray();
                            }
                            break;
                        case enumItemEspecifico.Armamentos:
                            if (NFItem.ItemEspecificoArma != null)
                            {
                                // Weapons also allow several entries per item. Only the weapon
                                // type goes through an enum lookup; the serial numbers and
                                // description are copied as text.
                                List<TNFeInfNFeDetProdArma> Armss = new List<TNFeInfNFeDetProdArma>();
                                foreach (ItemEspecificoArmamentos OArmss in NFItem.ItemEspecificoArma)
                                {
                                    TNFeInfNFeDetProdArma Arma = new TNFeInfNFeDetProdArma
                                    {
                                        tpArma = (TNFeInfNFeDetProdArmaTpArma)XmlController.getEnum(typeof(TNFeInfNFeDetProdArmaTpArma), ((int)OArmss.TipoArma).ToString()),
                                        nSerie = OArmss.NumeroSerieArma,
                                        nCano = OArmss.NumeroSerieCano,
                                        descr = OArmss.DescricaoCompletaArma,
                                    };
                                    Armss.Add(Arma);
                                }
                                prod.Items = Armss.ToArray();
                            }
                            break;
                        default:
                            break;
                    }
                }



                #region IMPOSTO

                // vTotTrib is set for every item. The ICMS, IPI, II and ISSQN groups collected
                // below go into ImpostoItens in that order, and the array's order is the order
                // they are written in.
                TNFeInfNFeDetImposto imposto = new TNFeInfNFeDetImposto
                {
                    vTotTrib = NFItem.ValorTotalTributos.DecimalToStringNFeSafe(2, true, false),
                };
                //ICMS
                List<object> ImpostoItens = new List<object>();

                // The ICMS wrapper is created up front, but its Item is set only by a matching
                // case in the switch.
                TNFeInfNFeDetImpostoICMS ICMSItem = new TNFeInfNFeDetImpostoICMS();
                // The ICMS group, DIFAL, IPI and II are handled only for products. Service items
                // get none of them and may get ISSQN instead.
                if (NFItem.TipoItem_ProdutoOuServico == enumTipoItem.Produto)
                {
                    if (NFItem.ICMS != null)
                    {
                        // Each CST or CSOSN value picks its own XSD group class, and the class's
                        // CST or CSOSN is fixed in code to match the case. A value with no case
                        // leaves ICMSItem.Item unset, but the wrapper is still added below.
                        switch (NFItem.ICMS.CST_CSOSN)
                        {
                            // CST 00 carries only the basic base, rate and amount. Rates use four
                            // places and values use two.
                            case enumImpostosICMSCST_CSOSN.Trib00:
                                TNFeInfNFeDetImpostoICMSICMS00 ICMS00 = new TNFeInfNFeDetImpostoICMSICMS00
                                {
                                    orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                    CST = TNFeInfNFeDetImpostoICMSICMS00CST.Item00,
                                    modBC = (TNFeInfNFeDetImpostoICMSICMS00ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS00ModBC), ((int)NFItem.ICMS.ModalidadeBaseCalculoICMS).ToString()),
                                    vBC = NFItem.ICMS.BaseICMS.DecimalToStringNFeSafe(2, false, false),
                                    pICMS = NFItem.ICMS.AliquotaICMS.DecimalToStringNFeSafe(4, false, false),
                                    vICMS = NFItem.ICMS.ValorICMS.DecimalToStringNFeSafe(2, false, false),
                                };
                                ICMSItem.Item = ICMS00;
                                break;
                            // CST 10 adds the substitution group: base mode, MVA, reduction, base,
                            // rate and amount. vBCST uses the extension's default arguments.
                            case enumImpostosICMSCST_CSOSN.Trib10:
                                TNFeInfNFeDetImpostoICMSICMS10 ICMS10 = new TNFeInfNFeDetImpostoICMSICMS10
                                {
                                    orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                    CST = TNFeInfNFeDetImpostoICMSICMS10CST.Item10,
                                    modBC = (TNFeInfNFeDetImpostoICMSICMS10ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS10ModBC), ((int)NFItem.ICMS.ModalidadeBaseCalculoICMS).ToString()),
                                    vBC = NFItem.ICMS.BaseICMS.DecimalToStringNFeSafe(2, false, false),
                                    pICMS = NFItem.ICMS.AliquotaICMS.DecimalToStringNFeSafe(4, false, false),
                                    vICMS = NFItem.ICMS.ValorICMS.DecimalToStringNFeSafe(2, false, false),
                                    modBCST = (TNFeInfNFeDetImpostoICMSICMS10ModBCST)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS10ModBCST), ((int)NFItem.ICMS.ST_ModalidadeBaseCalculoICMS).ToString()),
                                    pMVAST = NFItem.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe(4, true, false),
                                    pRedBCST = NFItem.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe(4, true, false),
                                    vBCST = NFItem.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe(),
                                    pICMSST = NFItem.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe(4, false, false),
                                    vICMSST = NFItem.ICMS.ST_ValorICMS.DecimalToStringNFeSafe(2, false, false)
                                };
                                ICMSItem.Item = ICMS10;
                                break;
                            case enumImpostosICMSCST_CSOSN.Trib20:
                                TNFeInfNFeDetImpostoICMSICMS20 ICMS20 = new TNFeInfNFeDetImpostoICMSICMS20
                                {
                                    orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                    CST = TNFeInfNFeDetImpostoICMSICMS20CST.Item20,
                                    modBC = (TNFeInfNFeDetImpostoICMSICMS20ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS20ModBC), ((int)NFItem.ICMS.ModalidadeBaseCalculoICMS).ToString()),
                                    pRedBC = NFItem.ICMS.PercentualReducaoICMS.DecimalToStringNFeSafe(2, false, false),
                                    vBC = NFItem.ICMS.BaseICMS.DecimalToStringNFeSafe(2, false, false),
                                    pICMS = NFItem.ICMS.AliquotaICMS.DecimalToStringNFeSafe(4, false, false),
                                    vICMS = NFItem.ICMS.ValorICMS.DecimalToStringNFeSafe(2, false, false),
                                };
                                // The relief reason and amount are written only for an amount
                                // above zero. motDesICMSSpecified is needed because XmlSerializer
                                // leaves out value-type members whose Specified flag is false. The
                                // same pattern repeats for CST 30, 40 and 70 and 90.
                                if (NFItem.ICMS.ValorICMSDesonerado != null && NFItem.ICMS.ValorICMSDesonerado > 0)
                                {
                                    ICMS20.motDesICMSSpecified = true;
                                    ICMS20.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS20MotDesICMS)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS20MotDesICMS), ((int)NFItem.ICMS.MotivoDesoneracaoICMS).ToString());
                                    ICMS20.vICMSDeson = NFItem.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe(2, false, false);
                                }
                                ICMSItem.Item = ICMS20;
                                break;
                            case enumImpostosICMSCST_CSOSN.Trib30:
                                // CST 30 has no own-operation base or amount, only the
                                // substitution group, plus optional relief.
                                TNFeInfNFeDetImpostoICMSICMS30 ICMS30 = new TNFeInfNFeDetImpostoICMSICMS30
                                {
                                    orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                    CST = TNFeInfNFeDetImpostoICMSICMS30CST.Item30,
                                    modBCST = (TNFeInfNFeDetImpostoICMSICMS30ModBCST)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS30ModBCST), ((int)NFItem.ICMS.ST_ModalidadeBaseCalculoICMS).ToString()),
                                    pMVAST = NFItem.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe(4,true,false),
                                    pRedBCST = NFItem.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe(4,true,false),
                                    vBCST = NFItem.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe(),
                                    pICMSST = NFItem.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe(4, false, false),
                                    vICMSST = NFItem.ICMS.ST_ValorICMS.DecimalToStringNFeSafe(2, false, false),
                                };
                                if (NFItem.ICMS.ValorICMSDesonerado != null && NFItem.ICMS.ValorICMSDesonerado > 0)
                                {
                                    ICMS30.motDesICMSSpecified = true;
                                    ICMS30.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS30MotDesICMS)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS30MotDesICMS), ((int)NFItem.ICMS.MotivoDesoneracaoICMS).ToString());
                                    ICMS30.vICMSDeson = NFItem.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe(2, false, false);
                                }
                                ICMSItem.Item = ICMS30;
                                break;
                            case enumImpostosICMSCST_CSOSN.Trib40:
                            case enumImpostosICMSCST_CSOSN.Trib41:
                            case enumImpostosICMSCST_CSOSN.Trib50:
                                // CST 40, 41 and 50 share one class that carries only the origin.
                                // The exact CST is set below from the case that matched.
                                TNFeInfNFeDetImpostoICMSICMS40 ICMS40 = new TNFeInfNFeDetImpostoICMSICMS40
                                {
                                    orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                };
                                if (NFItem.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib40)
                                    ICMS40.CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item40;
                                else if (NFItem.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib41)
                                    ICMS40.CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item41;
                                else
                                    ICMS40.CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item50;

                                if (NFItem.ICMS.ValorICMSDesonerado != null && NFItem.ICMS.ValorICMSDesonerado > 0)
                                {
                                    ICMS40.motDesICMSSpecified = true;
                                    ICMS40.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS40MotDesICMS)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS40MotDesICMS), ((int)NFItem.ICMS.MotivoDesoneracaoICMS).ToString());
                                    ICMS40.vICMSDeson = NFItem.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe(2, false, false);
                                }
                                ICMSItem.Item = ICMS40;
                                break;
                            // CST 51 adds the deferral fields: operation ICMS, deferral percentage
                            // and deferred amount. Unlike CST 00, these amounts use the true first
                            // flag.
                            case enumImpostosICMSCST_CSOSN.Trib51:
                                TNFeInfNFeDetImpostoICMSICMS51 ICMS51 = new TNFeInfNFeDetImpostoICMSICMS51
                                {
                                    orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                    CST = TNFeInfNFeDetImpostoICMSICMS51CST.Item51,
                                    modBC = (TNFeInfNFeDetImpostoICMSICMS51ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS51ModBC), ((int)NFItem.ICMS.ModalidadeBaseCalculoICMS).ToString()),
                                    vBC = NFItem.ICMS.BaseICMS.DecimalToStringNFeSafe(2, true, false),
                                    pICMS = NFItem.ICMS.AliquotaICMS.DecimalToStringNFeSafe(4, true, false),
                                    vICMSOp = NFItem.ICMS.Diferimento_ValorICMSOperacao.DecimalToStringNFeSafe(2, true, false),
                                    pDif = NFItem.ICMS.Diferimento_Percentual.DecimalToStringNFeSafe(4, true, true),
                                    vICMSDif = NFItem.ICMS.Diferimento_ValorICMSDiferido.DecimalToStringNFeSafe(2, true, false),
                                    vICMS = NFItem.ICMS.ValorICMS.DecimalToStringNFeSafe(2, true, false),
                                };
                                ICMSItem.Item = ICMS51;
                                break;
                            // CST 60 always writes origin and CST.
                            case enumImpostosICMSCST_CSOSN.Trib60:
                                TNFeInfNFeDetImpostoICMSICMS60 ICMS60 = new TNFeInfNFeDetImpostoICMSICMS60
                                {
                                    orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                    CST = TNFeInfNFeDetImpostoICMSICMS60CST.Item60,
                                };
                                // The retained base and retained amount are written together, and
                                // only when the retained base is above zero. A zero or null base
                                // leaves both out, whatever the retained amount holds.
                                if (NFItem.ICMS.ST_BaseCalculoRetido != null && NFItem.ICMS.ST_BaseCalculoRetido > 0)
                                {
                                    ICMS60.vBCSTRet = NFItem.ICMS.ST_BaseCalculoRetido.DecimalToStringNFeSafe(2, false, false);
                                    ICMS60.vICMSSTRet = NFItem.ICMS.ST_ValorICMSRetido.DecimalToStringNFeSafe(2, false, false);
                                }
                                ICMSItem.Item = ICMS60;
                                break;
                            // CST 70 combines base reduction, the own-operation amounts and the
                            // substitution group. Optional relief follows below.
                            case enumImpostosICMSCST_CSOSN.Trib70:
                                TNFeInfNFeDetImpostoICMSICMS70 ICMS70 = new TNFeInfNFeDetImpostoICMSICMS70
                                {
                                    orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                    CST = TNFeInfNFeDetImpostoICMSICMS70CST.Item70,
                                    modBC = (TNFeInfNFeDetImpostoICMSICMS70ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS70ModBC), ((int)NFItem.ICMS.ModalidadeBaseCalculoICMS).ToString()),
                                    pRedBC = NFItem.ICMS.PercentualReducaoICMS.DecimalToStringNFeSafe(4, false, false),
                                    vBC = NFItem.ICMS.BaseICMS.DecimalToStringNFeSafe(2, false, false),
                                    pICMS = NFItem.ICMS.AliquotaICMS.DecimalToStringNFeSafe(4, false, false),
                                    vICMS = NFItem.ICMS.ValorICMS.DecimalToStringNFeSafe(2, false, false),
                                    modBCST = (TNFeInfNFeDetImpostoICMSICMS70ModBCST)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS70ModBCST), ((int)NFItem.ICMS.ST_ModalidadeBaseCalculoICMS).ToString()),
                                    pMVAST = NFItem.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe(4, true, false),
                                    pRedBCST = NFItem.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe(4, true, false),
                                    vBCST = NFItem.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe(),
                                    pICMSST = NFItem.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe(4, false, false),
                                    vICMSST = NFItem.ICMS.ST_ValorICMS.DecimalToStringNFeSafe(2, false, false),
                                };
                                if (NFItem.ICMS.ValorICMSDesonerado != null && NFItem.ICMS.ValorICMSDesonerado > 0)
                                {
                                    ICMS70.motDesICMSSpecified = true;
                                    ICMS70.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS70MotDesICMS)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS70MotDesICMS), ((int)NFItem.ICMS.MotivoDesoneracaoICMS).ToString());
                                    ICMS70.vICMSDeson = NFItem.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe(2, false, false);
                                }
                                ICMSItem.Item = ICMS70;
                                break;
                            case enumImpostosICMSCST_CSOSN.Trib90:
                                // CST 90 uses the same field set as 70 in its own XSD class, and
                                // optional relief follows.
                                TNFeInfNFeDetImpostoICMSICMS90 ICMS90 = new TNFeInfNFeDetImpostoICMSICMS90
                                {
                                    orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                    CST = TNFeInfNFeDetImpostoICMSICMS90CST.Item90,
                                    modBC = (TNFeInfNFeDetImpostoICMSICMS90ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS90ModBC), ((int)NFItem.ICMS.ModalidadeBaseCalculoICMS).ToString()),
                                    pRedBC = NFItem.ICMS.PercentualReducaoICMS.DecimalToStringNFeSafe(4, false, false),
                                    vBC = NFItem.ICMS.BaseICMS.DecimalToStringNFeSafe(2, false, false),
                                    pICMS = NFItem.ICMS.AliquotaICMS.DecimalToStringNFeSafe(4, false, false),
                                    vICMS = NFItem.ICMS.ValorICMS.DecimalToStringNFeSafe(2, false, false),
                                    modBCST = (TNFeInfNFeDetImpostoICMSICMS90ModBCST)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS90ModBCST), ((int)NFItem.ICMS.ST_ModalidadeBaseCalculoICMS).ToString()),
                                    pMVAST = NFItem.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe(4, true, false),
                                    pRedBCST = NFItem.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe(4, true, false),
                                    vBCST = NFItem.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe(),
                                    pICMSST = NFItem.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe(4, false, false),
                                    vICMSST = NFItem.ICMS.ST_ValorICMS.DecimalToStringNFeSafe(2, false, false),
                                };
                                if (NFItem.ICMS.ValorICMSDesonerado != null && NFItem.ICMS.ValorICMSDesonerado > 0)
                                {
                                    ICMS90.motDesICMSSpecified = true;
                                    ICMS90.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS90MotDesICMS)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS90MotDesICMS), ((int)NFItem.ICMS.MotivoDesoneracaoICMS).ToString());
                                    ICMS90.vICMSDeson = NFItem.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe(2, false, false);
                                }
                                ICMSItem.Item = ICMS90;
                                break;
                            // CSOSN 101 carries only the Simples Nacional credit rate and
                            // creditable amount.
                            case enumImpostosICMSCST_CSOSN.Trib101:
                                TNFeInfNFeDetImpostoICMSICMSSN101 ICMSSN101 = new TNFeInfNFeDetImpostoICMSICMSSN101 
                                {
                                     orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                     CSOSN = TNFeInfNFeDetImpostoICMSICMSSN101CSOSN.Item101,
                                     pCredSN = NFItem.ICMS.Simples_AliquotaCalculoCredito.DecimalToStringNFeSafe(4, true, false),
                                     vCredICMSSN = NFItem.ICMS.Simples_ValorCreditoICMSAproveitavel.DecimalToStringNFeSafe(2, true, false),
                                };
                                ICMSItem.Item = ICMSSN101;
                                break;
                            case enumImpostosICMSCST_CSOSN.Trib102:
                            case enumImpostosICMSCST_CSOSN.Trib103:
                            case enumImpostosICMSCST_CSOSN.Trib300:
                            case enumImpostosICMSCST_CSOSN.Trib400:
                                // CSOSN 102, 103, 300 and 400 share one class with only the
                                // origin. The exact CSOSN is set from the matched case, with 400
                                // as the final else.
                                TNFeInfNFeDetImpostoICMSICMSSN102 ICMSSN102 = new TNFeInfNFeDetImpostoICMSICMSSN102
                                {
                                    orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                };
                                if (NFItem.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib102)
                                    ICMSSN102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item102;
                                else if (NFItem.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib103)
                                    ICMSSN102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item103;
                                else if (NFItem.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib300)
                                    ICMSSN102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item300;
                                else
                                    ICMSSN102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item400;
                                ICMSItem.Item = ICMSSN102;
                                break;
                            // CSOSN 201 combines the substitution group with the Simples Nacional
                            // credit fields.
                            case enumImpostosICMSCST_CSOSN.Trib201:
                                TNFeInfNFeDetImpostoICMSICMSSN201 ICMSSN201 = new TNFeInfNFeDetImpostoICMSICMSSN201
                                {
                                    orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                    CSOSN = TNFeInfNFeDetImpostoICMSICMSSN201CSOSN.Item201,
                                    modBCST = (TNFeInfNFeDetImpostoICMSICMSSN201ModBCST)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN201ModBCST), ((int)NFItem.ICMS.ST_ModalidadeBaseCalculoICMS).ToString()),
                                    pMVAST = NFItem.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe(4, true, false),
                                    pRedBCST = NFItem.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe(4, true, false),
                                    vBCST = NFItem.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe(),
                                    pICMSST = NFItem.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe(4, false, false),
                                    vICMSST = NFItem.ICMS.ST_ValorICMS.DecimalToStringNFeSafe(2, false, false),
                                    pCredSN = NFItem.ICMS.Simples_AliquotaCalculoCredito.DecimalToStringNFeSafe(4, true, false),
                                    vCredICMSSN = NFItem.ICMS.Simples_ValorCreditoICMSAproveitavel.DecimalToStringNFeSafe(2, true, false),

                                };
                                ICMSItem.Item = ICMSSN201;
                                break;
                            // CSOSN 202 and 203 share one class. The code is chosen with 203 as
                            // the else, and the substitution fields are set afterwards instead of
                            // in an initializer.
                            case enumImpostosICMSCST_CSOSN.Trib202:
                            case enumImpostosICMSCST_CSOSN.Trib203:
                                TNFeInfNFeDetImpostoICMSICMSSN202 ICMSSN202 = new TNFeInfNFeDetImpostoICMSICMSSN202
                                {
                                    orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                };
                                if (NFItem.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib202)
                                    ICMSSN202.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN202CSOSN.Item202;
                                else
                                    ICMSSN202.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN202CSOSN.Item203;
                                ICMSSN202.modBCST = (TNFeInfNFeDetImpostoICMSICMSSN202ModBCST)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN202ModBCST), ((int)NFItem.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                ICMSSN202.pMVAST = NFItem.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe(4, true, false);
                                ICMSSN202.pRedBCST = NFItem.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe(4, true, false);
                                ICMSSN202.vBCST = NFItem.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe();
                                ICMSSN202.pICMSST = NFItem.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe(4, false, false);
                                ICMSSN202.vICMSST = NFItem.ICMS.ST_ValorICMS.DecimalToStringNFeSafe(2, false, false);
                                ICMSItem.Item = ICMSSN202;
                                break;
                            case enumImpostosICMSCST_CSOSN.Trib500:
                                TNFeInfNFeDetImpostoICMSICMSSN500 ICMSSN500 = new TNFeInfNFeDetImpostoICMSICMSSN500
                                {
                                    orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                    CSOSN = TNFeInfNFeDetImpostoICMSICMSSN500CSOSN.Item500,
                                };
                                // Like CST 60, CSOSN 500 writes the retained base and amount only
                                // when the retained base is above zero.
                                if (NFItem.ICMS.ST_BaseCalculoRetido != null && NFItem.ICMS.ST_BaseCalculoRetido > 0)
                                {
                                    ICMSSN500.vBCSTRet = NFItem.ICMS.ST_BaseCalculoRetido.DecimalToStringNFeSafe(2, false, false);
                                    ICMSSN500.vICMSSTRet = NFItem.ICMS.ST_ValorICMSRetido.DecimalToStringNFeSafe(2, false, false);
                                }
                                ICMSItem.Item = ICMSSN500;
                                break;
                            // CSOSN 900 carries the full own-operation and substitution set.
                            // Unlike CST 90, vICMSST here uses the true first flag.
                            case enumImpostosICMSCST_CSOSN.Trib900:
                                TNFeInfNFeDetImpostoICMSICMSSN900 ICMSSN900 = new TNFeInfNFeDetImpostoICMSICMSSN900
                                {
                                    orig = (Torig)XmlController.getEnum(typeof(Torig), ((int)NFItem.ICMS.Origem).ToString()),
                                    CSOSN = TNFeInfNFeDetImpostoICMSICMSSN900CSOSN.Item900,
                                    modBC = (TNFeInfNFeDetImpostoICMSICMSSN900ModBC)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN900ModBC), ((int)NFItem.ICMS.ModalidadeBaseCalculoICMS).ToString()),
                                    pRedBC = NFItem.ICMS.PercentualReducaoICMS.DecimalToStringNFeSafe(2, false, false),
                                    vBC = NFItem.ICMS.BaseICMS.DecimalToStringNFeSafe(2, false, false),
                                    pICMS = NFItem.ICMS.AliquotaICMS.DecimalToStringNFeSafe(4, false, false),
                                    vICMS = NFItem.ICMS.ValorICMS.DecimalToStringNFeSafe(2, false, false),
                                    modBCST = (TNFeInfNFeDetImpostoICMSICMSSN900ModBCST)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN900ModBCST), ((int)NFItem.ICMS.ST_ModalidadeBaseCalculoICMS).ToString()),
                                    pMVAST = NFItem.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe(4, true, false),
                                    pRedBCST = NFItem.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe(4, true, false),
                                    vBCST = NFItem.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe(),
                                    pICMSST = NFItem.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe(4, false, false),
                                    vICMSST = NFItem.ICMS.ST_ValorICMS.DecimalToStringNFeSafe(2, true, false),
                                };
                                // The credit fields are added only for a credit rate above zero,
                                // and the creditable amount is then written alongside it.
                                if (NFItem.ICMS.Simples_AliquotaCalculoCredito != null && NFItem.ICMS.Simples_AliquotaCalculoCredito > 0)
                                {
                                    ICMSSN900.pCredSN = NFItem.ICMS.Simples_AliquotaCalculoCredito.DecimalToStringNFeSafe(4, true, false);
                                    ICMSSN900.vCredICMSSN = NFItem.ICMS.Simples_ValorCreditoICMSAproveitavel.DecimalToStringNFeSafe(2, true, false);
                                }
                                ICMSItem.Item = ICMSSN900;
                                break;
                        };
                    }
                    // The wrapper is added for every product, even when nf's ICMS object was null
                    // or no case matched, so the output may contain an empty ICMS group.
                    ImpostoItens.Add(ICMSItem);
                }

                //DIFAL, Item e-2.6
                if (NFItem.TipoItem_ProdutoOuServico == enumTipoItem.Produto)
                {
                    // The destination-UF group (DIFAL) is written only for products that carry
                    // DIFAL data. It goes on imposto.ICMSUFDest directly, not into ImpostoItens.
                    if (NFItem.DIFAL != null)
                    {
                        TNFeInfNFeDetImpostoICMSUFDest ICMSUFDest = new TNFeInfNFeDetImpostoICMSUFDest();
                        ICMSUFDest.vBCUFDest = NFItem.DIFAL.BaseICMS_UFDestino.DecimalToStringNFeSafe();
                        ICMSUFDest.pFCPUFDest = NFItem.DIFAL.PercFCP_UFDestino.DecimalToStringNFeSafe(4);
                        ICMSUFDest.pICMSUFDest = NFItem.DIFAL.AliquotaInterna_UFDestino.DecimalToStringNFeSafe(4);
                        decimal AliqInter = NFItem.DIFAL.AliquotaInterestadual;
                        // The interstate rate is matched exactly: 4 selects Item400 and 7 selects
                        // Item700. Every other value, including 12, 0 or 4.5, falls through to
                        // Item1200.
                        if (AliqInter == 4)//4%
                            ICMSUFDest.pICMSInter = TNFeInfNFeDetImpostoICMSUFDestPICMSInter.Item400;
                        else if (AliqInter == 7)//7%
                            ICMSUFDest.pICMSInter = TNFeInfNFeDetImpostoICMSUFDestPICMSInter.Item700;
                        else
                            ICMSUFDest.pICMSInter = TNFeInfNFeDetImpostoICMSUFDestPICMSInter.Item1200;
                        ICMSUFDest.pICMSInterPart = NFItem.DIFAL.PercentualPartilha.DecimalToStringNFeSafe(4);
                        ICMSUFDest.vFCPUFDest = NFItem.DIFAL.ValorICMSFCP_UFDestino.DecimalToStringNFeSafe();
                        ICMSUFDest.vICMSUFDest = NFItem.DIFAL.ValorICMS_UFDestino.DecimalToStringNFeSafe();
                        ICMSUFDest.vICMSUFRemet = NFItem.DIFAL.ValorICMS_UFOrigem.DecimalToStringNFeSafe();
                        imposto.ICMSUFDest = ICMSUFDest;
                    }
                }

                //IPI, Item e-4
                if (NFItem.TipoItem_ProdutoOuServico == enumTipoItem.Produto)
                {
                    //IPI
                    if (NFItem.IPI != null)
                    {
                        // IPI is set up with class, producer CNPJ and seal code before the CST
                        // decides between the taxed group and the non-taxed group.
                        TIpi IPI = new TIpi();
                        IPI.clEnq = NFItem.IPI.ClasseEnquadramento;

                        IPI.CNPJProd = NFItem.IPI.CNPJProdutorExprotacao;
                        IPI.cSelo = NFItem.IPI.CodigoSelo;

                        // The seal quantity is written only when it is above zero; otherwise the
                        // element is left out.
                        if (NFItem.IPI.QuantidadeSelo != null && NFItem.IPI.QuantidadeSelo > 0)
                            IPI.qSelo = NFItem.IPI.QuantidadeSelo.IntToStringSafe();
                        // A framing code of 0 becomes "999", and any other value is padded to
                        // three digits. For example, 5 becomes "005" and 123 stays "123".
                        if (NFItem.IPI.CodigoEnquadramento == 0)
                            IPI.cEnq = "999";
                        else
                            IPI.cEnq = NFItem.IPI.CodigoEnquadramento.ToString("000");
                        // A CST outside both case groups leaves IPI.Item unset, but the IPI group
                        // is still added to ImpostoItens.
                        switch (NFItem.IPI.CST)
                        {
                            case enumImpostosIPI.Trib00:
                            case enumImpostosIPI.Trib49:
                            case enumImpostosIPI.Trib50:
                            case enumImpostosIPI.Trib99:
                                TIpiIPITrib TrIPI = new TIpiIPITrib();

                                if (NFItem.IPI.CST == enumImpostosIPI.Trib00)
                                    TrIPI.CST = TIpiIPITribCST.Item00;
                                else if (NFItem.IPI.CST == enumImpostosIPI.Trib49)
                                    TrIPI.CST = TIpiIPITribCST.Item49;
                                else if (NFItem.IPI.CST == enumImpostosIPI.Trib50)
                                    TrIPI.CST = TIpiIPITribCST.Item50;
                                else
                                    TrIPI.CST = TIpiIPITribCST.Item99;

                                // Items and ItemsElementName are parallel arrays. XmlSerializer
                                // writes each Items entry under the element name at the same
                                // index, so both lists must be filled in the same order and with
                                // the same count.
                                List<ItemsChoiceType> ItemsIPIElementName = new List<ItemsChoiceType>();
                                List<string> ItemsIPI = new List<string>();
                                // A quantity above zero selects per-unit taxation (quantity plus
                                // value per unit). Zero selects the base and rate pair. Both pairs
                                // are never written together.
                                if (NFItem.IPI.QuantidadeIPI > 0)
                                {
                                    ItemsIPIElementName.Add(ItemsChoiceType.qUnid);
                                    ItemsIPI.Add(NFItem.IPI.QuantidadeIPI.DecimalToStringNFeSafe(4));

                                    ItemsIPIElementName.Add(ItemsChoiceType.vUnid);
                                    ItemsIPI.Add(NFItem.IPI.ValorPorUnidadeIPI.DecimalToStringNFeSafe(4));
                                    TrIPI.ItemsElementName = ItemsIPIElementName.ToArray();
                                    TrIPI.Items = ItemsIPI.ToArray();
                                }
                                else
                                {
                                    ItemsIPIElementName.Add(ItemsChoiceType.vBC);
                                    ItemsIPI.Add(NFItem.IPI.BaseIPI.DecimalToStringNFeSafe());

                                    ItemsIPIElementName.Add(ItemsChoiceType.pIPI);
                                    ItemsIPI.Add(NFItem.IPI.AliquotaIPI.DecimalToStringNFeSafe(4));
                                    TrIPI.ItemsElementName = ItemsIPIElementName.ToArray();
                                    TrIPI.Items = ItemsIPI.ToArray();
                                }
                                // vIPI is written after either branch, so the taxed group always
                                // ends with the amount.
                                TrIPI.vIPI = NFItem.IPI.ValorIPI.DecimalToStringNFeSafe();

                                IPI.Item = TrIPI;
                                break;
                            case enumImpostosIPI.Trib01:
                            case enumImpostosIPI.Trib02:
                            case enumImpostosIPI.Trib03:
                            case enumImpostosIPI.Trib04:
                            case enumImpostosIPI.Trib05:
                            case enumImpostosIPI.Trib51:
                            case enumImpostosIPI.Trib52:
                            case enumImpostosIPI.Trib53:
                            case enumImpostosIPI.Trib54:
                            case enumImpostosIPI.Trib55:
                                // CST 01 to 05 and 51 to 55 use the non-taxed class, which holds
                                // only the CST. 55 is the final else.
                                TIpiIPINT IPINT = new TIpiIPINT();

                                if (NFItem.IPI.CST == enumImpostosIPI.Trib01)
                                    IPINT.CST = TIpiIPINTCST.Item01;
                                else if (NFItem.IPI.CST == enumImpostosIPI.Trib02)
                                    IPINT.CST = TIpiIPINTCST.Item02;
                                else if (NFItem.IPI.CST == enumImpostosIPI.Trib03)
                                    IPINT.CST = TIpiIPINTCST.Item03;
                                else if (NFItem.IPI.CST == enumImpostosIPI.Trib04)
                                    IPINT.CST = TIpiIPINTCST.Item04;
                                else if (NFItem.IPI.CST == enumImpostosIPI.Trib05)
                                    IPINT.CST = TIpiIPINTCST.Item05;
                                else if (NFItem.IPI.CST == enumImpostosIPI.Trib51)
                                    IPINT.CST = TIpiIPINTCST.Item51;
                                else if (NFItem.IPI.CST == enumImpostosIPI.Trib52)
                                    IPINT.CST = TIpiIPINTCST.Item52;
                                else if (NFItem.IPI.CST == enumImpostosIPI.Trib53)
                                    IPINT.CST = TIpiIPINTCST.Item53;
                                else if (NFItem.IPI.CST == enumImpostosIPI.Trib54)
                                    IPINT.CST = TIpiIPINTCST.Item54;
                                else
                                    IPINT.CST = TIpiIPINTCST.Item55;

                                IPI.Item = IPINT;
                                break;
                        }

                        // The IPI group is added after ICMS, so the two keep that order inside
                        // imposto.Items.
                        ImpostoItens.Add(IPI);
                    }
                }

                //II, Item e-5
                if (NFItem.TipoItem_ProdutoOuServico == enumTipoItem.Produto)
                {
                    // Import tax is written for products that carry it. All four amounts use the
                    // extension's default formatting.
                    if (NFItem.IImportacao != null)
                    {
                        TNFeInfNFeDetImpostoII II = new TNFeInfNFeDetImpostoII
                        {
                            vBC = NFItem.IImportacao.BaseII.DecimalToStringNFeSafe(),
                            vDespAdu = NFItem.IImportacao.DespesasAduaneiras.DecimalToStringNFeSafe(),
                            vII = NFItem.IImportacao.ValorII.DecimalToStringNFeSafe(),
                            vIOF = NFItem.IImportacao.ValorIOF.DecimalToStringNFeSafe(),
                        };
                        ImpostoItens.Add(II);
                    }
                }

                //PIS
                if(NFItem.PIS != null)
                {
                    // PIS, unlike ICMS and IPI, is not limited to products, so service items get
                    // it too. A CST with no case leaves PIS.Item unset, but imposto.PIS is still
                    // assigned below.
                    TNFeInfNFeDetImpostoPIS PIS = new TNFeInfNFeDetImpostoPIS();

                    switch (NFItem.PIS.CST)
                    {
                        case enumImpostosPISCOFINS.Trib01:
                        case enumImpostosPISCOFINS.Trib02:
                            // CST 01 and 02 use the rate-based group with base, percentage rate
                            // and amount.
                            TNFeInfNFeDetImpostoPISPISAliq PISAliq = new TNFeInfNFeDetImpostoPISPISAliq();

                            if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib01)
                                PISAliq.CST = TNFeInfNFeDetImpostoPISPISAliqCST.Item01;
                            else
                                PISAliq.CST = TNFeInfNFeDetImpostoPISPISAliqCST.Item02;
                            PISAliq.vBC = NFItem.PIS.BasePIS.DecimalToStringNFeSafe();
                            PISAliq.pPIS = NFItem.PIS.AliquotaPIS.DecimalToStringNFeSafe(4);
                            PISAliq.vPIS = NFItem.PIS.ValorPIS.DecimalToStringNFeSafe();

                            PIS.Item = PISAliq;
                            break;
                        case enumImpostosPISCOFINS.Trib03:
                            // CST 03 uses the quantity group, with a rate in currency per unit
                            // instead of a percentage.
                            TNFeInfNFeDetImpostoPISPISQtde PISQtde = new TNFeInfNFeDetImpostoPISPISQtde {
                                CST = TNFeInfNFeDetImpostoPISPISQtdeCST.Item03,
                                qBCProd = NFItem.PIS.QuantidadePIS.DecimalToStringNFeSafe(4),
                                vAliqProd = NFItem.PIS.AliquotaPISReais.DecimalToStringNFeSafe(4),
                                vPIS = NFItem.PIS.ValorPIS.DecimalToStringNFeSafe()
                            };
                            PIS.Item = PISQtde;
                            break;
                        case enumImpostosPISCOFINS.Trib04:
                        case enumImpostosPISCOFINS.Trib05:
                        case enumImpostosPISCOFINS.Trib06:
                        case enumImpostosPISCOFINS.Trib07:
                        case enumImpostosPISCOFINS.Trib08:
                        case enumImpostosPISCOFINS.Trib09:
                            // CST 04 to 09 write only the CST in the non-taxed group. CST 05 can
                            // also produce a separate PISST group below.
                            TNFeInfNFeDetImpostoPISPISNT PISNT = new TNFeInfNFeDetImpostoPISPISNT{};

                            if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib04)
                                PISNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item04;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib05)
                            {
                                PISNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item05;
                                // Under CST 05, a PIS amount above zero also builds imposto.PISST,
                                // which sits beside imposto.PIS rather than inside it.
                                if (NFItem.PIS.ValorPIS > 0)
                                {
                                    TNFeInfNFeDetImpostoPISST PISST = new TNFeInfNFeDetImpostoPISST();
                                    List<ItemsChoiceType2> ItemsPISSTElementName = new List<ItemsChoiceType2>();
                                    List<string> ItemsPISST = new List<string>();
                                    // The choice follows the IPI rule: a quantity above zero
                                    // writes qBCProd and vAliqProd, otherwise vBC and pPIS. The
                                    // element-name list and value list are kept index-aligned.
                                    if (NFItem.PIS.QuantidadePIS > 0)
                                    {
                                        ItemsPISSTElementName.Add(ItemsChoiceType2.qBCProd);
                                        ItemsPISST.Add(NFItem.PIS.QuantidadePIS.DecimalToStringNFeSafe(4));

                                        ItemsPISSTElementName.Add(ItemsChoiceType2.vAliqProd);
                                        ItemsPISST.Add(NFItem.PIS.AliquotaPISReais.DecimalToStringNFeSafe(4));
                                        PISST.ItemsElementName = ItemsPISSTElementName.ToArray();
                                        PISST.Items = ItemsPISST.ToArray();
                                    }
                                    else
                                    {
                                        ItemsPISSTElementName.Add(ItemsChoiceType2.vBC);
                                        ItemsPISST.Add(NFItem.PIS.BasePIS.DecimalToStringNFeSafe());

                                        ItemsPISSTElementName.Add(ItemsChoiceType2.pPIS);
                                        ItemsPISST.Add(NFItem.PIS.AliquotaPIS.DecimalToStringNFeSafe(4));
                                        PISST.ItemsElementName = ItemsPISSTElementName.ToArray();
                                        PISST.Items = ItemsPISST.ToArray();
                                    }
                                    PISST.vPIS = NFItem.PIS.ValorPIS.DecimalToStringNFeSafe();
                                    imposto.PISST = PISST;
                                }
                            }
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib06)
                                PISNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item06;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib07)
                                PISNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item07;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib08)
                                PISNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item08;
                            else
                                PISNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item09;

                            PIS.Item = PISNT;
                            break;
                        case enumImpostosPISCOFINS.Trib49:
                        case enumImpostosPISCOFINS.Trib50:
                        case enumImpostosPISCOFINS.Trib51:
                        case enumImpostosPISCOFINS.Trib52:
                        case enumImpostosPISCOFINS.Trib53:
                        case enumImpostosPISCOFINS.Trib54:
                        case enumImpostosPISCOFINS.Trib55:
                        case enumImpostosPISCOFINS.Trib56:
                        case enumImpostosPISCOFINS.Trib60:
                        case enumImpostosPISCOFINS.Trib61:
                        case enumImpostosPISCOFINS.Trib62:
                        case enumImpostosPISCOFINS.Trib63:
                        case enumImpostosPISCOFINS.Trib64:
                        case enumImpostosPISCOFINS.Trib65:
                        case enumImpostosPISCOFINS.Trib66:
                        case enumImpostosPISCOFINS.Trib67:
                        case enumImpostosPISCOFINS.Trib70:
                        case enumImpostosPISCOFINS.Trib71:
                        case enumImpostosPISCOFINS.Trib72:
                        case enumImpostosPISCOFINS.Trib73:
                        case enumImpostosPISCOFINS.Trib74:
                        case enumImpostosPISCOFINS.Trib75:
                        case enumImpostosPISCOFINS.Trib98:
                        case enumImpostosPISCOFINS.Trib99:
                            // The remaining CSTs, 49 to 99, use the other-operations group. 99 is
                            // the final else, and the amount is always appended after the choice
                            // pair.
                            TNFeInfNFeDetImpostoPISPISOutr PISOutr = new TNFeInfNFeDetImpostoPISPISOutr {};

                            if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib49)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item49;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib50)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item50;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib51)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item51;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib52)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item52;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib53)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item53;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib54)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item54;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib55)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item55;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib56)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item56;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib60)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item60;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib61)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item61;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib62)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item62;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib63)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item63;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib64)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item64;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib65)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item65;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib66)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item66;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib67)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item67;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib70)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item70;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib71)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item71;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib72)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item72;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib73)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item73;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib74)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item74;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib75)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item75;
                            else if (NFItem.PIS.CST == enumImpostosPISCOFINS.Trib98)
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item98;
                            else
                                PISOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item99;

                            // Same quantity-or-rate choice as PISST, through the ItemsChoiceType1
                            // names of this class.
                            List<ItemsChoiceType1> ItemsPISElementName = new List<ItemsChoiceType1>();
                            List<string> ItemsPIS = new List<string>();
                            if (NFItem.PIS.QuantidadePIS > 0)
                            {
                                ItemsPISElementName.Add(ItemsChoiceType1.qBCProd);
                                ItemsPIS.Add(NFItem.PIS.QuantidadePIS.DecimalToStringNFeSafe(4));

                                ItemsPISElementName.Add(ItemsChoiceType1.vAliqProd);
                                ItemsPIS.Add(NFItem.PIS.AliquotaPISReais.DecimalToStringNFeSafe(4));
                                PISOutr.ItemsElementName = ItemsPISElementName.ToArray();
                                PISOutr.Items = ItemsPIS.ToArray();
                            }
                            else
                            {
                                ItemsPISElementName.Add(ItemsChoiceType1.vBC);
                                ItemsPIS.Add(NFItem.PIS.BasePIS.DecimalToStringNFeSafe());

                                ItemsPISElementName.Add(ItemsChoiceType1.pPIS);
                                ItemsPIS.Add(NFItem.PIS.AliquotaPIS.DecimalToStringNFeSafe(4));
                                PISOutr.ItemsElementName = ItemsPISElementName.ToArray();
                                PISOutr.Items = ItemsPIS.ToArray();
                            }
                            PISOutr.vPIS = NFItem.PIS.ValorPIS.DecimalToStringNFeSafe();

                            PIS.Item = PISOutr;
                            break;
                    }

                    // imposto.PIS is assigned whenever the request had PIS data, even if its CST
                    // matched no case.
                    imposto.PIS = PIS;
                }

                //COFINS
                if (NFItem.COFINS != null)
                {
                    // COFINS mirrors the PIS layout case for case, including the CST 05
                    // substitution group, but reads the COFINS fields of the item.
                    TNFeInfNFeDetImpostoCOFINS COFINS = new TNFeInfNFeDetImpostoCOFINS();

                    switch (NFItem.COFINS.CST)
                    {
                        case enumImpostosPISCOFINS.Trib01:
                        case enumImpostosPISCOFINS.Trib02:
                            TNFeInfNFeDetImpostoCOFINSCOFINSAliq COFINSAliq = new TNFeInfNFeDetImpostoCOFINSCOFINSAliq();

                            if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib01)
                                COFINSAliq.CST = TNFeInfNFeDetImpostoCOFINSCOFINSAliqCST.Item01;
                            else
                                COFINSAliq.CST = TNFeInfNFeDetImpostoCOFINSCOFINSAliqCST.Item02;
                            COFINSAliq.vBC = NFItem.COFINS.BaseCOFINS.DecimalToStringNFeSafe();
                            COFINSAliq.pCOFINS = NFItem.COFINS.AliquotaCOFINS.DecimalToStringNFeSafe(4);
                            COFINSAliq.vCOFINS = NFItem.COFINS.ValorCOFINS.DecimalToStringNFeSafe();

                            COFINS.Item = COFINSAliq;
                            break;
                        case enumImpostosPISCOFINS.Trib03:
                            TNFeInfNFeDetImpostoCOFINSCOFINSQtde COFINSQtde = new TNFeInfNFeDetImpostoCOFINSCOFINSQtde { };
                            COFINSQtde.CST = TNFeInfNFeDetImpostoCOFINSCOFINSQtdeCST.Item03;
                            COFINSQtde.qBCProd = NFItem.COFINS.QuantidadeCOFINS.DecimalToStringNFeSafe(4);
                            COFINSQtde.vAliqProd = NFItem.COFINS.AliquotaCOFINSReais.DecimalToStringNFeSafe(4);
                            COFINSQtde.vCOFINS = NFItem.COFINS.ValorCOFINS.DecimalToStringNFeSafe();

                            COFINS.Item = COFINSQtde;
                            break;
                        case enumImpostosPISCOFINS.Trib04:
                        case enumImpostosPISCOFINS.Trib05:
                        case enumImpostosPISCOFINS.Trib06:
                        case enumImpostosPISCOFINS.Trib07:
                        case enumImpostosPISCOFINS.Trib08:
                        case enumImpostosPISCOFINS.Trib09:
                            TNFeInfNFeDetImpostoCOFINSCOFINSNT COFINSNT = new TNFeInfNFeDetImpostoCOFINSCOFINSNT { };
                            if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib04)
                                COFINSNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item04;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib05)
                            {
                                COFINSNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item05;
                                // As with PIS, CST 05 with an amount above zero sets
                                // imposto.COFINSST, choosing quantity or rate by QuantidadeCOFINS.
                                if (NFItem.COFINS.ValorCOFINS > 0)
                                {
                                    TNFeInfNFeDetImpostoCOFINSST COFINSST = new TNFeInfNFeDetImpostoCOFINSST();
                                    List<ItemsChoiceType4> ItemsCOFINSElementName = new List<ItemsChoiceType4>();
                                    List<string> ItemsCOFINS = new List<string>();
                                    if (NFItem.COFINS.QuantidadeCOFINS > 0)
                                    {
                                        ItemsCOFINSElementName.Add(ItemsChoiceType4.qBCProd);
                                        ItemsCOFINS.Add(NFItem.COFINS.QuantidadeCOFINS.DecimalToStringNFeSafe(4));

                                        ItemsCOFINSElementName.Add(ItemsChoiceType4.vAliqProd);
                                        ItemsCOFINS.Add(NFItem.COFINS.AliquotaCOFINSReais.DecimalToStringNFeSafe(4));
                                        COFINSST.ItemsElementName = ItemsCOFINSElementName.ToArray();
                                        COFINSST.Items = ItemsCOFINS.ToArray();
                                    }
                                    else
                                    {
                                        ItemsCOFINSElementName.Add(ItemsChoiceType4.vBC);
                                        ItemsCOFINS.Add(NFItem.COFINS.BaseCOFINS.DecimalToStringNFeSafe());

                                        ItemsCOFINSElementName.Add(ItemsChoiceType4.pCOFINS);
                                        ItemsCOFINS.Add(NFItem.COFINS.AliquotaCOFINS.DecimalToStringNFeSafe(4));
                                        COFINSST.ItemsElementName = ItemsCOFINSElementName.ToArray();
                                        COFINSST.Items = ItemsCOFINS.ToArray();
                                    }
                                    COFINSST.vCOFINS = NFItem.COFINS.ValorCOFINS.DecimalToStringNFeSafe();
                                    imposto.COFINSST = COFINSST;
                                }
                            }
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib06)
                                COFINSNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item06;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib07)
                                COFINSNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item07;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib08)
                                COFINSNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item08;
                            else
                                COFINSNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item09;

                            COFINS.Item = COFINSNT;
                            break;
                        case enumImpostosPISCOFINS.Trib49:
                        case enumImpostosPISCOFINS.Trib50:
                        case enumImpostosPISCOFINS.Trib51:
                        case enumImpostosPISCOFINS.Trib52:
                        case enumImpostosPISCOFINS.Trib53:
                        case enumImpostosPISCOFINS.Trib54:
                        case enumImpostosPISCOFINS.Trib55:
                        case enumImpostosPISCOFINS.Trib56:
                        case enumImpostosPISCOFINS.Trib60:
                        case enumImpostosPISCOFINS.Trib61:
                        case enumImpostosPISCOFINS.Trib62:
                        case enumImpostosPISCOFINS.Trib63:
                        case enumImpostosPISCOFINS.Trib64:
                        case enumImpostosPISCOFINS.Trib65:
                        case enumImpostosPISCOFINS.Trib66:
                        case enumImpostosPISCOFINS.Trib67:
                        case enumImpostosPISCOFINS.Trib70:
                        case enumImpostosPISCOFINS.Trib71:
                        case enumImpostosPISCOFINS.Trib72:
                        case enumImpostosPISCOFINS.Trib73:
                        case enumImpostosPISCOFINS.Trib74:
                        case enumImpostosPISCOFINS.Trib75:
                        case enumImpostosPISCOFINS.Trib98:
                        case enumImpostosPISCOFINS.Trib99:
                            // COFINS other-operations group: 99 is the final else, and the
                            // quantity-or-rate pair uses the ItemsChoiceType3 names.
                            TNFeInfNFeDetImpostoCOFINSCOFINSOutr COFINSOutr = new TNFeInfNFeDetImpostoCOFINSCOFINSOutr {};
                            if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib49)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item49;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib50)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item50;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib51)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item51;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib52)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item52;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib53)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item53;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib54)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item54;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib55)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item55;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib56)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item56;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib60)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item60;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib61)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item61;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib62)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item62;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib63)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item63;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib64)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item64;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib65)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item65;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib66)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item66;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib67)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item67;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib70)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item70;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib71)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item71;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib72)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item72;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib73)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item73;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib74)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item74;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib75)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item75;
                            else if (NFItem.COFINS.CST == enumImpostosPISCOFINS.Trib98)
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item98;
                            else
                                COFINSOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item99;

                            List<ItemsChoiceType3> ItemsCOFINSElementName1 = new List<ItemsChoiceType3>();
                            List<string> ItemsCOFINS1 = new List<string>();
                            if (NFItem.COFINS.QuantidadeCOFINS > 0)
                            {
                                ItemsCOFINSElementName1.Add(ItemsChoiceType3.qBCProd);
                                ItemsCOFINS1.Add(NFItem.COFINS.QuantidadeCOFINS.DecimalToStringNFeSafe(4));

                                ItemsCOFINSElementName1.Add(ItemsChoiceType3.vAliqProd);
                                ItemsCOFINS1.Add(NFItem.COFINS.AliquotaCOFINSReais.DecimalToStringNFeSafe(4));
                                COFINSOutr.ItemsElementName = ItemsCOFINSElementName1.ToArray();
                                COFINSOutr.Items = ItemsCOFINS1.ToArray();
                            }
                            else
                            {
                                ItemsCOFINSElementName1.Add(ItemsChoiceType3.vBC);
                                ItemsCOFINS1.Add(NFItem.COFINS.BaseCOFINS.DecimalToStringNFeSafe());

                                ItemsCOFINSElementName1.Add(ItemsChoiceType3.pCOFINS);
                                ItemsCOFINS1.Add(NFItem.COFINS.AliquotaCOFINS.DecimalToStringNFeSafe(4));
                                COFINSOutr.ItemsElementName = ItemsCOFINSElementName1.ToArray();
                                COFINSOutr.Items = ItemsCOFINS1.ToArray();
                            }
                            COFINSOutr.vCOFINS = NFItem.COFINS.ValorCOFINS.DecimalToStringNFeSafe();

                            COFINS.Item = COFINSOutr;
                            break;
                    }

                    // imposto.COFINS is set whenever COFINS data was given, whether or not a case
                    // matched.
                    imposto.COFINS = COFINS;
                }

                //ISSQN, Item e-11
                if (NFItem.TipoItem_ProdutoOuServico == enumTipoItem.Servico)
                {
                    // ISSQN is written only for service items with ISS data. The service list item
                    // goes through the enum lookup by its text form, and so does the incentive
                    // indicator.
                    if (NFItem.ISS != null)
                    {
                        TNFeInfNFeDetImpostoISSQN ISS = new TNFeInfNFeDetImpostoISSQN
                        {
                            vBC = NFItem.ISS.BaseISS.DecimalToStringNFeSafe(),
                            vAliq = NFItem.ISS.AliquotaISS.DecimalToStringNFeSafe(4),
                            vISSQN = NFItem.ISS.ValorISS.DecimalToStringNFeSafe(),
                            cMunFG = NFItem.ISS.CodigoMunicipioFatoGerador,
                            cListServ = (TCListServ)XmlController.getEnum(typeof(TCListServ), NFItem.ISS.ItemListaServico.ToString()),
                            vDeducao = NFItem.ISS.ValorDeducaoBaseISS.DecimalToStringNFeSafe(2, true, false),
                            vOutro = NFItem.ISS.ValorOutrasRetencoes.DecimalToStringNFeSafe(2, true, false),
                            vDescIncond = NFItem.ISS.ValorDescontoIncondicionado.DecimalToStringNFeSafe(2, true, false),
                            vDescCond = NFItem.ISS.ValorDescontoCondicionado.DecimalToStringNFeSafe(2, true, false),
                            vISSRet = NFItem.ISS.ValorRetencaoISS.DecimalToStringNFeSafe(2, true, false),
                            cServico = NFItem.ISS.CodigoServicoPrestado,
                            cMun = NFItem.ISS.CodigoMunicipioIncidenciaImposto,
                            cPais = NFItem.ISS.CodigoPaisServidoPrestado.ToString(),
                            nProcesso = NFItem.ISS.NumeroProcessoJudicialExibilidadeSuspensa,
                            indIncentivo = (TNFeInfNFeDetImpostoISSQNIndIncentivo)XmlController.getEnum(typeof(TNFeInfNFeDetImpostoISSQNIndIncentivo), NFItem.ISS.IndicadorIncentivoFiscal.ToString()),
                        };
                        ImpostoItens.Add(ISS);
                    }
                }

                //i-Devolução Imposto - Item e-16-a
                TNFeInfNFeDetImpostoDevol ImpostoDevol = new TNFeInfNFeDetImpostoDevol();
                // The return block is always created but is filled and attached only when
                // IDevolucao is present.
                if (NFItem.IDevolucao != null)
                {
                    ImpostoDevol.pDevol = NFItem.IDevolucao.PercentualMercadoriaDevolvida.DecimalToStringNFeSafe();
                    ImpostoDevol.IPI = new TNFeInfNFeDetImpostoDevolIPI
                    {
                        vIPIDevol = NFItem.IDevolucao.ValorIPIDevolvido.DecimalToStringNFeSafe()
                    };
                }
                // The collected groups are turned into imposto.Items here, after every conditional
                // add, so no group can be added after this point.
                imposto.Items = ImpostoItens.ToArray();

                // nItem comes from the running counter, so the item numbers follow the order of
                // the request list.
                TNFeInfNFeDet NFeDet = new TNFeInfNFeDet
                {
                    nItem = NumNFItem.ToString(),
                    imposto = imposto,
                };
                // impostoDevol stays null, and is left out, for items with no return data.
                if (NFItem.IDevolucao != null) NFeDet.impostoDevol = ImpostoDevol;
                NFeDet.infAdProd = NFItem.InformacoesAdicionais;
                NFeDet.prod = prod;

                det.Add(NFeDet);
                // The counter goes up only after the item has been added, so the next item
                // receives the next number.
                NumNFItem++;
            }
            // All items are assigned at once after the loop. An empty product list produces an
            // empty det array.
            tNFe.infNFe.det = det.ToArray();
            #endregion

            // The total block is always assigned to infNFe, even when neither branch fills it.
            TNFeInfNFeTotal total = new TNFeInfNFeTotal();
            // With automatic totals, ICMSTot is read from nf.TotalCalculado with no null check,
            // and no ISSQN totals are written in this branch.
            if (nf.TotaisCalcularAutomaticamente)
            {
                total.ICMSTot = new TNFeInfNFeTotalICMSTot
                {
                    vBC = nf.TotalCalculado.ICMSTotal.BaseICMS.DecimalToStringNFeSafe(),
                    vICMS = nf.TotalCalculado.ICMSTotal.ValorICMS.DecimalToStringNFeSafe(),
                    vICMSDeson = nf.TotalCalculado.ICMSTotal.ValorICMSDesonerado.DecimalToStringNFeSafe(),
                    vBCST = nf.TotalCalculado.ICMSTotal.BaseICMSST.DecimalToStringNFeSafe(),
                    vST = nf.TotalCalculado.ICMSTotal.ValorICMSST.DecimalToStringNFeSafe(),
                    vProd = nf.TotalCalculado.ICMSTotal.ValorProdutos.DecimalToStringNFeSafe(),
                    vFrete = nf.TotalCalculado.ICMSTotal.ValorFrete.DecimalToStringNFeSafe(),
                    vSeg = nf.TotalCalculado.ICMSTotal.ValorSeguro.DecimalToStringNFeSafe(),
                    vDesc = nf.TotalCalculado.ICMSTotal.ValorDesconto.DecimalToStringNFeSafe(),
                    vII = nf.TotalCalculado.ICMSTotal.ValorII.DecimalToStringNFeSafe(),
                    vIPI = nf.TotalCalculado.ICMSTotal.ValorIPI.DecimalToStringNFeSafe(),
                    vPIS = nf.TotalCalculado.ICMSTotal.ValorPIS.DecimalToStringNFeSafe(),
                    vCOFINS = nf.TotalCalculado.ICMSTotal.ValorCOFINS.DecimalToStringNFeSafe(),
                    vOutro = nf.TotalCalculado.ICMSTotal.ValorOutrasDespesas.DecimalToStringNFeSafe(),
                    vNF = nf.TotalCalculado.ICMSTotal.ValorTotalNFe.DecimalToStringNFeSafe(),
                    vTotTrib = nf.TotalCalculado.ICMSTotal.ValorAproximadoTributos.DecimalToStringNFeSafe(),
                    vFCPUFDest = nf.TotalCalculado.ICMSTotal.Difal_ValorFCP_UFDestino.DecimalToStringNFeSafe(),
                    vICMSUFDest = nf.TotalCalculado.ICMSTotal.Difal_ValorICMS_UFDestino.DecimalToStringNFeSafe(),
                    vICMSUFRemet = nf.TotalCalculado.ICMSTotal.Difal_ValorICMS_UFOrigem.DecimalToStringNFeSafe(),
                };
            }
            else //Apenas do XML de entrada
            {
                // With manual totals, each group is written only if the request provides it:
                // ICMSTot needs Total.ICMSTotal and ISSQNtot needs Total.ISSTotal.
                if (nf.Total != null)
                {
                    if (nf.Total.ICMSTotal != null)
                    {
                        total.ICMSTot = new TNFeInfNFeTotalICMSTot
                        {
                            vBC = nf.Total.ICMSTotal.BaseICMS.DecimalToStringNFeSafe(),
                            vICMS = nf.Total.ICMSTotal.ValorICMS.DecimalToStringNFeSafe(),
                            vICMSDeson = nf.Total.ICMSTotal.ValorICMSDesonerado.DecimalToStringNFeSafe(),
                            vBCST = nf.Total.ICMSTotal.BaseICMSST.DecimalToStringNFeSafe(),
                            vST = nf.Total.ICMSTotal.ValorICMSST.DecimalToStringNFeSafe(),
                            vProd = nf.Total.ICMSTotal.ValorProdutos.DecimalToStringNFeSafe(),
                            vFrete = nf.Total.ICMSTotal.ValorFrete.DecimalToStringNFeSafe(),
                            vSeg = nf.Total.ICMSTotal.ValorSeguro.DecimalToStringNFeSafe(),
                            vDesc = nf.Total.ICMSTotal.ValorDesconto.DecimalToStringNFeSafe(),
                            vII = nf.Total.ICMSTotal.ValorII.DecimalToStringNFeSafe(),
                            vIPI = nf.Total.ICMSTotal.ValorIPI.DecimalToStringNFeSafe(),
                            vPIS = nf.Total.ICMSTotal.ValorPIS.DecimalToStringNFeSafe(),
                            vCOFINS = nf.Total.ICMSTotal.ValorCOFINS.DecimalToStringNFeSafe(),
                            vOutro = nf.Total.ICMSTotal.ValorOutrasDespesas.DecimalToStringNFeSafe(),
                            vNF = nf.Total.ICMSTotal.ValorTotalNFe.DecimalToStringNFeSafe(),
                            vTotTrib = nf.Total.ICMSTotal.ValorAproximadoTributos.DecimalToStringNFeSafe(),
                            vFCPUFDest = nf.Total.ICMSTotal.Difal_ValorFCP_UFDestino.DecimalToStringNFeSafe(),
                            vICMSUFDest = nf.Total.ICMSTotal.Difal_ValorICMS_UFDestino.DecimalToStringNFeSafe(),
                            vICMSUFRemet = nf.Total.ICMSTotal.Difal_ValorICMS_UFOrigem.DecimalToStringNFeSafe(),
                        };
                    }
                    // The service totals use the true first flag for every amount except vServ,
                    // and the competence date is written in year-month-day form.
                    if (nf.Total.ISSTotal != null)
                    {
                        total.ISSQNtot = new TNFeInfNFeTotalISSQNtot
                        {
                            vServ = nf.Total.ISSTotal.ValorServicos.DecimalToStringNFeSafe(),
                            vBC = nf.Total.ISSTotal.BaseISS.DecimalToStringNFeSafe(2, true,false),
                            vISS = nf.Total.ISSTotal.ValorISS.DecimalToStringNFeSafe(2, true, false),
                            vPIS = nf.Total.ISSTotal.ValorPISSobreServicos.DecimalToStringNFeSafe(2, true, false),
                            vCOFINS = nf.Total.ISSTotal.ValorCOFINSSobreServicos.DecimalToStringNFeSafe(2, true, false),
                            dCompet = nf.Total.ISSTotal.DataPrestacaoServico.ToString("yyyy-MM-dd"),
                            vDeducao = nf.Total.ISSTotal.ValorDeducao.DecimalToStringNFeSafe(2, true, false),
                            vDescIncond = nf.Total.ISSTotal.ValorDescontoIncondicionado.DecimalToStringNFeSafe(2, true, false),
                            vDescCond = nf.Total.ISSTotal.ValorDescontoCondicionado.DecimalToStringNFeSafe(2, true, false),
                            vISSRet = nf.Total.ISSTotal.ValorRetencaoISS.DecimalToStringNFeSafe(2, true, false),
                        };
                        // The special tax regime code is a value type, so its Specified flag must
                        // be set for it to be written. Both are set only when the request has a
                        // value.
                        if (nf.Total.ISSTotal.CodigoRegimeEspecialTributacao.HasValue)
                        {
                            total.ISSQNtot.cRegTribSpecified = true;
                            total.ISSQNtot.cRegTrib = (TNFeInfNFeTotalISSQNtotCRegTrib)XmlController.getEnum(typeof(TNFeInfNFeTotalISSQNtotCRegTrib), ((int)nf.Total.ISSTotal.CodigoRegimeEspecialTributacao).ToString());
                        }

                    }
                }
            }
            // total is attached here, so it is present even if empty. transp below is attached
            // only when the request has transport data.
            tNFe.infNFe.total = total;

            // transp is created every time but attached only inside the nf.Transp check.
            TNFeInfNFeTransp transp = new TNFeInfNFeTransp();
            if (nf.Transp != null)
            {
                // The freight mode is always written once transport data exists, through the usual
                // int-to-text enum lookup.
                transp.modFrete = (TNFeInfNFeTranspModFrete)XmlController.getEnum(typeof(TNFeInfNFeTranspModFrete), ((int)nf.Transp.ModalidadeFrete).ToString());

                // The carrier block is built when either a document or a name is given. A carrier
                // with only a name has no CPF or CNPJ element.
                if (nf.Transp.CPF_CNPJ != null || nf.Transp.RazaoSocial_Nome != null)
                {
                    TNFeInfNFeTranspTransporta transportadora = new TNFeInfNFeTranspTransporta();
                    if (nf.Transp.CPF_CNPJ != null)
                    {
                        // Here an 11-character document is CPF and any other length is CNPJ. The
                        // issuer and producer-note checks above use 14 for CNPJ instead.
                        if (nf.Transp.CPF_CNPJ.Length == 11)
                            transportadora.ItemElementName = ItemChoiceType6.CPF;
                        else
                            transportadora.ItemElementName = ItemChoiceType6.CNPJ;
                        transportadora.Item = nf.Transp.CPF_CNPJ;
                    }
                    transportadora.xNome = nf.Transp.RazaoSocial_Nome;
                    transportadora.IE = nf.Transp.InscricaoEstadual;
                    transportadora.xEnder = nf.Transp.Endereco;
                    transportadora.xMun = nf.Transp.Cidade;
                    // The carrier UF is looked up by the enum's name text and marked as specified
                    // every time the carrier block is built.
                    transportadora.UF = (TUf)XmlController.getEnum(typeof(TUf), nf.Transp.UF.ToString());
                    transportadora.UFSpecified = true;

                    transp.transporta = transportadora;
                }

                // The ICMS retention on transport is added only when Retencao is present. Its rate
                // uses four places and the CFOP is written as text.
                if (nf.Transp.Retencao != null)
                {
                    TNFeInfNFeTranspRetTransp retTransp = new TNFeInfNFeTranspRetTransp();
                    retTransp.vServ = nf.Transp.Retencao.ValorServico.DecimalToStringNFeSafe();
                    retTransp.vBCRet = nf.Transp.Retencao.BaseRetencao.DecimalToStringNFeSafe();
                    retTransp.pICMSRet = nf.Transp.Retencao.AliquotaRetencao.DecimalToStringNFeSafe(4);
                    retTransp.vICMSRet = nf.Transp.Retencao.ValorICMSRetido.DecimalToStringNFeSafe();
                    retTransp.CFOP = nf.Transp.Retencao.CFOP.ToString();
                    retTransp.cMunFG = nf.Transp.Retencao.CodigoMunicipioFatoGerador;

                    transp.retTransp = retTransp;
                }

                // The vehicle is written only when the destination indicator is not Item2. In that
                // case the placa, UF and RNTC are dropped even if supplied.
                if (nf.Transp.Veiculo != null && ide.idDest != TNFeInfNFeIdeIdDest.Item2)
                {
                    TVeiculo veiculo = new TVeiculo();
                    veiculo.placa = nf.Transp.Veiculo.Placa;
                    // The plate UF is set only when present, leaving the default otherwise.
                    if (nf.Transp.Veiculo.UFPlaca.HasValue)
                        veiculo.UF = (TUf)XmlController.getEnum(typeof(TUf), nf.Transp.Veiculo.UFPlaca.ToString());
                    veiculo.RNTC = nf.Transp.Veiculo.RegistroANTT;
                    // transp.Items and ItemsElementName are parallel choice arrays. Here each has
                    // exactly one entry, veicTransp, paired with the vehicle.
                    List<ItemsChoiceType5> xItemsVeiculo = new List<ItemsChoiceType5>();
                    List<object> xVeiculoes = new List<object>();
                    xItemsVeiculo.Add(ItemsChoiceType5.veicTransp);
                    xVeiculoes.Add(veiculo);
                    transp.ItemsElementName = xItemsVeiculo.ToArray();
                    transp.Items = xVeiculoes.ToArray();
                }

                // Each volume gets its quantity, kind, brand, numbering and weights (three
                // places). The seals are collected per volume.
                if (nf.Transp.Volumes != null)
                {
                    List<TNFeInfNFeTranspVol> volumes = new List<TNFeInfNFeTranspVol>();
                    foreach (TransporteVolumes Volumes in nf.Transp.Volumes)
                    {
                        TNFeInfNFeTranspVol volume = new TNFeInfNFeTranspVol
                        {
                            qVol = Volumes.QuantidadeVolumesTransportados.IntToStringSafe(),
                            esp = Volumes.EspecieVolumeTransportados,
                            marca = Volumes.MarcaVolumesTransportados,
                            nVol = Volumes.NumeracaoVolumesTransportados,
                            pesoL = Volumes.PesoLiquido.DecimalToStringNFeSafe(3, true, false),
                            pesoB = Volumes.PesoBruto.DecimalToStringNFeSafe(3, true, false),
                        };
                        // The seal list is rebuilt for every volume so seals never carry over from
                        // one volume to the next.
                        List<TNFeInfNFeTranspVolLacres> lacress = new List<TNFeInfNFeTranspVolLacres>();
                        if (Volumes.NumeroLacres != null)
                        {
                            foreach (string NumeroLacres in Volumes.NumeroLacres)
                            {
                                TNFeInfNFeTranspVolLacres lacres = new TNFeInfNFeTranspVolLacres
                                {
                                    nLacre = NumeroLacres
                                };
                                lacress.Add(lacres);
                            }
                        }
                        // lacres is set only when the volume has at least one seal.
                        if (lacress.Count > 0) volume.lacres = lacress.ToArray();

                        volumes.Add(volume);
                    }
                    transp.vol = volumes.ToArray();
                }

                // transp is attached inside the null check, so a request without transport data
                // produces no transp element.
                tNFe.infNFe.transp = transp;
            }

            // The billing block is created when either Fatura or Duplicata is non-null, even if
            // neither part ends up filled.
            if (nf.Fatura != null || nf.Duplicata != null)
            {
                TNFeInfNFeCobr cobr = new TNFeInfNFeCobr {};
                if (nf.Fatura != null)
                {
                    // The invoice is written only when its original or net value is above zero.
                    if (nf.Fatura.ValorOriginalFatura > 0 || nf.Fatura.ValorLiquidoFatura > 0)
                    {
                        TNFeInfNFeCobrFat fat = new TNFeInfNFeCobrFat
                        {
                            nFat = nf.Fatura.NumeroFatura,
                            vOrig = nf.Fatura.ValorOriginalFatura.DecimalToStringNFeSafe(),
                            vDesc = nf.Fatura.ValorDesconto.DecimalToStringNFeSafe(),
                            vLiq = nf.Fatura.ValorLiquidoFatura.DecimalToStringNFeSafe()
                        };
                        cobr.fat = fat;
                    }
                }
                // Installments are written only for a non-empty list. cobr.dup is assigned even
                // when every installment is later filtered out, which gives an empty array.
                if (nf.Duplicata != null && nf.Duplicata.Count > 0)
                {
                    List<TNFeInfNFeCobrDup> duplicatas = new List<TNFeInfNFeCobrDup>();
                    int DuplicataNumero = 1;
                    // Installments with a value of zero or less are dropped, and the rest are
                    // sorted by due date before numbering. The numbers are therefore given in
                    // due-date order and have no gaps.
                    foreach (CobrancaDuplicata upl in nf.Duplicata.Where(w => w.ValorDuplicata > 0).OrderBy(o => o.DataVencimento))
                    {
                        DateTime DataV = Convert.ToDateTime(upl.DataVencimento);
                        // A due date more than fifty years before now, such as DateTime.MinValue,
                        // is replaced with the current time.
                        if (DataV < DateTime.Now.AddYears(-50))
                            DataV = DateTime.Now;

                        // Installment numbers are padded to three digits: 1 becomes "001" and 12
                        // becomes "012". From 1000 on they have four digits.
                        TNFeInfNFeCobrDup duplicata = new TNFeInfNFeCobrDup
                        {
                            nDup = (DuplicataNumero.ToString("000")),
                            dVenc = DataV.ToString("yyyy-MM-dd"),
                            vDup = upl.ValorDuplicata.DecimalToStringNFeSafe(),
                        };
                        DuplicataNumero += 1;

                        duplicatas.Add(duplicata);
                    }
                    cobr.dup = duplicatas.ToArray();
                }

                tNFe.infNFe.cobr = cobr;
            }

            // The additional-information block is created only when at least one of its two texts
            // is non-empty. Each text is trimmed and set only if it is non-empty.
            if (!string.IsNullOrEmpty(nf.InformacaoAdicionalInteresseFisco) || !string.IsNullOrEmpty(nf.InformacaoAdicionalInteresseContribuinte))
            {
                TNFeInfNFeInfAdic infAdic = new TNFeInfNFeInfAdic { };
                if (!string.IsNullOrEmpty(nf.InformacaoAdicionalInteresseFisco)) infAdic.infAdFisco = nf.InformacaoAdicionalInteresseFisco.Trim();
                if (!string.IsNullOrEmpty(nf.InformacaoAdicionalInteresseContribuinte)) infAdic.infCpl = nf.InformacaoAdicionalInteresseContribuinte.Trim();
                tNFe.infNFe.infAdic = infAdic;
            }


            // Export data is written only when the boarding place is non-empty. The UF and
            // dispatch description are then copied in, whatever their values.
            if (!String.IsNullOrEmpty(nf.Exportacao_LocalEmbarque))
            {
                TNFeInfNFeExporta exporta = new TNFeInfNFeExporta
                {
                    UFSaidaPais = (TUfEmi)XmlController.getEnum(typeof(TUfEmi), nf.Exportacao_UFEmbarque.ToString()),
                    xLocExporta = nf.Exportacao_LocalEmbarque,
                    xLocDespacho = nf.Exportacao_DescricaoDespacho,
                };

                // The value assigned first is replaced at once by the filled export object on the
                // next line, so only the export object reaches the output.
                tNFe.infNFe.exporta = new TNFeInfNFeExporta();
                tNFe.infNFe.exporta = exporta;
            }


            // The note is serialized on its own, without the envelope, so that only the NFe
            // element is signed. Every field must be final at this point, because later changes
            // would not be covered by the signature.
            XmlDocument r = XmlController.CreateXmlDoc(tNFe);
            // The signature reference points to infNFe through its Id, so it must match the value
            // built from chNFe.
            string _refUri = "#" + tNFe.infNFe.Id;
            // Loads the certificate from the configured source, type and password on every call. A
            // failure there stops the method before any signing takes place.
            System.Security.Cryptography.X509Certificates.X509Certificate2 _cert = new CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);
            // AssinarXml signs the serialized note, and the XML of the result is turned back into
            // a SignatureType and set on tNFe. The signature then travels with the object when the
            // envelope is serialized.
            tNFe.Signature = (SignatureType)XmlController.CreateObject(XmlController.AssinarXml(r, _refUri, _cert).OuterXml, new SignatureType());
            // The signed note is placed as the single element of the batch's NFe array, which
            // matches the fixed lot number "1".
            enviNFe.NFe = new List<TNFe>() { tNFe }.ToArray();
            // The envelope, with the signed note inside, is serialized into the node that is
            // returned, unless the PR step below replaces it.
            retorno = XmlController.CreateXmlDoc(enviNFe);

            // For configured UF "PR", the result is rebuilt in a new document with an extra xmlns
            // declaration on one inner node. Other UFs return the envelope unchanged.
            if (_config.UF == "PR")
            {
                XmlDocument newreturn = new XmlDocument();
                string xmlns = "http://www.portalfiscal.inf.br/nfe";
                // The attribute is created by the document it will be appended to. It uses the
                // reserved namespace for xmlns declarations and holds the NF-e namespace value.
                XmlAttribute ddd = newreturn.CreateAttribute("xmlns", "http://www.w3.org/2000/xmlns/");
                ddd.Value = xmlns;
                newreturn.LoadXml(retorno.OuterXml);
                // Picks the node by fixed positions: the third child of the document's second
                // child node. The change depends on the serialized envelope keeping this exact
                // layout.
                newreturn.ChildNodes[1].ChildNodes[2].Attributes.Append(ddd);
                // The edited document is passed through XmlController.CreateXmlDoc again to
                // produce the node that is returned.
                retorno = XmlController.CreateXmlDoc(newreturn);
            }
            // Returns the signed batch node, with the PR namespace change applied when that branch
            // ran.
            return retorno;
        }
    }
}
