/*
 * Turns one ReqNotaFiscal into the signed NFC-e (model 65) submission batch as an XmlNode. A
 * single method fills the schema objects section by section: identification and access key,
 * issuer, recipient, places, authorized parties, items with product and tax groups, totals,
 * transport, billing, payment, notes, export and technical contact. It then serializes the note,
 * signs it and adds the QR code data. The access key built early is shared state: it forms the
 * infNFe Id the signature points to, and it also feeds the CSRT hash and the QR code. Signing
 * needs every infNFe field already set, and the QR code needs the signature's digest, so the order
 * matters.
 */
using NFeManager.API.Controllers;
using NFeManager.API.Models.XSD4;
using NFeManager.Integracao.Commom;
using NFeManager.Integracao.Controllers.Services.Abstraction;
using NFeManager.Integracao.Models;
using NFeManager.Integracao.Models.Enums;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml;
// 016's schema classes number their choice enums one lower (transporta: ItemChoiceType8) than this file names them.
using ItemChoiceType = NFeManager.API.Models.XSD4.ItemChoiceType;
using ItemChoiceType1 = NFeManager.API.Models.XSD4.ItemChoiceType;
using ItemChoiceType2 = NFeManager.API.Models.XSD4.ItemChoiceType1;
using ItemChoiceType3 = NFeManager.API.Models.XSD4.ItemChoiceType2;
using ItemChoiceType4 = NFeManager.API.Models.XSD4.ItemChoiceType3;
using ItemChoiceType5 = NFeManager.API.Models.XSD4.ItemChoiceType4;
using ItemChoiceType6 = NFeManager.API.Models.XSD4.ItemChoiceType5;
using ItemChoiceType7 = NFeManager.API.Models.XSD4.ItemChoiceType8;
using ItemsChoiceType = NFeManager.API.Models.XSD4.ItemsChoiceType;
using ItemsChoiceType1 = NFeManager.API.Models.XSD4.ItemsChoiceType1;
using ItemsChoiceType3 = NFeManager.API.Models.XSD4.ItemsChoiceType3;
using ItemsChoiceType4 = NFeManager.API.Models.XSD4.ItemsChoiceType4;
using ItemsChoiceType5 = NFeManager.API.Models.XSD4.ItemsChoiceType5;
using SignatureType = NFeManager.API.Models.XSD4.SignatureType;
using TNFeInfNFeInfAdic = NFeManager.API.Models.XSD4.TNFeInfNFeInfAdic;
using TNFeInfNFeInfAdicObsCont = NFeManager.API.Models.XSD4.TNFeInfNFeInfAdicObsCont;
using TProcEmi = NFeManager.API.Models.XSD4.TProcEmi;
using TVeiculo = NFeManager.API.Models.XSD4.TVeiculo;
using Util = NFeManager.Integracao.Commom.Util;

