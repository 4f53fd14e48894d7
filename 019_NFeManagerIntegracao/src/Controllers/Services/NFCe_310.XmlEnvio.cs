/*
 * Builds the signed batch-submission XML for one consumer invoice from a ReqNotaFiscal request.
 * The single method fills the generated XSD classes in document order: identification and access
 * key, referenced documents, issuer, recipient, pickup and delivery places, authorised parties,
 * line items with their tax groups, totals, transport, billing, payments, additional text and
 * export data. It then serializes the invoice, signs it with the configured certificate, derives
 * the QR code from the signature digest and wraps everything in a one-invoice TEnviNFe batch. It
 * reads state shared with the rest of the partial class (vXML, _VersaoProcesso and _config for
 * environment, state code and certificate). Signing has to follow every change to infNFe, and the
 * QR code has to follow signing.
 */
using NFeManager.API.Models.XSD;
using NFeManager.Integracao.Commom;
using NFeManager.Integracao.Controllers.Services.Abstraction;
using NFeManager.Integracao.Models;
using NFeManager.Integracao.Models.Enums;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Xml;

namespace NFeManager.Integracao.Controllers.Services
{
    internal partial class NFCe_310 : NF_Abstracao
    {
        #region Métodos NFCe-310
        /// <summary>
        /// Returns the whole TEnviNFe batch as an XmlDocument, which is an XmlNode. EnvioSincrono
        /// only chooses the indSinc flag; every other value comes from nf or from _config.
        /// nf.emitente and nf.ProdutosOuServicos are dereferenced without null checks, so both must
        /// be present. Most other sections are optional: when the request leaves them null the
        /// matching element stays unset. Each call loads the signing certificate again through
        /// CertificadoController.
        /// </summary>
        private XmlNode getXmlEnviarNFe(ReqNotaFiscal nf, bool EnvioSincrono)
        {
            // Holds the result of the final serialization of the batch; nothing returns before
            // that point, so the method either reaches that step or throws.
            XmlNode xmlNode = null;
            // The invoice object is filled section by section and placed into the batch only after
            // it has been signed and given its QR code.
            TNFe xmlNF = new TNFe();
            // The batch wrapper gets its header fields now, but its NFe array is assigned only at
            // the very end, once the invoice is complete and signed.
            TEnviNFe xmlEnviNF = new TEnviNFe();
            // Model code passed to both key helpers together with the other key parts; it is a
            // local constant and is not read from the request.
            string modelo = "65";
            // Numeric value of the issuer's state enum, padded to two digits, so a member whose
            // value is 5 becomes "05". The same string feeds ide.cUF, getcNF and getChNFe, so the
            // state in the identification and in the key always agree.
            string cUF = ((int)nf.emitente.UF).ToString("00");


            #region TEnviNFe
            // Batch and invoice both carry vXML, the schema version string held by the class, so
            // they cannot disagree on version.
            xmlEnviNF.versao = vXML;
            // The parameter only picks the synchronous-processing flag: true selects Item1 and
            // false selects Item0. The rest of the batch is built the same way in both cases.
            if (EnvioSincrono == true)
                xmlEnviNF.indSinc = TEnviNFeIndSinc.Item1;
            else
                xmlEnviNF.indSinc = TEnviNFeIndSinc.Item0;
            // The lot id is the fixed string "1" on every call, because each batch built here
            // holds exactly one invoice.
            xmlEnviNF.idLote = "1";
            #endregion

            #region TNFe
            // infNFe is the element that later gets signed. Its Id, set once the key is known, is
            // the target of the signature reference.
            xmlNF.infNFe = new TNFeInfNFe();
            xmlNF.infNFe.versao = vXML;

            // Most fields take a request enum, cast it to int, turn it into a string and let
            // XmlController.getEnum map that string onto the schema enum, so the integer values of
            // the request enums must match the schema member names. tpImp is a fixed member,
            // procEmi always comes from "0", and tpAmb comes from configuration rather than from
            // the request. dhCont and xJust are filled only when ContingenciaDataEntrada has a
            // value and are null otherwise. Dates use "yyyy-MM-ddTHH:mm:sszzz", where zzz writes
            // the local offset, such as -03:00.
            TNFeInfNFeIde ide = new TNFeInfNFeIde()
            {
                cUF = (TCodUfIBGE)API.Controllers.XmlController.getEnum(typeof(TCodUfIBGE), cUF),
                natOp = nf.NaturezaOperacao,
                indPag = (TNFeInfNFeIdeIndPag)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeIdeIndPag), ((int)nf.IndicadorPagamento).ToString()),
                mod = (NFeManager.API.Models.XSD.TMod)Enum.Parse(typeof(NFeManager.API.Models.XSD.TMod), "1"),
                serie = nf.Serie.ToString(),
                nNF = nf.NumeroNF.ToString(),
                dhEmi = nf.DataEmissao.ToString("yyyy-MM-ddTHH:mm:sszzz"),
                tpNF = (TNFeInfNFeIdeTpNF)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeIdeTpNF), ((int)nf.TipoOperacao).ToString()),
                idDest = ((TNFeInfNFeIdeIdDest)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeIdeIdDest), ((int)nf.IndicadorLocalDestino).ToString())),
                cMunFG = nf.emitente.CodCidadeIBGE,
                tpImp = TNFeInfNFeIdeTpImp.Item4,
                tpEmis = (TNFeInfNFeIdeTpEmis)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeIdeTpEmis), ((int)nf.TipoEmissao).ToString()),
                tpAmb = (TAmb)API.Controllers.XmlController.getEnum(typeof(TAmb), _config.tpAmb),
                finNFe = (NFeManager.API.Models.XSD.TFinNFe)API.Controllers.XmlController.getEnum(typeof(NFeManager.API.Models.XSD.TFinNFe), ((int)nf.FinalidadeEmissao).ToString()),
                indFinal = (TNFeInfNFeIdeIndFinal)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeIdeIndFinal), ((int)nf.IndicaConsumidorFinal).ToString()),
                indPres = (TNFeInfNFeIdeIndPres)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeIdeIndPres), ((int)nf.IndicadorPresencaComprador).ToString()),
                procEmi = (TProcEmi)API.Controllers.XmlController.getEnum(typeof(TProcEmi), "0"),
                verProc = _VersaoProcesso,
                dhCont = !nf.ContingenciaDataEntrada.HasValue ? null : Convert.ToDateTime(nf.ContingenciaDataEntrada).ToString("yyyy-MM-ddTHH:mm:sszzz"),
                xJust = !nf.ContingenciaDataEntrada.HasValue ? null : nf.ContingenciaJustificativa,
            };

            #region cNF
            // Two-digit year followed by two-digit month of the issue date, used as the year-month
            // part of the key.
            string mAAMM = nf.DataEmissao.ToString("yyMM");
            // The numeric code is generated before the key because the key helper takes it as its
            // last argument. Series and number are read back from ide, so the key and the
            // identification use exactly the same strings.
            string mcNF = API.Controllers.XmlController.getcNF(cUF, mAAMM, nf.emitente.CPF_CNPJ, modelo, ide.serie, ide.nNF, ((int)nf.TipoEmissao).ToString());
            // Takes the same inputs as getcNF plus the generated code, so the code embedded in the
            // key matches the cNF written to ide.
            string mchNFe = API.Controllers.XmlController.getChNFe(cUF, mAAMM, nf.emitente.CPF_CNPJ, modelo, ide.serie, ide.nNF, ((int)nf.TipoEmissao).ToString(), mcNF);
            // The check digit is taken as the character at index 43, which is the 44th character
            // of the key. A key shorter than 44 characters makes Substring throw
            // ArgumentOutOfRangeException.
            string mcDV = mchNFe.Substring(43, 1);
            ide.cNF = mcNF;
            ide.cDV = mcDV;
            #endregion

            // ide is attached here, so the reference-document section below can write NFref
            // through xmlNF.infNFe.ide.
            xmlNF.infNFe.ide = ide;
            // The Id is "NFe" followed by the key. The signature reference later uses "#" plus
            // this Id, so it must be set before the document is serialized and signed.
            xmlNF.infNFe.Id = "NFe" + mchNFe;

            #region NF Referenciadas
            // Collects every kind of referenced document into one list, appended in a fixed order:
            // NF-e keys, refNF notes, producer notes, CT-e keys and fiscal coupons. Each entry
            // pairs Item with ItemElementName, which names the choice element that Item
            // represents, so the two must always be set together.
            List<TNFeInfNFeIdeNFref> NFrefList = new List<TNFeInfNFeIdeNFref>();
            if (nf.ListaNFeReferenciada != null)
            {
                // Each key string is copied unchanged into a refNFe entry; this method does no
                // length or format check on it.
                foreach (string chave in nf.ListaNFeReferenciada)
                {
                    NFrefList.Add(new TNFeInfNFeIdeNFref() { Item = chave, ItemElementName = ItemChoiceType1.refNFe });
                }
            }
            if (nf.ListaNFReferenciada != null)
            {
                foreach (NFReferenciada nfref in nf.ListaNFReferenciada)
                {
                    // mod is fixed at Item01 for every refNF entry. Only state, year-month, issuer
                    // CNPJ, series and number come from the request, and the state is mapped
                    // through the integer value of its enum.
                    TNFeInfNFeIdeNFrefRefNF refNF = new TNFeInfNFeIdeNFrefRefNF();
                    refNF.cUF = (TCodUfIBGE)API.Controllers.XmlController.getEnum(typeof(TCodUfIBGE), ((int)nfref.UF).ToString());
                    refNF.AAMM = nfref.AnoMesEmissao;
                    refNF.CNPJ = nfref.CNPJEmitente;
                    refNF.mod = TNFeInfNFeIdeNFrefRefNFMod.Item01;
                    refNF.serie = nfref.SerieDocumento;
                    refNF.nNF = nfref.NumeroDocumento;
                    NFrefList.Add(new TNFeInfNFeIdeNFref() { Item = refNF, ItemElementName = ItemChoiceType1.refNF });
                }
            }
            if (nf.ListaNFPReferenciada != null)
            {
                foreach (NFPReferenciada NFPref in nf.ListaNFPReferenciada)
                {
                    TNFeInfNFeIdeNFrefRefNFP refNFP = new TNFeInfNFeIdeNFrefRefNFP();
                    refNFP.cUF = (TCodUfIBGE)API.Controllers.XmlController.getEnum(typeof(TCodUfIBGE), ((int)NFPref.UF).ToString());
                    refNFP.AAMM = NFPref.AnoMesEmissao;
                    // Exactly 14 characters selects CNPJ. Any other length, including an empty or
                    // formatted value, is written as CPF. The value itself is copied unchanged.
                    if (NFPref.CPF_CNPJEmitente.Length == 14)
                        refNFP.ItemElementName = ItemChoiceType.CNPJ;
                    else
                        refNFP.ItemElementName = ItemChoiceType.CPF;
                    refNFP.Item = NFPref.CPF_CNPJEmitente;
                    refNFP.IE = NFPref.IEEmitente;
                    // Unlike refNF, the model here comes from the request string ModeloDocumento
                    // through getEnum, so the caller must supply text that matches a schema
                    // member.
                    refNFP.mod = (TNFeInfNFeIdeNFrefRefNFPMod)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeIdeNFrefRefNFPMod), NFPref.ModeloDocumento);
                    refNFP.serie = NFPref.SerieDocumento;
                    refNFP.nNF = NFPref.NumeroDocumento;
                    NFrefList.Add(new TNFeInfNFeIdeNFref() { Item = refNFP, ItemElementName = ItemChoiceType1.refNFP });
                }
            }
            if (nf.ListaCTeReferenciada != null)
            {
                foreach (string chave in nf.ListaCTeReferenciada)
                {
                    // CT-e keys are copied unchanged into refCTe entries, in the same way as the
                    // NF-e keys above.
                    NFrefList.Add(new TNFeInfNFeIdeNFref() { Item = chave, ItemElementName = ItemChoiceType1.refCTe });
                }
            }
            if (nf.ListaECFReferenciada != null)
            {
                foreach (ECFReferenciada ECFref in nf.ListaECFReferenciada)
                {
                    // mod is fixed at Item2D. Only the coupon's COO and ECF numbers come from the
                    // request.
                    TNFeInfNFeIdeNFrefRefECF refECF = new TNFeInfNFeIdeNFrefRefECF();
                    refECF.mod = TNFeInfNFeIdeNFrefRefECFMod.Item2D;
                    refECF.nCOO = ECFref.NumeroDoCOO;
                    refECF.nECF = ECFref.NumeroDaECF;
                    NFrefList.Add(new TNFeInfNFeIdeNFref() { Item = refECF, ItemElementName = ItemChoiceType1.refECF });
                }
            }
            // NFref is assigned only when at least one reference was collected, so a request with
            // none leaves the element absent rather than writing an empty array.
            if (NFrefList.Count > 0)
                xmlNF.infNFe.ide.NFref = NFrefList.ToArray();
            #endregion

            #region TNFeInfNFeEmit

            // The issuer block is always built and attached; nf.emitente must not be null.
            TNFeInfNFeEmit emit = new TNFeInfNFeEmit();
            // Exactly 14 characters means CNPJ and anything else means CPF, the same rule used for
            // producer notes. No digit validation happens here.
            if (nf.emitente.CPF_CNPJ.Length == 14)
                emit.ItemElementName = ItemChoiceType2.CNPJ;
            else
                emit.ItemElementName = ItemChoiceType2.CPF;
            emit.Item = nf.emitente.CPF_CNPJ;
            emit.xNome = nf.emitente.RazaoSocial;
            emit.xFant = nf.emitente.NomeFantasia;
            // Country code and name are fixed members. Complement and phone pass through
            // TratarStringVazia, while street, number, district, city code, city and CEP are
            // copied directly. The state is mapped by the enum's name through ToString, unlike
            // ide.cUF, which uses its integer value.
            emit.enderEmit = new TEnderEmi()
            {
                xLgr = nf.emitente.Logradouro,
                nro = nf.emitente.Numero,
                xCpl = nf.emitente.Complemento.TratarStringVazia(),
                xBairro = nf.emitente.Bairro,
                cMun = nf.emitente.CodCidadeIBGE,
                xMun = nf.emitente.Cidade,
                UF = (TUfEmi)API.Controllers.XmlController.getEnum(typeof(TUfEmi), nf.emitente.UF.ToString()),
                CEP = nf.emitente.CEP,
                cPais = TEnderEmiCPais.Item1058,
                xPais = TEnderEmiXPais.BRASIL1,
                fone = nf.emitente.Telefone.SomenteNumeros().TratarStringVazia(),
            };
            // IE is copied as-is, while the optional IEST, IM and CNAE below pass through
            // TratarStringVazia.
            emit.IE = nf.emitente.InscricaoEstadual;
            emit.IEST = nf.emitente.InscricaoEstadualST.TratarStringVazia();
            emit.IM = nf.emitente.InscricaoMunicipal.TratarStringVazia();
            emit.CNAE = nf.emitente.CNAEMunicipal.TratarStringVazia();
            // The tax-regime code is mapped by the integer value of CodCRT.
            emit.CRT = (TNFeInfNFeEmitCRT)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeEmitCRT), ((int)nf.emitente.CodCRT).ToString());
            xmlNF.infNFe.emit = emit;
            #endregion

            #region TNFeInfNFeDest
            // dest is created unconditionally but attached to infNFe only inside the null check
            // below. An invoice without destinatario therefore has no dest element, and the QR
            // helper later gets null for the recipient id.
            TNFeInfNFeDest dest = new TNFeInfNFeDest();
            if (nf.destinatario != null)
            {
                // With AtivarVerificacaoTipoID set, the caller's TipoID decides the element: CPF,
                // CNPJ, and any other value becomes idEstrangeiro. The identifier string is not
                // checked on this path.
                if (nf.destinatario.AtivarVerificacaoTipoID)
                {
                    if (nf.destinatario.TipoID == enumDestinatarioIndicadorID.CPF)
                        dest.ItemElementName = NFeManager.API.Models.XSD.ItemChoiceType3.CPF;
                    else if (nf.destinatario.TipoID == enumDestinatarioIndicadorID.CNPJ)
                        dest.ItemElementName = NFeManager.API.Models.XSD.ItemChoiceType3.CNPJ;
                    else
                        dest.ItemElementName = NFeManager.API.Models.XSD.ItemChoiceType3.idEstrangeiro;
                }
                else
                {
                    // Without the flag, the identifier itself is tested with Util.IsCpf and
                    // Util.IsCnpj. A valid CPF or CNPJ is written as such only when idDest is not
                    // Item2. When idDest is Item2, or the value passes neither test, it becomes
                    // idEstrangeiro. A null identifier also becomes idEstrangeiro.
                    if (nf.destinatario.CPF_CNPJ_IDEstrangeiro != null)
                    {
                        if (Util.IsCpf(nf.destinatario.CPF_CNPJ_IDEstrangeiro) && xmlNF.infNFe.ide.idDest != TNFeInfNFeIdeIdDest.Item2)
                            dest.ItemElementName = NFeManager.API.Models.XSD.ItemChoiceType3.CPF;
                        else if (Util.IsCnpj(nf.destinatario.CPF_CNPJ_IDEstrangeiro) && xmlNF.infNFe.ide.idDest != TNFeInfNFeIdeIdDest.Item2)
                            dest.ItemElementName = NFeManager.API.Models.XSD.ItemChoiceType3.CNPJ;
                        else
                            dest.ItemElementName = NFeManager.API.Models.XSD.ItemChoiceType3.idEstrangeiro;
                    }
                    else
                        dest.ItemElementName = NFeManager.API.Models.XSD.ItemChoiceType3.idEstrangeiro;
                }
                // The raw identifier is copied whatever element was chosen above, so the branch
                // only decides the element name, never the value.
                dest.Item = nf.destinatario.CPF_CNPJ_IDEstrangeiro;

                // The name is copied for every recipient, even when no address block is written.
                dest.xNome = nf.destinatario.Nome_RazaoSocial;
                // The address block is built only when both street and city are non-empty. If
                // either is missing, dest has no enderDest at all, even when other address fields
                // were supplied.
                if (!String.IsNullOrEmpty(nf.destinatario.Logradouro) && !String.IsNullOrEmpty(nf.destinatario.Cidade))
                {
                    // Complement, CEP, country name and phone go through TratarStringVazia. The
                    // state is mapped by the enum name, and the country code is copied directly
                    // from CodPais.
                    dest.enderDest = new TEndereco()
                    {
                        xLgr = nf.destinatario.Logradouro,
                        nro = nf.destinatario.Numero,
                        xCpl = nf.destinatario.Complemento.TratarStringVazia(),
                        xBairro = nf.destinatario.Bairro,
                        cMun = nf.destinatario.CodCidadeIBGE,
                        xMun = nf.destinatario.Cidade,
                        UF = (TUf)API.Controllers.XmlController.getEnum(typeof(TUf), nf.destinatario.UF.ToString()),
                        CEP = nf.destinatario.CEP.TratarStringVazia(),
                        cPais = nf.destinatario.CodPais,
                        xPais = nf.destinatario.NomePais.TratarStringVazia(),
                        fone = nf.destinatario.Telefone.SomenteNumeros().TratarStringVazia()
                    };
                }
                // For idDest Item2, IE is left unset and indIEDest is forced to Item9, whatever
                // the buyer's own indicator says.
                if (xmlNF.infNFe.ide.idDest != TNFeInfNFeIdeIdDest.Item2)
                {
                    dest.IE = nf.destinatario.InscricaoEstadual.TratarStringVazia();
                    dest.indIEDest = (TNFeInfNFeDestIndIEDest)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDestIndIEDest), ((int)nf.destinatario.IndicadorInscricaoEstadual).ToString());
                }
                else
                    dest.indIEDest = TNFeInfNFeDestIndIEDest.Item9;
                // These three optional fields are written for every recipient, whatever idDest is.
                dest.ISUF = nf.destinatario.InscricaoSuframa.TratarStringVazia();
                dest.IM = nf.destinatario.InscricaoMunicipal.TratarStringVazia();
                dest.email = nf.destinatario.Email.TratarStringVazia();
                // Attaching dest inside the null check is what leaves the element out for an
                // invoice without a recipient.
                xmlNF.infNFe.dest = dest;
            }
            #endregion

            #region TLocal Retirada
            // A pickup place is written only when both the object and its CPF_CNPJ are non-null;
            // otherwise retirada stays unset.
            if (nf.localRetirada != null)
            {
                if (nf.localRetirada.CPF_CNPJ != null)
                {
                    TLocal retirada = new TLocal();
                    // Unlike the issuer, the choice here uses Util.IsCpf and Util.IsCnpj. A value
                    // passing neither test keeps the default ItemElementName, while Item still
                    // receives the raw string.
                    if (Util.IsCpf(nf.localRetirada.CPF_CNPJ))
                        retirada.ItemElementName = ItemChoiceType4.CPF;
                    else if (Util.IsCnpj(nf.localRetirada.CPF_CNPJ))
                        retirada.ItemElementName = ItemChoiceType4.CNPJ;
                    retirada.Item = nf.localRetirada.CPF_CNPJ;
                    retirada.xLgr = nf.localRetirada.Logradouro;
                    retirada.nro = nf.localRetirada.Numero;
                    // Complement and the other address fields are copied directly here, without
                    // TratarStringVazia.
                    retirada.xCpl = nf.localRetirada.Complemento;
                    retirada.xBairro = nf.localRetirada.Bairro;
                    retirada.cMun = nf.localRetirada.CodCidadeIBGE;
                    retirada.xMun = nf.localRetirada.Cidade;
                    // The state is mapped through the enum name via ToString, in the same way as
                    // the recipient address.
                    retirada.UF = (TUf)API.Controllers.XmlController.getEnum(typeof(TUf), nf.localRetirada.UF.ToString());
                    xmlNF.infNFe.retirada = retirada;
                }
            }
            #endregion

            #region TLocal Entrega
            // Delivery follows the same rules as pickup: it needs a non-null CPF_CNPJ, picks CPF
            // or CNPJ through Util and copies the address fields directly.
            if (nf.localEntrega != null)
            {
                if (nf.localEntrega.CPF_CNPJ != null)
                {
                    TLocal entrega = new TLocal();
                    if (Util.IsCpf(nf.localEntrega.CPF_CNPJ))
                        entrega.ItemElementName = ItemChoiceType4.CPF;
                    else if (Util.IsCnpj(nf.localEntrega.CPF_CNPJ))
                        entrega.ItemElementName = ItemChoiceType4.CNPJ;
                    entrega.Item = nf.localEntrega.CPF_CNPJ;
                    entrega.xLgr = nf.localEntrega.Logradouro;
                    entrega.nro = nf.localEntrega.Numero;
                    entrega.xCpl = nf.localEntrega.Complemento;
                    entrega.xBairro = nf.localEntrega.Bairro;
                    entrega.cMun = nf.localEntrega.CodCidadeIBGE;
                    entrega.xMun = nf.localEntrega.Cidade;
                    entrega.UF = (TUf)API.Controllers.XmlController.getEnum(typeof(TUf), nf.localEntrega.UF.ToString());
                    xmlNF.infNFe.entrega = entrega;
                }
            }
            #endregion

            #region TNFeInfNFeAutXML
            // Authorised parties are gathered first and attached only if the list ends up
            // non-empty.
            List<TNFeInfNFeAutXML> autXMLList = new List<TNFeInfNFeAutXML>();
            if (nf.AutorizadoXMLCPF_CNPJ != null)
            {
                // Null entries are skipped, and a string that is neither a valid CPF nor a valid
                // CNPJ is dropped silently, so the output can hold fewer parties than the request
                // listed.
                foreach (string cpfCnpj in nf.AutorizadoXMLCPF_CNPJ)
                {
                    TNFeInfNFeAutXML item = new TNFeInfNFeAutXML();
                    if (cpfCnpj != null)
                    {
                        if (Util.IsCpf(cpfCnpj))
                        {
                            item.ItemElementName = ItemChoiceType5.CPF;
                            item.Item = cpfCnpj;
                            autXMLList.Add(item);
                        }
                        else if (Util.IsCnpj(cpfCnpj))
                        {
                            item.ItemElementName = ItemChoiceType5.CNPJ;
                            item.Item = cpfCnpj;
                            autXMLList.Add(item);
                        }
                    }
                }
                // autXML is set only when at least one entry passed validation, so an all-invalid
                // list gives no element at all.
                if (autXMLList.Count > 0)
                    xmlNF.infNFe.autXML = autXMLList.ToArray();
            }
            #endregion

            // One TNFeInfNFeDet per request item, added in the order of nf.ProdutosOuServicos.
            List<TNFeInfNFeDet> xmlNFDet = new List<TNFeInfNFeDet>();

            // Item numbers start at 1 and rise by one per product, so three items become "1", "2"
            // and "3" in request order. Because this is a short, numbering cannot go past 32767.
            short nItem = 1;

            #region Forma Detalhada
            // Each pass builds the product block (det), the tax group (imp) and, when present, the
            // returned-goods group. It then wraps them in one TNFeInfNFeDet.
            foreach (Itens prod in nf.ProdutosOuServicos)
            {
                #region TNFeInfNFeDetProd

                TNFeInfNFeDetProd det = new TNFeInfNFeDetProd();

                det.cProd = prod.CodigoProdutoOuServico;
                // An empty or null EAN becomes an empty string rather than null. CEST does the
                // opposite: empty becomes null.
                det.cEAN = String.IsNullOrEmpty(prod.cEAN) ? "" : prod.cEAN;
                det.xProd = prod.DescricaoProdutoOuServico;
                det.NCM = prod.NCM;
                det.CEST = String.IsNullOrEmpty(prod.CEST) ? null : prod.CEST;
                det.EXTIPI = prod.ExIPI;
                // CFOP is written through ToString of the request value, with no padding.
                det.CFOP = prod.CFOP.ToString();
                det.uCom = prod.UnidadeComercial;
                // Quantities, unit values and the gross total go through DecimalToStringNFeSafe
                // with 4, 10 and 2 as their numeric arguments. The taxable-unit fields below use
                // the same arguments as their commercial counterparts.
                det.qCom = prod.QuantidadeComercial.DecimalToStringNFeSafe(4);
                det.vUnCom = prod.ValorUnitarioComercial.DecimalToStringNFeSafe(10);
                det.vProd = prod.ValorTotalBruto.DecimalToStringNFeSafe(2);
                // The taxable EAN follows the same empty-to-empty-string rule as cEAN above.
                det.cEANTrib = (String.IsNullOrEmpty(prod.cEANTributavel)) ? "" : prod.cEANTributavel;
                det.uTrib = prod.UnidadeTributavel;
                det.qTrib = prod.QuantidadeTributavel.DecimalToStringNFeSafe(4);
                det.vUnTrib = prod.ValorUnitarioTributavel.DecimalToStringNFeSafe(10);
                // Freight, insurance, discount and other costs pass two extra true flags to the
                // formatter, unlike the amounts above, which pass only the numeric argument.
                det.vFrete = prod.ValorFrete.DecimalToStringNFeSafe(2, true, true);
                det.vSeg = prod.ValorSeguro.DecimalToStringNFeSafe(2, true, true);
                det.vDesc = prod.ValorDesconto.DecimalToStringNFeSafe(2, true, true);
                det.vOutro = prod.ValorOutrasDespesas.DecimalToStringNFeSafe(2, true, true);
                // Whether the item enters the invoice total is mapped by the integer value of
                // ValorEntraNoTotalDaNF.
                det.indTot = (TNFeInfNFeDetProdIndTot)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetProdIndTot), ((int)prod.ValorEntraNoTotalDaNF).ToString());

                #region DI - Declaração de Importação
                // Import declarations are collected per item and attached only when at least one
                // exists.
                List<TNFeInfNFeDetProdDI> DIList = new List<TNFeInfNFeDetProdDI>();
                if (prod.DeclaracaoImportacao != null)
                {
                    // Each request declaration becomes one DI. Its additions are mapped only when
                    // Adicoes is non-null, and a non-null empty Adicoes gives an empty adi array.
                    foreach (DecImp DImp in prod.DeclaracaoImportacao)
                    {
                        TNFeInfNFeDetProdDI DI = new TNFeInfNFeDetProdDI();

                        DI.nDI = DImp.NumeroDocImportacao;
                        // Registration and clearance dates are written as yyyy-MM-dd, with no time
                        // part.
                        DI.dDI = DImp.DataRegistroDocumento.ToString("yyyy-MM-dd");
                        DI.xLocDesemb = DImp.LocalDesembaracoAduaneiro;
                        // The clearance state is mapped by the integer value of UFDesembaraco,
                        // formatted without padding, so it must match the schema member name as a
                        // plain number.
                        DI.UFDesemb = (TUfEmi)API.Controllers.XmlController.getEnum(typeof(TUfEmi), ((int)DImp.UFDesembaraco).ToString());
                        DI.dDesemb = DImp.DataDesembaracoAduaneiro.ToString("yyyy-MM-dd");
                        DI.tpViaTransp = (TNFeInfNFeDetProdDITpViaTransp)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetProdDITpViaTransp), ((int)DImp.TipoViaTransporte).ToString());
                        DI.vAFRMM = DImp.ValorAFRMM.DecimalToStringNFeSafe(2, true, false);
                        DI.tpIntermedio = (TNFeInfNFeDetProdDITpIntermedio)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetProdDITpViaTransp), ((int)DImp.FormaImportacao).ToString());
                        DI.CNPJ = DImp.CPF_CNPJAdquirenteEncomendante;
                        // UFTerceiro is set only when the acquirer's state has a value; otherwise
                        // the element stays unset.
                        if (DImp.UFAdquirenteEncomendante.HasValue)
                            DI.UFTerceiro = (TUfEmi)API.Controllers.XmlController.getEnum(typeof(TUfEmi), ((int)(DImp.UFAdquirenteEncomendante.Value)).ToString());
                        DI.cExportador = DImp.CodigoExportador;

                        List<TNFeInfNFeDetProdDIAdi> DIADIList = new List<TNFeInfNFeDetProdDIAdi>();
                        if (DImp.Adicoes != null)
                        {
                            foreach (DecImpAdicoes DIAdi in DImp.Adicoes)
                            {
                                TNFeInfNFeDetProdDIAdi ADI = new TNFeInfNFeDetProdDIAdi();
                                // Addition number and sequence are written through ToString, so
                                // they keep whatever digits the request values have.
                                ADI.nAdicao = DIAdi.NumeroAdicao.ToString();
                                ADI.nSeqAdic = DIAdi.SequencialAdicao.ToString();
                                ADI.cFabricante = DIAdi.CodigoFabricanteEstrangeiro;
                                ADI.vDescDI = DIAdi.ValorDescontoItemDI.DecimalToStringNFeSafe(2, true, false);
                                ADI.nDraw = DIAdi.NumeroDrawBack;
                                DIADIList.Add(ADI);
                            }
                            DI.adi = DIADIList.ToArray();
                        }
                        DIList.Add(DI);
                    }
                }
                // det.DI is assigned only when at least one declaration was built.
                if (DIList.Count > 0)
                    det.DI = DIList.ToArray();
                #endregion

                #region Declaração de Exportação
                // Export declarations follow the same collect-then-attach pattern as imports.
                List<TNFeInfNFeDetProdDetExport> DetExportList = new List<TNFeInfNFeDetProdDetExport>();
                if (prod.DeclaracaoExportacao != null)
                {
                    foreach (DecExp detExp in prod.DeclaracaoExportacao)
                    {
                        TNFeInfNFeDetProdDetExport DetExportado = new TNFeInfNFeDetProdDetExport();

                        DetExportado.nDraw = detExp.NumeroDrawBack;

                        // exportInd is filled only when the declaration carries indirect-export
                        // data; otherwise only the drawback number is written for that
                        // declaration.
                        if (detExp.ExportacaoIndireta != null)
                        {
                            DetExportado.exportInd = new TNFeInfNFeDetProdDetExportExportInd();
                            DetExportado.exportInd.nRE = detExp.ExportacaoIndireta.NumeroRegExportacao;
                            DetExportado.exportInd.chNFe = detExp.ExportacaoIndireta.ChaveAcessoEspecExportacao;
                            DetExportado.exportInd.qExport = detExp.ExportacaoIndireta.QuantidadeRealmenteExportada.DecimalToStringNFeSafe(4);
                        }
                        DetExportList.Add(DetExportado);
                    }
                    // detExport is set only when the request list exists and produced at least one
                    // entry.
                    if (DetExportList.Count > 0)
                        det.detExport = DetExportList.ToArray();
                }
                #endregion

                // Dados de identificação de compra
                det.xPed = prod.PedidoDeCompraNumero;
                // The purchase-order item number and FCI number are copied directly, like xPed
                // above.
                det.nItemPed = prod.PedidoDeCompraItemNumero;
                det.nFCI = prod.NumeroFCI;

                #region Itens Especificos

                #region Veículos novos

                // At most one specific-item group is written per product, chosen by
                // ItemEspecifico. If the matching detail object is null, or the value matches none
                // of the three cases, det.Items stays unset.
                if (prod.ItemEspecifico != null)
                {
                    switch (prod.ItemEspecifico)
                    {
                        case enumItemEspecifico.VeiculosNovos:
                            {
                                if (prod.ItemEspecificoVeiculo != null)
                                {
                                    // Most vehicle fields are copied directly; numeric codes and
                                    // years are turned into text with ToString, and operation
                                    // type, condition and restriction are mapped by their integer
                                    // values.
                                    TNFeInfNFeDetProdVeicProd Veiculo = new TNFeInfNFeDetProdVeicProd();
                                    Veiculo.tpOp = (TNFeInfNFeDetProdVeicProdTpOp)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetProdVeicProdTpOp), ((int)prod.ItemEspecificoVeiculo.TipoOperacao).ToString());
                                    Veiculo.chassi = prod.ItemEspecificoVeiculo.Chassi;
                                    Veiculo.cCor = prod.ItemEspecificoVeiculo.CodigoCorMontadora.ToString();
                                    Veiculo.xCor = prod.ItemEspecificoVeiculo.DescricaoCor;
                                    Veiculo.pot = prod.ItemEspecificoVeiculo.PotenciaMotor;
                                    Veiculo.cilin = prod.ItemEspecificoVeiculo.Cilindradas;
                                    Veiculo.pesoL = prod.ItemEspecificoVeiculo.PesoLiquido;
                                    Veiculo.pesoB = prod.ItemEspecificoVeiculo.PesoBruto;
                                    Veiculo.nSerie = prod.ItemEspecificoVeiculo.NumeroSerie;
                                    Veiculo.tpComb = prod.ItemEspecificoVeiculo.TipoCombustivel;
                                    Veiculo.nMotor = prod.ItemEspecificoVeiculo.NumeroMotor;
                                    Veiculo.CMT = prod.ItemEspecificoVeiculo.CapacidadeMaximaTracao;
                                    Veiculo.dist = prod.ItemEspecificoVeiculo.DistanciaEntreEixos;
                                    Veiculo.anoMod = prod.ItemEspecificoVeiculo.AnoModelo.ToString();
                                    Veiculo.anoFab = prod.ItemEspecificoVeiculo.AnoFabricacao.ToString();
                                    Veiculo.tpPint = prod.ItemEspecificoVeiculo.TipoPintura;
                                    Veiculo.tpVeic = prod.ItemEspecificoVeiculo.TipoVeiculo;
                                    Veiculo.espVeic = prod.ItemEspecificoVeiculo.EspecieVeiculo.ToString();
                                    // The chassis condition maps to a single letter: NORMAL gives
                                    // R and every other value gives N.
                                    if (prod.ItemEspecificoVeiculo.CondicaoDoVinChassi == NFeManager.Integracao.Models.Enums.enumCondicaoChassiVIM.NORMAL)
                                        Veiculo.VIN = TNFeInfNFeDetProdVeicProdVIN.R;
                                    else
                                        Veiculo.VIN = TNFeInfNFeDetProdVeicProdVIN.N;
                                    Veiculo.condVeic = (TNFeInfNFeDetProdVeicProdCondVeic)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetProdVeicProdCondVeic), ((int)prod.ItemEspecificoVeiculo.CondicaoDoVeiculo).ToString());
                                    Veiculo.cMod = prod.ItemEspecificoVeiculo.CodigoMarcaModelo.ToString();
                                    Veiculo.cCorDENATRAN = prod.ItemEspecificoVeiculo.CodigoCorDenatran.ToString();
                                    Veiculo.lota = prod.ItemEspecificoVeiculo.CapacidadeMaxima.ToString();
                                    Veiculo.tpRest = (TNFeInfNFeDetProdVeicProdTpRest)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetProdVeicProdTpRest), ((int)prod.ItemEspecificoVeiculo.Resticao).ToString());

                                    // det.Items is an object array shared by the three
                                    // specific-item kinds, so the single vehicle is wrapped in a
                                    // one-element array.
                                    List<TNFeInfNFeDetProdVeicProd> veiculosNovos = new List<TNFeInfNFeDetProdVeicProd>();
                                    veiculosNovos.Add(Veiculo);

                                    det.Items = veiculosNovos.ToArray();
                                }
                            }
                            break;
                        #endregion

                        #region Medicamentos

                        case enumItemEspecifico.Medicamentos:
                            {
                                if (prod.ItemEspecificoMedicamento != null)
                                {
                                    // Each medicine lot becomes one entry with lot number,
                                    // quantity, fabrication and expiry dates (yyyy-MM-dd) and
                                    // maximum price. An empty request list gives an empty array.
                                    List<TNFeInfNFeDetProdMed> Medicamentos = new List<TNFeInfNFeDetProdMed>();
                                    foreach (NFeManager.Integracao.Models.ItemEspecificoMedicamentos med in prod.ItemEspecificoMedicamento)
                                    {
                                        TNFeInfNFeDetProdMed Medicamento = new TNFeInfNFeDetProdMed();
                                        Medicamento.nLote = med.NumeroLote;
                                        Medicamento.qLote = med.QuantidadeProdutoNoLote.DecimalToStringNFeSafe(2);
                                        Medicamento.dFab = med.DataFabricacao.ToString("yyyy-MM-dd");
                                        Medicamento.dVal = med.DataValidade.ToString("yyyy-MM-dd");
                                        Medicamento.vPMC = med.PrecoMaximoConsumidor.DecimalToStringNFeSafe(2);
                                        Medicamentos.Add(Medicamento);
                                    }
                                    det.Items = Medicamentos.ToArray();
                                }
                            }
                            break;
                        #endregion

                        #region Armamentos

                        case enumItemEspecifico.Armamentos:
                            {
                                if (prod.ItemEspecificoArma != null)
                                {
                                    // Each weapon becomes one entry. Its type is mapped by the
                                    // integer value of TipoArma, and serial numbers and
                                    // description are copied directly.
                                    List<TNFeInfNFeDetProdArma> Armas = new List<TNFeInfNFeDetProdArma>();
                                    foreach (NFeManager.Integracao.Models.ItemEspecificoArmamentos arm in prod.ItemEspecificoArma)
                                    {
                                        TNFeInfNFeDetProdArma Arma = new TNFeInfNFeDetProdArma();
                                        Arma.tpArma = (TNFeInfNFeDetProdArmaTpArma)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetProdArmaTpArma), ((int)arm.TipoArma).ToString());
                                        Arma.nSerie = arm.NumeroSerieArma;
                                        Arma.nCano = arm.NumeroSerieCano;
                                        Arma.descr = arm.DescricaoCompletaArma;
                                        Armas.Add(Arma);
                                    }
                                    det.Items = Armas.ToArray();
                                }
                            }
                            break;
                        #endregion
                    }
                }
                #endregion

                #endregion

                #region TNFeInfNFeDetImposto
                // imp collects every tax group for the item. The approximate total tax is
                // formatted with one extra true flag.
                TNFeInfNFeDetImposto imp = new TNFeInfNFeDetImposto();
                imp.vTotTrib = prod.ValorTotalTributos.DecimalToStringNFeSafe(2, true);
                // ICMS, IPI, II and ISSQN are added to this list and end up in imp.Items in the
                // order added. PIS, COFINS, COFINSST and ICMSUFDest go to their own properties
                // instead.
                List<object> impItems = new List<object>();

                #region TNFeInfNFeDetImpostoICMS
                // The wrapper holds exactly one ICMS variant, picked below by CST_CSOSN.
                TNFeInfNFeDetImpostoICMS icms = new TNFeInfNFeDetImpostoICMS();

                // ICMS is produced only for products. For a product, the wrapper is added to
                // impItems even when prod.ICMS is null or its code matches no case, and then
                // icms.Item stays unset.
                if (prod.TipoItem_ProdutoOuServico == enumTipoItem.Produto)
                {
                    if (prod.ICMS != null)
                    {
                        // Every case builds its own class, sets orig from the integer value of
                        // Origem and fixes the CST or CSOSN member for that case; only the amounts
                        // come from the request.
                        switch (prod.ICMS.CST_CSOSN)
                        {
                            #region CST 00

                            // CST 00 writes only the modality, base, rate and value of the ICMS on
                            // the operation itself.
                            case enumImpostosICMSCST_CSOSN.Trib00:
                                {
                                    TNFeInfNFeDetImpostoICMSICMS00 icms00 = new TNFeInfNFeDetImpostoICMSICMS00();
                                    icms00.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());
                                    icms00.CST = TNFeInfNFeDetImpostoICMSICMS00CST.Item00;
                                    icms00.modBC = (TNFeInfNFeDetImpostoICMSICMS00ModBC)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS00ModBC), ((int)prod.ICMS.ModalidadeBaseCalculoICMS).ToString());
                                    icms00.vBC = prod.ICMS.BaseICMS.DecimalToStringNFeSafe(2, false, false);
                                    icms00.pICMS = prod.ICMS.AliquotaICMS.DecimalToStringNFeSafe(4, false, false);
                                    icms00.vICMS = prod.ICMS.ValorICMS.DecimalToStringNFeSafe(2, false, false);
                                    icms.Item = icms00;
                                }
                                break;

                            #endregion

                            #region CST 10

                            // CST 10 writes the operation's own ICMS plus the substitution block:
                            // modality, MVA, base reduction, base, rate and value.
                            case enumImpostosICMSCST_CSOSN.Trib10:
                                {
                                    TNFeInfNFeDetImpostoICMSICMS10 icms10 = new TNFeInfNFeDetImpostoICMSICMS10();
                                    icms10.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());
                                    icms10.CST = TNFeInfNFeDetImpostoICMSICMS10CST.Item10;
                                    icms10.modBC = (TNFeInfNFeDetImpostoICMSICMS10ModBC)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS10ModBC), ((int)prod.ICMS.ModalidadeBaseCalculoICMS).ToString());
                                    icms10.vBC = prod.ICMS.BaseICMS.DecimalToStringNFeSafe(2, false, false);
                                    icms10.pICMS = prod.ICMS.AliquotaICMS.DecimalToStringNFeSafe(4, false, false);
                                    icms10.vICMS = prod.ICMS.ValorICMS.DecimalToStringNFeSafe(2, false, false);
                                    icms10.modBCST = (TNFeInfNFeDetImpostoICMSICMS10ModBCST)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS10ModBCST), ((int)prod.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                    icms10.pMVAST = prod.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe(4, true);
                                    icms10.pRedBCST = prod.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe(4, true);
                                    icms10.vBCST = prod.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    icms10.pICMSST = prod.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe(4, false, false);
                                    icms10.vICMSST = prod.ICMS.ST_ValorICMS.DecimalToStringNFeSafe(2, false, false);
                                    icms.Item = icms10;
                                }
                                break;

                            #endregion

                            #region CST 20

                            // CST 20 adds the base-reduction percentage to the own-operation
                            // fields and can carry an exemption.
                            case enumImpostosICMSCST_CSOSN.Trib20:
                                {
                                    TNFeInfNFeDetImpostoICMSICMS20 icms20 = new TNFeInfNFeDetImpostoICMSICMS20();
                                    icms20.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());
                                    icms20.CST = TNFeInfNFeDetImpostoICMSICMS20CST.Item20;
                                    icms20.modBC = (TNFeInfNFeDetImpostoICMSICMS20ModBC)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS20ModBC), ((int)prod.ICMS.ModalidadeBaseCalculoICMS).ToString());
                                    icms20.pRedBC = prod.ICMS.PercentualReducaoICMS.DecimalToStringNFeSafe(2, false, false);
                                    icms20.vBC = prod.ICMS.BaseICMS.DecimalToStringNFeSafe(2, false, false);
                                    icms20.pICMS = prod.ICMS.AliquotaICMS.DecimalToStringNFeSafe(4, false, false);
                                    icms20.vICMS = prod.ICMS.ValorICMS.DecimalToStringNFeSafe(2, false, false);
                                    // The exemption reason and amount are written only when
                                    // ValorICMSDesonerado is positive. motDesICMSSpecified is set
                                    // together with motDesICMS, because the generated class uses
                                    // that flag to decide whether the reason is emitted.
                                    if (prod.ICMS.ValorICMSDesonerado > 0)
                                    {
                                        icms20.motDesICMSSpecified = true;
                                        icms20.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS20MotDesICMS)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS20MotDesICMS), ((int)prod.ICMS.MotivoDesoneracaoICMS).ToString());
                                        icms20.vICMSDeson = prod.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe(2, false, false);
                                    }
                                    icms.Item = icms20;
                                }
                                break;

                            #endregion

                            #region CST 30

                            // CST 30 has no own-operation base or value; it writes only the
                            // substitution fields and an optional exemption.
                            case enumImpostosICMSCST_CSOSN.Trib30:
                                {
                                    TNFeInfNFeDetImpostoICMSICMS30 icms30 = new TNFeInfNFeDetImpostoICMSICMS30();
                                    icms30.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());
                                    icms30.CST = TNFeInfNFeDetImpostoICMSICMS30CST.Item30;
                                    icms30.modBCST = (TNFeInfNFeDetImpostoICMSICMS30ModBCST)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS30ModBCST), ((int)prod.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                    icms30.pMVAST = prod.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe(4, true);
                                    icms30.pRedBCST = prod.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe(4, true);
                                    icms30.vBCST = prod.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    icms30.pICMSST = prod.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe(4, false, false);
                                    icms30.vICMSST = prod.ICMS.ST_ValorICMS.DecimalToStringNFeSafe(2, false, false);

                                    // Same exemption rule as CST 20: it needs a positive exempted
                                    // amount, and the Specified flag goes with the reason.
                                    if (prod.ICMS.ValorICMSDesonerado > 0)
                                    {
                                        icms30.motDesICMSSpecified = true;
                                        icms30.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS30MotDesICMS)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS30MotDesICMS), ((int)prod.ICMS.MotivoDesoneracaoICMS).ToString());
                                        icms30.vICMSDeson = prod.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe(2, false, false);
                                    }
                                    icms.Item = icms30;
                                }
                                break;

                            #endregion

                            #region CST 40

                            // Three codes share one class with no amounts. The inner if picks the
                            // member: Trib40 gives Item40, Trib41 gives Item41, and the only
                            // remaining case, Trib50, gives Item50.
                            case enumImpostosICMSCST_CSOSN.Trib40:
                            case enumImpostosICMSCST_CSOSN.Trib41:
                            case enumImpostosICMSCST_CSOSN.Trib50:
                                {
                                    TNFeInfNFeDetImpostoICMSICMS40 icms40 = new TNFeInfNFeDetImpostoICMSICMS40();
                                    icms40.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());

                                    if (prod.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib40)
                                        icms40.CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item40;
                                    else if (prod.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib41)
                                        icms40.CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item41;
                                    else
                                        icms40.CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item50;

                                    // An exemption is the only value these three codes can carry,
                                    // written only when positive.
                                    if (prod.ICMS.ValorICMSDesonerado > 0)
                                    {
                                        icms40.motDesICMSSpecified = true;
                                        icms40.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS40MotDesICMS)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS40MotDesICMS), ((int)prod.ICMS.MotivoDesoneracaoICMS).ToString());
                                        icms40.vICMSDeson = prod.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe(2, false, false);
                                    }
                                    icms.Item = icms40;
                                }
                                break;

                            #endregion

                            #region CST 51

                            // CST 51 writes the deferral fields: operation ICMS, deferral
                            // percentage and deferred amount, plus base, rate and final value.
                            case enumImpostosICMSCST_CSOSN.Trib51:
                                {
                                    TNFeInfNFeDetImpostoICMSICMS51 icms51 = new TNFeInfNFeDetImpostoICMSICMS51();
                                    icms51.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());
                                    icms51.CST = TNFeInfNFeDetImpostoICMSICMS51CST.Item51;
                                    icms51.modBC = (TNFeInfNFeDetImpostoICMSICMS51ModBC)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS51ModBC), ((int)prod.ICMS.ModalidadeBaseCalculoICMS).ToString());
                                    icms51.vBC = prod.ICMS.BaseICMS.DecimalToStringNFeSafe(2, true);
                                    icms51.pICMS = prod.ICMS.AliquotaICMS.DecimalToStringNFeSafe(4, true);
                                    icms51.vICMSOp = prod.ICMS.Diferimento_ValorICMSOperacao.DecimalToStringNFeSafe(2, true);
                                    icms51.pDif = prod.ICMS.Diferimento_Percentual.DecimalToStringNFeSafe(4, true, true);
                                    icms51.vICMSDif = prod.ICMS.Diferimento_ValorICMSDiferido.DecimalToStringNFeSafe(2, true);
                                    icms51.vICMS = prod.ICMS.ValorICMS.DecimalToStringNFeSafe(2, true);
                                    icms.Item = icms51;
                                }
                                break;

                            #endregion

                            #region CST 60

                            // CST 60 writes the retained base and retained value only when the
                            // retained base is positive. A zero base leaves both out, even if a
                            // retained value was supplied.
                            case enumImpostosICMSCST_CSOSN.Trib60:
                                {
                                    TNFeInfNFeDetImpostoICMSICMS60 icms60 = new TNFeInfNFeDetImpostoICMSICMS60();
                                    icms60.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());
                                    icms60.CST = TNFeInfNFeDetImpostoICMSICMS60CST.Item60;
                                    if (prod.ICMS.ST_BaseCalculoRetido > 0)
                                    {
                                        icms60.vBCSTRet = prod.ICMS.ST_BaseCalculoRetido.DecimalToStringNFeSafe(2, false, false);
                                        icms60.vICMSSTRet = prod.ICMS.ST_ValorICMSRetido.DecimalToStringNFeSafe(2, false, false);
                                    }
                                    icms.Item = icms60;
                                }
                                break;

                            #endregion

                            #region CST 70

                            // CST 70 combines base reduction, own ICMS and the substitution block,
                            // and can carry an exemption.
                            case enumImpostosICMSCST_CSOSN.Trib70:
                                {
                                    TNFeInfNFeDetImpostoICMSICMS70 icms70 = new TNFeInfNFeDetImpostoICMSICMS70();
                                    icms70.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());
                                    icms70.CST = TNFeInfNFeDetImpostoICMSICMS70CST.Item70;
                                    icms70.modBC = (TNFeInfNFeDetImpostoICMSICMS70ModBC)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS70ModBC), ((int)prod.ICMS.ModalidadeBaseCalculoICMS).ToString());
                                    icms70.pRedBC = prod.ICMS.PercentualReducaoICMS.DecimalToStringNFeSafe(4, false, false);
                                    icms70.vBC = prod.ICMS.BaseICMS.DecimalToStringNFeSafe(2, false, false);
                                    icms70.pICMS = prod.ICMS.AliquotaICMS.DecimalToStringNFeSafe(4, false, false);
                                    icms70.vICMS = prod.ICMS.ValorICMS.DecimalToStringNFeSafe(2, false, false);
                                    icms70.modBCST = (TNFeInfNFeDetImpostoICMSICMS70ModBCST)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS70ModBCST), ((int)prod.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                    icms70.pMVAST = prod.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe(4, true);
                                    icms70.pRedBCST = prod.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe(4, true);
                                    icms70.vBCST = prod.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    icms70.pICMSST = prod.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe(4, false, false);
                                    icms70.vICMSST = prod.ICMS.ST_ValorICMS.DecimalToStringNFeSafe(2, false, false);
                                    if (prod.ICMS.ValorICMSDesonerado > 0)
                                    {
                                        icms70.motDesICMSSpecified = true;
                                        icms70.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS70MotDesICMS)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS70MotDesICMS), ((int)prod.ICMS.MotivoDesoneracaoICMS).ToString());
                                        icms70.vICMSDeson = prod.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe(2, false, false);
                                    }
                                    icms.Item = icms70;
                                }
                                break;

                            #endregion

                            #region CST 90

                            // CST 90 writes the same field set as CST 70, including the optional
                            // exemption.
                            case enumImpostosICMSCST_CSOSN.Trib90:
                                {
                                    TNFeInfNFeDetImpostoICMSICMS90 icms90 = new TNFeInfNFeDetImpostoICMSICMS90();
                                    icms90.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());
                                    icms90.CST = TNFeInfNFeDetImpostoICMSICMS90CST.Item90;
                                    icms90.modBC = (TNFeInfNFeDetImpostoICMSICMS90ModBC)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS90ModBC), ((int)prod.ICMS.ModalidadeBaseCalculoICMS).ToString());
                                    icms90.pRedBC = prod.ICMS.PercentualReducaoICMS.DecimalToStringNFeSafe(4, false, false);
                                    icms90.vBC = prod.ICMS.BaseICMS.DecimalToStringNFeSafe(2, false, false);
                                    icms90.pICMS = prod.ICMS.AliquotaICMS.DecimalToStringNFeSafe(4, false, false);
                                    icms90.vICMS = prod.ICMS.ValorICMS.DecimalToStringNFeSafe(2, false, false);
                                    icms90.modBCST = (TNFeInfNFeDetImpostoICMSICMS90ModBCST)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS90ModBCST), ((int)prod.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                    icms90.pMVAST = prod.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe(4, true);
                                    icms90.pRedBCST = prod.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe(4, true);
                                    icms90.vBCST = prod.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    icms90.pICMSST = prod.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe(4, false, false);
                                    icms90.vICMSST = prod.ICMS.ST_ValorICMS.DecimalToStringNFeSafe(2, false, false);
                                    if (prod.ICMS.ValorICMSDesonerado > 0)
                                    {
                                        icms90.motDesICMSSpecified = true;
                                        icms90.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS90MotDesICMS)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS90MotDesICMS), ((int)prod.ICMS.MotivoDesoneracaoICMS).ToString());
                                        icms90.vICMSDeson = prod.ICMS.ValorICMSDesonerado.DecimalToStringNFeSafe(2, false, false);
                                    }
                                    icms.Item = icms90;
                                }
                                break;
                            #endregion

                            #region CSOSN 101

                            // CSOSN 101 writes only origin, code, credit rate and credit value.
                            case enumImpostosICMSCST_CSOSN.Trib101:
                                {
                                    TNFeInfNFeDetImpostoICMSICMSSN101 icmssn101 = new TNFeInfNFeDetImpostoICMSICMSSN101();
                                    icmssn101.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());
                                    icmssn101.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN101CSOSN.Item101;
                                    icmssn101.pCredSN = prod.ICMS.Simples_AliquotaCalculoCredito.DecimalToStringNFeSafe(4, true);
                                    icmssn101.vCredICMSSN = prod.ICMS.Simples_ValorCreditoICMSAproveitavel.DecimalToStringNFeSafe(2, true);
                                    icms.Item = icmssn101;
                                }
                                break;

                            #endregion

                            #region CSOSN 102

                            // Four codes share a class with no amounts. The inner chain maps 102,
                            // 103 and 300 to their own members and Trib400, the last case, to
                            // Item400.
                            case enumImpostosICMSCST_CSOSN.Trib102:
                            case enumImpostosICMSCST_CSOSN.Trib103:
                            case enumImpostosICMSCST_CSOSN.Trib300:
                            case enumImpostosICMSCST_CSOSN.Trib400:
                                {
                                    TNFeInfNFeDetImpostoICMSICMSSN102 icmssn102 = new TNFeInfNFeDetImpostoICMSICMSSN102();
                                    icmssn102.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());
                                    if (prod.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib102)
                                        icmssn102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item102;
                                    else if (prod.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib103)
                                        icmssn102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item103;
                                    else if (prod.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib300)
                                        icmssn102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item300;
                                    else
                                        icmssn102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item400;
                                    icms.Item = icmssn102;
                                }
                                break;
                            #endregion

                            #region CSOSN 201

                            // CSOSN 201 writes the substitution block and the credit rate and
                            // value.
                            case enumImpostosICMSCST_CSOSN.Trib201:
                                {
                                    TNFeInfNFeDetImpostoICMSICMSSN201 icmssn201 = new TNFeInfNFeDetImpostoICMSICMSSN201();
                                    icmssn201.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());
                                    icmssn201.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN201CSOSN.Item201;
                                    icmssn201.modBCST = (TNFeInfNFeDetImpostoICMSICMSSN201ModBCST)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN201ModBCST), ((int)prod.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                    icmssn201.pMVAST = prod.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe(4, true);
                                    icmssn201.pRedBCST = prod.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe(4, true);
                                    icmssn201.vBCST = prod.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    icmssn201.pICMSST = prod.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe(4, false, false);
                                    icmssn201.vICMSST = prod.ICMS.ST_ValorICMS.DecimalToStringNFeSafe(2, false, false);
                                    icmssn201.pCredSN = prod.ICMS.Simples_AliquotaCalculoCredito.DecimalToStringNFeSafe(4, true);
                                    icmssn201.vCredICMSSN = prod.ICMS.Simples_ValorCreditoICMSAproveitavel.DecimalToStringNFeSafe(2, true);
                                    icms.Item = icmssn201;
                                }
                                break;
                            #endregion

                            #region CSOSN 202

                            // 202 and 203 share one class with the substitution block but no
                            // credit fields; Trib203 is the else branch.
                            case enumImpostosICMSCST_CSOSN.Trib202:
                            case enumImpostosICMSCST_CSOSN.Trib203:
                                {
                                    TNFeInfNFeDetImpostoICMSICMSSN202 icmssn202 = new TNFeInfNFeDetImpostoICMSICMSSN202();
                                    icmssn202.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());
                                    if (prod.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib202)
                                        icmssn202.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN202CSOSN.Item202;
                                    else
                                        icmssn202.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN202CSOSN.Item203;
                                    icmssn202.modBCST = (TNFeInfNFeDetImpostoICMSICMSSN202ModBCST)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN202ModBCST), ((int)prod.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                    icmssn202.pMVAST = prod.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe(4, true);
                                    icmssn202.pRedBCST = prod.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe(4, true);
                                    icmssn202.vBCST = prod.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    icmssn202.pICMSST = prod.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe(4, false, false);
                                    icmssn202.vICMSST = prod.ICMS.ST_ValorICMS.DecimalToStringNFeSafe(2, false, false);
                                    icms.Item = icmssn202;
                                }
                                break;
                            #endregion

                            #region CSOSN 500

                            // CSOSN 500 writes retained values only when the retained base is
                            // positive, the same rule as CST 60.
                            case enumImpostosICMSCST_CSOSN.Trib500:
                                {
                                    TNFeInfNFeDetImpostoICMSICMSSN500 icmssn500 = new TNFeInfNFeDetImpostoICMSICMSSN500();
                                    icmssn500.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());
                                    icmssn500.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN500CSOSN.Item500;
                                    if (prod.ICMS.ST_BaseCalculoRetido > 0)
                                    {
                                        icmssn500.vBCSTRet = prod.ICMS.ST_BaseCalculoRetido.DecimalToStringNFeSafe(2, false, false);
                                        icmssn500.vICMSSTRet = prod.ICMS.ST_ValorICMSRetido.DecimalToStringNFeSafe(2, false, false);
                                    }
                                    icms.Item = icmssn500;
                                }
                                break;
                            #endregion

                            #region CSOSN 900

                            case enumImpostosICMSCST_CSOSN.Trib900:
                                {
                                    TNFeInfNFeDetImpostoICMSICMSSN900 icmssn900 = new TNFeInfNFeDetImpostoICMSICMSSN900();
                                    icmssn900.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)prod.ICMS.Origem).ToString());
                                    icmssn900.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN900CSOSN.Item900;
                                    // The own-operation block is written when either the base or
                                    // the value is positive. With both zero, only the substitution
                                    // fields and the optional credit remain.
                                    if (prod.ICMS.BaseICMS > 0 || prod.ICMS.ValorICMS > 0)
                                    {
                                        icmssn900.modBC = (TNFeInfNFeDetImpostoICMSICMSSN900ModBC)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN900ModBC), ((int)prod.ICMS.ModalidadeBaseCalculoICMS).ToString());
                                        icmssn900.pRedBC = prod.ICMS.PercentualReducaoICMS.DecimalToStringNFeSafe(2, false, false);
                                        icmssn900.vBC = prod.ICMS.BaseICMS.DecimalToStringNFeSafe(2, false, false);
                                        icmssn900.pICMS = prod.ICMS.AliquotaICMS.DecimalToStringNFeSafe(4, false, false);
                                        icmssn900.vICMS = prod.ICMS.ValorICMS.DecimalToStringNFeSafe(2, false, false);
                                    }
                                    icmssn900.modBCST = (TNFeInfNFeDetImpostoICMSICMSSN900ModBCST)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN900ModBCST), ((int)prod.ICMS.ST_ModalidadeBaseCalculoICMS).ToString());
                                    icmssn900.pMVAST = prod.ICMS.ST_PercentualMVA.DecimalToStringNFeSafe(4, true);
                                    icmssn900.pRedBCST = prod.ICMS.ST_ReducaoBC.DecimalToStringNFeSafe(4, true);
                                    icmssn900.vBCST = prod.ICMS.ST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    icmssn900.pICMSST = prod.ICMS.ST_AliquotaICMS.DecimalToStringNFeSafe(4, false, false);
                                    icmssn900.vICMSST = prod.ICMS.ST_ValorICMS.DecimalToStringNFeSafe(2, true);
                                    // The credit pair is written only when the credit rate is
                                    // positive; a credit value given with a zero rate is not
                                    // written.
                                    if (prod.ICMS.Simples_AliquotaCalculoCredito > 0)
                                    {
                                        icmssn900.pCredSN = prod.ICMS.Simples_AliquotaCalculoCredito.DecimalToStringNFeSafe(4, true);
                                        icmssn900.vCredICMSSN = prod.ICMS.Simples_ValorCreditoICMSAproveitavel.DecimalToStringNFeSafe(2, true);
                                    }
                                    icms.Item = icmssn900;
                                }
                                break;
                            #endregion
                        }
                    }
                    // Added for every product, inside the product check but outside the prod.ICMS
                    // null check.
                    impItems.Add(icms);
                }
                #endregion

                #region TNFeInfNFeDetImpostoICMSUFDest - DIFAL

                // The destination-state sharing group is built only for products that carry DIFAL
                // data.
                if (prod.TipoItem_ProdutoOuServico == enumTipoItem.Produto)
                {
                    if(prod.DIFAL != null)
                    {
                        TNFeInfNFeDetImpostoICMSUFDest icmsufdest = new TNFeInfNFeDetImpostoICMSUFDest();
                        icmsufdest.vBCUFDest = prod.DIFAL.BaseICMS_UFDestino.DecimalToStringNFeSafe(2);
                        icmsufdest.pFCPUFDest = prod.DIFAL.PercFCP_UFDestino.DecimalToStringNFeSafe(4);
                        icmsufdest.pICMSUFDest = prod.DIFAL.AliquotaInterna_UFDestino.DecimalToStringNFeSafe(4);
                        // Despite the local's name, this holds AliquotaInterestadual. Exactly 4
                        // gives Item400, exactly 7 gives Item700, and every other value, whether
                        // 12, 18 or 0, falls through to Item1200.
                        decimal aliqInterna = prod.DIFAL.AliquotaInterestadual;
                        if (aliqInterna == 4)
                            icmsufdest.pICMSInter = TNFeInfNFeDetImpostoICMSUFDestPICMSInter.Item400;
                        else if (aliqInterna == 7)
                            icmsufdest.pICMSInter = TNFeInfNFeDetImpostoICMSUFDestPICMSInter.Item700;
                        else
                            icmsufdest.pICMSInter = TNFeInfNFeDetImpostoICMSUFDestPICMSInter.Item1200;

                        icmsufdest.pICMSInterPart = prod.DIFAL.PercentualPartilha.DecimalToStringNFeSafe(4);
                        icmsufdest.vFCPUFDest = prod.DIFAL.ValorICMSFCP_UFDestino.DecimalToStringNFeSafe(2);
                        icmsufdest.vICMSUFDest = prod.DIFAL.ValorICMS_UFDestino.DecimalToStringNFeSafe(2);
                        icmsufdest.vICMSUFRemet = prod.DIFAL.ValorICMS_UFOrigem.DecimalToStringNFeSafe(2);
                        // Set on its own property rather than added to impItems.
                        imp.ICMSUFDest = icmsufdest;
                    }
                }

                #endregion

                #region TNFeInfNFeDetImpostoIPI
                if (prod.TipoItem_ProdutoOuServico == enumTipoItem.Produto)
                {
                    if (prod.IPI != null)
                    {
                        // The IPI header fields (class, producer CNPJ, seal code) are copied
                        // directly before the CST decides the body.
                        TIpi ipi = new TIpi();
                        ipi.clEnq = prod.IPI.ClasseEnquadramento;
                        ipi.CNPJProd = prod.IPI.CNPJProdutorExprotacao;
                        ipi.cSelo = prod.IPI.CodigoSelo;
                        // The seal quantity is written only when it is positive.
                        if (prod.IPI.QuantidadeSelo > 0)
                            ipi.qSelo = prod.IPI.QuantidadeSelo.IntToStringSafe(true);
                        // A zero code becomes "999". Any other code is zero-padded to three
                        // digits, so 12 becomes "012", while a code above 999 keeps all its
                        // digits.
                        if (prod.IPI.CodigoEnquadramento == 0)
                            ipi.cEnq = "999";
                        else
                            ipi.cEnq = prod.IPI.CodigoEnquadramento.ToString("000");

                        // The CST chooses between the taxed body (00, 49, 50, 99) and the
                        // non-taxed body (01–05, 51–55). A code matching neither leaves ipi.Item
                        // unset, but ipi is still added to impItems.
                        switch (prod.IPI.CST)
                        {
                            case enumImpostosIPI.Trib00:
                            case enumImpostosIPI.Trib49:
                            case enumImpostosIPI.Trib50:
                            case enumImpostosIPI.Trib99:
                                {
                                    TIpiIPITrib ipiTrib = new TIpiIPITrib();
                                    if (prod.IPI.CST == enumImpostosIPI.Trib00)
                                        ipiTrib.CST = TIpiIPITribCST.Item00;
                                    else if (prod.IPI.CST == enumImpostosIPI.Trib49)
                                        ipiTrib.CST = TIpiIPITribCST.Item49;
                                    else if (prod.IPI.CST == enumImpostosIPI.Trib50)
                                        ipiTrib.CST = TIpiIPITribCST.Item50;
                                    else
                                        ipiTrib.CST = TIpiIPITribCST.Item99;

                                    // ItemsElementName[i] names the meaning of Items[i], so the
                                    // two lists are always filled in step and converted together.
                                    List<ItemsChoiceType> itensNome = new List<ItemsChoiceType>();
                                    List<string> itensValor = new List<string>();
                                    // A positive quantity selects the per-unit pair qUnid and
                                    // vUnid; zero or a negative quantity selects vBC and pIPI. For
                                    // example, QuantidadeIPI 10 gives names [qUnid, vUnid] and
                                    // values [quantity, unit value], and vBC is not written.
                                    if (prod.IPI.QuantidadeIPI > 0)
                                    {
                                        itensNome.Add(ItemsChoiceType.qUnid);
                                        itensValor.Add(prod.IPI.QuantidadeIPI.DecimalToStringNFeSafe(4));

                                        itensNome.Add(ItemsChoiceType.vUnid);
                                        itensValor.Add(prod.IPI.ValorPorUnidadeIPI.DecimalToStringNFeSafe(4));

                                        ipiTrib.ItemsElementName = itensNome.ToArray();
                                        ipiTrib.Items = itensValor.ToArray();
                                    }
                                    else
                                    {
                                        itensNome.Add(ItemsChoiceType.vBC);
                                        itensValor.Add(prod.IPI.BaseIPI.DecimalToStringNFeSafe(2));

                                        itensNome.Add(ItemsChoiceType.pIPI);
                                        itensValor.Add(prod.IPI.AliquotaIPI.DecimalToStringNFeSafe(4));

                                        ipiTrib.ItemsElementName = itensNome.ToArray();
                                        ipiTrib.Items = itensValor.ToArray();
                                    }
                                    // The IPI value is written in both shapes, after the pair.
                                    ipiTrib.vIPI = prod.IPI.ValorIPI.DecimalToStringNFeSafe(2);

                                    ipi.Item = ipiTrib;
                                }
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
                                {
                                    TIpiIPINT ipiNT = new TIpiIPINT();
                                    // The chain maps each non-taxed code to its member, and
                                    // Trib55, the last case, falls to the else branch.
                                    if (prod.IPI.CST == enumImpostosIPI.Trib01)
                                        ipiNT.CST = TIpiIPINTCST.Item01;
                                    else if (prod.IPI.CST == enumImpostosIPI.Trib02)
                                        ipiNT.CST = TIpiIPINTCST.Item02;
                                    else if (prod.IPI.CST == enumImpostosIPI.Trib03)
                                        ipiNT.CST = TIpiIPINTCST.Item03;
                                    else if (prod.IPI.CST == enumImpostosIPI.Trib04)
                                        ipiNT.CST = TIpiIPINTCST.Item04;
                                    else if (prod.IPI.CST == enumImpostosIPI.Trib05)
                                        ipiNT.CST = TIpiIPINTCST.Item05;
                                    else if (prod.IPI.CST == enumImpostosIPI.Trib51)
                                        ipiNT.CST = TIpiIPINTCST.Item51;
                                    else if (prod.IPI.CST == enumImpostosIPI.Trib52)
                                        ipiNT.CST = TIpiIPINTCST.Item52;
                                    else if (prod.IPI.CST == enumImpostosIPI.Trib53)
                                        ipiNT.CST = TIpiIPINTCST.Item53;
                                    else if (prod.IPI.CST == enumImpostosIPI.Trib54)
                                        ipiNT.CST = TIpiIPINTCST.Item54;
                                    else
                                        ipiNT.CST = TIpiIPINTCST.Item55;
                                    ipi.Item = ipiNT;
                                }
                                break;
                        }
                        // Added after the switch, so the IPI group always appears in impItems for
                        // a product with IPI data.
                        impItems.Add(ipi);
                    }
                }
                #endregion

                #region TNFeInfNFeDetImpostoII
                // Import tax is written only for products with IImportacao data, with base,
                // customs expenses, II and IOF.
                if (prod.TipoItem_ProdutoOuServico == enumTipoItem.Produto)
                {
                    if (prod.IImportacao != null)
                    {
                        TNFeInfNFeDetImpostoII ii = new TNFeInfNFeDetImpostoII();
                        ii.vBC = prod.IImportacao.BaseII.DecimalToStringNFeSafe(2);
                        ii.vDespAdu = prod.IImportacao.DespesasAduaneiras.DecimalToStringNFeSafe(2);
                        ii.vII = prod.IImportacao.ValorII.DecimalToStringNFeSafe(2);
                        ii.vIOF = prod.IImportacao.ValorIOF.DecimalToStringNFeSafe(2);
                        impItems.Add(ii);
                    }
                }
                #endregion

                #region TNFeInfNFeDetImpostoPIS

                // PIS, unlike ICMS and IPI, is built for both products and services whenever
                // prod.PIS is set.
                if (prod.PIS != null)
                {
                    TNFeInfNFeDetImpostoPIS pis = new TNFeInfNFeDetImpostoPIS();
                    enumImpostosPISCOFINS cstPis = prod.PIS.CST;
                    // The CST picks one of four shapes: rate-based (01, 02), quantity-based (03),
                    // non-taxed (04–09), or other (49–99), which may be either.
                    switch (cstPis)
                    {
                        case enumImpostosPISCOFINS.Trib01:
                        case enumImpostosPISCOFINS.Trib02:
                            {
                                TNFeInfNFeDetImpostoPISPISAliq pisAliq = new TNFeInfNFeDetImpostoPISPISAliq();
                                if (prod.PIS.CST == enumImpostosPISCOFINS.Trib01)
                                    pisAliq.CST = TNFeInfNFeDetImpostoPISPISAliqCST.Item01;
                                else
                                    pisAliq.CST = TNFeInfNFeDetImpostoPISPISAliqCST.Item02;
                                pisAliq.vBC = prod.PIS.BasePIS.DecimalToStringNFeSafe(2);
                                pisAliq.pPIS = prod.PIS.AliquotaPIS.DecimalToStringNFeSafe(4);
                                pisAliq.vPIS = prod.PIS.ValorPIS.DecimalToStringNFeSafe(2);
                                pis.Item = pisAliq;
                            }
                            break;
                        case enumImpostosPISCOFINS.Trib03:
                            {
                                // The quantity shape writes the quantity, the per-unit amount in
                                // currency and the resulting value.
                                TNFeInfNFeDetImpostoPISPISQtde pisQtde = new TNFeInfNFeDetImpostoPISPISQtde();
                                pisQtde.CST = TNFeInfNFeDetImpostoPISPISQtdeCST.Item03;
                                pisQtde.qBCProd = prod.PIS.QuantidadePIS.DecimalToStringNFeSafe(4);
                                pisQtde.vAliqProd = prod.PIS.AliquotaPISReais.DecimalToStringNFeSafe(4);
                                pisQtde.vPIS = prod.PIS.ValorPIS.DecimalToStringNFeSafe(2);
                                pis.Item = pisQtde;
                            }
                            break;

                        case enumImpostosPISCOFINS.Trib04:
                        case enumImpostosPISCOFINS.Trib05:
                        case enumImpostosPISCOFINS.Trib06:
                        case enumImpostosPISCOFINS.Trib07:
                        case enumImpostosPISCOFINS.Trib08:
                        case enumImpostosPISCOFINS.Trib09:
                            {
                                // The non-taxed shape carries only the CST, chosen by the chain
                                // below; Trib09 is the else branch.
                                TNFeInfNFeDetImpostoPISPISNT pisNT = new TNFeInfNFeDetImpostoPISPISNT();
                                if (prod.PIS.CST == enumImpostosPISCOFINS.Trib04)
                                    pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item04;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib05)
                                    pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item05;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib06)
                                    pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item06;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib07)
                                    pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item07;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib08)
                                    pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item08;
                                else
                                    pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item09;
                                pis.Item = pisNT;
                            }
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
                        case enumImpostosPISCOFINS.Trib99:
                        case enumImpostosPISCOFINS.Trib98:

                            {
                                TNFeInfNFeDetImpostoPISPISOutr pisOutr = new TNFeInfNFeDetImpostoPISPISOutr();

                                // Each code maps to the member with the same number; anything
                                // reaching the final else is Trib99.
                                if (prod.PIS.CST == enumImpostosPISCOFINS.Trib49) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item49;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib50) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item50;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib51) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item51;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib52) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item52;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib53) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item53;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib54) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item54;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib55) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item55;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib56) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item56;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib60) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item60;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib61) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item61;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib62) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item62;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib63) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item63;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib64) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item64;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib65) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item65;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib66) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item66;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib67) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item67;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib70) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item70;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib71) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item71;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib72) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item72;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib73) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item73;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib74) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item74;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib75) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item75;
                                else if (prod.PIS.CST == enumImpostosPISCOFINS.Trib98) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item98;
                                else pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item99;

                                List<ItemsChoiceType1> itensNome = new List<ItemsChoiceType1>();
                                List<string> itensValor = new List<string>();

                                // Same quantity-or-rate choice as IPI: a positive QuantidadePIS
                                // writes qBCProd and vAliqProd, otherwise vBC and pPIS. vPIS
                                // follows in either case.
                                if (prod.PIS.QuantidadePIS > 0)
                                {
                                    itensNome.Add(ItemsChoiceType1.qBCProd);
                                    itensValor.Add(prod.PIS.QuantidadePIS.DecimalToStringNFeSafe(4));

                                    itensNome.Add(ItemsChoiceType1.vAliqProd);
                                    itensValor.Add(prod.PIS.AliquotaPISReais.DecimalToStringNFeSafe(4));

                                    pisOutr.ItemsElementName = itensNome.ToArray();
                                    pisOutr.Items = itensValor.ToArray();
                                }
                                else
                                {
                                    itensNome.Add(ItemsChoiceType1.vBC);
                                    itensValor.Add(prod.PIS.BasePIS.DecimalToStringNFeSafe(2));

                                    itensNome.Add(ItemsChoiceType1.pPIS);
                                    itensValor.Add(prod.PIS.AliquotaPIS.DecimalToStringNFeSafe(4));

                                    pisOutr.ItemsElementName = itensNome.ToArray();
                                    pisOutr.Items = itensValor.ToArray();
                                }
                                pisOutr.vPIS = prod.PIS.ValorPIS.DecimalToStringNFeSafe(2);
                                pis.Item = pisOutr;
                            }
                            break;
                    }
                    // pis is set even when the CST matched no case; its Item then stays unset.
                    imp.PIS = pis;
                }
                #endregion

                #region TNFeInfNFeDetImpostoCOFINS
                // COFINS mirrors the PIS mapping case for case, with one addition for CST 05.
                if (prod.COFINS != null)
                {
                    TNFeInfNFeDetImpostoCOFINS cofins = new TNFeInfNFeDetImpostoCOFINS();
                    enumImpostosPISCOFINS cstCofins = prod.COFINS.CST;
                    switch (cstCofins)
                    {
                        case enumImpostosPISCOFINS.Trib01:
                        case enumImpostosPISCOFINS.Trib02:
                            {
                                TNFeInfNFeDetImpostoCOFINSCOFINSAliq cofinsAliq = new TNFeInfNFeDetImpostoCOFINSCOFINSAliq();
                                if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib01)
                                    cofinsAliq.CST = TNFeInfNFeDetImpostoCOFINSCOFINSAliqCST.Item01;
                                else
                                    cofinsAliq.CST = TNFeInfNFeDetImpostoCOFINSCOFINSAliqCST.Item02;
                                cofinsAliq.vBC = prod.COFINS.BaseCOFINS.DecimalToStringNFeSafe(2);
                                cofinsAliq.pCOFINS = prod.COFINS.AliquotaCOFINS.DecimalToStringNFeSafe(4);
                                cofinsAliq.vCOFINS = prod.COFINS.ValorCOFINS.DecimalToStringNFeSafe(2);
                                cofins.Item = cofinsAliq;
                            }
                            break;
                        // The quantity shape writes quantity, per-unit amount and value, as for
                        // PIS.
                        case enumImpostosPISCOFINS.Trib03:
                            {
                                TNFeInfNFeDetImpostoCOFINSCOFINSQtde cofinsQtde = new TNFeInfNFeDetImpostoCOFINSCOFINSQtde();
                                cofinsQtde.CST = TNFeInfNFeDetImpostoCOFINSCOFINSQtdeCST.Item03;
                                cofinsQtde.qBCProd = prod.COFINS.QuantidadeCOFINS.DecimalToStringNFeSafe(4);
                                cofinsQtde.vAliqProd = prod.COFINS.AliquotaCOFINSReais.DecimalToStringNFeSafe(4);
                                cofinsQtde.vCOFINS = prod.COFINS.ValorCOFINS.DecimalToStringNFeSafe(2);
                                cofins.Item = cofinsQtde;
                            }
                            break;

                        case enumImpostosPISCOFINS.Trib04:
                        case enumImpostosPISCOFINS.Trib05:
                        case enumImpostosPISCOFINS.Trib06:
                        case enumImpostosPISCOFINS.Trib07:
                        case enumImpostosPISCOFINS.Trib08:
                        case enumImpostosPISCOFINS.Trib09:
                            {
                                TNFeInfNFeDetImpostoCOFINSCOFINSNT cofinsNT = new TNFeInfNFeDetImpostoCOFINSCOFINSNT();
                                if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib04)
                                    cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item04;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib05)
                                {
                                    // For 05, besides the non-taxed CST, a separate COFINSST group
                                    // is built with the same quantity-or-rate choice and set on
                                    // imp.COFINSST. The PIS block above has no matching step.
                                    cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item05;
                                    TNFeInfNFeDetImpostoCOFINSST cofinsST = new TNFeInfNFeDetImpostoCOFINSST();
                                    List<ItemsChoiceType4> itensNome = new List<ItemsChoiceType4>();
                                    List<string> itensValor = new List<string>();

                                    if (prod.COFINS.QuantidadeCOFINS > 0)
                                    {
                                        itensNome.Add(ItemsChoiceType4.qBCProd);
                                        itensValor.Add(prod.COFINS.QuantidadeCOFINS.DecimalToStringNFeSafe(4));

                                        itensNome.Add(ItemsChoiceType4.vAliqProd);
                                        itensValor.Add(prod.COFINS.AliquotaCOFINSReais.DecimalToStringNFeSafe(4));
                                        cofinsST.ItemsElementName = itensNome.ToArray();
                                        cofinsST.Items = itensValor.ToArray();
                                    }
                                    else
                                    {
                                        itensNome.Add(ItemsChoiceType4.vBC);
                                        itensValor.Add(prod.COFINS.BaseCOFINS.DecimalToStringNFeSafe(2));

                                        itensNome.Add(ItemsChoiceType4.pCOFINS);
                                        itensValor.Add(prod.COFINS.AliquotaCOFINS.DecimalToStringNFeSafe(4));

                                        cofinsST.ItemsElementName = itensNome.ToArray();
                                        cofinsST.Items = itensValor.ToArray();
                                    }
                                    cofinsST.vCOFINS = prod.COFINS.ValorCOFINS.DecimalToStringNFeSafe(2);
                                    imp.COFINSST = cofinsST;
                                }
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib06)
                                    cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item06;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib07)
                                    cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item07;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib08)
                                    cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item08;
                                else
                                    cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item09;
                                cofins.Item = cofinsNT;
                            }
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
                        case enumImpostosPISCOFINS.Trib99:
                        case enumImpostosPISCOFINS.Trib98:
                            {
                                TNFeInfNFeDetImpostoCOFINSCOFINSOutr cofinsOutr = new TNFeInfNFeDetImpostoCOFINSCOFINSOutr();

                                if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib49) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item49;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib50) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item50;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib51) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item51;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib52) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item52;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib53) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item53;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib54) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item54;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib55) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item55;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib56) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item56;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib60) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item60;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib61) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item61;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib62) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item62;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib63) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item63;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib64) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item64;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib65) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item65;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib66) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item66;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib67) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item67;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib70) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item70;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib71) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item71;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib72) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item72;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib73) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item73;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib74) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item74;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib75) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item75;
                                else if (prod.COFINS.CST == enumImpostosPISCOFINS.Trib98) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item98;
                                else cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item99;

                                List<ItemsChoiceType3> itensNome = new List<ItemsChoiceType3>();
                                List<string> itensValor = new List<string>();

                                // Positive QuantidadeCOFINS writes qBCProd and vAliqProd;
                                // otherwise vBC and pCOFINS. vCOFINS follows either way.
                                if (prod.COFINS.QuantidadeCOFINS > 0)
                                {
                                    itensNome.Add(ItemsChoiceType3.qBCProd);
                                    itensValor.Add(prod.COFINS.QuantidadeCOFINS.DecimalToStringNFeSafe(4));

                                    itensNome.Add(ItemsChoiceType3.vAliqProd);
                                    itensValor.Add(prod.COFINS.AliquotaCOFINSReais.DecimalToStringNFeSafe(4));

                                    cofinsOutr.ItemsElementName = itensNome.ToArray();
                                    cofinsOutr.Items = itensValor.ToArray();
                                }
                                else
                                {
                                    itensNome.Add(ItemsChoiceType3.vBC);
                                    itensValor.Add(prod.COFINS.BaseCOFINS.DecimalToStringNFeSafe(2));

                                    itensNome.Add(ItemsChoiceType3.pCOFINS);
                                    itensValor.Add(prod.COFINS.AliquotaCOFINS.DecimalToStringNFeSafe(4));

                                    cofinsOutr.ItemsElementName = itensNome.ToArray();
                                    cofinsOutr.Items = itensValor.ToArray();
                                }
                                cofinsOutr.vCOFINS = prod.COFINS.ValorCOFINS.DecimalToStringNFeSafe(2);
                                cofins.Item = cofinsOutr;
                            }
                            break;
                    }
                    // Assigned even when the CST matched no case, leaving cofins.Item unset.
                    imp.COFINS = cofins;
                }
                #endregion

                #region TNFeInfNFeDetImpostoISSQN

                // ISSQN is written only for items typed as services and only when ISS data exists.
                // Products never get this group, and services never get ICMS, IPI or II.
                if (prod.TipoItem_ProdutoOuServico == enumTipoItem.Servico)
                {
                    if (prod.ISS != null)
                    {
                        // The service-list item and the incentive flag are mapped through getEnum
                        // from their ToString values. The optional deductions, retentions and
                        // discounts use the extra true flag.
                        TNFeInfNFeDetImpostoISSQN issqn = new TNFeInfNFeDetImpostoISSQN()
                        {
                            vBC = prod.ISS.BaseISS.DecimalToStringNFeSafe(2),
                            vAliq = prod.ISS.AliquotaISS.DecimalToStringNFeSafe(4),
                            vISSQN = prod.ISS.ValorISS.DecimalToStringNFeSafe(2),
                            cMunFG = prod.ISS.CodigoMunicipioFatoGerador,
                            cListServ = (TCListServ)API.Controllers.XmlController.getEnum(typeof(TCListServ), prod.ISS.ItemListaServico.ToString()),
                            vDeducao = prod.ISS.ValorDeducaoBaseISS.DecimalToStringNFeSafe(2, true),
                            vOutro = prod.ISS.ValorOutrasRetencoes.DecimalToStringNFeSafe(2, true),
                            vDescIncond = prod.ISS.ValorDescontoIncondicionado.DecimalToStringNFeSafe(2, true),
                            vDescCond = prod.ISS.ValorDescontoCondicionado.DecimalToStringNFeSafe(2, true),
                            vISSRet = prod.ISS.ValorRetencaoISS.DecimalToStringNFeSafe(2, true),
                            cServico = prod.ISS.CodigoServicoPrestado,
                            cMun = prod.ISS.CodigoMunicipioIncidenciaImposto,
                            cPais = prod.ISS.CodigoPaisServidoPrestado.ToString(),
                            nProcesso = prod.ISS.NumeroProcessoJudicialExibilidadeSuspensa,
                            indIncentivo = (TNFeInfNFeDetImpostoISSQNIndIncentivo)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoISSQNIndIncentivo), prod.ISS.IndicadorIncentivoFiscal.ToString())
                        };
                        impItems.Add(issqn);
                    }
                }

                #endregion

                #region TNFeInfNFeDetImpostoDevol

                // Created for every item but attached to the item only when IDevolucao is
                // non-null.
                TNFeInfNFeDetImpostoDevol impDevol = new TNFeInfNFeDetImpostoDevol();

                if (prod.IDevolucao != null)
                {
                    // The returned percentage and the returned IPI value are the only two fields
                    // written.
                    impDevol.pDevol = prod.IDevolucao.PercentualMercadoriaDevolvida.DecimalToStringNFeSafe(2);
                    impDevol.IPI = new TNFeInfNFeDetImpostoDevolIPI() { vIPIDevol = prod.IDevolucao.ValorIPIDevolvido.DecimalToStringNFeSafe(2) };
                }

                #endregion

                // Converting after all groups are added keeps the order ICMS, IPI, II for products
                // and ISSQN for services.
                imp.Items = impItems.ToArray();

                #endregion

                #region TNFeInfNFeDet

                TNFeInfNFeDet FNFeInfNFeDet = new TNFeInfNFeDet();

                // The running counter becomes the item's number attribute.
                FNFeInfNFeDet.nItem = nItem.ToString();
                FNFeInfNFeDet.imposto = imp;
                if (prod.IDevolucao != null)
                    FNFeInfNFeDet.impostoDevol = impDevol;
                FNFeInfNFeDet.infAdProd = prod.InformacoesAdicionais;
                FNFeInfNFeDet.prod = det;
                // The counter is incremented after the add, so each item keeps the number it was
                // given.
                xmlNFDet.Add(FNFeInfNFeDet);
                nItem += 1;
                #endregion
            }
            #endregion
            // In configuration environment "2" the first item's description is replaced with the
            // fixed notice; later items keep theirs. This runs before signing, so the replaced
            // text is part of the signed content.
            if (_config.tpAmb == "2")
            {
                xmlNFDet.FirstOrDefault().prod.xProd = "NOTA FISCAL EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL";
            }
            // Items are attached once, after the environment notice has been applied.
            xmlNF.infNFe.det = xmlNFDet.ToArray();

            #region TNFeInfNFeTotal
            // total is always attached to infNFe, but either of its groups can stay null.
            TNFeInfNFeTotal total = new TNFeInfNFeTotal();
            // With automatic totals, the ICMS totals come from nf.TotalCalculado, while the ISS
            // totals still come from nf.Total. TotalCalculado and its ICMSTotal are dereferenced
            // without null checks on this path.
            if (nf.TotaisCalcularAutomaticamente)
            {
                total.ICMSTot = new TNFeInfNFeTotalICMSTot()
                {
                    vBC = nf.TotalCalculado.ICMSTotal.BaseICMS.DecimalToStringNFeSafe(2),
                    vICMS = nf.TotalCalculado.ICMSTotal.ValorICMS.DecimalToStringNFeSafe(2),
                    vICMSDeson = nf.TotalCalculado.ICMSTotal.ValorICMSDesonerado.DecimalToStringNFeSafe(2),
                    vBCST = nf.TotalCalculado.ICMSTotal.BaseICMSST.DecimalToStringNFeSafe(2),
                    vST = nf.TotalCalculado.ICMSTotal.ValorICMSST.DecimalToStringNFeSafe(2),
                    vProd = nf.TotalCalculado.ICMSTotal.ValorProdutos.DecimalToStringNFeSafe(2),
                    vFrete = nf.TotalCalculado.ICMSTotal.ValorFrete.DecimalToStringNFeSafe(2),
                    vSeg = nf.TotalCalculado.ICMSTotal.ValorSeguro.DecimalToStringNFeSafe(2),
                    vDesc = nf.TotalCalculado.ICMSTotal.ValorDesconto.DecimalToStringNFeSafe(2),
                    vII = nf.TotalCalculado.ICMSTotal.ValorII.DecimalToStringNFeSafe(2),
                    vIPI = nf.TotalCalculado.ICMSTotal.ValorIPI.DecimalToStringNFeSafe(2),
                    vPIS = nf.TotalCalculado.ICMSTotal.ValorPIS.DecimalToStringNFeSafe(2),
                    vCOFINS = nf.TotalCalculado.ICMSTotal.ValorCOFINS.DecimalToStringNFeSafe(2),
                    vOutro = nf.TotalCalculado.ICMSTotal.ValorOutrasDespesas.DecimalToStringNFeSafe(2),
                    vNF = nf.TotalCalculado.ICMSTotal.ValorTotalNFe.DecimalToStringNFeSafe(2),
                    vTotTrib = nf.TotalCalculado.ICMSTotal.ValorAproximadoTributos.DecimalToStringNFeSafe(2),
                    vFCPUFDest = nf.TotalCalculado.ICMSTotal.Difal_ValorFCP_UFDestino.DecimalToStringNFeSafe(2),
                    vICMSUFDest = nf.TotalCalculado.ICMSTotal.Difal_ValorICMS_UFDestino.DecimalToStringNFeSafe(2),
                    vICMSUFRemet = nf.TotalCalculado.ICMSTotal.Difal_ValorICMS_UFOrigem.DecimalToStringNFeSafe(2)
                };

                // ISS totals need both nf.Total and its ISSTotal; if either is null, ISSQNtot
                // stays unset.
                if (nf.Total != null && nf.Total.ISSTotal != null)
                {
                    TNFeInfNFeTotalISSQNtot issTotal = new TNFeInfNFeTotalISSQNtot();
                    issTotal.vServ = nf.Total.ISSTotal.ValorServicos.DecimalToStringNFeSafe(2);
                    issTotal.vBC = nf.Total.ISSTotal.BaseISS.DecimalToStringNFeSafe(2, true);
                    issTotal.vISS = nf.Total.ISSTotal.ValorISS.DecimalToStringNFeSafe(2, true);
                    issTotal.vPIS = nf.Total.ISSTotal.ValorPISSobreServicos.DecimalToStringNFeSafe(2, true);
                    issTotal.vCOFINS = nf.Total.ISSTotal.ValorCOFINSSobreServicos.DecimalToStringNFeSafe(2, true);
                    // The service date is written as yyyy-MM-dd.
                    issTotal.dCompet = nf.Total.ISSTotal.DataPrestacaoServico.ToString("yyyy-MM-dd");
                    issTotal.vDeducao = nf.Total.ISSTotal.ValorDeducao.DecimalToStringNFeSafe(2, true);
                    issTotal.vDescIncond = nf.Total.ISSTotal.ValorDescontoIncondicionado.DecimalToStringNFeSafe(2, true);
                    issTotal.vDescCond = nf.Total.ISSTotal.ValorDescontoCondicionado.DecimalToStringNFeSafe(2, true);
                    issTotal.vISSRet = nf.Total.ISSTotal.ValorRetencaoISS.DecimalToStringNFeSafe(2, true);
                    // The special-regime code is written only when it is non-null, and
                    // cRegTribSpecified is set with it so the value is emitted.
                    if (nf.Total.ISSTotal.CodigoRegimeEspecialTributacao != null)
                    {
                        issTotal.cRegTribSpecified = true;
                        issTotal.cRegTrib = (TNFeInfNFeTotalISSQNtotCRegTrib)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeTotalISSQNtotCRegTrib), ((int)nf.Total.ISSTotal.CodigoRegimeEspecialTributacao).ToString());
                    }
                    total.ISSQNtot = issTotal;
                }
            }
            else
            {
                // On the manual path both groups are optional: a null nf.Total, or a null
                // ICMSTotal, leaves total.ICMSTot null.
                if (nf.Total != null)
                {
                    if (nf.Total.ICMSTotal != null)
                    {
                        total.ICMSTot = new TNFeInfNFeTotalICMSTot()
                        {
                            vBC = nf.Total.ICMSTotal.BaseICMS.DecimalToStringNFeSafe(2),
                            vICMS = nf.Total.ICMSTotal.ValorICMS.DecimalToStringNFeSafe(2),
                            vICMSDeson = nf.Total.ICMSTotal.ValorICMSDesonerado.DecimalToStringNFeSafe(2),
                            vBCST = nf.Total.ICMSTotal.BaseICMSST.DecimalToStringNFeSafe(2),
                            vST = nf.Total.ICMSTotal.ValorICMSST.DecimalToStringNFeSafe(2),
                            vProd = nf.Total.ICMSTotal.ValorProdutos.DecimalToStringNFeSafe(2),
                            vFrete = nf.Total.ICMSTotal.ValorFrete.DecimalToStringNFeSafe(2),
                            vSeg = nf.Total.ICMSTotal.ValorSeguro.DecimalToStringNFeSafe(2),
                            vDesc = nf.Total.ICMSTotal.ValorDesconto.DecimalToStringNFeSafe(2),
                            vII = nf.Total.ICMSTotal.ValorII.DecimalToStringNFeSafe(2),
                            vIPI = nf.Total.ICMSTotal.ValorIPI.DecimalToStringNFeSafe(2),
                            vPIS = nf.Total.ICMSTotal.ValorPIS.DecimalToStringNFeSafe(2),
                            vCOFINS = nf.Total.ICMSTotal.ValorCOFINS.DecimalToStringNFeSafe(2),
                            vOutro = nf.Total.ICMSTotal.ValorOutrasDespesas.DecimalToStringNFeSafe(2),
                            vNF = nf.Total.ICMSTotal.ValorTotalNFe.DecimalToStringNFeSafe(2),
                            vTotTrib = nf.Total.ICMSTotal.ValorAproximadoTributos.DecimalToStringNFeSafe(2),
                            vFCPUFDest = nf.Total.ICMSTotal.Difal_ValorFCP_UFDestino.DecimalToStringNFeSafe(2),
                            vICMSUFDest = nf.Total.ICMSTotal.Difal_ValorICMS_UFDestino.DecimalToStringNFeSafe(2),
                            vICMSUFRemet = nf.Total.ICMSTotal.Difal_ValorICMS_UFOrigem.DecimalToStringNFeSafe(2)
                        };
                    }
                    // Same ISS mapping as the automatic path, including the optional regime code.
                    if (nf.Total.ISSTotal != null)
                    {
                        TNFeInfNFeTotalISSQNtot issTotal = new TNFeInfNFeTotalISSQNtot();
                        issTotal.vServ = nf.Total.ISSTotal.ValorServicos.DecimalToStringNFeSafe(2);
                        issTotal.vBC = nf.Total.ISSTotal.BaseISS.DecimalToStringNFeSafe(2, true);
                        issTotal.vISS = nf.Total.ISSTotal.ValorISS.DecimalToStringNFeSafe(2, true);
                        issTotal.vPIS = nf.Total.ISSTotal.ValorPISSobreServicos.DecimalToStringNFeSafe(2, true);
                        issTotal.vCOFINS = nf.Total.ISSTotal.ValorCOFINSSobreServicos.DecimalToStringNFeSafe(2, true);
                        issTotal.dCompet = nf.Total.ISSTotal.DataPrestacaoServico.ToString("yyyy-MM-dd");
                        issTotal.vDeducao = nf.Total.ISSTotal.ValorDeducao.DecimalToStringNFeSafe(2, true);
                        issTotal.vDescIncond = nf.Total.ISSTotal.ValorDescontoIncondicionado.DecimalToStringNFeSafe(2, true);
                        issTotal.vDescCond = nf.Total.ISSTotal.ValorDescontoCondicionado.DecimalToStringNFeSafe(2, true);
                        issTotal.vISSRet = nf.Total.ISSTotal.ValorRetencaoISS.DecimalToStringNFeSafe(2, true);
                        if (nf.Total.ISSTotal.CodigoRegimeEspecialTributacao != null)
                        {
                            issTotal.cRegTribSpecified = true;
                            issTotal.cRegTrib = (TNFeInfNFeTotalISSQNtotCRegTrib)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeTotalISSQNtotCRegTrib), ((int)nf.Total.ISSTotal.CodigoRegimeEspecialTributacao).ToString());
                        }
                        total.ISSQNtot = issTotal;
                    }
                }
            }
            // Attached unconditionally, whatever the two groups hold.
            xmlNF.infNFe.total = total;
            #endregion

            #region TNFeInfNFeTransp

            // transp is built and attached only when nf.Transp is present. The freight modality is
            // set only inside that check.
            TNFeInfNFeTransp transp = new TNFeInfNFeTransp();

            if (nf.Transp != null)
            {
                transp.modFrete = (TNFeInfNFeTranspModFrete)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeTranspModFrete), ((int)nf.Transp.ModalidadeFrete).ToString());

                if (nf.Transp.CPF_CNPJ != null)
                {
                    TNFeInfNFeTranspTransporta transporta = new TNFeInfNFeTranspTransporta();
                    // Here exactly 11 characters selects CPF and anything else CNPJ, the reverse
                    // test from the issuer's 14-character check, so a formatted CPF with
                    // punctuation lands on CNPJ.
                    if (nf.Transp.CPF_CNPJ.Length == 11)
                        transporta.ItemElementName = ItemChoiceType6.CPF;
                    else
                        transporta.ItemElementName = ItemChoiceType6.CNPJ;
                    transporta.Item = nf.Transp.CPF_CNPJ;
                    transporta.xNome = nf.Transp.RazaoSocial_Nome;
                    transporta.IE = nf.Transp.InscricaoEstadual;
                    transporta.xEnder = nf.Transp.Endereco;
                    transporta.xMun = nf.Transp.Cidade;
                    transporta.UF = (TUf)API.Controllers.XmlController.getEnum(typeof(TUf), nf.Transp.UF.ToString());
                    // UFSpecified is set whenever a carrier is written, so the state is always
                    // emitted with it.
                    transporta.UFSpecified = true;
                    transp.transporta = transporta;
                }

                // The retention group is written only when Retencao exists. CFOP is turned into
                // text through ToString.
                if (nf.Transp.Retencao != null)
                {
                    TNFeInfNFeTranspRetTransp retTransp = new TNFeInfNFeTranspRetTransp();
                    retTransp.vServ = nf.Transp.Retencao.ValorServico.DecimalToStringNFeSafe(2);
                    retTransp.vBCRet = nf.Transp.Retencao.BaseRetencao.DecimalToStringNFeSafe(2);
                    retTransp.pICMSRet = nf.Transp.Retencao.AliquotaRetencao.DecimalToStringNFeSafe(4);
                    retTransp.vICMSRet = nf.Transp.Retencao.ValorICMSRetido.DecimalToStringNFeSafe(2);
                    retTransp.CFOP = nf.Transp.Retencao.CFOP.ToString();
                    retTransp.cMunFG = nf.Transp.Retencao.CodigoMunicipioFatoGerador;
                    transp.retTransp = retTransp;
                }

                if (nf.Transp.Veiculo != null)
                {
                    TVeiculo veiculo = new TVeiculo();
                    veiculo.placa = nf.Transp.Veiculo.Placa;
                    // The plate state is set only when UFPlaca has a value; ToString on the
                    // nullable enum gives the member name that getEnum expects.
                    if (nf.Transp.Veiculo.UFPlaca.HasValue)
                        veiculo.UF = (TUf)API.Controllers.XmlController.getEnum(typeof(TUf), nf.Transp.Veiculo.UFPlaca.ToString());
                    veiculo.RNTC = nf.Transp.Veiculo.RegistroANTT;

                    // The transport choice is held in two parallel arrays of one element each,
                    // marking the single vehicle as veicTransp.
                    List<ItemsChoiceType5> itensTransporte = new List<ItemsChoiceType5>();
                    List<object> itensObjectTransporte = new List<object>();
                    itensTransporte.Add(ItemsChoiceType5.veicTransp);
                    itensObjectTransporte.Add(veiculo);

                    transp.ItemsElementName = itensTransporte.ToArray();
                    transp.Items = itensObjectTransporte.ToArray();
                }
                if (nf.Transp.Volumes != null)
                {
                    List<TNFeInfNFeTranspVol> volumes = new List<TNFeInfNFeTranspVol>();
                    // Each request volume becomes one entry with count, species, brand, numbering
                    // and weights. Weights pass the 3 argument and the extra true flag.
                    foreach (TransporteVolumes vol in nf.Transp.Volumes)
                    {
                        TNFeInfNFeTranspVol volume = new TNFeInfNFeTranspVol();
                        volume.qVol = vol.QuantidadeVolumesTransportados.IntToStringSafe(true);
                        volume.esp = vol.EspecieVolumeTransportados;
                        volume.marca = vol.MarcaVolumesTransportados;
                        volume.nVol = vol.NumeracaoVolumesTransportados;
                        volume.pesoL = vol.PesoLiquido.DecimalToStringNFeSafe(3, true);
                        volume.pesoB = vol.PesoBruto.DecimalToStringNFeSafe(3, true);

                        // Seal numbers are gathered per volume; null entries inside the list are
                        // copied as they are.
                        List<TNFeInfNFeTranspVolLacres> lacres = new List<TNFeInfNFeTranspVolLacres>();
                        if (vol.NumeroLacres != null)
                        {
                            foreach (string nLac in vol.NumeroLacres)
                            {
                                TNFeInfNFeTranspVolLacres lacre = new TNFeInfNFeTranspVolLacres();
                                lacre.nLacre = nLac;
                                lacres.Add(lacre);
                            }
                        }
                        // lacres is set only when the volume has at least one seal.
                        if (lacres.Count > 0)
                            volume.lacres = lacres.ToArray();
                        volumes.Add(volume);
                    }
                    // A non-null but empty Volumes list still produces an empty vol array.
                    transp.vol = volumes.ToArray();
                }
                xmlNF.infNFe.transp = transp;
            }
            #endregion

            #region TNFeInfNFeCobr
            // Billing is created if either the invoice summary or the installments are present;
            // each part is filled only when its own source exists.
            if (nf.Fatura != null || nf.Duplicata != null)
            {
                TNFeInfNFeCobr Cobr = new TNFeInfNFeCobr();
                if (nf.Fatura != null)
                {
                    TNFeInfNFeCobrFat Fat = new TNFeInfNFeCobrFat();
                    Fat.nFat = nf.Fatura.NumeroFatura;
                    Fat.vOrig = nf.Fatura.ValorOriginalFatura.DecimalToStringNFeSafe(2);
                    Fat.vDesc = nf.Fatura.ValorDesconto.DecimalToStringNFeSafe(2);
                    Fat.vLiq = nf.Fatura.ValorLiquidoFatura.DecimalToStringNFeSafe(2);
                    Cobr.fat = Fat;
                }
                // Installments need a non-null, non-empty list; an empty list leaves dup unset.
                if (nf.Duplicata != null && nf.Duplicata.Count > 0)
                {
                    List<TNFeInfNFeCobrDup> DupList = new List<TNFeInfNFeCobrDup>();
                    foreach (CobrancaDuplicata duplicata in nf.Duplicata)
                    {
                        // The due date goes through Convert.ToDateTime, so DataVencimento must be
                        // convertible.
                        DateTime dataVencimento = Convert.ToDateTime(duplicata.DataVencimento);
                        // A due date earlier than fifty years before now is replaced by the
                        // current date and time. For example, a default DateTime.MinValue becomes
                        // today, while ordinary dates pass through unchanged.
                        if (dataVencimento < DateTime.Now.AddYears(-50))
                            dataVencimento = DateTime.Now;
                        TNFeInfNFeCobrDup Dup = new TNFeInfNFeCobrDup();
                        Dup.nDup = duplicata.NumeroDuplicata;
                        Dup.dVenc = dataVencimento.ToString("yyyy-MM-dd");
                        Dup.vDup = duplicata.ValorDuplicata.DecimalToStringNFeSafe(2);
                        DupList.Add(Dup);
                    }
                    Cobr.dup = DupList.ToArray();
                }
                xmlNF.infNFe.cobr = Cobr;
            }
            #endregion

            #region TNFePag
            // Payments are written only when the list is non-null and non-empty; otherwise pag
            // stays unset.
            if (nf.FormaPagamento != null)
            {
                if (nf.FormaPagamento.Count > 0)
                {
                    List<TNFeInfNFePag> FormaPagamentoList = new List<TNFeInfNFePag>();
                    foreach (FormasPagamento fp in nf.FormaPagamento)
                    {
                        TNFeInfNFePag Pag = new TNFeInfNFePag();

                        // The payment code's integer value is padded to two digits, so 3 becomes
                        // "03" and matches Item03; values of 100 or more keep three digits.
                        Pag.tPag = (TNFeInfNFePagTPag)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFePagTPag), Convert.ToInt32(fp.FormaPagamento).ToString("00"));
                        Pag.vPag = fp.ValorPagamento.DecimalToStringNFeSafe(2);
                        // The card group is added only for Item03 and Item04; other payment kinds
                        // get just type and amount.
                        if (Pag.tPag == TNFeInfNFePagTPag.Item03 || Pag.tPag == TNFeInfNFePagTPag.Item04)
                        {
                            Pag.card = new TNFeInfNFePagCard();
                            Pag.card.tpIntegraSpecified = true;
                            // The integration type uses the unpadded integer value, unlike tPag
                            // and tBand.
                            Pag.card.tpIntegra = (TNFeInfNFePagCardTpIntegra)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFePagCardTpIntegra), Convert.ToInt32(fp.Cartao_TipoIntegracao).ToString());
                            if (fp.Cartao_CNPJ != null)
                            {
                                // CNPJ, brand and authorisation are filled only when Cartao_CNPJ
                                // is non-empty. Without it, the card holds only the integration
                                // type.
                                if (fp.Cartao_CNPJ.Length > 0)
                                {
                                    Pag.card.CNPJ = fp.Cartao_CNPJ;
                                    // tBandSpecified is true only when tpIntegra is Item1, so the
                                    // brand is flagged for output only then, even though tBand is
                                    // assigned in both cases.
                                    Pag.card.tBandSpecified = Pag.card.tpIntegra == TNFeInfNFePagCardTpIntegra.Item1;
                                    // The brand's integer value is padded to two digits before
                                    // mapping, for example 1 becomes "01".
                                    Pag.card.tBand = (TNFeInfNFePagCardTBand)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFePagCardTBand), Convert.ToInt32(fp.Cartao_Bandeira).ToString("00"));
                                    Pag.card.cAut = fp.Cartao_NumAutorizacao;
                                }
                            }
                        }
                        FormaPagamentoList.Add(Pag);
                    }
                    xmlNF.infNFe.pag = FormaPagamentoList.ToArray();
                }
            }
            #endregion

            #region Inf Adicionais
            // infAdic is created only when at least one of the two texts is non-empty. Each text
            // is trimmed, and an empty one leaves its field unset.
            if (!String.IsNullOrEmpty(nf.InformacaoAdicionalInteresseFisco) || !String.IsNullOrEmpty(nf.InformacaoAdicionalInteresseContribuinte))
            {
                TNFeInfNFeInfAdic infAdic = new TNFeInfNFeInfAdic();
                if (!String.IsNullOrEmpty(nf.InformacaoAdicionalInteresseFisco))
                    infAdic.infAdFisco = nf.InformacaoAdicionalInteresseFisco.Trim();
                if (!String.IsNullOrEmpty(nf.InformacaoAdicionalInteresseContribuinte))
                    infAdic.infCpl = nf.InformacaoAdicionalInteresseContribuinte.Trim();

                xmlNF.infNFe.infAdic = infAdic;
            }
            #endregion

            #region Exporta
            // The export group depends only on the boarding place being non-empty. The boarding
            // state is mapped by its enum name through ToString.
            if (!String.IsNullOrEmpty(nf.Exportacao_LocalEmbarque))
            {
                TNFeInfNFeExporta exporta = new TNFeInfNFeExporta();
                exporta.UFSaidaPais = (TUfEmi)API.Controllers.XmlController.getEnum(typeof(TUfEmi), nf.Exportacao_UFEmbarque.ToString());
                exporta.xLocExporta = nf.Exportacao_LocalEmbarque;
                exporta.xLocDespacho = nf.Exportacao_DescricaoDespacho;
                xmlNF.infNFe.exporta = new TNFeInfNFeExporta();
                xmlNF.infNFe.exporta = exporta;
            }
            #endregion

            // The finished invoice, with infNFe complete, is serialized into an XmlDocument. This
            // document, not the object, is what gets signed.
            XmlDocument doc = API.Controllers.XmlController.CreateXmlDoc(xmlNF, true);


            #region Criação e Validação da Assinatura
            // The reference points at infNFe through its Id, which is why the Id had to be set
            // before serialization.
            var ReferenceUri = "#" + xmlNF.infNFe.Id;
            // The certificate is loaded from the configured source, type and password on every
            // call; all three come from _config.
            X509Certificate2 certificateForSigning = new API.Controllers.CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);
            // Produces the signature element over the document serialized just above.
            XmlElement signedXml = API.Controllers.XmlController.AssinarXml(doc, ReferenceUri, certificateForSigning);
            // The signature's XML is parsed back into SignatureType and attached to the invoice
            // object. The digest now covers the infNFe as serialized at 1683, so any later change
            // to infNFe would no longer match it.
            xmlNF.Signature = (SignatureType)API.Controllers.XmlController.CreateObject(signedXml.OuterXml, new SignatureType());
            #endregion

            // infNFeSupl sits beside infNFe rather than inside it, so adding it after signing
            // leaves the signed content untouched.
            xmlNF.infNFeSupl = new TNFeInfNFeSupl();
            // The QR code uses the configured state code, the key, the environment, emission time,
            // invoice total and ICMS total, and the Base64 digest, which is why it comes after
            // signing. It also takes the CSC token and id from the request, the recipient
            // identifier (null without a recipient) and the constant "100".
            xmlNF.infNFeSupl.qrCode = API.Controllers.XmlController.getQRCodeHash(_config.cUF, mchNFe, _config.tpAmb, xmlNF.infNFe.ide.dhEmi, xmlNF.infNFe.total.ICMSTot.vNF,
                xmlNF.infNFe.total.ICMSTot.vICMS, Convert.ToBase64String(xmlNF.Signature.SignedInfo.Reference.DigestValue), nf.CSC_Token, nf.CSC_Guid, xmlNF.infNFe.dest?.Item, "100");
            #region TenviNFe - Assinado

            // The signed invoice becomes the batch's only element, matching the fixed lot id "1".
            xmlEnviNF.NFe = new List<TNFe> { xmlNF }.ToArray();
            // Second serialization, this time of the whole batch; it carries the signature and QR
            // code set on the invoice object.
            xmlNode = API.Controllers.XmlController.CreateXmlDoc(xmlEnviNF, true);
            #endregion

            #endregion
            // Returns the batch document.
            return xmlNode;
        }
        #endregion
    }
}