namespace NFeManager.Integracao.Controllers.Services
{
    internal partial class NFCe_400 : NF_Abstracao
    {
        /// <summary>
        /// Builds the batch for one NFC-e and returns it; EnvioSincrono only chooses indSinc.
        /// Besides nf it reads the class's vXML, _VersaoProcesso and _config (tpAmb, cUF and
        /// certificate settings), so those must be ready before the call. The request object is
        /// changed in place: the recipient's document is removed from AutorizadoXMLCPF_CNPJ, and
        /// item barcodes of a rejected length are blanked. A caller reusing nf afterwards sees
        /// those edits.
        /// </summary>
        private XmlNode getXmlEnviarNFe(ReqNotaFiscal nf, bool EnvioSincrono)
        {
            // Stays null until the whole batch is serialized at the end; the method has no earlier
            // return, so an exception anywhere while building ends the call with no node at all.
            XmlNode xmlSaidaNFeLote = null;//Result XML
            // The one note of the batch: infNFe is filled first, then Signature, then infNFeSupl,
            // and that order is required because each later part reads from the earlier ones.
            TNFe NFe = new TNFe();
            TEnviNFe enviNFe = new TEnviNFe();
            // Model code as text for the cNF and key builders. ide.mod is set separately to
            // TMod.Item65, and both must name the same model so the key matches the document.
            string modeloDF = "65";
            // Two-digit state code from the integer value of emitente.UF, zero-padded by the "00"
            // format: 5 becomes "05", 35 stays "35". The same string feeds ide.cUF, cNF and the
            // access key, so the enum's integer values must be values that TCodUfIBGE accepts.
            string cUF = ((int)nf.emitente.UF).ToString("00");
            // The batch and the note's infNFe carry the same vXML version text.
            enviNFe.versao = vXML;
            // indSinc Item1 asks for synchronous processing and Item0 for the other mode; nothing
            // else in the method depends on EnvioSincrono.
            if (EnvioSincrono)
                enviNFe.indSinc = TEnviNFeIndSinc.Item1;
            else
                enviNFe.indSinc = TEnviNFeIndSinc.Item0;
            // The lot number is constant because each call puts exactly one NFe into enviNFe.NFe
            // at the end.
            enviNFe.idLote = "1";
            // infNFe repeats the batch version so both levels agree.
            NFe.infNFe = new TNFeInfNFe();
            NFe.infNFe.versao = vXML;

            // The ide object is kept in infNFeIde as well as being attached to NFe, because later
            // steps read its serie, nNF, idDest and dhCont back from it.
            TNFeInfNFeIde infNFeIde = new TNFeInfNFeIde();
            // cUF: Código do Estado IBGE
            infNFeIde.cUF = (TCodUfIBGE)API.Controllers.XmlController.getEnum(typeof(TCodUfIBGE), cUF);
            // natOp: Natureza da operação
            infNFeIde.natOp = nf.NaturezaOperacao;
            // mod: Modelo do documento fiscal
            infNFeIde.mod = TMod.Item65;
            // serie: Série de Emissão da Nota Fiscal
            infNFeIde.serie = nf.Serie.ToString();
            // nNF: Número da Nota Fiscal
            infNFeIde.nNF = nf.NumeroNF.ToString();

            // dhEmi: Data e Hora da Emissão no formato UTC aaaa-mm-ddThh:mm:ssTZD                        
            infNFeIde.dhEmi = nf.DataEmissao.ToString("yyyy-MM-ddTHH:mm:sszzz");
            // Request enums reach the schema through text: the value is cast to int, turned into a
            // string and resolved by getEnum against the schema enum. A request value therefore
            // needs a schema member with the same number; an integer 1 must exist as a tpNF
            // member.
            infNFeIde.tpNF = (TNFeInfNFeIdeTpNF)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeIdeTpNF), ((int)nf.TipoOperacao).ToString());
            infNFeIde.idDest = (TNFeInfNFeIdeIdDest)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeIdeIdDest), ((int)nf.IndicadorLocalDestino).ToString());
            // The taxable-event municipality reuses the issuer's city code; the request has no
            // separate source for it here.
            infNFeIde.cMunFG = nf.emitente.CodCidadeIBGE;
            // The print type is always Item4, whatever the request contains.
            infNFeIde.tpImp = TNFeInfNFeIdeTpImp.Item4;
            // The same integer of nf.TipoEmissao, as text, also goes to the cNF and key builders
            // further on, so the emission type and the key stay consistent.
            infNFeIde.tpEmis = (TNFeInfNFeIdeTpEmis)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeIdeTpEmis), ((int)nf.TipoEmissao).ToString());

            // The environment comes from configuration, not from the request. The same
            // _config.tpAmb string later replaces the first item's description in environment "2",
            // goes into the QR code and, parsed to an int, selects the consultation URL.
            infNFeIde.tpAmb = (TAmb)API.Controllers.XmlController.getEnum(typeof(TAmb), _config.tpAmb);

            // finNFe, indFinal and indPres use the same int-to-text getEnum resolution as tpNF, so
            // each request enum must line up numerically with its schema enum.
            infNFeIde.finNFe = (TFinNFe)API.Controllers.XmlController.getEnum(typeof(TFinNFe), ((int)nf.FinalidadeEmissao).ToString());
            infNFeIde.indFinal = (TNFeInfNFeIdeIndFinal)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeIdeIndFinal), ((int)nf.IndicaConsumidorFinal).ToString());
            infNFeIde.indPres = (TNFeInfNFeIdeIndPres)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeIdeIndPres), ((int)nf.IndicadorPresencaComprador).ToString());
            // procEmi is always Item0 and verProc comes from the class's _VersaoProcesso, so every
            // document built here reports the same issuing application version.
            infNFeIde.procEmi = TProcEmi.Item0;
            infNFeIde.verProc = _VersaoProcesso;

            // indIntermed is optional: it is written only when the nullable request value has one.
            if (nf.IndicadorIntermediario != null)
            {
                // XmlSerializer omits a value-type member whose Specified companion is false, so
                // setting only indIntermed would not put it in the XML.
                infNFeIde.indIntermed = (TNFeInfNFeIdeIndIntermed)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeIdeIndIntermed), ((int)nf.IndicadorIntermediario.Value).ToString());
                infNFeIde.indIntermedSpecified = true;
            }
            // Both contingency fields depend only on ContingenciaDataEntrada: with no date, xJust
            // is null even if a justification was supplied. The date uses the same offset format
            // as dhEmi. A non-empty dhCont later tells the QR code builder that the note was
            // issued in contingency.
            infNFeIde.dhCont = nf.ContingenciaDataEntrada == null ? null : Convert.ToDateTime(nf.ContingenciaDataEntrada).ToString("yyyy-MM-ddTHH:mm:sszzz");
            infNFeIde.xJust = nf.ContingenciaDataEntrada == null ? null : nf.ContingenciaJustificativa;

            // Two-digit year followed by two-digit month of the emission date, the form the access
            // key uses; both key builders receive it.
            string AAMM = nf.DataEmissao.ToString("yyMM");
            // cNF is computed from the same parts as the key (state, year-month, issuer document,
            // model, series, number, emission type) and is then passed to getChNFe, so it must
            // exist first. Series and number are the plain ToString of the request values; no
            // padding is applied here.
            string cNF = (API.Controllers.XmlController.getcNF(cUF, AAMM, nf.emitente.CPF_CNPJ, modeloDF, infNFeIde.serie, infNFeIde.nNF, ((int)nf.TipoEmissao).ToString()));
            string chNFe = (API.Controllers.XmlController.getChNFe(cUF, AAMM, nf.emitente.CPF_CNPJ, modeloDF, infNFeIde.serie, infNFeIde.nNF, ((int)nf.TipoEmissao).ToString(), cNF));
            // The check digit is read back from the finished key instead of being computed here:
            // the character at index 43, the last one of a 44-character key. A shorter key makes
            // Substring throw ArgumentOutOfRangeException.
            string cDV = chNFe.Substring(43, 1);
            // cNF and cDV are stored only after the key exists, because the key builder needs cNF
            // and cDV comes out of the key.
            infNFeIde.cNF = cNF;
            infNFeIde.cDV = cDV;
            NFe.infNFe.ide = infNFeIde;
            // The Id is "NFe" followed by the key. The signing step points its reference at "#"
            // plus this Id, so changing the Id format changes what the signature covers.
            NFe.infNFe.Id = "NFe" + chNFe;

            // All referenced documents share one list, appended in a set order: NF-e keys, model
            // 01 notes, producer notes, CT-e keys, then ECF coupons. Each entry is a choice
            // element whose kind is given by ItemElementName, so Item and ItemElementName must
            // always be set together.
            List<TNFeInfNFeIdeNFref> NFrefInf = new List<TNFeInfNFeIdeNFref>();
            TNFeInfNFeIdeNFref NFrefInfOBJ;
            // Referenced NF-e keys are plain strings and go in unchanged; a null list adds
            // nothing.
            if (nf.ListaNFeReferenciada != null)
                foreach (string item in nf.ListaNFeReferenciada)
                    NFrefInf.Add(new TNFeInfNFeIdeNFref { Item = item, ItemElementName = ItemChoiceType2.refNFe });

            TNFeInfNFeIdeNFrefRefNF TNFeRef;
            if (nf.ListaNFReferenciada != null)
            {
                foreach (NFReferenciada item in nf.ListaNFReferenciada)
                {
                    // Each referenced model 01 note gets its own refNF: state, year-month, CNPJ,
                    // series and number come from the request and mod is always Item01.
                    TNFeRef = new TNFeInfNFeIdeNFrefRefNF();
                    TNFeRef.cUF = (TCodUfIBGE)API.Controllers.XmlController.getEnum(typeof(TCodUfIBGE), ((int)item.UF).ToString());
                    TNFeRef.AAMM = item.AnoMesEmissao;
                    TNFeRef.CNPJ = item.CNPJEmitente;
                    TNFeRef.mod = TNFeInfNFeIdeNFrefRefNFMod.Item01;
                    TNFeRef.serie = item.SerieDocumento;
                    TNFeRef.nNF = item.NumeroDocumento;

                    // The refNF object is wrapped in a generic reference entry whose element name
                    // is refNF, keeping the kind and the payload paired.
                    NFrefInfOBJ = new TNFeInfNFeIdeNFref();
                    NFrefInfOBJ.Item = TNFeRef;
                    NFrefInfOBJ.ItemElementName = ItemChoiceType2.refNF;
                    NFrefInf.Add(NFrefInfOBJ);
                }
            }

            TNFeInfNFeIdeNFrefRefNFP TNFePRef;
            if (nf.ListaNFPReferenciada != null)
            {
                foreach (NFPReferenciada item in nf.ListaNFPReferenciada)
                {
                    TNFePRef = new TNFeInfNFeIdeNFrefRefNFP();
                    TNFePRef.cUF = (TCodUfIBGE)API.Controllers.XmlController.getEnum(typeof(TCodUfIBGE), ((int)item.UF).ToString());
                    TNFePRef.AAMM = item.AnoMesEmissao;
                    // The document type is decided by length alone: exactly 14 characters means
                    // CNPJ, any other length, such as 11, means CPF. CPF_CNPJEmitente must not be
                    // null, because its Length is read first.
                    if (item.CPF_CNPJEmitente.Length == 14) TNFePRef.ItemElementName = ItemChoiceType1.CNPJ; else TNFePRef.ItemElementName = ItemChoiceType1.CPF;
                    TNFePRef.Item = item.CPF_CNPJEmitente;
                    TNFePRef.IE = item.IEEmitente;
                    // ModeloDocumento is passed to getEnum without the integer cast used for the
                    // other enums, so it must already carry the text of a
                    // TNFeInfNFeIdeNFrefRefNFPMod member.
                    TNFePRef.mod = (TNFeInfNFeIdeNFrefRefNFPMod)(API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeIdeNFrefRefNFPMod), item.ModeloDocumento));
                    TNFePRef.serie = item.SerieDocumento;
                    TNFePRef.nNF = item.NumeroDocumento;

                    // The producer reference joins the shared list under the refNFP element name.
                    NFrefInfOBJ = new TNFeInfNFeIdeNFref();
                    NFrefInfOBJ.Item = TNFePRef;
                    NFrefInfOBJ.ItemElementName = ItemChoiceType2.refNFP;
                    NFrefInf.Add(NFrefInfOBJ);
                }
            }

            if (nf.ListaCTeReferenciada != null)
                foreach (string item in nf.ListaCTeReferenciada)
                    NFrefInf.Add(new TNFeInfNFeIdeNFref { Item = item, ItemElementName = ItemChoiceType2.refCTe });

            TNFeInfNFeIdeNFrefRefECF TNFeRefECF;
            if (nf.ListaECFReferenciada != null)
            {
                foreach (ECFReferenciada item in nf.ListaECFReferenciada)
                {
                    TNFeRefECF = new TNFeInfNFeIdeNFrefRefECF();
                    // ECF references always use model Item2D; only the COO and ECF numbers come
                    // from the request.
                    TNFeRefECF.mod = TNFeInfNFeIdeNFrefRefECFMod.Item2D;
                    TNFeRefECF.nCOO = item.NumeroDoCOO;
                    TNFeRefECF.nECF = item.NumeroDaECF;

                    // Coupon references join the same list last, under refECF.
                    NFrefInfOBJ = new TNFeInfNFeIdeNFref();
                    NFrefInfOBJ.Item = TNFeRefECF;
                    NFrefInfOBJ.ItemElementName = ItemChoiceType2.refECF;
                    NFrefInf.Add(NFrefInfOBJ);
                }
            }

            // NFref is set only when at least one reference was collected, so a note without
            // references has no NFref element rather than an empty one.
            if (NFrefInf.Count > 0) NFe.infNFe.ide.NFref = NFrefInf.ToArray();

            // The issuer's document type is decided by length: 14 characters gives CNPJ, any other
            // length gives CPF. Text fields such as legal name, street, district and city go
            // through RemoverAcentos before being stored.
            TNFeInfNFeEmit infNFeEmit = new TNFeInfNFeEmit();
            // CNPJ ou CPF                        
            if (nf.emitente.CPF_CNPJ.Length == 14) infNFeEmit.ItemElementName = ItemChoiceType3.CNPJ; else infNFeEmit.ItemElementName = ItemChoiceType3.CPF;
            infNFeEmit.Item = nf.emitente.CPF_CNPJ;
            infNFeEmit.xNome = Util.RemoverAcentos(nf.emitente.RazaoSocial);

            // The trade name loses its accents like the legal name. The optional fields that
            // follow (complement, phone, IEST, IM, CNAE) pass through TratarStringVazia instead of
            // being copied directly.
            infNFeEmit.xFant = Util.RemoverAcentos(nf.emitente.NomeFantasia);

            // Endereco - tag que descreve o endereco (uso nos campos abaixo).
            // Campo UF - Sigla da UF              
            infNFeEmit.enderEmit = new TEnderEmi();
            // xLgr: Logradouro                        
            infNFeEmit.enderEmit.xLgr = Util.RemoverAcentos(nf.emitente.Logradouro);
            // nro: Número da ender                        
            infNFeEmit.enderEmit.nro = nf.emitente.Numero;
            // xCpl: Complemento                        
            infNFeEmit.enderEmit.xCpl = Extensions.TratarStringVazia(nf.emitente.Complemento).RemoverAcentos();
            // xBairro: Bairro                        
            infNFeEmit.enderEmit.xBairro = Util.RemoverAcentos(nf.emitente.Bairro);
            // cMun: Código do município                        
            infNFeEmit.enderEmit.cMun = nf.emitente.CodCidadeIBGE;
            // xMun: Nome do município                        
            infNFeEmit.enderEmit.xMun = Util.RemoverAcentos(nf.emitente.Cidade);
            // UF                        
            infNFeEmit.enderEmit.UF = (TUfEmi)API.Controllers.XmlController.getEnum(typeof(TUfEmi), nf.emitente.UF.ToString());
            //CEP
            infNFeEmit.enderEmit.CEP = nf.emitente.CEP;
            //cPais - 
            infNFeEmit.enderEmit.cPais = TEnderEmiCPais.Item1058;
            //xPais - 
            infNFeEmit.enderEmit.xPais = TEnderEmiXPais.BRASIL1;
            //fone
            infNFeEmit.enderEmit.fone = Extensions.TratarStringVazia(Extensions.SomenteNumeros(nf.emitente.Telefone));
            // IE                   
            infNFeEmit.IE = nf.emitente.InscricaoEstadual;
            //IEST
            infNFeEmit.IEST = Extensions.TratarStringVazia(nf.emitente.InscricaoEstadualST);
            //IM
            infNFeEmit.IM = Extensions.TratarStringVazia(nf.emitente.InscricaoMunicipal);
            //CNAE
            infNFeEmit.CNAE = Extensions.TratarStringVazia(nf.emitente.CNAEMunicipal);
            //CRT - 
            infNFeEmit.CRT = (TNFeInfNFeEmitCRT)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeEmitCRT), ((int)nf.emitente.CodCRT).ToString());
            // The address country is always the Item1058 and BRASIL1 pair, the phone keeps only
            // its digits before TratarStringVazia, and CRT uses the int-to-text getEnum resolution
            // of CodCRT.
            NFe.infNFe.emit = infNFeEmit;

            // dest
            TNFeInfNFeDest infNFeDest = new TNFeInfNFeDest();

            // CNPJ ou CPF ou idEstrangeiro
            if (nf.destinatario != null)
            {
                // With AtivarVerificacaoTipoID on, the declared TipoID alone picks the recipient's
                // document element: CPF, CNPJ, or idEstrangeiro for any other value. The document
                // string itself is not inspected in this branch.
                if (nf.destinatario.AtivarVerificacaoTipoID)
                {
                    // The comparison uses the request enum, so a TipoID added later without a case
                    // here falls to idEstrangeiro.
                    if (nf.destinatario.TipoID == Models.Enums.enumDestinatarioIndicadorID.CPF)
                        infNFeDest.ItemElementName = ItemChoiceType4.CPF;
                    else if (nf.destinatario.TipoID == Models.Enums.enumDestinatarioIndicadorID.CNPJ)
                        infNFeDest.ItemElementName = ItemChoiceType4.CNPJ;
                    else
                        infNFeDest.ItemElementName = ItemChoiceType4.idEstrangeiro;
                }
                else
                {
                    // Without a declared type the document is inspected. A valid CPF or CNPJ is
                    // used only when idDest is not Item3. With idDest Item3, a document that fails
                    // both checks, or no document, the element is idEstrangeiro. A valid CPF with
                    // idDest Item1 becomes CPF; the same CPF with idDest Item3 becomes
                    // idEstrangeiro.
                    if (nf.destinatario.CPF_CNPJ_IDEstrangeiro != null)
                    {
                        // IsCpf is tried before IsCnpj, so a string that passed both checks would
                        // be written as CPF.
                        if (Util.IsCpf(nf.destinatario.CPF_CNPJ_IDEstrangeiro) && (infNFeIde.idDest != TNFeInfNFeIdeIdDest.Item3))
                            infNFeDest.ItemElementName = ItemChoiceType4.CPF;
                        else if (Util.IsCnpj(nf.destinatario.CPF_CNPJ_IDEstrangeiro) && (infNFeIde.idDest != TNFeInfNFeIdeIdDest.Item3))
                            infNFeDest.ItemElementName = ItemChoiceType4.CNPJ;
                        else
                            infNFeDest.ItemElementName = ItemChoiceType4.idEstrangeiro;
                    }
                    else
                        infNFeDest.ItemElementName = ItemChoiceType4.idEstrangeiro;
                }

                // The raw document is stored whichever element was chosen, null included when none
                // was given.
                infNFeDest.Item = nf.destinatario.CPF_CNPJ_IDEstrangeiro;
                // xNome                
                infNFeDest.xNome = Util.RemoverAcentos(nf.destinatario.Nome_RazaoSocial);
                //enderDest

                if (!string.IsNullOrEmpty(nf.destinatario.Logradouro) && !string.IsNullOrEmpty(nf.destinatario.Cidade))
                {
                    // The address block exists only when both street and city are non-empty;
                    // otherwise enderDest stays null and none of the other recipient address
                    // fields reach the XML, even when they are filled.
                    infNFeDest.enderDest = new TEndereco();

                    // xLgr: Logradouro
                    infNFeDest.enderDest.xLgr = Util.RemoverAcentos(nf.destinatario.Logradouro);
                    // nro: Número da ender                            
                    infNFeDest.enderDest.nro = nf.destinatario.Numero;
                    // xCpl: Complemento                        
                    infNFeDest.enderDest.xCpl = Util.RemoverAcentos(Extensions.TratarStringVazia(nf.destinatario.Complemento));
                    // xBairro: Bairro                        
                    infNFeDest.enderDest.xBairro = Util.RemoverAcentos(nf.destinatario.Bairro);
                    // cMun: Código do município                        
                    infNFeDest.enderDest.cMun = nf.destinatario.CodCidadeIBGE;
                    // xMun: Nome do município                        
                    infNFeDest.enderDest.xMun = Util.RemoverAcentos(nf.destinatario.Cidade);
                    // UF
                    infNFeDest.enderDest.UF = (TUf)API.Controllers.XmlController.getEnum(typeof(TUf), nf.destinatario.UF.ToString());
                    //CEP
                    infNFeDest.enderDest.CEP = Extensions.TratarStringVazia(nf.destinatario.CEP);
                    //cPais - codigo pais
                    infNFeDest.enderDest.cPais = nf.destinatario.CodPais;
                    //xPais - nome pais
                    infNFeDest.enderDest.xPais = Extensions.TratarStringVazia(nf.destinatario.NomePais);
                    //fone
                    infNFeDest.enderDest.fone = Extensions.TratarStringVazia(Extensions.SomenteNumeros(nf.destinatario.Telefone));
                }

                // IE
                if (infNFeIde.idDest != TNFeInfNFeIdeIdDest.Item3)
                {
                    // With idDest other than Item3 the request's IE and indicator are used. With
                    // idDest Item3 no IE is written and indIEDest is always Item9, the same case
                    // in which the document was forced to idEstrangeiro.
                    infNFeDest.IE = Extensions.TratarStringVazia(nf.destinatario.InscricaoEstadual);
                    infNFeDest.indIEDest = (TNFeInfNFeDestIndIEDest)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDestIndIEDest), ((int)nf.destinatario.IndicadorInscricaoEstadual).ToString());
                }
                else
                    infNFeDest.indIEDest = TNFeInfNFeDestIndIEDest.Item9;

                // ISUF 
                infNFeDest.ISUF = Extensions.TratarStringVazia(nf.destinatario.InscricaoSuframa);
                // IM 
                infNFeDest.IM = Extensions.TratarStringVazia(nf.destinatario.InscricaoMunicipal);
                // email 
                infNFeDest.email = Extensions.TratarStringVazia(nf.destinatario.Email);

                // dest is attached only inside this block. With no destinatario the note has no
                // recipient, and the QR code step later receives null as the recipient document.
                NFe.infNFe.dest = infNFeDest;
            }


            // retirada
            TLocal infNFeLocal;
            // A pickup place is written only when both localRetirada and its CPF_CNPJ are present;
            // a place given without a document is dropped entirely.
            if (nf.localRetirada != null)
            {
                if (nf.localRetirada.CPF_CNPJ != null)
                {
                    // The element kind is set only when IsCpf or IsCnpj accepts the document, CPF
                    // being tested first.
                    infNFeLocal = new TLocal();
                    // CPF/CNPJ                        
                    if (Util.IsCpf(nf.localRetirada.CPF_CNPJ))
                        infNFeLocal.ItemElementName = ItemChoiceType5.CPF;
                    else if (Util.IsCnpj(nf.localRetirada.CPF_CNPJ))
                        infNFeLocal.ItemElementName = ItemChoiceType5.CNPJ;
                    // The document text is stored in Item whichever check matched.
                    infNFeLocal.Item = nf.localRetirada.CPF_CNPJ;
                    // xLgr: Logradouro
                    infNFeLocal.xLgr = Util.RemoverAcentos(nf.localRetirada.Logradouro);
                    // nro: Número da ender                            
                    infNFeLocal.nro = nf.localRetirada.Numero;
                    // xCpl: Complemento                        
                    infNFeLocal.xCpl = Util.RemoverAcentos(nf.localRetirada.Complemento);
                    // xBairro: Bairro
                    infNFeLocal.xBairro = Util.RemoverAcentos(nf.localRetirada.Bairro);
                    // cMun: Código do município                        
                    infNFeLocal.cMun = nf.localRetirada.CodCidadeIBGE;
                    // xMun: Nome do município                        
                    infNFeLocal.xMun = Util.RemoverAcentos(nf.localRetirada.Cidade);
                    // UF
                    infNFeLocal.UF = (TUf)API.Controllers.XmlController.getEnum(typeof(TUf), nf.localRetirada.UF.ToString());

                    NFe.infNFe.retirada = infNFeLocal;
                }
            }

            // entrega
            TLocal infNFeLocalEntrega;
            // The delivery place follows the pickup rules: both the object and its CPF_CNPJ are
            // required, and the CPF or CNPJ element comes from the same validity checks.
            if (nf.localEntrega != null)
            {
                if (nf.localEntrega.CPF_CNPJ != null)
                {
                    infNFeLocalEntrega = new TLocal();
                    // CPF/CNPJ                        
                    if (Util.IsCpf(nf.localEntrega.CPF_CNPJ))
                        infNFeLocalEntrega.ItemElementName = ItemChoiceType5.CPF;
                    else if (Util.IsCnpj(nf.localEntrega.CPF_CNPJ))
                        infNFeLocalEntrega.ItemElementName = ItemChoiceType5.CNPJ;
                    // The document text goes into Item regardless of which check matched, as for
                    // the pickup place.
                    infNFeLocalEntrega.Item = nf.localEntrega.CPF_CNPJ;
                    // xLgr: Logradouro
                    infNFeLocalEntrega.xLgr = Util.RemoverAcentos(nf.localEntrega.Logradouro);
                    // nro: Número da ender                            
                    infNFeLocalEntrega.nro = nf.localEntrega.Numero;
                    // xCpl: Complemento                        
                    infNFeLocalEntrega.xCpl = Util.RemoverAcentos(nf.localEntrega.Complemento);
                    // xBairro: Bairro
                    infNFeLocalEntrega.xBairro = Util.RemoverAcentos(nf.localEntrega.Bairro);
                    // cMun: Código do município                        
                    infNFeLocalEntrega.cMun = nf.localEntrega.CodCidadeIBGE;
                    // xMun: Nome do município                        
                    infNFeLocalEntrega.xMun = Util.RemoverAcentos(nf.localEntrega.Cidade);
                    // UF
                    infNFeLocalEntrega.UF = (TUf)API.Controllers.XmlController.getEnum(typeof(TUf), nf.localEntrega.UF.ToString());

                    NFe.infNFe.entrega = infNFeLocalEntrega;
                }
            }

            // autXML                    
            List<TNFeInfNFeAutXML> infNFeAutXMLArray = new List<TNFeInfNFeAutXML>();
            // Parties listed in autXML are collected here; each accepted document becomes one
            // element whose kind matches that document.
            TNFeInfNFeAutXML infNFeAutXML;
            if (nf.AutorizadoXMLCPF_CNPJ != null)
            {
                // The recipient's own document is removed from the request's list before the loop,
                // so it is never listed again as an authorized party. The removal changes
                // nf.AutorizadoXMLCPF_CNPJ itself, and the caller sees the shorter list.
                if (nf.destinatario != null)
                    if (nf.AutorizadoXMLCPF_CNPJ.Contains(nf.destinatario.CPF_CNPJ_IDEstrangeiro))
                        nf.AutorizadoXMLCPF_CNPJ.Remove(nf.destinatario.CPF_CNPJ_IDEstrangeiro);

                // Null entries and entries that pass neither IsCpf nor IsCnpj are skipped without
                // error. autXML is set only when at least one entry was accepted, so a list
                // holding only rejected documents produces no autXML element.
                foreach (string iAutorizadoXMLCPF_CNPJ in nf.AutorizadoXMLCPF_CNPJ)
                {
                    // A fresh element is created per entry, but only the accepted ones reach the
                    // list.
                    infNFeAutXML = new TNFeInfNFeAutXML();
                    if (iAutorizadoXMLCPF_CNPJ != null)
                    {
                        // CNPJ
                        if (Util.IsCpf(iAutorizadoXMLCPF_CNPJ))
                        {
                            infNFeAutXML.ItemElementName = ItemChoiceType6.CPF;
                            infNFeAutXML.Item = iAutorizadoXMLCPF_CNPJ;
                            infNFeAutXMLArray.Add(infNFeAutXML);
                        }
                        else if (Util.IsCnpj(iAutorizadoXMLCPF_CNPJ))
                        {
                            infNFeAutXML.ItemElementName = ItemChoiceType6.CNPJ;
                            infNFeAutXML.Item = iAutorizadoXMLCPF_CNPJ;
                            infNFeAutXMLArray.Add(infNFeAutXML);
                        }
                    }
                }
                if (infNFeAutXMLArray.Count > 0) NFe.infNFe.autXML = infNFeAutXMLArray.ToArray();
            }

            // det                    
            // Para cada produto
            List<TNFeInfNFeDet> infNFeDetArray = new List<TNFeInfNFeDet>();
            // Item numbers start at 1 and rise by one per product in list order, written as plain
            // text ("1", "2", and so on). Int16 holds up to 32767, and the increment wraps past
            // that value.
            Int16 nItem = 1;
            // These locals are reused across iterations; each is given a new object at the start
            // of its step, so no item keeps another item's data.
            TNFeInfNFeDetProd infNFeDetProd;
            List<TNFeInfNFeDetProdRastro> TNFeRastro;
            TNFeInfNFeDetImposto infNFeDetImposto;
            TNFeInfNFeDetImpostoDevol infNFeDetDevol;
            TNFeInfNFeDet infNFeDet;

            // Each request item becomes one det entry: product data, an optional specific group,
            // traceability lots, then tax groups. ProdutosOuServicos must not be null. After the
            // loop, when _config.tpAmb is "2", the first item's description is replaced by a
            // constant homologation text, so that item's xProd no longer matches the request.
            foreach (Itens item in nf.ProdutosOuServicos)
            {
                // prod                        
                infNFeDetProd = new TNFeInfNFeDetProd();

                // cProd: Código do produto ou serviço                            
                infNFeDetProd.cProd = item.CodigoProdutoOuServico;

                // cEAN: GTIN do produto
                if (!string.IsNullOrEmpty(item.cEAN))
                {
                    // Only barcodes of 8, 12, 13 or 14 characters are kept; any other length is
                    // blanked on the request item itself. An 11-character code, for example, is
                    // blanked here and then written as "SEM GTIN".
                    if (item.cEAN.Length != 8 && item.cEAN.Length != 12 && item.cEAN.Length != 13 && item.cEAN.Length != 14)
                        item.cEAN = "";
                }
                // An empty, null or blanked barcode is written as "SEM GTIN"; an accepted one is
                // written unchanged.
                infNFeDetProd.cEAN = (string.IsNullOrEmpty(item.cEAN)) ? "SEM GTIN" : item.cEAN;
                // xProd: Descrição do produto                            
                infNFeDetProd.xProd = Util.RemoverAcentos(item.DescricaoProdutoOuServico);
                // NCM: Código NCM com 8 dígitos ou 2 dígitos (gênero).                            
                infNFeDetProd.NCM = item.NCM;
                //CEST
                infNFeDetProd.CEST = (string.IsNullOrEmpty(item.CEST)) ? null : item.CEST;
                //se tiver
                infNFeDetProd.indEscalaSpecified = false;
                // indEscala is written only when ProduzidoEscalaRelevante has a value: true gives
                // S, false gives N. indEscalaSpecified is reset first, so a null leaves the
                // element out of the XML.
                if (item.ProduzidoEscalaRelevante != null)
                {
                    infNFeDetProd.indEscalaSpecified = true;
                    infNFeDetProd.indEscala = ((item.ProduzidoEscalaRelevante) == true ? TNFeInfNFeDetProdIndEscala.S : TNFeInfNFeDetProdIndEscala.N);
                    // The manufacturer CNPJ is copied only when the scale flag has a value;
                    // without it CNPJFab stays unset even if the request filled it.
                    infNFeDetProd.CNPJFab = item.CNPJFabricante;
                }
                //cBenef	NÂº 67 Nota se UF beneficiária = RO Ou cBenef informado (código de benefício fiscal na UF aplicado ao item).[Regra de validação: Tamanho mínimo de 8 e máximo de 10; Formato AA999999[99]; Se preenchido (não vazio) deve ser um código válido (Anexo A – Lista de benefícios fiscais com informação obrigatória na NF-e) para a UF do emitente (AA) seguido de 7 ou 9 dígitos, podendo não informar os últimos 3 dígitos, quando totalmente zerosO código de benefício fiscal na UF tem 10 dígitos, sendo: · [AA] 2 dígitos para a UF, idêntico ao código da UF do emitente; · [999999] 6 dígitos numéricos, sendo: "SEBRAE": código numérico atribuído ao benefício fiscal para identificar o item da nota no programa “Nota Fiscal Fácil”;  ou * "Nota Fiscal Fácil": código numérico atribuído ao benefício fiscal para identificar o item da nota no programa do Sebrae;  · [999] 3 dígitos alfabéticos maiúsculos, código do benefício fiscal na UF. Se não houver código de benefício, informar 3 zeros (000).]
                infNFeDetProd.cBenef = (string.IsNullOrEmpty(item.CodigoBeneficioFiscal)) ? null : item.CodigoBeneficioFiscal;
                // EXTIPI
                infNFeDetProd.EXTIPI = item.ExIPI;
                // CFOP                            
                infNFeDetProd.CFOP = item.CFOP.ToString();                            
                // uCom: Unidade comercial do produto
                infNFeDetProd.uCom = item.UnidadeComercial;
                // qCom: Quantidade comercializada
                infNFeDetProd.qCom = Extensions.DecimalToStringNFeSafe(item.QuantidadeComercial, 4);
                // vUnCom: Valor unitário de comercialização do produto
                infNFeDetProd.vUnCom = Extensions.DecimalToStringNFeSafe(item.ValorUnitarioComercial, 10);
                // vProd: Valor total bruto do produto ou serviço
                infNFeDetProd.vProd = Extensions.DecimalToStringNFeSafe(item.ValorTotalBruto);

                // cEANTrib: GTIN da unidade tributável
                if (!string.IsNullOrEmpty(item.cEANTributavel))
                {
                    // The tax-unit barcode passes through the same length filter as cEAN,
                    // independently. A product can therefore carry a real cEAN and "SEM GTIN" for
                    // cEANTrib, or the other way round.
                    if (item.cEANTributavel.Length != 8 && item.cEANTributavel.Length != 12 && item.cEANTributavel.Length != 13 && item.cEANTributavel.Length != 14)
                        item.cEANTributavel = "";
                }
                // The tax-unit quantity and unit value use the same numeric arguments as their
                // commercial counterparts, 4 and 10. Freight, insurance, discount and other
                // charges add the flags true, true. indTot passes ValorEntraNoTotalDaNF through
                // ToString, not through an int cast.
                infNFeDetProd.cEANTrib = (string.IsNullOrEmpty(item.cEANTributavel)) ? "SEM GTIN" : item.cEANTributavel;
                // uTrib: Unidade Tributável
                infNFeDetProd.uTrib = item.UnidadeTributavel;
                // qTrib: Quantidade Tributável
                infNFeDetProd.qTrib = Extensions.DecimalToStringNFeSafe(item.QuantidadeTributavel, 4);
                // vUnTrib: Valor unitário de tributação
                infNFeDetProd.vUnTrib = Extensions.DecimalToStringNFeSafe(item.ValorUnitarioTributavel, 10);
                // vFrete: Valor Total do Frete - Vl. Total do Frete
                infNFeDetProd.vFrete = Extensions.DecimalToStringNFeSafe(item.ValorFrete, 2, true, true);
                // vSeg: Valor Total do Seguro              
                infNFeDetProd.vSeg = Extensions.DecimalToStringNFeSafe(item.ValorSeguro, 2, true, true);
                // vDesc: Valor do Desconto
                infNFeDetProd.vDesc = Extensions.DecimalToStringNFeSafe(item.ValorDesconto, 2, true, true);
                // vOutro: Outras Despesas Acessórias
                infNFeDetProd.vOutro = Extensions.DecimalToStringNFeSafe(item.ValorOutrasDespesas, 2, true, true);
                // indTot: Este campo deverá ser preenchido com:
                // 0 - o valor do item (vProd) não compõe o valor total da NF-e (vProd)                            
                // 1 - o valor do item (vProd) compõe o valor total da NF-e (vProd)
                infNFeDetProd.indTot = (TNFeInfNFeDetProdIndTot)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetProdIndTot), item.ValorEntraNoTotalDaNF.ToString());

                // Purchase order number, order item number and FCI number are copied unchanged,
                // null included.
                infNFeDetProd.xPed = item.PedidoDeCompraNumero;
                infNFeDetProd.nItemPed = item.PedidoDeCompraItemNumero;
                infNFeDetProd.nFCI = item.NumeroFCI;

                // The traceability list is created fresh for each item and filled from two
                // sources: the item's own Rastreabilidade entries and, in the medicine branch,
                // each medicine's lot. It is attached after the specific-group switch, so both
                // sources end up in rastro.
                TNFeRastro = new List<TNFeInfNFeDetProdRastro>();
                if (item.Rastreabilidade != null)
                {
                    foreach (Rastreavel iItem in item.Rastreabilidade)
                    {
                        // One rastro entry per traceability record, in the request's order.
                        TNFeInfNFeDetProdRastro iRastro = new TNFeInfNFeDetProdRastro();
                        iRastro.nLote = iItem.NumeroLote;
                        // Lot quantity here uses 3 as the numeric argument, while lots taken from
                        // medicine data use 2. Manufacture and expiry dates are written as
                        // yyyy-MM-dd.
                        iRastro.qLote = Extensions.DecimalToStringNFeSafe(iItem.QuantidadeProdutoNoLote, 3);
                        iRastro.dFab = iItem.DataFabricacao.ToString("yyyy-MM-dd");
                        iRastro.dVal = iItem.DataValidade.ToString("yyyy-MM-dd");
                        iRastro.cAgreg = iItem.CodigoAgregacao;
                        TNFeRastro.Add(iRastro);
                    }
                }

                // Verifica se precisa de ItemEspecifico ?
                if (item.ItemEspecifico != null)
                {
                    // Each branch replaces prod.Items with an array of one kind, so an item
                    // carries at most one specific group. A chosen kind whose data object is null
                    // leaves Items unset.
                    enumItemEspecifico? itemEsp = item.ItemEspecifico;
                    if (itemEsp != null)
                        switch (itemEsp)
                        {
                            case enumItemEspecifico.Combustiveis:
                                if (item.ItemEspecificoCombustivel != null)
                                {
                                    // Fuel data still goes through a list, but exactly one element
                                    // is ever added.
                                    List<TNFeInfNFeDetProdComb> infDetProdComb = new List<TNFeInfNFeDetProdComb>();
                                    TNFeInfNFeDetProdComb itemInfDetProdComb = new TNFeInfNFeDetProdComb();
                                    itemInfDetProdComb.cProdANP = item.ItemEspecificoCombustivel.CodigoProdutoANP;
                                    itemInfDetProdComb.descANP = Util.RemoverAcentos(item.ItemEspecificoCombustivel.DescricaoProdutoANP);
                                    // The pGLP, pGNn and pGNi percentages are filled only when the
                                    // ANP product code equals this exact value; for any other code
                                    // they stay null.
                                    if (item.ItemEspecificoCombustivel.CodigoProdutoANP == "210203001")
                                    {
                                        itemInfDetProdComb.pGLP = Extensions.DecimalToStringNFeSafe(item.ItemEspecificoCombustivel.PercentualGLP, 4, true, true);
                                        itemInfDetProdComb.pGNn = Extensions.DecimalToStringNFeSafe(item.ItemEspecificoCombustivel.PercentualGLPNacional, 4, true, true);
                                        itemInfDetProdComb.pGNi = Extensions.DecimalToStringNFeSafe(item.ItemEspecificoCombustivel.PercentualGLPInternacional, 4, true, true);
                                    }
                                    itemInfDetProdComb.vPart = Extensions.DecimalToStringNFeSafe(item.ItemEspecificoCombustivel.ValorPartida, 2, true, false);
                                    itemInfDetProdComb.CODIF = item.ItemEspecificoCombustivel.CodigoCODIF;
                                    itemInfDetProdComb.qTemp = Extensions.DecimalToStringNFeSafe(item.ItemEspecificoCombustivel.QuantidadeCombustivelTemperaturaAmbiente, 4, true, true);
                                    // The consumption state resolves through ToString of UFConsumo
                                    // rather than an integer cast, unlike most enum fields in this
                                    // method.
                                    itemInfDetProdComb.UFCons = (TUf)API.Controllers.XmlController.getEnum(typeof(TUf), item.ItemEspecificoCombustivel.UFConsumo.ToString());
                                    itemInfDetProdComb.pBio = Extensions.DecimalToStringNFeSafe(item.ItemEspecificoCombustivel.PercentualMisturaBiodiesel, 4, true, true);
                                    // The CIDE group is built only when a base is supplied; rate
                                    // and value are then read whatever their values.
                                    if (item.ItemEspecificoCombustivel.CIDEBaseCalculo != null)
                                    {
                                        itemInfDetProdComb.CIDE = new TNFeInfNFeDetProdCombCIDE();
                                        itemInfDetProdComb.CIDE.qBCProd = Extensions.DecimalToStringNFeSafe(item.ItemEspecificoCombustivel.CIDEBaseCalculo, 4, true, false);
                                        itemInfDetProdComb.CIDE.vAliqProd = Extensions.DecimalToStringNFeSafe(item.ItemEspecificoCombustivel.CIDEALiquota, 4, true, false);
                                        itemInfDetProdComb.CIDE.vCIDE = Extensions.DecimalToStringNFeSafe(item.ItemEspecificoCombustivel.CIDEValor, 2, true, false);
                                    }
                                    // The pump-meter group is keyed on the nozzle number: without
                                    // it, pump, tank and meter readings are dropped. The start and
                                    // end readings use 3 as the numeric argument.
                                    if (item.ItemEspecificoCombustivel.EncerranteNumeroBico != null)
                                    {
                                        itemInfDetProdComb.encerrante = new TNFeInfNFeDetProdCombEncerrante();
                                        itemInfDetProdComb.encerrante.nBico = item.ItemEspecificoCombustivel.EncerranteNumeroBico.ToString();
                                        // Pump and tank are optional and become null text when
                                        // missing, so their elements are left out while the nozzle
                                        // number is kept.
                                        itemInfDetProdComb.encerrante.nBomba = item.ItemEspecificoCombustivel.EncerranteNumeroBomba == null ? null : item.ItemEspecificoCombustivel.EncerranteNumeroBomba.ToString();
                                        itemInfDetProdComb.encerrante.nTanque = item.ItemEspecificoCombustivel.EncerranteNumeroTanque == null ? null : item.ItemEspecificoCombustivel.EncerranteNumeroTanque.ToString();
                                        itemInfDetProdComb.encerrante.vEncIni = Extensions.DecimalToStringNFeSafe(item.ItemEspecificoCombustivel.EncerranteNumeroInicial, 3, true, false);
                                        itemInfDetProdComb.encerrante.vEncFin = Extensions.DecimalToStringNFeSafe(item.ItemEspecificoCombustivel.EncerranteNumeroFinal, 3, true, false);
                                    }
                                    infDetProdComb.Add(itemInfDetProdComb);

                                    // The single fuel element replaces whatever Items held.
                                    infNFeDetProd.Items = infDetProdComb.ToArray();
                                }

                                break;
                            case enumItemEspecifico.VeiculosNovos:

                                if (item.ItemEspecificoVeiculo != null)
                                {
                                    // Vehicle fields are copied one for one. Numeric ones such as
                                    // color code, model years, species, model code and capacity go
                                    // through ToString, while tpOp, condVeic and tpRest use the
                                    // int-to-text getEnum resolution.
                                    TNFeInfNFeDetProdVeicProd itemVeiculoNovo = new TNFeInfNFeDetProdVeicProd();
                                    itemVeiculoNovo.tpOp = (TNFeInfNFeDetProdVeicProdTpOp)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetProdVeicProdTpOp), ((int)item.ItemEspecificoVeiculo.TipoOperacao).ToString());
                                    itemVeiculoNovo.chassi = item.ItemEspecificoVeiculo.Chassi;
                                    itemVeiculoNovo.cCor = item.ItemEspecificoVeiculo.CodigoCorMontadora.ToString();
                                    itemVeiculoNovo.xCor = item.ItemEspecificoVeiculo.DescricaoCor;
                                    itemVeiculoNovo.pot = item.ItemEspecificoVeiculo.PotenciaMotor;
                                    itemVeiculoNovo.cilin = item.ItemEspecificoVeiculo.Cilindradas;
                                    itemVeiculoNovo.pesoL = item.ItemEspecificoVeiculo.PesoLiquido;
                                    itemVeiculoNovo.pesoB = item.ItemEspecificoVeiculo.PesoBruto;
                                    itemVeiculoNovo.nSerie = item.ItemEspecificoVeiculo.NumeroSerie;
                                    itemVeiculoNovo.tpComb = item.ItemEspecificoVeiculo.TipoCombustivel;
                                    itemVeiculoNovo.nMotor = item.ItemEspecificoVeiculo.NumeroMotor;
                                    itemVeiculoNovo.CMT = item.ItemEspecificoVeiculo.CapacidadeMaximaTracao;
                                    itemVeiculoNovo.dist = item.ItemEspecificoVeiculo.DistanciaEntreEixos;
                                    itemVeiculoNovo.anoMod = item.ItemEspecificoVeiculo.AnoModelo.ToString();
                                    itemVeiculoNovo.anoFab = item.ItemEspecificoVeiculo.AnoFabricacao.ToString();
                                    itemVeiculoNovo.tpPint = item.ItemEspecificoVeiculo.TipoPintura;
                                    itemVeiculoNovo.tpVeic = item.ItemEspecificoVeiculo.TipoVeiculo;
                                    itemVeiculoNovo.espVeic = item.ItemEspecificoVeiculo.EspecieVeiculo.ToString();
                                    // Only enumCondicaoChassiVIM.NORMAL maps to N; every other
                                    // value maps to R.
                                    itemVeiculoNovo.VIN = item.ItemEspecificoVeiculo.CondicaoDoVinChassi == enumCondicaoChassiVIM.NORMAL ? TNFeInfNFeDetProdVeicProdVIN.N : TNFeInfNFeDetProdVeicProdVIN.R;
                                    itemVeiculoNovo.condVeic = (TNFeInfNFeDetProdVeicProdCondVeic)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetProdVeicProdCondVeic), ((int)item.ItemEspecificoVeiculo.CondicaoDoVeiculo).ToString());
                                    itemVeiculoNovo.cMod = item.ItemEspecificoVeiculo.CodigoMarcaModelo.ToString();
                                    itemVeiculoNovo.cCorDENATRAN = item.ItemEspecificoVeiculo.CodigoCorDenatran.ToString();
                                    itemVeiculoNovo.lota = item.ItemEspecificoVeiculo.CapacidadeMaxima.ToString();
                                    itemVeiculoNovo.tpRest = (TNFeInfNFeDetProdVeicProdTpRest)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetProdVeicProdTpRest), ((int)item.ItemEspecificoVeiculo.Resticao).ToString());
                                    List<TNFeInfNFeDetProdVeicProd> infNFeVeiculoList = new List<TNFeInfNFeDetProdVeicProd>();
                                    infNFeVeiculoList.Add(itemVeiculoNovo);
                                    infNFeDetProd.Items = infNFeVeiculoList.ToArray();
                                }
                                break;

                            case enumItemEspecifico.Medicamentos:

                                // Every medicine entry becomes one med element with its ANVISA
                                // code, exemption reason without accents and maximum consumer
                                // price.
                                if (item.ItemEspecificoMedicamento != null)
                                {
                                    List<TNFeInfNFeDetProdMed> infNFeMedList = new List<TNFeInfNFeDetProdMed>();

                                    foreach (ItemEspecificoMedicamentos iItem in item.ItemEspecificoMedicamento)
                                    {
                                        // One med per entry; the list can hold several, unlike the
                                        // single fuel or vehicle element.
                                        TNFeInfNFeDetProdMed ItemMed = new TNFeInfNFeDetProdMed();
                                        ItemMed.cProdANVISA = iItem.NumeroAnvisa;
                                        ItemMed.xMotivoIsencao = Util.RemoverAcentos(iItem.MotivoIsencaoAnvisa);
                                        ItemMed.vPMC = Extensions.DecimalToStringNFeSafe(iItem.PrecoMaximoConsumidor, 2);
                                        infNFeMedList.Add(ItemMed);
                                    }
                                    infNFeDetProd.Items = infNFeMedList.ToArray();
                                    // Medicine lots feed rastro only when the item has no
                                    // Rastreabilidade of its own, and only for entries with a lot
                                    // number. When the item has explicit traceability, the
                                    // medicine lot data is ignored.
                                    if (item.Rastreabilidade == null)
                                        foreach (ItemEspecificoMedicamentos iItem in item.ItemEspecificoMedicamento)
                                            if (iItem.NumeroLote != null)
                                            {
                                                TNFeInfNFeDetProdRastro iRastro = new TNFeInfNFeDetProdRastro();
                                                iRastro.nLote = iItem.NumeroLote;
                                                iRastro.qLote = Extensions.DecimalToStringNFeSafe(iItem.QuantidadeProdutoNoLote, 2);
                                                iRastro.dFab = iItem.DataFabricacao.ToString("yyyy-MM-dd");
                                                iRastro.dVal = iItem.DataValidade.ToString("yyyy-MM-dd");
                                                iRastro.cAgreg = iItem.CodigoAgregacao;
                                                // These lots are added to the same per-item list
                                                // that is attached to prod after the switch.
                                                TNFeRastro.Add(iRastro);
                                            }
                                }
                                break;
                            case enumItemEspecifico.Armamentos:

                                if (item.ItemEspecificoArma != null)
                                {
                                    List<TNFeInfNFeDetProdArma> infNFeArmList = new List<TNFeInfNFeDetProdArma>();

                                    // Each arm entry maps to one arma element; tpArma uses the
                                    // int-to-text enum resolution and the description loses its
                                    // accents.
                                    foreach (ItemEspecificoArmamentos iItem in item.ItemEspecificoArma)
                                    {
                                        TNFeInfNFeDetProdArma ItemArm = new TNFeInfNFeDetProdArma();
                                        ItemArm.tpArma = (TNFeInfNFeDetProdArmaTpArma)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetProdArmaTpArma), ((int)iItem.TipoArma).ToString());
                                        ItemArm.nSerie = iItem.NumeroSerieArma;
                                        ItemArm.nCano = iItem.NumeroSerieCano;
                                        ItemArm.descr = Util.RemoverAcentos(iItem.DescricaoCompletaArma);
                                        infNFeArmList.Add(ItemArm);
                                    }
                                    infNFeDetProd.Items = infNFeArmList.ToArray();
                                }
                                break;
                        }
                }
                // Assigned for every item: one with no lots gets an empty array, not null.
                infNFeDetProd.rastro = TNFeRastro.ToArray();

                //detalhemento dos impostos
                infNFeDetImposto = new TNFeInfNFeDetImposto();

                // vTotTrib: Aproximadamente  (transparência - Vl aproximado total de tributos federais, estaduais e municipais)
                infNFeDetImposto.vTotTrib = Extensions.DecimalToStringNFeSafe(item.ValorTotalTributos, 2, true, false);

                // Untyped holder for the tax groups that share imposto.Items. Groups are appended
                // in the order ICMS, IPI, II, ISSQN. Only product items add the first three, and
                // only service items add ISSQN. PIS, COFINS, COFINSST and ICMSUFDest go to their
                // own properties instead.
                var modeloImpostoOBJECT = new List<object>();

                // ITEM: ICMS
                var modeloICMS = new TNFeInfNFeDetImpostoICMS();
                // ICMS is written only for product items that carry ICMS data; a service item
                // never gets an ICMS group here.
                if (item.TipoItem_ProdutoOuServico == enumTipoItem.Produto)
                {
                    if (item.ICMS != null)
                    {
                        // The switch maps each CST or CSOSN to its own schema class. Normal-regime
                        // codes from 00 to 90 and Simples Nacional codes from 101 to 900 share
                        // this one request enum. Several codes fold into one class and set the
                        // code through a nested if; 40, 41 and 50 all use ICMS40.
                        switch (item.ICMS.CST_CSOSN)
                        {
                            case enumImpostosICMSCST_CSOSN.Trib00:
                                // Origin uses the int-to-text resolution against Torig, the same
                                // call in every case of the switch.
                                TNFeInfNFeDetImpostoICMSICMS00 iCMS00 = new TNFeInfNFeDetImpostoICMSICMS00();
                                iCMS00.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                iCMS00.CST = TNFeInfNFeDetImpostoICMSICMS00CST.Item00;
                                // ModalidadeBaseCalculoICMS is read through Value, so for this CST
                                // it must hold a value; a null throws InvalidOperationException
                                // before the group is finished.
                                iCMS00.modBC = (TNFeInfNFeDetImpostoICMSICMS00ModBC)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS00ModBC), ((int)item.ICMS.ModalidadeBaseCalculoICMS.Value).ToString());
                                iCMS00.vBC = Extensions.DecimalToStringNFeSafe(item.ICMS.BaseICMS, 2, false, false);
                                iCMS00.pICMS = Extensions.DecimalToStringNFeSafe(item.ICMS.AliquotaICMS, 4, false, false);
                                iCMS00.vICMS = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMS, 2, false, false);
                                // FCP fields appear only when the FCP rate is above zero; a zero
                                // or negative rate leaves them out even if an FCP value was
                                // supplied.
                                if (item.ICMS.FCP_Aliquota > 0)
                                {
                                    iCMS00.pFCP = item.ICMS.FCP_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMS00.vFCP = item.ICMS.FCP_Valor.DecimalToStringNFeSafe(2);
                                }
                                // Item holds the one concrete class chosen by the CST, and the
                                // serializer writes the matching element.
                                modeloICMS.Item = iCMS00;
                                break;
                            case enumImpostosICMSCST_CSOSN.Trib10:
                                TNFeInfNFeDetImpostoICMSICMS10 iCMS10 = new TNFeInfNFeDetImpostoICMSICMS10();
                                iCMS10.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                iCMS10.CST = TNFeInfNFeDetImpostoICMSICMS10CST.Item10;
                                iCMS10.modBC = (TNFeInfNFeDetImpostoICMSICMS10ModBC)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS10ModBC), ((int)item.ICMS.ModalidadeBaseCalculoICMS.Value).ToString());
                                iCMS10.vBC = Extensions.DecimalToStringNFeSafe(item.ICMS.BaseICMS, 2, false, false);
                                iCMS10.pICMS = Extensions.DecimalToStringNFeSafe(item.ICMS.AliquotaICMS, 4, false, false);
                                iCMS10.vICMS = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMS, 2, false, false);
                                // The ST part follows a common pattern:
                                // ST_ModalidadeBaseCalculoICMS must have a value, MVA and ST
                                // reduction use the flags true, false, and the ST base uses the
                                // short two-argument form.
                                iCMS10.modBCST = (TNFeInfNFeDetImpostoICMSICMS10ModBCST)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS10ModBCST), ((int)item.ICMS.ST_ModalidadeBaseCalculoICMS.Value).ToString());
                                iCMS10.pMVAST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_PercentualMVA, 4, true, false);
                                iCMS10.pRedBCST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ReducaoBC, 4, true, false);
                                iCMS10.vBCST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_BaseCalculo, 2);
                                iCMS10.pICMSST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_AliquotaICMS, 4, false, false);
                                iCMS10.vICMSST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ValorICMS, 2, false, false);
                                if (item.ICMS.FCP_Aliquota > 0)
                                {
                                    // For CST 10 the FCP block also writes its own base vBCFCP,
                                    // which CST 00 does not.
                                    iCMS10.vBCFCP = item.ICMS.FCP_BaseCalculo.DecimalToStringNFeSafe(2);
                                    iCMS10.pFCP = item.ICMS.FCP_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMS10.vFCP = item.ICMS.FCP_Valor.DecimalToStringNFeSafe(2);
                                }
                                modeloICMS.Item = iCMS10;
                                break;
                            case enumImpostosICMSCST_CSOSN.Trib20:
                                TNFeInfNFeDetImpostoICMSICMS20 iCMS20 = new TNFeInfNFeDetImpostoICMSICMS20();
                                iCMS20.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                iCMS20.CST = TNFeInfNFeDetImpostoICMSICMS20CST.Item20;
                                iCMS20.modBC = (TNFeInfNFeDetImpostoICMSICMS20ModBC)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS20ModBC), ((int)item.ICMS.ModalidadeBaseCalculoICMS.Value).ToString());
                                iCMS20.pRedBC = Extensions.DecimalToStringNFeSafe(item.ICMS.PercentualReducaoICMS, 2, false, false);
                                // This vBC goes through DecimalToStringNFeRoundSafe instead of
                                // DecimalToStringNFeSafe, and pRedBC uses 2 as the numeric
                                // argument where CSTs 70 and 90 use 4.
                                iCMS20.vBC = Extensions.DecimalToStringNFeRoundSafe(item.ICMS.BaseICMS, 2, false, false);
                                iCMS20.pICMS = Extensions.DecimalToStringNFeSafe(item.ICMS.AliquotaICMS, 4, false, false);
                                iCMS20.vICMS = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMS, 2, false, false);
                                // Exemption fields are written when the exempted value is above
                                // zero, or when only a motive is given; in both cases motDesICMS
                                // and vICMSDeson are set and motDesICMSSpecified is raised. In the
                                // first case the motive is read through Value, so a positive value
                                // with no motive throws InvalidOperationException.
                                if (item.ICMS.ValorICMSDesonerado > 0)
                                {
                                    iCMS20.motDesICMSSpecified = true;
                                    iCMS20.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS20MotDesICMS)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS20MotDesICMS), ((int)item.ICMS.MotivoDesoneracaoICMS.Value).ToString());
                                    iCMS20.vICMSDeson = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMSDesonerado, 2, false, false);
                                }
                                else if (item.ICMS.MotivoDesoneracaoICMS != null)
                                {
                                    iCMS20.motDesICMSSpecified = true;
                                    iCMS20.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS20MotDesICMS)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS20MotDesICMS), ((int)item.ICMS.MotivoDesoneracaoICMS.Value).ToString());
                                    iCMS20.vICMSDeson = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMSDesonerado, 2, false, false);
                                }
                                if (item.ICMS.FCP_Aliquota > 0)
                                {
                                    iCMS20.vBCFCP = item.ICMS.FCP_BaseCalculo.DecimalToStringNFeSafe(2);
                                    iCMS20.pFCP = item.ICMS.FCP_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMS20.vFCP = item.ICMS.FCP_Valor.DecimalToStringNFeSafe(2);
                                }
                                modeloICMS.Item = iCMS20;
                                break;
                            case enumImpostosICMSCST_CSOSN.Trib30:
                                TNFeInfNFeDetImpostoICMSICMS30 iCMS30 = new TNFeInfNFeDetImpostoICMSICMS30();
                                iCMS30.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                iCMS30.CST = TNFeInfNFeDetImpostoICMSICMS30CST.Item30;
                                iCMS30.modBCST = (TNFeInfNFeDetImpostoICMSICMS30ModBCST)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS30ModBCST), ((int)item.ICMS.ST_ModalidadeBaseCalculoICMS.Value).ToString());
                                iCMS30.pMVAST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_PercentualMVA, 4, true, false);
                                iCMS30.pRedBCST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ReducaoBC, 4, true, false);
                                iCMS30.vBCST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_BaseCalculo, 2);
                                iCMS30.pICMSST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_AliquotaICMS, 4, false, false);
                                iCMS30.vICMSST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ValorICMS, 2, false, false);
                                // For CST 30 only a positive exempted value triggers the exemption
                                // fields; a motive alone is not written. FCP-ST uses its own rate,
                                // base and value, gated by its own rate.
                                if (item.ICMS.ValorICMSDesonerado > 0)
                                {
                                    iCMS30.motDesICMSSpecified = true;
                                    iCMS30.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS30MotDesICMS)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS30MotDesICMS), ((int)item.ICMS.MotivoDesoneracaoICMS.Value).ToString());
                                    iCMS30.vICMSDeson = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMSDesonerado, 2, false, false);
                                }
                                if (item.ICMS.FCPST_Aliquota > 0)
                                {
                                    iCMS30.vBCFCPST = item.ICMS.FCPST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    iCMS30.pFCPST = item.ICMS.FCPST_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMS30.vFCPST = item.ICMS.FCPST_Valor.DecimalToStringNFeSafe(2);
                                }
                                modeloICMS.Item = iCMS30;
                                break;
                            case enumImpostosICMSCST_CSOSN.Trib40:
                            case enumImpostosICMSCST_CSOSN.Trib41:
                            case enumImpostosICMSCST_CSOSN.Trib50:
                                TNFeInfNFeDetImpostoICMSICMS40 iCMS40 = new TNFeInfNFeDetImpostoICMSICMS40();
                                iCMS40.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                // CSTs 40, 41 and 50 share the ICMS40 class and carry no base or
                                // rate; the nested if sets the code, with 50 as the last else.
                                if (item.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib40) iCMS40.CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item40; else if (item.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib41) iCMS40.CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item41; else iCMS40.CST = TNFeInfNFeDetImpostoICMSICMS40CST.Item50;
                                if (item.ICMS.ValorICMSDesonerado > 0)
                                {
                                    iCMS40.motDesICMSSpecified = true; iCMS40.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS40MotDesICMS)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS40MotDesICMS), ((int)item.ICMS.MotivoDesoneracaoICMS.Value).ToString());
                                    // Same exemption rule as CST 20: a positive value or a lone
                                    // motive writes both fields.
                                    iCMS40.vICMSDeson = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMSDesonerado, 2, false, false);
                                }
                                else if (item.ICMS.MotivoDesoneracaoICMS != null)
                                {
                                    iCMS40.motDesICMSSpecified = true; iCMS40.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS40MotDesICMS)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS40MotDesICMS), ((int)item.ICMS.MotivoDesoneracaoICMS.Value).ToString());
                                    iCMS40.vICMSDeson = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMSDesonerado, 2, false, false);
                                }
                                modeloICMS.Item = iCMS40;
                                break;
                            // CST 51 adds the deferral fields: operation ICMS, deferral percentage
                            // with flags true, true, and deferred amount, next to the usual base,
                            // rate and value.
                            case enumImpostosICMSCST_CSOSN.Trib51:
                                TNFeInfNFeDetImpostoICMSICMS51 iCMS51 = new TNFeInfNFeDetImpostoICMSICMS51();
                                iCMS51.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                iCMS51.CST = TNFeInfNFeDetImpostoICMSICMS51CST.Item51;
                                iCMS51.modBC = (TNFeInfNFeDetImpostoICMSICMS51ModBC)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS51ModBC), ((int)item.ICMS.ModalidadeBaseCalculoICMS.Value).ToString());
                                iCMS51.vBC = Extensions.DecimalToStringNFeSafe(item.ICMS.BaseICMS, 2, true, false);
                                // Unlike CST 00, every amount in this group uses the flags true,
                                // false.
                                iCMS51.pICMS = Extensions.DecimalToStringNFeSafe(item.ICMS.AliquotaICMS, 4, true, false);
                                iCMS51.vICMSOp = Extensions.DecimalToStringNFeSafe(item.ICMS.Diferimento_ValorICMSOperacao, 2, true, false);
                                iCMS51.pDif = Extensions.DecimalToStringNFeSafe(item.ICMS.Diferimento_Percentual, 4, true, true);
                                iCMS51.vICMSDif = Extensions.DecimalToStringNFeSafe(item.ICMS.Diferimento_ValorICMSDiferido, 2, true, false);
                                iCMS51.vICMS = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMS, 2, true, false);
                                if (item.ICMS.FCP_Aliquota > 0)
                                {
                                    iCMS51.vBCFCP = item.ICMS.FCP_BaseCalculo.DecimalToStringNFeSafe(2);
                                    iCMS51.pFCP = item.ICMS.FCP_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMS51.vFCP = item.ICMS.FCP_Valor.DecimalToStringNFeSafe(2);
                                }
                                modeloICMS.Item = iCMS51;
                                break;
                            case enumImpostosICMSCST_CSOSN.Trib60:
                                TNFeInfNFeDetImpostoICMSICMS60 iCMS60 = new TNFeInfNFeDetImpostoICMSICMS60();
                                iCMS60.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                iCMS60.CST = TNFeInfNFeDetImpostoICMSICMS60CST.Item60;
                                // Retained ST values are written only when the retained base is
                                // above zero. A base of 0 leaves vBCSTRet, vICMSSTRet and pST out
                                // even if the retained value was filled.
                                if (item.ICMS.ST_BaseCalculoRetido > 0)
                                {
                                    // The three retained fields are written together, so one
                                    // cannot appear without the others.
                                    iCMS60.vBCSTRet = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_BaseCalculoRetido, 2, false, false);
                                    iCMS60.vICMSSTRet = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ValorICMSRetido, 2, false, false);
                                    iCMS60.pST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_AliquotaICMSSuportadaConsumidorFinal, 2, false, false);
                                }
                                // Retained FCP-ST needs a positive retained FCP rate; its base and
                                // value come from the same FCPRetidoST fields.
                                if (item.ICMS.FCPRetidoST_Aliquota > 0)
                                {
                                    iCMS60.vBCFCPSTRet = item.ICMS.FCPRetidoST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    iCMS60.pFCPSTRet = item.ICMS.FCPRetidoST_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMS60.vFCPSTRet = item.ICMS.FCPRetidoST_Valor.DecimalToStringNFeSafe(2);
                                }
                                // STEfetido is a boolean switch on the request: when true, the
                                // four effective-ICMS fields are written whatever their values.
                                if (item.ICMS.STEfetido)
                                {
                                    iCMS60.pRedBCEfet = item.ICMS.STEfetivo_PercentualReducao.DecimalToStringNFeSafe(4);
                                    iCMS60.vBCEfet = item.ICMS.STEfetivo_BaseCalculo.DecimalToStringNFeSafe(2);
                                    iCMS60.pICMSEfet = item.ICMS.STEfetivo_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMS60.vICMSEfet = item.ICMS.STEfetivo_Valor.DecimalToStringNFeSafe(2);
                                }
                                modeloICMS.Item = iCMS60;
                                break;
                            // CST 61 carries only the retained single-phase fuel fields: quantity,
                            // ad rem rate and value.
                            case enumImpostosICMSCST_CSOSN.Trib61:
                                TNFeInfNFeDetImpostoICMSICMS61 iCMS61 = new TNFeInfNFeDetImpostoICMSICMS61();
                                iCMS61.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                iCMS61.CST = TNFeInfNFeDetImpostoICMSICMS61CST.Item61;
                                // Quantity and rate use 4 as the numeric argument, the value 2,
                                // all with flags false, false.
                                iCMS61.qBCMonoRet = Extensions.DecimalToStringNFeSafe(item.ICMS.MonoCombQuantidadeTributadaRetido, 4, false, false);
                                iCMS61.adRemICMSRet = Extensions.DecimalToStringNFeSafe(item.ICMS.MonoCombAliquotaAdRemRetido, 4, false, false);
                                iCMS61.vICMSMonoRet = Extensions.DecimalToStringNFeSafe(item.ICMS.MonoCombValorICMSRetido, 2, false, false);
                                modeloICMS.Item = iCMS61;
                                break;
                            // CST 70 combines a reduced base, own ICMS and ST, so both
                            // ModalidadeBaseCalculoICMS and ST_ModalidadeBaseCalculoICMS must have
                            // values.
                            case enumImpostosICMSCST_CSOSN.Trib70:
                                TNFeInfNFeDetImpostoICMSICMS70 iCMS70 = new TNFeInfNFeDetImpostoICMSICMS70();
                                iCMS70.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                iCMS70.CST = TNFeInfNFeDetImpostoICMSICMS70CST.Item70;
                                iCMS70.modBC = (TNFeInfNFeDetImpostoICMSICMS70ModBC)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS70ModBC), ((int)item.ICMS.ModalidadeBaseCalculoICMS.Value).ToString());
                                iCMS70.pRedBC = Extensions.DecimalToStringNFeSafe(item.ICMS.PercentualReducaoICMS, 4, false, false);
                                iCMS70.vBC = Extensions.DecimalToStringNFeSafe(item.ICMS.BaseICMS, 2, false, false);
                                iCMS70.pICMS = Extensions.DecimalToStringNFeSafe(item.ICMS.AliquotaICMS, 4, false, false);
                                iCMS70.vICMS = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMS, 2, false, false);
                                iCMS70.modBCST = (TNFeInfNFeDetImpostoICMSICMS70ModBCST)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS70ModBCST), ((int)item.ICMS.ST_ModalidadeBaseCalculoICMS.Value).ToString());
                                iCMS70.pMVAST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_PercentualMVA, 4, true, false);
                                iCMS70.pRedBCST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ReducaoBC, 4, true, false);
                                iCMS70.vBCST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_BaseCalculo, 2);
                                iCMS70.pICMSST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_AliquotaICMS, 4, false, false);
                                iCMS70.vICMSST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ValorICMS, 2, false, false);
                                // As in CST 30, only a positive exempted value writes the
                                // exemption fields here.
                                if (item.ICMS.ValorICMSDesonerado > 0)
                                {
                                    iCMS70.motDesICMSSpecified = true;
                                    iCMS70.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS70MotDesICMS)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS70MotDesICMS), ((int)item.ICMS.MotivoDesoneracaoICMS.Value).ToString());
                                    iCMS70.vICMSDeson = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMSDesonerado, 2, false, false);
                                }
                                if (item.ICMS.FCP_Aliquota > 0)
                                {
                                    iCMS70.vBCFCP = item.ICMS.FCP_BaseCalculo.DecimalToStringNFeSafe(2);
                                    iCMS70.pFCP = item.ICMS.FCP_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMS70.vFCP = item.ICMS.FCP_Valor.DecimalToStringNFeSafe(2);
                                }
                                if (item.ICMS.FCPST_Aliquota > 0)
                                {
                                    iCMS70.vBCFCPST = item.ICMS.FCPST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    iCMS70.pFCPST = item.ICMS.FCPST_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMS70.vFCPST = item.ICMS.FCPST_Valor.DecimalToStringNFeSafe(2);
                                }
                                modeloICMS.Item = iCMS70;
                                break;
                            // CST 90 fills every own and ST field for every request. Exemption
                            // follows the CST 20 rule, a positive value or a motive, while FCP and
                            // FCP-ST each need a positive rate.
                            case enumImpostosICMSCST_CSOSN.Trib90:
                                TNFeInfNFeDetImpostoICMSICMS90 iCMS90 = new TNFeInfNFeDetImpostoICMSICMS90();
                                iCMS90.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                iCMS90.CST = TNFeInfNFeDetImpostoICMSICMS90CST.Item90;
                                iCMS90.modBC = (TNFeInfNFeDetImpostoICMSICMS90ModBC)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS90ModBC), ((int)item.ICMS.ModalidadeBaseCalculoICMS.Value).ToString());
                                iCMS90.pRedBC = Extensions.DecimalToStringNFeSafe(item.ICMS.PercentualReducaoICMS, 4, false, false);
                                iCMS90.vBC = Extensions.DecimalToStringNFeSafe(item.ICMS.BaseICMS, 2, false, false);
                                iCMS90.pICMS = Extensions.DecimalToStringNFeSafe(item.ICMS.AliquotaICMS, 4, false, false);
                                iCMS90.vICMS = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMS, 2, false, false);
                                iCMS90.modBCST = (TNFeInfNFeDetImpostoICMSICMS90ModBCST)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS90ModBCST), ((int)item.ICMS.ST_ModalidadeBaseCalculoICMS.Value).ToString());
                                iCMS90.pMVAST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_PercentualMVA, 4, true, false);
                                iCMS90.pRedBCST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ReducaoBC, 4, true, false);
                                iCMS90.vBCST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_BaseCalculo, 2);
                                iCMS90.pICMSST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_AliquotaICMS, 4, false, false);
                                iCMS90.vICMSST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ValorICMS, 2, false, false);
                                if (item.ICMS.ValorICMSDesonerado > 0)
                                {
                                    iCMS90.motDesICMSSpecified = true;
                                    iCMS90.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS90MotDesICMS)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS90MotDesICMS), ((int)item.ICMS.MotivoDesoneracaoICMS.Value).ToString());
                                    iCMS90.vICMSDeson = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMSDesonerado, 2, false, false);
                                }
                                else if (item.ICMS.MotivoDesoneracaoICMS != null)
                                {
                                    iCMS90.motDesICMSSpecified = true;
                                    iCMS90.motDesICMS = (TNFeInfNFeDetImpostoICMSICMS90MotDesICMS)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMS90MotDesICMS), ((int)item.ICMS.MotivoDesoneracaoICMS.Value).ToString());
                                    iCMS90.vICMSDeson = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMSDesonerado, 2, false, false);
                                }
                                if (item.ICMS.FCP_Aliquota > 0)
                                {
                                    iCMS90.vBCFCP = item.ICMS.FCP_BaseCalculo.DecimalToStringNFeSafe(2);
                                    iCMS90.pFCP = item.ICMS.FCP_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMS90.vFCP = item.ICMS.FCP_Valor.DecimalToStringNFeSafe(2);
                                }
                                if (item.ICMS.FCPST_Aliquota > 0)
                                {
                                    iCMS90.vBCFCPST = item.ICMS.FCPST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    iCMS90.pFCPST = item.ICMS.FCPST_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMS90.vFCPST = item.ICMS.FCPST_Valor.DecimalToStringNFeSafe(2);
                                }
                                modeloICMS.Item = iCMS90;
                                break;
                            // CSOSN 101 carries only origin, the credit rate and the creditable
                            // amount.
                            case enumImpostosICMSCST_CSOSN.Trib101:
                                TNFeInfNFeDetImpostoICMSICMSSN101 iCMSSN101 = new TNFeInfNFeDetImpostoICMSICMSSN101();
                                iCMSSN101.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                // The credit rate and amount use the flags true, false, as the
                                // other credit fields do.
                                iCMSSN101.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN101CSOSN.Item101;
                                iCMSSN101.pCredSN = Extensions.DecimalToStringNFeSafe(item.ICMS.Simples_AliquotaCalculoCredito, 4, true, false);
                                iCMSSN101.vCredICMSSN = Extensions.DecimalToStringNFeSafe(item.ICMS.Simples_ValorCreditoICMSAproveitavel, 2, true, false);
                                modeloICMS.Item = iCMSSN101;
                                break;
                            // CSOSNs 102, 103, 300 and 400 share ICMSSN102 and carry only origin
                            // and the code.
                            case enumImpostosICMSCST_CSOSN.Trib102:
                            case enumImpostosICMSCST_CSOSN.Trib103:
                            case enumImpostosICMSCST_CSOSN.Trib300:
                            case enumImpostosICMSCST_CSOSN.Trib400:
                                // The nested if ends in 400, so any code reaching the last else is
                                // written as 400.
                                TNFeInfNFeDetImpostoICMSICMSSN102 iCMSSN102 = new TNFeInfNFeDetImpostoICMSICMSSN102();
                                iCMSSN102.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                if (item.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib102) iCMSSN102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item102; else if (item.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib103) iCMSSN102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item103; else if (item.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib300) iCMSSN102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item300; else iCMSSN102.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item400;
                                modeloICMS.Item = iCMSSN102;
                                break;
                            // CSOSN 201 combines ST fields with the Simples credit; FCP-ST again
                            // depends on a positive FCP-ST rate.
                            case enumImpostosICMSCST_CSOSN.Trib201:
                                TNFeInfNFeDetImpostoICMSICMSSN201 iCMSSN201 = new TNFeInfNFeDetImpostoICMSICMSSN201();
                                iCMSSN201.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                iCMSSN201.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN201CSOSN.Item201;
                                iCMSSN201.modBCST = (TNFeInfNFeDetImpostoICMSICMSSN201ModBCST)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN201ModBCST), ((int)item.ICMS.ST_ModalidadeBaseCalculoICMS.Value).ToString());
                                iCMSSN201.pMVAST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_PercentualMVA, 4, true, false);
                                iCMSSN201.pRedBCST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ReducaoBC, 4, true, false);
                                iCMSSN201.vBCST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_BaseCalculo, 2);
                                iCMSSN201.pICMSST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_AliquotaICMS, 4, false, false);
                                iCMSSN201.vICMSST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ValorICMS, 2, false, false);
                                iCMSSN201.pCredSN = Extensions.DecimalToStringNFeSafe(item.ICMS.Simples_AliquotaCalculoCredito, 4, true, false);
                                iCMSSN201.vCredICMSSN = Extensions.DecimalToStringNFeSafe(item.ICMS.Simples_ValorCreditoICMSAproveitavel, 2, true, false);
                                if (item.ICMS.FCPST_Aliquota > 0)
                                {
                                    iCMSSN201.vBCFCPST = item.ICMS.FCPST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    iCMSSN201.pFCPST = item.ICMS.FCPST_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMSSN201.vFCPST = item.ICMS.FCPST_Valor.DecimalToStringNFeSafe(2);
                                }
                                modeloICMS.Item = iCMSSN201;
                                break;
                            // CSOSNs 202 and 203 share one class: ST fields without a credit, with
                            // 203 as the last else of the nested if.
                            case enumImpostosICMSCST_CSOSN.Trib202:
                            case enumImpostosICMSCST_CSOSN.Trib203:
                                TNFeInfNFeDetImpostoICMSICMSSN202 iCMSSN202 = new TNFeInfNFeDetImpostoICMSICMSSN202();
                                iCMSSN202.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                if (item.ICMS.CST_CSOSN == enumImpostosICMSCST_CSOSN.Trib202) iCMSSN202.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN202CSOSN.Item202; else iCMSSN202.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN202CSOSN.Item203;
                                iCMSSN202.modBCST = (TNFeInfNFeDetImpostoICMSICMSSN202ModBCST)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN202ModBCST), ((int)item.ICMS.ST_ModalidadeBaseCalculoICMS.Value).ToString());
                                iCMSSN202.pMVAST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_PercentualMVA, 4, true, false);
                                iCMSSN202.pRedBCST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ReducaoBC, 4, true, false);
                                iCMSSN202.vBCST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_BaseCalculo, 2);
                                iCMSSN202.pICMSST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_AliquotaICMS, 4, false, false);
                                iCMSSN202.vICMSST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ValorICMS, 2, false, false);
                                if (item.ICMS.FCPST_Aliquota > 0)
                                {
                                    iCMSSN202.vBCFCPST = item.ICMS.FCPST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    iCMSSN202.pFCPST = item.ICMS.FCPST_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMSSN202.vFCPST = item.ICMS.FCPST_Valor.DecimalToStringNFeSafe(2);
                                }
                                modeloICMS.Item = iCMSSN202;
                                break;
                            // CSOSN 500 writes retained ST only when the retained base is above
                            // zero, as CST 60 does.
                            case enumImpostosICMSCST_CSOSN.Trib500:
                                TNFeInfNFeDetImpostoICMSICMSSN500 iCMSSN500 = new TNFeInfNFeDetImpostoICMSICMSSN500();
                                iCMSSN500.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                iCMSSN500.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN500CSOSN.Item500;
                                if (item.ICMS.ST_BaseCalculoRetido > 0)
                                {
                                    iCMSSN500.vBCSTRet = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_BaseCalculoRetido, 2, false, false);
                                    iCMSSN500.vICMSSTRet = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ValorICMSRetido, 2, false, false);
                                    iCMSSN500.pST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_AliquotaICMSSuportadaConsumidorFinal, 2, false, false);
                                }
                                if (item.ICMS.FCPST_Aliquota > 0)
                                {
                                    iCMSSN500.vBCFCPSTRet = item.ICMS.FCPRetidoST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    iCMSSN500.pFCPSTRet = item.ICMS.FCPRetidoST_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMSSN500.vFCPSTRet = item.ICMS.FCPRetidoST_Valor.DecimalToStringNFeSafe(2);
                                }
                                modeloICMS.Item = iCMSSN500;
                                break;
                            // CSOSN 900's own-ICMS block appears only when base or value is
                            // positive. Base 0 and value 0 drop modBC, pRedBC, vBC, pICMS and
                            // vICMS together, and only then is ModalidadeBaseCalculoICMS not read.
                            // The ST fields are always written, so ST_ModalidadeBaseCalculoICMS
                            // must have a value; the credit needs a positive rate.
                            case enumImpostosICMSCST_CSOSN.Trib900:

                                TNFeInfNFeDetImpostoICMSICMSSN900 iCMSSN900 = new TNFeInfNFeDetImpostoICMSICMSSN900();
                                iCMSSN900.orig = (Torig)API.Controllers.XmlController.getEnum(typeof(Torig), ((int)item.ICMS.Origem).ToString());
                                iCMSSN900.CSOSN = TNFeInfNFeDetImpostoICMSICMSSN900CSOSN.Item900;
                                // For example base 100.00 with value 0 still writes the own block,
                                // because either one being positive is enough.
                                if (item.ICMS.BaseICMS > 0 || item.ICMS.ValorICMS > 0)
                                {
                                    iCMSSN900.modBC = (TNFeInfNFeDetImpostoICMSICMSSN900ModBC)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN900ModBC), ((int)item.ICMS.ModalidadeBaseCalculoICMS.Value).ToString());
                                    iCMSSN900.pRedBC = Extensions.DecimalToStringNFeSafe(item.ICMS.PercentualReducaoICMS, 2, false, false);
                                    iCMSSN900.vBC = Extensions.DecimalToStringNFeSafe(item.ICMS.BaseICMS, 2, false, false);
                                    iCMSSN900.pICMS = Extensions.DecimalToStringNFeSafe(item.ICMS.AliquotaICMS, 4, false, false);
                                    iCMSSN900.vICMS = Extensions.DecimalToStringNFeSafe(item.ICMS.ValorICMS, 2, false, false);
                                }
                                iCMSSN900.modBCST = (TNFeInfNFeDetImpostoICMSICMSSN900ModBCST)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoICMSICMSSN900ModBCST), ((int)item.ICMS.ST_ModalidadeBaseCalculoICMS.Value).ToString());
                                iCMSSN900.pMVAST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_PercentualMVA, 4, true, false);
                                iCMSSN900.pRedBCST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ReducaoBC, 4, true, false);
                                iCMSSN900.vBCST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_BaseCalculo, 2);
                                iCMSSN900.pICMSST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_AliquotaICMS, 4, false, false);
                                iCMSSN900.vICMSST = Extensions.DecimalToStringNFeSafe(item.ICMS.ST_ValorICMS, 2, true, false);
                                if (item.ICMS.Simples_AliquotaCalculoCredito > 0)
                                {
                                    iCMSSN900.pCredSN = Extensions.DecimalToStringNFeSafe(item.ICMS.Simples_AliquotaCalculoCredito, 4, true, false);
                                    iCMSSN900.vCredICMSSN = Extensions.DecimalToStringNFeSafe(item.ICMS.Simples_ValorCreditoICMSAproveitavel, 2, true, false);
                                }
                                if (item.ICMS.FCPST_Aliquota > 0)
                                {
                                    iCMSSN900.vBCFCPST = item.ICMS.FCPST_BaseCalculo.DecimalToStringNFeSafe(2);
                                    iCMSSN900.pFCPST = item.ICMS.FCPST_Aliquota.DecimalToStringNFeSafe(4);
                                    iCMSSN900.vFCPST = item.ICMS.FCPST_Valor.DecimalToStringNFeSafe(2);
                                }
                                modeloICMS.Item = iCMSSN900;
                                break;
                        }
                        // The ICMS group joins imposto.Items after the switch, ahead of IPI and
                        // II.
                        modeloImpostoOBJECT.Add(modeloICMS);
                    }
                }

                // DIFAL
                if (item.TipoItem_ProdutoOuServico == enumTipoItem.Produto)
                {
                    if (item.DIFAL != null)
                    {
                        // DIFAL data becomes the ICMSUFDest property, not an entry of
                        // imposto.Items, and only for product items. The interstate rate maps by
                        // value: 4 gives Item400, 7 gives Item700, and anything else, 12 or even
                        // 0, gives Item1200.
                        TNFeInfNFeDetImpostoICMSUFDest modeloICMSUFDest = new TNFeInfNFeDetImpostoICMSUFDest();
                        // vBCUFDest
                        modeloICMSUFDest.vBCUFDest = Extensions.DecimalToStringNFeSafe(item.DIFAL.BaseICMS_UFDestino, 2);
                        // vBCFCPUFDest
                        modeloICMSUFDest.vBCFCPUFDest = Extensions.DecimalToStringNFeSafe(item.DIFAL.BaseFCP_UFDestino, 2);
                        // pFCPUFDest
                        modeloICMSUFDest.pFCPUFDest = Extensions.DecimalToStringNFeSafe(item.DIFAL.PercFCP_UFDestino, 4);
                        // pICMSUFDest
                        modeloICMSUFDest.pICMSUFDest = Extensions.DecimalToStringNFeSafe(item.DIFAL.AliquotaInterna_UFDestino, 4);
                        // pICMSInter
                        if (item.DIFAL.AliquotaInterestadual == 4) modeloICMSUFDest.pICMSInter = TNFeInfNFeDetImpostoICMSUFDestPICMSInter.Item400; else
                            if (item.DIFAL.AliquotaInterestadual == 7) modeloICMSUFDest.pICMSInter = TNFeInfNFeDetImpostoICMSUFDestPICMSInter.Item700; else
                            modeloICMSUFDest.pICMSInter = TNFeInfNFeDetImpostoICMSUFDestPICMSInter.Item1200;
                        // pICMSInterPart
                        modeloICMSUFDest.pICMSInterPart = Extensions.DecimalToStringNFeSafe(item.DIFAL.PercentualPartilha, 4);
                        // vFCPUFDest
                        modeloICMSUFDest.vFCPUFDest = Extensions.DecimalToStringNFeSafe(item.DIFAL.ValorICMSFCP_UFDestino, 2);
                        // vICMSUFDest
                        modeloICMSUFDest.vICMSUFDest = Extensions.DecimalToStringNFeSafe(item.DIFAL.ValorICMS_UFDestino, 2);
                        // vICMSUFRemet
                        modeloICMSUFDest.vICMSUFRemet = Extensions.DecimalToStringNFeSafe(item.DIFAL.ValorICMS_UFOrigem, 2);

                        infNFeDetImposto.ICMSUFDest = modeloICMSUFDest;
                    }
                }

                // ITEM: IPI
                if (item.TipoItem_ProdutoOuServico == enumTipoItem.Produto)
                {
                    if (item.IPI != null)
                    {
                        // IPI group for product items. qSelo is written only for a positive seal
                        // quantity. A framing code of 0 becomes "999"; any other value is
                        // zero-padded to three digits, so 5 becomes "005" and 123 stays "123".
                        TIpi modeloIPI = new TIpi();
                        // CNPJProd
                        modeloIPI.CNPJProd = item.IPI.CNPJProdutorExprotacao;
                        // cSelo
                        modeloIPI.cSelo = item.IPI.CodigoSelo;
                        // qSelo
                        if (item.IPI.QuantidadeSelo > 0)
                            modeloIPI.qSelo = item.IPI.QuantidadeSelo.IntToStringSafe();
                        // cEnq
                        if (item.IPI.CodigoEnquadramento == 0)
                            modeloIPI.cEnq = "999";
                        else
                            modeloIPI.cEnq = item.IPI.CodigoEnquadramento.ToString("000");
                        // Taxed CSTs 00, 49, 50 and 99 use IPITrib with an amount; CSTs 01 to 05
                        // and 51 to 55 use IPINT, which holds only the code. Each group sets its
                        // code through a nested if whose last else is the fallback.
                        switch (item.IPI.CST)
                        {
                            case enumImpostosIPI.Trib00:
                            case enumImpostosIPI.Trib49:
                            case enumImpostosIPI.Trib50:
                            case enumImpostosIPI.Trib99:
                                // The tax code is chosen again inside the case because four
                                // request values share this class.
                                TIpiIPITrib iPITrib = new TIpiIPITrib();
                                if (item.IPI.CST == enumImpostosIPI.Trib00) iPITrib.CST = TIpiIPITribCST.Item00; else if (item.IPI.CST == enumImpostosIPI.Trib49) iPITrib.CST = TIpiIPITribCST.Item49; else if (item.IPI.CST == enumImpostosIPI.Trib50) iPITrib.CST = TIpiIPITribCST.Item50; else iPITrib.CST = TIpiIPITribCST.Item99;
                                // ItemsElementName and Items are parallel arrays: the name at each
                                // index tells the serializer which element the string at the same
                                // index becomes, so both lists must be appended in the same order.
                                List<ItemsChoiceType> iCHItemPTrib = new List<ItemsChoiceType>();
                                List<string> stc_iCHItemIPTrib = new List<string>();
                                // A positive IPI quantity selects the per-unit form (qUnid,
                                // vUnid); otherwise the percentage form (vBC, pIPI) is written.
                                // QuantidadeIPI 10 gives qUnid and vUnid, while 0 gives vBC and
                                // pIPI even if the base is also 0.
                                if (item.IPI.QuantidadeIPI > 0)
                                {
                                    iCHItemPTrib.Add(ItemsChoiceType.qUnid);
                                    stc_iCHItemIPTrib.Add(Extensions.DecimalToStringNFeSafe(item.IPI.QuantidadeIPI, 4));
                                    iCHItemPTrib.Add(ItemsChoiceType.vUnid);
                                    stc_iCHItemIPTrib.Add(Extensions.DecimalToStringNFeSafe(item.IPI.ValorPorUnidadeIPI, 4));
                                    iPITrib.ItemsElementName = iCHItemPTrib.ToArray();
                                    iPITrib.Items = stc_iCHItemIPTrib.ToArray();
                                }
                                else
                                {
                                    // Base uses 2 as the numeric argument and rate 4, matching the
                                    // other percentage taxes.
                                    iCHItemPTrib.Add(ItemsChoiceType.vBC);
                                    stc_iCHItemIPTrib.Add(Extensions.DecimalToStringNFeSafe(item.IPI.BaseIPI, 2));
                                    iCHItemPTrib.Add(ItemsChoiceType.pIPI);
                                    stc_iCHItemIPTrib.Add(Extensions.DecimalToStringNFeSafe(item.IPI.AliquotaIPI, 4));
                                    iPITrib.ItemsElementName = iCHItemPTrib.ToArray();
                                    iPITrib.Items = stc_iCHItemIPTrib.ToArray();
                                }

                                // vIPI is written for every taxed CST, whichever form was chosen.
                                iPITrib.vIPI = Extensions.DecimalToStringNFeSafe(item.IPI.ValorIPI, 2);
                                modeloIPI.Item = iPITrib;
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
                                // Non-taxed codes get only the CST; the nested if ends in 55.
                                TIpiIPINT iPINT = new TIpiIPINT();
                                if (item.IPI.CST == enumImpostosIPI.Trib01) iPINT.CST = TIpiIPINTCST.Item01; else if (item.IPI.CST == enumImpostosIPI.Trib02) iPINT.CST = TIpiIPINTCST.Item02; else if (item.IPI.CST == enumImpostosIPI.Trib03) iPINT.CST = TIpiIPINTCST.Item03; else if (item.IPI.CST == enumImpostosIPI.Trib04) iPINT.CST = TIpiIPINTCST.Item04; else if (item.IPI.CST == enumImpostosIPI.Trib05) iPINT.CST = TIpiIPINTCST.Item05; else if (item.IPI.CST == enumImpostosIPI.Trib51) iPINT.CST = TIpiIPINTCST.Item51; else if (item.IPI.CST == enumImpostosIPI.Trib52) iPINT.CST = TIpiIPINTCST.Item52; else if (item.IPI.CST == enumImpostosIPI.Trib53) iPINT.CST = TIpiIPINTCST.Item53; else if (item.IPI.CST == enumImpostosIPI.Trib54) iPINT.CST = TIpiIPINTCST.Item54; else iPINT.CST = TIpiIPINTCST.Item55;
                                modeloIPI.Item = iPINT;
                                break;
                        }
                        modeloImpostoOBJECT.Add(modeloIPI);
                    }
                }

                // ITEM: II
                if (item.TipoItem_ProdutoOuServico == enumTipoItem.Produto)
                {
                    // Import tax data, for product items only, becomes one II group with base,
                    // customs charges, tax and IOF, all using 2 as the numeric argument.
                    if (item.IImportacao != null)
                    {
                        TNFeInfNFeDetImpostoII ModeloII = new TNFeInfNFeDetImpostoII();
                        //vBC
                        ModeloII.vBC = Extensions.DecimalToStringNFeSafe(item.IImportacao.BaseII, 2);
                        //vDespAdu
                        ModeloII.vDespAdu = Extensions.DecimalToStringNFeSafe(item.IImportacao.DespesasAduaneiras, 2);
                        //vII
                        ModeloII.vII = Extensions.DecimalToStringNFeSafe(item.IImportacao.ValorII, 2);
                        //vIOF
                        ModeloII.vIOF = Extensions.DecimalToStringNFeSafe(item.IImportacao.ValorIOF, 2);

                        modeloImpostoOBJECT.Add(ModeloII);
                    }
                }

                // ITEM: PIS
                if (item.PIS != null)
                {
                    // PIS goes straight to imposto.PIS and, unlike ICMS, is written for both
                    // products and services.
                    TNFeInfNFeDetImpostoPIS modeloPIS = new TNFeInfNFeDetImpostoPIS();
                    enumImpostosPISCOFINS vPISCOFINS = item.PIS.CST;
                    switch (vPISCOFINS)
                    {
                        // CSTs 01 and 02 use the rate-based group with base, percentage rate and
                        // value; 02 is the last else of the nested if.
                        case enumImpostosPISCOFINS.Trib01:
                        case enumImpostosPISCOFINS.Trib02:
                            // Base and value use 2 as the numeric argument and the rate 4.
                            TNFeInfNFeDetImpostoPISPISAliq pisAliq = new TNFeInfNFeDetImpostoPISPISAliq();
                            // CST
                            if (item.PIS.CST == enumImpostosPISCOFINS.Trib01) pisAliq.CST = TNFeInfNFeDetImpostoPISPISAliqCST.Item01; else pisAliq.CST = TNFeInfNFeDetImpostoPISPISAliqCST.Item02;
                            // vBC
                            pisAliq.vBC = Extensions.DecimalToStringNFeSafe(item.PIS.BasePIS, 2);
                            // pPIS
                            pisAliq.pPIS = Extensions.DecimalToStringNFeSafe(item.PIS.AliquotaPIS, 4);
                            // vPIS
                            pisAliq.vPIS = Extensions.DecimalToStringNFeSafe(item.PIS.ValorPIS, 2);
                            modeloPIS.Item = pisAliq;
                            break;
                        // CST 03 uses the quantity-based group: quantity and a per-unit rate in
                        // currency, both with 4 as the numeric argument.
                        case enumImpostosPISCOFINS.Trib03:
                            TNFeInfNFeDetImpostoPISPISQtde pisQtde = new TNFeInfNFeDetImpostoPISPISQtde();
                            // CST
                            pisQtde.CST = TNFeInfNFeDetImpostoPISPISQtdeCST.Item03;
                            // qBCProd
                            pisQtde.qBCProd = Extensions.DecimalToStringNFeSafe(item.PIS.QuantidadePIS, 4);
                            // vAliqProd
                            pisQtde.vAliqProd = Extensions.DecimalToStringNFeSafe(item.PIS.AliquotaPISReais, 4);
                            // vPIS
                            pisQtde.vPIS = Extensions.DecimalToStringNFeSafe(item.PIS.ValorPIS, 2);
                            modeloPIS.Item = pisQtde;
                            break;
                        // CSTs 04 to 09 use PISNT, which carries only the code; the nested if ends
                        // in 09.
                        case enumImpostosPISCOFINS.Trib04:
                        case enumImpostosPISCOFINS.Trib05:
                        case enumImpostosPISCOFINS.Trib06:
                        case enumImpostosPISCOFINS.Trib07:
                        case enumImpostosPISCOFINS.Trib08:
                        case enumImpostosPISCOFINS.Trib09:
                            // No base, rate or amount is written for these codes, even when the
                            // request fills them.
                            TNFeInfNFeDetImpostoPISPISNT pisNT = new TNFeInfNFeDetImpostoPISPISNT();
                            // CST
                            if (item.PIS.CST == enumImpostosPISCOFINS.Trib04) pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item04; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib05) pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item05; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib06) pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item06; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib07) pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item07; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib08) pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item08; else pisNT.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item09;
                            modeloPIS.Item = pisNT;
                            break;
                        // The remaining codes, 49 to 99, use PISOutr, whose base part is a choice
                        // decided by the quantity.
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
                            TNFeInfNFeDetImpostoPISPISOutr pisOutr = new TNFeInfNFeDetImpostoPISPISOutr();
                            // CST
                            if (item.PIS.CST == enumImpostosPISCOFINS.Trib49) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item49; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib50) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item50; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib51) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item51; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib52) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item52; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib53) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item53; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib54) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item54; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib55) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item55; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib56) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item56; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib60) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item60; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib61) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item61; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib62) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item62; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib63) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item63; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib64) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item64; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib65) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item65; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib66) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item66; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib67) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item67; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib70) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item70; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib71) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item71; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib72) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item72; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib73) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item73; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib74) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item74; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib75) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item75; else if (item.PIS.CST == enumImpostosPISCOFINS.Trib98) pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item98; else pisOutr.CST = TNFeInfNFeDetImpostoPISPISOutrCST.Item99;

                            // Parallel name and value lists for the PISOutr choice, filled in
                            // matching order.
                            List<ItemsChoiceType1> iChoiceHe = new List<ItemsChoiceType1>();
                            List<string> iHChoices = new List<string>();

                            // Same choice rule as IPI: a positive PIS quantity writes qBCProd and
                            // vAliqProd, otherwise vBC and pPIS.
                            if (item.PIS.QuantidadePIS > 0)
                            {
                                iChoiceHe.Add(ItemsChoiceType1.qBCProd);
                                iHChoices.Add(Extensions.DecimalToStringNFeSafe(item.PIS.QuantidadePIS, 4));
                                iChoiceHe.Add(ItemsChoiceType1.vAliqProd);
                                iHChoices.Add(Extensions.DecimalToStringNFeSafe(item.PIS.AliquotaPISReais, 4));
                                pisOutr.ItemsElementName = iChoiceHe.ToArray();
                                pisOutr.Items = iHChoices.ToArray();
                            }
                            else
                            {
                                iChoiceHe.Add(ItemsChoiceType1.vBC);
                                iHChoices.Add(Extensions.DecimalToStringNFeSafe(item.PIS.BasePIS, 2));
                                iChoiceHe.Add(ItemsChoiceType1.pPIS);
                                iHChoices.Add(Extensions.DecimalToStringNFeSafe(item.PIS.AliquotaPIS, 4));
                                pisOutr.ItemsElementName = iChoiceHe.ToArray();
                                pisOutr.Items = iHChoices.ToArray();
                            }
                            pisOutr.vPIS = Extensions.DecimalToStringNFeSafe(item.PIS.ValorPIS, 2);
                            modeloPIS.Item = pisOutr;
                            break;
                    }
                    infNFeDetImposto.PIS = modeloPIS;
                }

                // ITEM: COFINS
                if (item.COFINS != null)
                {
                    // COFINS mirrors PIS, with the same code groups, and lands in imposto.COFINS
                    // for every item kind.
                    TNFeInfNFeDetImpostoCOFINS modeloCOFINS = new TNFeInfNFeDetImpostoCOFINS();
                    enumImpostosPISCOFINS vCOFINSValidator = item.COFINS.CST;
                    {
                        switch (vCOFINSValidator)
                        {
                            case enumImpostosPISCOFINS.Trib01:
                            case enumImpostosPISCOFINS.Trib02:

                                // Codes 01 and 02 use base, percentage rate and value, 02 being
                                // the last else.
                                TNFeInfNFeDetImpostoCOFINSCOFINSAliq cofinsAliq = new TNFeInfNFeDetImpostoCOFINSCOFINSAliq();
                                // CST
                                if (item.COFINS.CST == enumImpostosPISCOFINS.Trib01) cofinsAliq.CST = TNFeInfNFeDetImpostoCOFINSCOFINSAliqCST.Item01; else cofinsAliq.CST = TNFeInfNFeDetImpostoCOFINSCOFINSAliqCST.Item02;
                                // vBC
                                cofinsAliq.vBC = Extensions.DecimalToStringNFeSafe(item.COFINS.BaseCOFINS, 2);
                                // pCOFINS
                                cofinsAliq.pCOFINS = Extensions.DecimalToStringNFeSafe(item.COFINS.AliquotaCOFINS, 4);
                                // vCOFINS
                                cofinsAliq.vCOFINS = Extensions.DecimalToStringNFeSafe(item.COFINS.ValorCOFINS, 2);
                                modeloCOFINS.Item = cofinsAliq;
                                break;
                            case enumImpostosPISCOFINS.Trib03:
                                TNFeInfNFeDetImpostoCOFINSCOFINSQtde cofinsQtde = new TNFeInfNFeDetImpostoCOFINSCOFINSQtde();
                                // CST
                                cofinsQtde.CST = TNFeInfNFeDetImpostoCOFINSCOFINSQtdeCST.Item03;
                                // qBCProd
                                cofinsQtde.qBCProd = Extensions.DecimalToStringNFeSafe(item.COFINS.QuantidadeCOFINS, 4);
                                // vAliqProd
                                cofinsQtde.vAliqProd = Extensions.DecimalToStringNFeSafe(item.COFINS.AliquotaCOFINSReais, 4);
                                // vCOFINS
                                cofinsQtde.vCOFINS = Extensions.DecimalToStringNFeSafe(item.COFINS.ValorCOFINS, 2);
                                modeloCOFINS.Item = cofinsQtde;
                                break;
                            case enumImpostosPISCOFINS.Trib04:
                            case enumImpostosPISCOFINS.Trib05:
                            case enumImpostosPISCOFINS.Trib06:
                            case enumImpostosPISCOFINS.Trib07:
                            case enumImpostosPISCOFINS.Trib08:
                            case enumImpostosPISCOFINS.Trib09:
                                // Codes 04 to 09 use COFINSNT; code 05 has extra work inside the
                                // nested if.
                                TNFeInfNFeDetImpostoCOFINSCOFINSNT cofinsNT = new TNFeInfNFeDetImpostoCOFINSCOFINSNT();
                                // CST
                                if (item.COFINS.CST == enumImpostosPISCOFINS.Trib04) cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item04; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib05)
                                {
                                    // Only in COFINS does code 05 do more than set the NT code: it
                                    // also builds a COFINSST group with the same quantity-or-base
                                    // choice as COFINSOutr and attaches it to imposto.COFINSST.
                                    // The PIS side has no matching step.
                                    cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item05;
                                    TNFeInfNFeDetImpostoCOFINSST iImpostoCofinsSt = new TNFeInfNFeDetImpostoCOFINSST();

                                    List<ItemsChoiceType4> iCHItemCOFST = new List<ItemsChoiceType4>();
                                    List<string> stc_iCHItemCOFST = new List<string>();

                                    // A positive COFINS quantity gives qBCProd and vAliqProd,
                                    // otherwise vBC and pCOFINS. QuantidadeCOFINS 0 with
                                    // BaseCOFINS 100.00 writes vBC and pCOFINS.
                                    if (item.COFINS.QuantidadeCOFINS > 0)
                                    {
                                        iCHItemCOFST.Add(ItemsChoiceType4.qBCProd);
                                        stc_iCHItemCOFST.Add(Extensions.DecimalToStringNFeSafe(item.COFINS.QuantidadeCOFINS, 4));
                                        iCHItemCOFST.Add(ItemsChoiceType4.vAliqProd);
                                        stc_iCHItemCOFST.Add(Extensions.DecimalToStringNFeSafe(item.COFINS.AliquotaCOFINSReais, 4));
                                        iImpostoCofinsSt.ItemsElementName = iCHItemCOFST.ToArray();
                                        iImpostoCofinsSt.Items = stc_iCHItemCOFST.ToArray();
                                    }
                                    else
                                    {
                                        iCHItemCOFST.Add(ItemsChoiceType4.vBC);
                                        stc_iCHItemCOFST.Add(Extensions.DecimalToStringNFeSafe(item.COFINS.BaseCOFINS, 2));
                                        iCHItemCOFST.Add(ItemsChoiceType4.pCOFINS);
                                        stc_iCHItemCOFST.Add(Extensions.DecimalToStringNFeSafe(item.COFINS.AliquotaCOFINS, 4));
                                        iImpostoCofinsSt.ItemsElementName = iCHItemCOFST.ToArray();
                                        iImpostoCofinsSt.Items = stc_iCHItemCOFST.ToArray();
                                    }

                                    iImpostoCofinsSt.vCOFINS = Extensions.DecimalToStringNFeSafe(item.COFINS.ValorCOFINS, 2);
                                    infNFeDetImposto.COFINSST = iImpostoCofinsSt;
                                }
                                else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib06) cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item06; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib07) cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item07; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib08) cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item08; else cofinsNT.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item09;
                                modeloCOFINS.Item = cofinsNT;
                                break;

                            // Codes 49 to 99 use COFINSOutr, with 99 as the last else of the
                            // nested if.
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

                                // The base part below uses the same quantity test as PISOutr, so
                                // both taxes pick the same form for the same item data.
                                TNFeInfNFeDetImpostoCOFINSCOFINSOutr cofinsOutr = new TNFeInfNFeDetImpostoCOFINSCOFINSOutr();
                                // CST
                                if (item.COFINS.CST == enumImpostosPISCOFINS.Trib49) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item49; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib50) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item50; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib51) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item51; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib52) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item52; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib53) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item53; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib54) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item54; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib55) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item55; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib56) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item56; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib60) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item60; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib61) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item61; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib62) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item62; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib63) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item63; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib64) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item64; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib65) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item65; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib66) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item66; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib67) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item67; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib70) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item70; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib71) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item71; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib72) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item72; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib73) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item73; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib74) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item74; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib75) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item75; else if (item.COFINS.CST == enumImpostosPISCOFINS.Trib98) cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item98; else cofinsOutr.CST = TNFeInfNFeDetImpostoCOFINSCOFINSOutrCST.Item99;
                                List<ItemsChoiceType3> iCHItemCofiz = new List<ItemsChoiceType3>();
                                List<string> stc_iCHItemCofins = new List<string>();
                                if (item.COFINS.QuantidadeCOFINS > 0)
                                {
                                    iCHItemCofiz.Add(ItemsChoiceType3.qBCProd);
                                    stc_iCHItemCofins.Add(Extensions.DecimalToStringNFeSafe(item.COFINS.QuantidadeCOFINS, 4));
                                    iCHItemCofiz.Add(ItemsChoiceType3.vAliqProd);
                                    stc_iCHItemCofins.Add(Extensions.DecimalToStringNFeSafe(item.COFINS.AliquotaCOFINSReais, 4));
                                    cofinsOutr.ItemsElementName = iCHItemCofiz.ToArray();
                                    cofinsOutr.Items = stc_iCHItemCofins.ToArray();
                                }
                                else
                                {
                                    iCHItemCofiz.Add(ItemsChoiceType3.vBC);
                                    stc_iCHItemCofins.Add(Extensions.DecimalToStringNFeSafe(item.COFINS.BaseCOFINS, 2));
                                    iCHItemCofiz.Add(ItemsChoiceType3.pCOFINS);
                                    stc_iCHItemCofins.Add(Extensions.DecimalToStringNFeSafe(item.COFINS.AliquotaCOFINS, 4));
                                    cofinsOutr.ItemsElementName = iCHItemCofiz.ToArray();
                                    cofinsOutr.Items = stc_iCHItemCofins.ToArray();
                                }

                                cofinsOutr.vCOFINS = Extensions.DecimalToStringNFeSafe(item.COFINS.ValorCOFINS, 2);
                                modeloCOFINS.Item = cofinsOutr;
                                break;
                        }

                        infNFeDetImposto.COFINS = modeloCOFINS;
                    }
                }

                // ITEM: ISSQN             
                if (item.TipoItem_ProdutoOuServico == enumTipoItem.Servico)
                {
                    // ITEM: ISS
                    if (item.ISS != null)
                    {
                        // ISSQN is built only for service items with ISS data. cPais is written
                        // only when the country code is positive, and indIncentivo resolves
                        // through ToString of IndicadorIncentivoFiscal, not an int cast.
                        TNFeInfNFeDetImpostoISSQN modeloISS = new TNFeInfNFeDetImpostoISSQN();
                        // vBC
                        modeloISS.vBC = Extensions.DecimalToStringNFeSafe(item.ISS.BaseISS, 2);
                        // vAliq
                        modeloISS.vAliq = Extensions.DecimalToStringNFeSafe(item.ISS.AliquotaISS, 4);
                        // vISSQN
                        modeloISS.vISSQN = Extensions.DecimalToStringNFeSafe(item.ISS.ValorISS, 2);
                        // cMunFG
                        modeloISS.cMunFG = item.ISS.CodigoMunicipioFatoGerador;
                        // cListServ
                        modeloISS.cListServ = item.ISS.ItemListaServico.ToString();
                        //vDeducao
                        modeloISS.vDeducao = Extensions.DecimalToStringNFeSafe(item.ISS.ValorDeducaoBaseISS, 2, true, false);
                        //vOutro
                        modeloISS.vOutro = Extensions.DecimalToStringNFeSafe(item.ISS.ValorOutrasRetencoes, 2, true, false);
                        //vDescIncond
                        modeloISS.vDescIncond = Extensions.DecimalToStringNFeSafe(item.ISS.ValorDescontoIncondicionado, 2, true, false);
                        //vDescCond
                        modeloISS.vDescCond = Extensions.DecimalToStringNFeSafe(item.ISS.ValorDescontoCondicionado, 2, true, false);
                        //vISSRet
                        modeloISS.vISSRet = Extensions.DecimalToStringNFeSafe(item.ISS.ValorRetencaoISS, 2, true, false);
                        //cServico
                        modeloISS.cServico = item.ISS.CodigoServicoPrestado;
                        //cMun
                        modeloISS.cMun = item.ISS.CodigoMunicipioIncidenciaImposto;
                        //cPais
                        if (item.ISS.CodigoPaisServidoPrestado > 0)
                            modeloISS.cPais = item.ISS.CodigoPaisServidoPrestado.ToString();
                        //nProcesso
                        modeloISS.nProcesso = item.ISS.NumeroProcessoJudicialExibilidadeSuspensa;
                        //indIncentivo
                        modeloISS.indIncentivo = (TNFeInfNFeDetImpostoISSQNIndIncentivo)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeDetImpostoISSQNIndIncentivo), item.ISS.IndicadorIncentivoFiscal.ToString());
                        // For a service item the ICMS, IPI and II steps were skipped, so ISSQN is
                        // the only entry in imposto.Items.
                        modeloImpostoOBJECT.Add(modeloISS);
                    }
                }

                //impostoDevol
                infNFeDetDevol = new TNFeInfNFeDetImpostoDevol();
                // ITEM: DEVOLUCAO

                if (item.IDevolucao != null)
                {
                    //pDevol
                    infNFeDetDevol.pDevol = Extensions.DecimalToStringNFeSafe(item.IDevolucao.PercentualMercadoriaDevolvida, 2);
                    //IPI
                    TNFeInfNFeDetImpostoDevolIPI IPIDevolucao = new TNFeInfNFeDetImpostoDevolIPI();
                    // The return group is prepared for every item but attached only when
                    // IDevolucao is set; it carries the returned percentage and the returned IPI
                    // amount.
                    IPIDevolucao.vIPIDevol = Extensions.DecimalToStringNFeSafe(item.IDevolucao.ValorIPIDevolvido, 2);

                    // The IPI part is always present inside a return group, so returned IPI is
                    // written even when it is zero.
                    infNFeDetDevol.IPI = IPIDevolucao;
                }

                // Items order follows the Add calls: ICMS, IPI, II, then ISSQN. The det entry then
                // gets its number, taxes, optional return group, item notes without accents and
                // product data before joining the list.
                infNFeDetImposto.Items = modeloImpostoOBJECT.ToArray();

                //montagem do item
                infNFeDet = new TNFeInfNFeDet();
                //número do item
                infNFeDet.nItem = nItem.ToString();
                //imposto
                infNFeDet.imposto = infNFeDetImposto;
                //devolução caso tenha
                if (item.IDevolucao != null)
                    infNFeDet.impostoDevol = infNFeDetDevol;
                //Informações Adicionais do item
                infNFeDet.infAdProd = Util.RemoverAcentos(item.InformacoesAdicionais);

                //Produto do Item
                infNFeDet.prod = infNFeDetProd;

                //Acrescenta na lista de Itens de NFE
                infNFeDetArray.Add(infNFeDet);
                
                //incrementa o número do item
                nItem += 1;
            }
            //Homologação
            if (_config.tpAmb == "2") infNFeDetArray.FirstOrDefault().prod.xProd = "NOTA FISCAL EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL";

            //Acrescenta a lista de itens
            NFe.infNFe.det = infNFeDetArray.ToArray();

            //total
            TNFeInfNFeTotal infNFeTotal = new TNFeInfNFeTotal();
            // ICMSTot
            if (nf.TotaisCalcularAutomaticamente == true)
            {
                // Totals come from one of two sources. With TotaisCalcularAutomaticamente true,
                // nf.TotalCalculado and its ICMSTotal must exist, because they are read without
                // null checks; any other value uses nf.Total, where each part is optional.
                TNFeInfNFeTotalICMSTot infNFeTotICMSTot = new TNFeInfNFeTotalICMSTot();

                // Every ICMS total uses 2 as the numeric argument and no extra flags, so zero
                // amounts are passed on as values.
                infNFeTotICMSTot.vBC = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.BaseICMS, 2);
                infNFeTotICMSTot.vICMS = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorICMS, 2);
                infNFeTotICMSTot.vICMSDeson = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorICMSDesonerado, 2);
                infNFeTotICMSTot.vBCST = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.BaseICMSST, 2);
                infNFeTotICMSTot.vST = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorICMSST, 2);
                infNFeTotICMSTot.vProd = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorProdutos, 2);
                infNFeTotICMSTot.vFrete = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorFrete, 2);
                infNFeTotICMSTot.vSeg = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorSeguro, 2);
                infNFeTotICMSTot.vDesc = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorDesconto, 2);
                infNFeTotICMSTot.vII = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorII, 2);
                infNFeTotICMSTot.vIPI = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorIPI, 2);
                infNFeTotICMSTot.vPIS = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorPIS, 2);
                infNFeTotICMSTot.vCOFINS = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorCOFINS, 2);
                infNFeTotICMSTot.vOutro = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorOutrasDespesas, 2);
                infNFeTotICMSTot.vNF = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorTotalNFe, 2);
                infNFeTotICMSTot.vTotTrib = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorAproximadoTributos, 2);
                infNFeTotICMSTot.vFCPUFDest = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.Difal_ValorFCP_UFDestino, 2);
                infNFeTotICMSTot.vICMSUFDest = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.Difal_ValorICMS_UFDestino, 2);
                infNFeTotICMSTot.vICMSUFRemet = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.Difal_ValorICMS_UFOrigem, 2);
                // The single-phase quantity total is written with 2 as the numeric argument, while
                // the per-item qBCMonoRet used 4.
                infNFeTotICMSTot.qBCMonoRet = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.MonoCombQuantidadeTributadaRetido, 2);
                infNFeTotICMSTot.vICMSMonoRet = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.MonoCombValorICMSRetido, 2);
                infNFeTotICMSTot.vFCP = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.FCP_Valor, 2);
                infNFeTotICMSTot.vFCPST = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.FCPST_Valor, 2);
                infNFeTotICMSTot.vFCPSTRet = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.FCPRetidoST_Valor, 2);
                infNFeTotICMSTot.vIPIDevol = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorIPIDevolvido, 2);
                
                // ICMSTot is always present on this path, which the QR code step relies on.
                infNFeTotal.ICMSTot = infNFeTotICMSTot;

                // ISSQN
                if (nf.TotalCalculado.ISSTotal != null)
                {
                    // ISSQNtot is added only when ISSTotal exists. Its optional amounts use the
                    // flags true, false, and dCompet is the service date as yyyy-MM-dd.
                    TNFeInfNFeTotalISSQNtot infNFeISSQN = new TNFeInfNFeTotalISSQNtot();
                    infNFeISSQN.vServ = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ISSTotal.ValorServicos, 2);
                    infNFeISSQN.vBC = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ISSTotal.BaseISS, 2, true, false);
                    infNFeISSQN.vISS = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ISSTotal.ValorISS, 2, true, false);
                    infNFeISSQN.vPIS = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ISSTotal.ValorPISSobreServicos, 2, true, false);
                    infNFeISSQN.vCOFINS = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ISSTotal.ValorCOFINSSobreServicos, 2, true, false);
                    infNFeISSQN.dCompet = nf.TotalCalculado.ISSTotal.DataPrestacaoServico.ToString("yyyy-MM-dd");
                    infNFeISSQN.vDeducao = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ISSTotal.ValorDeducao, 2, true, false);
                    infNFeISSQN.vDescIncond = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ISSTotal.ValorDescontoIncondicionado, 2, true, false);
                    infNFeISSQN.vDescCond = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ISSTotal.ValorDescontoCondicionado, 2, true, false);
                    infNFeISSQN.vISSRet = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ISSTotal.ValorRetencaoISS, 2, true, false);
                    // cRegTrib and its Specified flag are written only when a regime code is
                    // given; the code goes through the int-to-text resolution.
                    if (nf.TotalCalculado.ISSTotal.CodigoRegimeEspecialTributacao != null) { infNFeISSQN.cRegTribSpecified = true; infNFeISSQN.cRegTrib = (TNFeInfNFeTotalISSQNtotCRegTrib)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeTotalISSQNtotCRegTrib), ((int)nf.TotalCalculado.ISSTotal.CodigoRegimeEspecialTributacao.Value).ToString()); }
                    infNFeTotal.ISSQNtot = infNFeISSQN;
                }
            }
            else
            {
                // Manual path: without nf.Total, or without its ICMSTotal, no ICMSTot is written.
                // The QR code step later reads total.ICMSTot.vNF and vICMS, so a request must
                // supply one of the two sources for the note to be finished.
                if (nf.Total != null)
                {
                    // ICMSTot
                    if (nf.Total.ICMSTotal != null)
                    {
                        // Fields come from nf.Total.ICMSTotal, except the two single-phase totals,
                        // which are read from TotalCalculado through null-conditional access. When
                        // TotalCalculado or its ICMSTotal is null, GetValueOrDefault turns them
                        // into 0.
                        TNFeInfNFeTotalICMSTot infNFeTotICMSTot = new TNFeInfNFeTotalICMSTot();
                        // vBC
                        infNFeTotICMSTot.vBC = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.BaseICMS, 2);
                        // vICMS
                        infNFeTotICMSTot.vICMS = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorICMS, 2);
                        infNFeTotICMSTot.vICMSDeson = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorICMSDesonerado, 2);
                        // vBCST
                        infNFeTotICMSTot.vBCST = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.BaseICMSST, 2);
                        // vST
                        infNFeTotICMSTot.vST = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorICMSST, 2);
                        // vProd
                        infNFeTotICMSTot.vProd = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorProdutos, 2);
                        // vFrete
                        infNFeTotICMSTot.vFrete = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorFrete, 2);
                        // vSeg
                        infNFeTotICMSTot.vSeg = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorSeguro, 2);
                        // vDesc
                        infNFeTotICMSTot.vDesc = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorDesconto, 2);
                        // vII
                        infNFeTotICMSTot.vII = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorII, 2);
                        // vIPI
                        infNFeTotICMSTot.vIPI = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorIPI, 2);
                        // vPIS
                        infNFeTotICMSTot.vPIS = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorPIS, 2);
                        // vCOFINS
                        infNFeTotICMSTot.vCOFINS = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorCOFINS, 2);
                        // vOutros
                        infNFeTotICMSTot.vOutro = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorOutrasDespesas, 2);
                        // vNF
                        infNFeTotICMSTot.vNF = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorTotalNFe, 2);
                        // vTotTrib
                        infNFeTotICMSTot.vTotTrib = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorAproximadoTributos, 2);
                        // vFCPUFDest
                        infNFeTotICMSTot.vFCPUFDest = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.Difal_ValorFCP_UFDestino, 2);
                        // vICMSUFDest
                        infNFeTotICMSTot.vICMSUFDest = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.Difal_ValorICMS_UFDestino, 2);
                        // vICMSUFRemet
                        infNFeTotICMSTot.vICMSUFRemet = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.Difal_ValorICMS_UFOrigem, 2);
                        // qBCMonoRet
                        infNFeTotICMSTot.qBCMonoRet = Extensions.DecimalToStringNFeSafe((nf?.TotalCalculado?.ICMSTotal?.MonoCombQuantidadeTributadaRetido).GetValueOrDefault(), 2);
                        // vICMSMonoRet
                        infNFeTotICMSTot.vICMSMonoRet = Extensions.DecimalToStringNFeSafe((nf?.TotalCalculado?.ICMSTotal?.MonoCombValorICMSRetido).GetValueOrDefault(), 2);
                        // vFCP
                        infNFeTotICMSTot.vFCP = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.FCP_Valor, 2);
                        // vFCPST
                        infNFeTotICMSTot.vFCPST = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.FCPST_Valor, 2);
                        // vFCPSTRet
                        infNFeTotICMSTot.vFCPSTRet = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.FCPRetidoST_Valor, 2);
                        // vIPIDevol
                        infNFeTotICMSTot.vIPIDevol = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorIPIDevolvido, 2);

                        infNFeTotal.ICMSTot = infNFeTotICMSTot;
                    }
                    // ISSQN
                    if (nf.Total.ISSTotal != null)
                    {
                        // Same ISSQN layout as the calculated path, read from nf.Total.ISSTotal.
                        TNFeInfNFeTotalISSQNtot infNFeISSQN = new TNFeInfNFeTotalISSQNtot();
                        infNFeISSQN.vServ = Extensions.DecimalToStringNFeSafe(nf.Total.ISSTotal.ValorServicos, 2);
                        infNFeISSQN.vBC = Extensions.DecimalToStringNFeSafe(nf.Total.ISSTotal.BaseISS, 2, true, false);
                        infNFeISSQN.vISS = Extensions.DecimalToStringNFeSafe(nf.Total.ISSTotal.ValorISS, 2, true, false);
                        infNFeISSQN.vPIS = Extensions.DecimalToStringNFeSafe(nf.Total.ISSTotal.ValorPISSobreServicos, 2, true, false);
                        infNFeISSQN.vCOFINS = Extensions.DecimalToStringNFeSafe(nf.Total.ISSTotal.ValorCOFINSSobreServicos, 2, true, false);
                        infNFeISSQN.dCompet = nf.Total.ISSTotal.DataPrestacaoServico.ToString("yyyy-MM-dd");
                        infNFeISSQN.vDeducao = Extensions.DecimalToStringNFeSafe(nf.Total.ISSTotal.ValorDeducao, 2, true, false);
                        infNFeISSQN.vDescIncond = Extensions.DecimalToStringNFeSafe(nf.Total.ISSTotal.ValorDescontoIncondicionado, 2, true, false);
                        infNFeISSQN.vDescCond = Extensions.DecimalToStringNFeSafe(nf.Total.ISSTotal.ValorDescontoCondicionado, 2, true, false);
                        infNFeISSQN.vISSRet = Extensions.DecimalToStringNFeSafe(nf.Total.ISSTotal.ValorRetencaoISS, 2, true, false);
                        // The regime code is optional here too and carries its Specified flag.
                        if (nf.Total.ISSTotal.CodigoRegimeEspecialTributacao != null) { infNFeISSQN.cRegTribSpecified = true; infNFeISSQN.cRegTrib = (TNFeInfNFeTotalISSQNtotCRegTrib)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeTotalISSQNtotCRegTrib), ((int)nf.Total.ISSTotal.CodigoRegimeEspecialTributacao.Value).ToString()); }
                        infNFeTotal.ISSQNtot = infNFeISSQN;
                    };
                }
            }

            // total is always attached, even when it holds no group.
            NFe.infNFe.total = infNFeTotal;

            // transp
            TNFeInfNFeTransp infNFeTransp = new TNFeInfNFeTransp();
            // Transport is written only when nf.Transp exists; modFrete is then required and uses
            // the int-to-text enum resolution.
            if (nf.Transp != null)
            {
                //modeFrete
                infNFeTransp.modFrete = (TNFeInfNFeTranspModFrete)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFeTranspModFrete), ((int)nf.Transp.ModalidadeFrete).ToString());

                // transporta
                if (nf.Transp.CPF_CNPJ != null)
                {
                    // The carrier's document is CPF only at exactly 11 characters; every other
                    // length becomes CNPJ. The issuer check instead tests for 14, so 14 characters
                    // give CNPJ in both places, but 12 characters give CNPJ here and CPF there.
                    var Transportadora = new TNFeInfNFeTranspTransporta();
                    // CPF/CNPJ
                    if (nf.Transp.CPF_CNPJ.Length == 11) Transportadora.ItemElementName = ItemChoiceType7.CPF; else Transportadora.ItemElementName = ItemChoiceType7.CNPJ;
                    // The document is stored as given; CPF_CNPJ must not be null, since its length
                    // was already read.
                    Transportadora.Item = nf.Transp.CPF_CNPJ;
                    // xNome                                
                    Transportadora.xNome = nf.Transp.RazaoSocial_Nome;
                    // IE                
                    Transportadora.IE = nf.Transp.InscricaoEstadual;
                    //Endereco
                    Transportadora.xEnder = nf.Transp.Endereco;
                    //xMun
                    Transportadora.xMun = nf.Transp.Cidade;
                    //UF
                    Transportadora.UF = (TUf)API.Controllers.XmlController.getEnum(typeof(TUf), nf.Transp.UF.ToString());
                    // UFSpecified is raised because the serializer writes the optional UF only
                    // when its Specified flag is true.
                    Transportadora.UFSpecified = true;

                    infNFeTransp.transporta = Transportadora;
                }

                // retTransp 
                if (nf.Transp.Retencao != null)
                {
                    // Retention on transport needs the whole Retencao object; the rate uses 4 as
                    // the numeric argument and the amounts 2, while CFOP is its ToString.
                    TNFeInfNFeTranspRetTransp infNFeRetTransp = new TNFeInfNFeTranspRetTransp();
                    // vServ                                
                    infNFeRetTransp.vServ = Extensions.DecimalToStringNFeSafe(nf.Transp.Retencao.ValorServico, 2);
                    // vBCRet                            
                    infNFeRetTransp.vBCRet = Extensions.DecimalToStringNFeSafe(nf.Transp.Retencao.BaseRetencao, 2);
                    // pICMSRet
                    infNFeRetTransp.pICMSRet = Extensions.DecimalToStringNFeSafe(nf.Transp.Retencao.AliquotaRetencao, 4);
                    // vICMSRet
                    infNFeRetTransp.vICMSRet = Extensions.DecimalToStringNFeSafe(nf.Transp.Retencao.ValorICMSRetido, 2);
                    //CFOP
                    infNFeRetTransp.CFOP = nf.Transp.Retencao.CFOP.ToString();
                    //cMunFG
                    infNFeRetTransp.cMunFG = nf.Transp.Retencao.CodigoMunicipioFatoGerador;

                    // retTransp is set only in this branch, so no retention element exists without
                    // Retencao.
                    infNFeTransp.retTransp = infNFeRetTransp;
                }

                //vei
                if (nf.Transp.Veiculo != null)
                {
                    // The vehicle is sent as the single veicTransp choice of the transp Items
                    // arrays; its UF is written only when UFPlaca is non-null.
                    var veiculo = new TVeiculo();
                    veiculo.placa = nf.Transp.Veiculo.Placa;
                    if (nf.Transp.Veiculo.UFPlaca != null) veiculo.UF = (TUf)API.Controllers.XmlController.getEnum(typeof(TUf), nf.Transp.Veiculo.UFPlaca.ToString());
                    veiculo.RNTC = nf.Transp.Veiculo.RegistroANTT;

                    var iChoiceVeic = new List<ItemsChoiceType5>();
                    var iHChoicesVeic = new List<object>();

                    iChoiceVeic.Add(ItemsChoiceType5.veicTransp);
                    iHChoicesVeic.Add(veiculo);

                    // ItemsElementName and Items are parallel, one name for one object, so the
                    // single vehicle is paired with veicTransp.
                    infNFeTransp.ItemsElementName = iChoiceVeic.ToArray();
                    infNFeTransp.Items = iHChoicesVeic.ToArray();
                }

                //vol
                if (nf.Transp.Volumes != null)
                {
                    // Each volume becomes one vol; the quantity goes through IntToStringSafe and
                    // the weights use 3 as the numeric argument with flags true, false.
                    List<TNFeInfNFeTranspVol> infNFeTranspVolList = new List<TNFeInfNFeTranspVol>();
                    foreach (TransporteVolumes item in nf.Transp.Volumes)
                    {
                        TNFeInfNFeTranspVol vol = new TNFeInfNFeTranspVol();
                        // Volume quantity, species, brand and numbering are copied per volume in
                        // the request's order.
                        vol.qVol = item.QuantidadeVolumesTransportados.IntToStringSafe();
                        vol.esp = item.EspecieVolumeTransportados;
                        vol.marca = item.MarcaVolumesTransportados;
                        vol.nVol = item.NumeracaoVolumesTransportados;
                        vol.pesoL = Extensions.DecimalToStringNFeSafe(item.PesoLiquido, 3, true, false);
                        vol.pesoB = Extensions.DecimalToStringNFeSafe(item.PesoBruto, 3, true, false);

                        List<TNFeInfNFeTranspVolLacres> TNFeInfNFeTranspVolLacresList = new List<TNFeInfNFeTranspVolLacres>();

                        if (item.NumeroLacres != null)
                        {
                            foreach (string iLacre in item.NumeroLacres)
                            {
                                TNFeInfNFeTranspVolLacres LacresInfo = new TNFeInfNFeTranspVolLacres();
                                // One lacres entry per seal number, in order.
                                LacresInfo.nLacre = iLacre;
                                TNFeInfNFeTranspVolLacresList.Add(LacresInfo);
                            }
                        }

                        // lacres is set only when at least one seal number exists; an empty or
                        // null seal list leaves the element out.
                        if (TNFeInfNFeTranspVolLacresList.Count > 0) vol.lacres = TNFeInfNFeTranspVolLacresList.ToArray();

                        infNFeTranspVolList.Add(vol);
                    }
                    infNFeTransp.vol = infNFeTranspVolList.ToArray();
                }

                NFe.infNFe.transp = infNFeTransp;
            }

            // cobr
            if (nf.Fatura != null || nf.Duplicata != null)
            {
                // Billing is written when either an invoice or installments exist; each part is
                // then added on its own.
                TNFeInfNFeCobr infNFeCobr = new TNFeInfNFeCobr();

                // fat                      
                if (nf.Fatura != null)
                {
                    // Invoice number and the original, discount and net amounts are copied; the
                    // net is not recomputed from the other two.
                    TNFeInfNFeCobrFat infNFeCobrFat = new TNFeInfNFeCobrFat();

                    // nFat                                    
                    infNFeCobrFat.nFat = nf.Fatura.NumeroFatura;
                    // vOrig                            
                    infNFeCobrFat.vOrig = Extensions.DecimalToStringNFeSafe(nf.Fatura.ValorOriginalFatura, 2);
                    // vDesc                            
                    infNFeCobrFat.vDesc = Extensions.DecimalToStringNFeSafe(nf.Fatura.ValorDesconto, 2);
                    // vLiq                             
                    infNFeCobrFat.vLiq = Extensions.DecimalToStringNFeSafe(nf.Fatura.ValorLiquidoFatura, 2);

                    // fat is attached only in this branch, so installments can appear without an
                    // invoice.
                    infNFeCobr.fat = infNFeCobrFat;
                }
                // dup
                if (nf.Duplicata != null && nf.Duplicata.Count > 0)
                {
                    // Installments are written only for a non-empty list, one dup per entry in
                    // order.
                    List<TNFeInfNFeCobrDup> infNFeCobrDupArray = new List<TNFeInfNFeCobrDup>();
                    TNFeInfNFeCobrDup infNFeCobrDup;
                    foreach (CobrancaDuplicata item in nf.Duplicata)
                    {
                        // Due dates more than fifty years before now are replaced by the current
                        // date. An unset value such as DateTime.MinValue, or any date that far
                        // back, becomes today, written as yyyy-MM-dd.
                        DateTime dataValidar = Convert.ToDateTime(item.DataVencimento);
                        if (dataValidar < DateTime.Now.AddYears(-50)) dataValidar = DateTime.Now;
                        infNFeCobrDup = new TNFeInfNFeCobrDup();

                        // The installment number is copied as given; only the due date is
                        // adjusted.
                        infNFeCobrDup.nDup = item.NumeroDuplicata;
                        infNFeCobrDup.dVenc = dataValidar.ToString("yyyy-MM-dd");
                        infNFeCobrDup.vDup = Extensions.DecimalToStringNFeSafe(item.ValorDuplicata, 2);

                        infNFeCobrDupArray.Add(infNFeCobrDup);
                    }
                    infNFeCobr.dup = infNFeCobrDupArray.ToArray();
                }

                NFe.infNFe.cobr = infNFeCobr;
            }

            // pag
            TNFeInfNFePag infNFePag;
            // Explicit payments take priority: when FormaPagamento is not null, the fallback rules
            // are skipped even for an empty list, and then no pag is written.
            if (nf.FormaPagamento != null)
            {
                if (nf.FormaPagamento.Count > 0)
                {
                    infNFePag = new TNFeInfNFePag();
                    List<TNFeInfNFePagDetPag> infNFePagDetPagArray = new List<TNFeInfNFePagDetPag>();

                    foreach (FormasPagamento info in nf.FormaPagamento)
                    {
                        // Each request payment becomes exactly one detPag entry, in list order.
                        TNFeInfNFePagDetPag infNFePagDetPag = new TNFeInfNFePagDetPag();

                        // tPag is the payment enum's integer padded to two digits, so 3 becomes
                        // "03"; the card checks compare against these strings.
                        infNFePagDetPag.tPag = ((int)info.FormaPagamento).ToString("00");
                        infNFePagDetPag.vPag = Extensions.DecimalToStringNFeSafe(info.ValorPagamento, 2);
                        // indPag is cast straight from IndicadorPagamento.Value, so every payment
                        // entry needs that value; a null throws InvalidOperationException.
                        infNFePagDetPag.indPagSpecified = true;
                        infNFePagDetPag.indPag = (TNFeInfNFePagDetPagIndPag)info.IndicadorPagamento.Value;

                        if (!string.IsNullOrEmpty(info.DescricaoPagamento)) infNFePagDetPag.xPag = info.DescricaoPagamento;

                        // A card group is built for tPag "03" and "04", and for "17" unless
                        // FormaPagamentoParaImpressaoNFCe is exactly "PIX OFF".
                        if (infNFePagDetPag.tPag == "03" || infNFePagDetPag.tPag == "04"
                            || (infNFePagDetPag.tPag == "17" && info.FormaPagamentoParaImpressaoNFCe != "PIX OFF"))
                        {
                            // Every card group gets tpIntegra from the request through the
                            // int-to-text resolution before the other card fields are considered.
                            infNFePagDetPag.card = new TNFeInfNFePagDetPagCard();

                            infNFePagDetPag.card.tpIntegra = (TNFeInfNFePagDetPagCardTpIntegra)API.Controllers.XmlController.getEnum(typeof(TNFeInfNFePagDetPagCardTpIntegra), ((int)info.Cartao_TipoIntegracao).ToString());
                            // With tpIntegra Item2 the brand is always written, zero-padded to two
                            // digits.
                            if (infNFePagDetPag.card.tpIntegra == TNFeInfNFePagDetPagCardTpIntegra.Item2)
                            {
                                infNFePagDetPag.card.tBand = ((int)info.Cartao_Bandeira).ToString("00");
                            }

                            // CNPJ, authorization code and, in some cases, the brand are written
                            // only when a non-empty card CNPJ is given; with no CNPJ an Item1 card
                            // carries only tpIntegra.
                            if (info.Cartao_CNPJ != null)
                            {
                                if (info.Cartao_CNPJ.Length > 0)
                                {
                                    infNFePagDetPag.card.CNPJ = info.Cartao_CNPJ;
                                    // For tpIntegra Item1 the brand is added only outside tPag
                                    // "17"; a "17" entry with Item1 never gets tBand.
                                    if (infNFePagDetPag.tPag != "17" && infNFePagDetPag.card.tpIntegra == TNFeInfNFePagDetPagCardTpIntegra.Item1)
                                        infNFePagDetPag.card.tBand = ((int)info.Cartao_Bandeira).ToString("00");

                                    infNFePagDetPag.card.cAut = info.Cartao_NumAutorizacao;
                                }
                            }
                        }

                        // Entries without a card group are added the same way, carrying only tPag,
                        // vPag, indPag and the optional description.
                        infNFePagDetPagArray.Add(infNFePagDetPag);
                    }

                    // detPag holds the payments in request order; the change calculation reads
                    // them back from here.
                    infNFePag.detPag = infNFePagDetPagArray.ToArray();

                    // vPag is parsed with the invariant culture, so this sum does not depend on the
                    // server culture. Example: payments "30.00" and "25.50" sum to 55.50;
                    // against a total of 50.00, that leaves 5.50 of change.
                    decimal somaPagamento = Math.Round(infNFePag.detPag.Sum(s => Convert.ToDecimal(s.vPag, CultureInfo.InvariantCulture)), 2, MidpointRounding.AwayFromZero);
                    // Holds the note total that change is measured against; its source follows the
                    // same switch as the totals section.
                    decimal NFCeTotalSaida = 0;
                    if (nf.TotaisCalcularAutomaticamente == true)
                    {
                        // On the automatic path the calculated total is used without rounding.
                        NFCeTotalSaida = nf.TotalCalculado.ICMSTotal.ValorTotalNFe;
                    }
                    else
                    {
                        // On the manual path the total is rounded to two places away from zero, so
                        // 49.995 counts as 50.00.
                        NFCeTotalSaida = Math.Round(nf.Total.ICMSTotal.ValorTotalNFe, 2, MidpointRounding.AwayFromZero);
                    }

                    // Change is written only when payments exceed the total; an equal or smaller
                    // sum leaves vTroco out.
                    if (somaPagamento > NFCeTotalSaida) infNFePag.vTroco = Extensions.DecimalToStringNFeSafe(somaPagamento - NFCeTotalSaida);

                    NFe.infNFe.pag = infNFePag;
                }
            }
            else
            {
                // With no payment list, a note whose purpose is not Finalidade1 gets a single "90"
                // entry of "0.00". For Finalidade1, IndicadorPagamento picks one of the rules that
                // follow, and a combination they do not cover leaves pag unset.
                if (nf.FinalidadeEmissao != Models.Enums.enumFinalidadeEmissao.Finalidade1)
                {
                    infNFePag = new TNFeInfNFePag();
                    List<TNFeInfNFePagDetPag> infNFePagDetPagArray = new List<TNFeInfNFePagDetPag>();

                    TNFeInfNFePagDetPag infNFePagDetPag = new TNFeInfNFePagDetPag();
                    // The amount is the literal "0.00", independent of the note total.
                    infNFePagDetPag.tPag = "90";
                    infNFePagDetPag.vPag = "0.00";

                    infNFePagDetPagArray.Add(infNFePagDetPag);

                    infNFePag.detPag = infNFePagDetPagArray.ToArray();

                    NFe.infNFe.pag = infNFePag;
                }
                else if (nf.IndicadorPagamento == Models.Enums.enumIndicadorFormaPagamento.IndicadorPagamento0) //finNFe = 1
                {
                    // IndicadorPagamento0 writes one "01" entry for the full note total, taken
                    // from whichever total source is active.
                    infNFePag = new TNFeInfNFePag();
                    List<TNFeInfNFePagDetPag> infNFePagDetPagArray = new List<TNFeInfNFePagDetPag>();

                    TNFeInfNFePagDetPag infNFePagDetPag = new TNFeInfNFePagDetPag();
                    infNFePagDetPag.tPag = "01";
                    // The payment equals the note total exactly, so no change is computed on this
                    // path.
                    if (nf.TotaisCalcularAutomaticamente == true) infNFePagDetPag.vPag = Extensions.DecimalToStringNFeSafe(nf.TotalCalculado.ICMSTotal.ValorTotalNFe, 2); else infNFePagDetPag.vPag = Extensions.DecimalToStringNFeSafe(nf.Total.ICMSTotal.ValorTotalNFe, 2);

                    infNFePagDetPagArray.Add(infNFePagDetPag);

                    infNFePag.detPag = infNFePagDetPagArray.ToArray();

                    NFe.infNFe.pag = infNFePag;
                }
                else if ((nf.Duplicata != null) && (nf.IndicadorPagamento == Models.Enums.enumIndicadorFormaPagamento.IndicadorPagamento1)) //finNFe = 1
                {
                    // IndicadorPagamento1 with installments writes one "14" entry per installment
                    // amount.
                    infNFePag = new TNFeInfNFePag();
                    List<TNFeInfNFePagDetPag> infNFePagDetPagArray = new List<TNFeInfNFePagDetPag>();

                    foreach (CobrancaDuplicata info in nf.Duplicata)
                    {
                        TNFeInfNFePagDetPag infNFePagDetPag = new TNFeInfNFePagDetPag();

                        // Each entry copies its installment's amount; due dates are not part of
                        // these entries.
                        infNFePagDetPag.tPag = "14";
                        infNFePagDetPag.vPag = Extensions.DecimalToStringNFeSafe(info.ValorDuplicata, 2);

                        infNFePagDetPagArray.Add(infNFePagDetPag);
                    }
                    infNFePag.detPag = infNFePagDetPagArray.ToArray();

                    // vPag is parsed with the invariant culture, as in the explicit-list sum.
                    var sum = infNFePag.detPag.Sum(s => Convert.ToDecimal(s.vPag, CultureInfo.InvariantCulture));
                    decimal NFCeTotalSaida = 0;
                    if (nf.TotaisCalcularAutomaticamente == true)
                    {
                        NFCeTotalSaida = nf.TotalCalculado.ICMSTotal.ValorTotalNFe;
                    }
                    else
                    {
                        NFCeTotalSaida = nf.Total.ICMSTotal.ValorTotalNFe;
                    }

                    // Neither total is rounded on this path. Installments of 20.00 and 35.00
                    // against a total of 50.00 give vTroco 5.00.
                    if (sum > NFCeTotalSaida) infNFePag.vTroco = Extensions.DecimalToStringNFeSafe(sum - NFCeTotalSaida);

                    NFe.infNFe.pag = infNFePag;

                }
                else if ((nf.Duplicata == null) && (nf.IndicadorPagamento == Models.Enums.enumIndicadorFormaPagamento.IndicadorPagamento2)) //finNFe = 1
                {
                    // IndicadorPagamento2 without installments writes one "90" entry with no vPag
                    // set.
                    infNFePag = new TNFeInfNFePag();
                    List<TNFeInfNFePagDetPag> infNFePagDetPagArray = new List<TNFeInfNFePagDetPag>();

                    TNFeInfNFePagDetPag infNFePagDetPag = new TNFeInfNFePagDetPag();
                    // vPag is left unset here, unlike the other "90" entry, which writes "0.00".
                    infNFePagDetPag.tPag = "90";

                    infNFePagDetPagArray.Add(infNFePagDetPag);

                    infNFePag.detPag = infNFePagDetPagArray.ToArray();

                    NFe.infNFe.pag = infNFePag;
                }
            }

            //infAdic
            if (string.IsNullOrEmpty(nf.InformacaoAdicionalInteresseFisco) && string.IsNullOrEmpty(nf.InformacaoAdicionalInteresseContribuinte) && ((nf.InformacaoAdicionalInteresseContribuinteLista == null || nf.InformacaoAdicionalInteresseContribuinteLista.Count <= 0)) && ((nf.InformacaoAdicionalUsoLivre == null || nf.InformacaoAdicionalUsoLivre.Count <= 0)))
            {
            }
            else
            {
                // infAdic is created only when at least one of the four sources has content; each
                // part is then filled on its own.
                TNFeInfNFeInfAdic infNFeInfAdic = new TNFeInfNFeInfAdic();

                // Notes for the tax authority are trimmed and lose their accents.
                if (!string.IsNullOrEmpty(nf.InformacaoAdicionalInteresseFisco)) infNFeInfAdic.infAdFisco = Util.RemoverAcentos(nf.InformacaoAdicionalInteresseFisco.Trim());
                // A non-empty list takes priority over the single
                // InformacaoAdicionalInteresseContribuinte string. List items are joined with no
                // separator and without trimming, so "A" and "B" become "AB".
                if (nf.InformacaoAdicionalInteresseContribuinteLista != null && nf.InformacaoAdicionalInteresseContribuinteLista.Count > 0)
                {
                    //20190814 - Correção no Concatenamento de campos do tipo Complemento na Nota;
                    StringBuilder inf_x = new StringBuilder();

                    foreach (String a in nf.InformacaoAdicionalInteresseContribuinteLista)
                    {
                        inf_x.Append(a);
                    }
                    // RemoverAcentos runs once on the joined text, not per entry.
                    infNFeInfAdic.infCpl = Util.RemoverAcentos(inf_x.ToString());

                }
                else if (!string.IsNullOrEmpty(nf.InformacaoAdicionalInteresseContribuinte)) infNFeInfAdic.infCpl = Util.RemoverAcentos(nf.InformacaoAdicionalInteresseContribuinte.Trim());

                if (nf.InformacaoAdicionalUsoLivre != null && nf.InformacaoAdicionalUsoLivre.Count > 0)
                {
                    List<TNFeInfNFeInfAdicObsCont> ObsListContf = new List<TNFeInfNFeInfAdicObsCont>();

                    // Each free-use pair becomes one obsCont, with its key passed through Left(20)
                    // and its value through Left(60) after the accents are removed.
                    foreach (KeyValuePair<string, string> kvp in nf.InformacaoAdicionalUsoLivre)
                    {
                        ObsListContf.Add(new TNFeInfNFeInfAdicObsCont() { xCampo = kvp.Key.RemoverAcentos().Left(20), xTexto = kvp.Value.RemoverAcentos().Left(60) });
                        // obsCont is rebuilt from the growing list on every pass, so after the
                        // loop it holds all pairs in enumeration order.
                        infNFeInfAdic.obsCont = ObsListContf.ToArray();
                    }
                }
                NFe.infNFe.infAdic = infNFeInfAdic;
            }

            //exporta
            if (!string.IsNullOrEmpty(nf.Exportacao_LocalEmbarque))
            {
                // Export data is written only when a boarding place is given; the boarding state
                // resolves through ToString of Exportacao_UFEmbarque.
                var iExporta = new TNFeInfNFeExporta();
                iExporta.UFSaidaPais = (TUfEmi)XmlController.getEnum(typeof(TUfEmi), nf.Exportacao_UFEmbarque.ToString());
                // Boarding place and dispatch description both lose their accents; the dispatch
                // text is read whenever a boarding place is present.
                iExporta.xLocExporta = nf.Exportacao_LocalEmbarque.RemoverAcentos();
                iExporta.xLocDespacho = nf.Exportacao_DescricaoDespacho.RemoverAcentos();

                NFe.infNFe.exporta = new TNFeInfNFeExporta();
                NFe.infNFe.exporta = iExporta;
            }

            // The technical contact is added only when a contact name exists; CNPJ, email and
            // phone are copied unchanged.
            if (nf.ResponsavelTecnico != null && !string.IsNullOrEmpty(nf.ResponsavelTecnico.NomeContato))
            {
                TInfRespTec infRespTec = new TInfRespTec();

                infRespTec.CNPJ = nf.ResponsavelTecnico.CNPJ;
                infRespTec.email = nf.ResponsavelTecnico.Email;
                infRespTec.fone = nf.ResponsavelTecnico.Fone;
                infRespTec.xContato = nf.ResponsavelTecnico.NomeContato.RemoverAcentos();

                if (!string.IsNullOrEmpty(nf.ResponsavelTecnico.CodigoCSRT))
                {
                    // idCSRT is zero-padded to two digits, so 1 becomes "01".
                    infRespTec.idCSRT = nf.ResponsavelTecnico.idCSRT.ToString("00");
                    // hashCSRT combines the CSRT code with the access key computed at the start,
                    // so this step must come after the key and changes whenever the key does.
                    infRespTec.hashCSRT = Util.CalculoResponsavelTecnico(nf.ResponsavelTecnico.CodigoCSRT, chNFe);
                }

                NFe.infNFe.infRespTec = new TInfRespTec();
                NFe.infNFe.infRespTec = infRespTec;
            }

            //gera xmlDoc sem as tag de assinaturas
            System.Xml.XmlDocument xmlDoc = XmlController.CreateXmlDoc(NFe, true, false);

            //Assinar a tag infNFe
            var referenceUri = "#" + NFe.infNFe.Id;
            // The note was serialized before Signature was set, so the signed XML covers infNFe
            // exactly as built above. The certificate comes from the configured source, type and
            // password.
            X509Certificate2 certificado = new CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);
            // AssinarXml signs the element referenced by "#" plus the Id. The signature's XML is
            // parsed back into SignatureType so that it becomes part of the NFe object for the
            // final serialization.
            NFe.Signature = (SignatureType)XmlController.CreateObject(XmlController.AssinarXml(xmlDoc, referenceUri, certificado).OuterXml, new SignatureType());

            //Classe com informações complementares de assinatura
            NFe.infNFeSupl = new TNFeInfNFeSupl();
            // The QR code data must be built after signing because it uses the signature's
            // DigestValue in Base64. It also takes the state from _config.cUF, not from the
            // issuer, along with the key, environment, dhEmi, ICMSTot vNF and vICMS, CSC token and
            // id, recipient document (null without dest), QR version as integer text and
            // contingency flag.
            NFe.infNFeSupl.qrCode = XmlController.getQRCodeHash(_config.cUF, chNFe, _config.tpAmb,
                NFe.infNFe.ide.dhEmi,
                NFe.infNFe.total.ICMSTot.vNF,
                NFe.infNFe.total.ICMSTot.vICMS,
                Convert.ToBase64String(NFe.Signature.SignedInfo.Reference.DigestValue), nf.CSC_Token, nf.CSC_Guid, NFe.infNFe.dest?.Item, Convert.ToInt32(nf.VersaoImpressaoQrCodeNFCe).ToString(), !string.IsNullOrEmpty(infNFeIde.dhCont));

            // The consultation URL depends on the issuer's state, the environment parsed from
            // _config.tpAmb and cast to enumTipoAmbientes, and the QR version.
            NFe.infNFeSupl.urlChave = Util.CapturarURLSefaz(nf.emitente.UF, ((enumTipoAmbientes)Convert.ToInt32(_config.tpAmb)), enumURLSefazTipo.Consulta, nf.VersaoImpressaoQrCodeNFCe);

            //serializa mensagem
            TNFe[] NF = { NFe };
            // The batch holds exactly this one note, which matches the constant idLote.
            enviNFe.NFe = NF;


            // The whole batch is serialized with the same CreateXmlDoc arguments used for the note
            // before signing, and the result goes through AdicionarNamespaceFaltante before it is
            // returned.
            xmlSaidaNFeLote = XmlController.CreateXmlDoc(enviNFe, true, false);
            return AdicionarNamespaceFaltante(xmlSaidaNFeLote);
        }
    }
}
