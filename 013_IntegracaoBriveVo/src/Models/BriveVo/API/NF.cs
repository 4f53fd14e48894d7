/*
 * Models the NF record: NF carries NFData through ModeloBase, and NFData groups an NF-e header, an
 * NFC-e header, emitter, recipient, volumes, items, carrier and payment forms. Both header classes
 * keep the document as a raw xml string and expose xmlTratado, which parses that string on each
 * read into a TNfeProc through XMLController.CreateObject and yields null when there is nothing to
 * parse or parsing fails. Monetary totals are held mostly as strings, with a few typed object, so
 * numeric conversion is left to the caller.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models.XMLFiscal;
// The NF-e proc schema class is 016's (generated from the NF-e 4.00 schemas).
using TNfeProc = NFeManager.API.Models.XSD4.TNfeProc;
using System;
using System.Collections.Generic;

namespace IntegracaoBriveVo.Models.BriveVo.API
{
    public class NF : ModeloBase<NFData>
    {
    }

    /// <summary>
    /// Carries both an nfe and an nfce header; nothing here links them, and each reference property
    /// stays null when the payload doesn't set it.
    /// </summary>
    public class NFData
    {
        public string api_guid { get; set; }
        public NFeCabecalho nfe { get; set; }
        public NFCeCabecalho nfce { get; set; }
        public NFEmitente emitente { get; set; }
        public NFDestinatario destinatario { get; set; }
        /// <summary>
        /// volume and item have no initializer, so callers must handle null as well as empty lists.
        /// </summary>
        public List<NFVolume> volume { get; set; }
        public List<NFItem> item { get; set; }
        public NFeTransportador transportador { get; set; }
        public NFCeFormasPagamento formas_pagamento { get; set; }   
    }

    public class NFeCabecalho
    {
        /// <summary>
        /// The two attributes sit only on id; this class never reads them, so their effect depends
        /// on whatever code inspects them.
        /// </summary>
        [IgnorarNaInsercaoAPI]
        [IgnorarNaAtualizacaoAPI]
        public int id { get; set; }
        public string chave_acesso { get; set; }
        public string codigo_natureza { get; set; }
        public string natureza { get; set; }
        public string indicador_forma_pagamento { get; set; }
        public string modelo { get; set; }
        public string serie { get; set; }
        public string numero_nfe { get; set; }
        /// <summary>
        /// Nullable DateTime, so an absent or null value stays null; data_hora_contingencia further
        /// down is a plain string instead.
        /// </summary>
        public DateTime? data_hora_emissao { get; set; }
        public DateTime? data_hora_saida { get; set; }
        public string tipo_operacao { get; set; }
        public string identificador_local_destino { get; set; }
        public string tipo_emissao { get; set; }
        public string chave_dv { get; set; }
        public string ambiente { get; set; }
        /// <summary>
        /// Raw XML text; xmlTratado reads from it, so setting this changes what that property
        /// returns.
        /// </summary>
        public string xml { get; set; }

        /// <summary>
        /// Re-parses xml on every get with no caching, so each read costs a full parse. Returns
        /// null in three cases: xml null or empty (no parse attempted), CreateObject throwing, or
        /// its result not being a TNfeProc, since that failing cast also throws inside the same
        /// try.
        /// </summary>
        public TNfeProc xmlTratado {
            get
            {
                if (String.IsNullOrEmpty(this.xml))
                    return null;
                else
                {
                    try
                    {
                        // A new TNfeProc is passed on each call alongside the text, and the cast
                        // sits inside the try so a wrong result type also ends in null.
                        return (TNfeProc)XMLController.CreateObject(this.xml, new TNfeProc());
                    }
                    catch (Exception)
                    {
                        // The exception is discarded without logging, so a null result alone
                        // doesn't show whether the XML was malformed or missing.
                        return null;
                    }
                }
            }
        }
        
        public string justificativa_cancelamento { get; set; }
        public string finalidade { get; set; }
        public string indicador_finalidade { get; set; }
        public string indicador_presencial { get; set; }
        public string data_hora_contingencia { get; set; }
        public string justificativa_contingencia { get; set; }
        public string cobranca_numero_fatura { get; set; }
        public string cobranca_valor_original { get; set; }
        public string cobranca_valor_desconto { get; set; }
        public string cobranca_valor_liquido { get; set; }
        public string total_frete_valor { get; set; }
        public string total_seguro_valor { get; set; }
        public string total_valor_outras_despesas { get; set; }
        public string total_desconto_percentual { get; set; }
        public string total_desconto_valor { get; set; }
        public string total_icms_base_calculo { get; set; }
        public string total_icms_valor { get; set; }
        public string total_icmsst_base_calculo { get; set; }
        public string total_icmsst_valor { get; set; }
        /// <summary>
        /// Typed object, unlike the string totals around it: after Newtonsoft deserialization it
        /// holds whatever the JSON value was (a string, a boxed number or a token), so check its
        /// runtime type before converting.
        /// </summary>
        public object total_produto_valor { get; set; }
        public string total_ipi_valor { get; set; }
        public string total_pis_valor { get; set; }
        public string total_cofins_valor { get; set; }
        public object total_nota_valor { get; set; }
        public string total_tributos_valor { get; set; }
        public string total_icmsdesoneracao_valor { get; set; }
        public object total_icms_uf_destino_valor { get; set; }
        public object total_icms_uf_remetente_valor { get; set; }
        public object total_fcp_uf_destino_valor { get; set; }
        public string informacoes_adicionais_complementares { get; set; }
        public string informacoes_adicionais_fisco { get; set; }
        /// <summary>
        /// Present only on the NF-e header; the NFC-e header has xml_cancelamento in its place.
        /// </summary>
        public string recibo_situacao { get; set; }
        public string numero_protocolo_autorizacao { get; set; }
        public DateTime? data_hora_protocolo_autorizacao { get; set; }
    }

    /// <summary>
    /// Repeats NFeCabecalho field for field, including the same xmlTratado logic, except that
    /// recibo_situacao is replaced by xml_cancelamento; a change to one class isn't picked up by
    /// the other.
    /// </summary>
    public class NFCeCabecalho
    {
        [IgnorarNaInsercaoAPI]
        [IgnorarNaAtualizacaoAPI]
        public int id { get; set; }
        public string chave_acesso { get; set; }
        public string codigo_natureza { get; set; }
        public string natureza { get; set; }
        public string indicador_forma_pagamento { get; set; }
        public string modelo { get; set; }
        public string serie { get; set; }
        public string numero_nfe { get; set; }
        public DateTime? data_hora_emissao { get; set; }
        public DateTime? data_hora_saida { get; set; }
        public string tipo_operacao { get; set; }
        public string identificador_local_destino { get; set; }
        public string tipo_emissao { get; set; }
        public string chave_dv { get; set; }
        public string ambiente { get; set; }
        public string xml { get; set; }

        /// <summary>
        /// Same parse as NFeCabecalho.xmlTratado: null for null or empty xml or for any exception,
        /// and reparsed on every read.
        /// </summary>
        public TNfeProc xmlTratado
        {
            get
            {
                if (String.IsNullOrEmpty(this.xml))
                    return null;
                else
                {
                    try
                    {
                        return (TNfeProc)XMLController.CreateObject(this.xml, new TNfeProc());
                    }
                    catch (Exception)
                    {
                        return null;
                    }
                }
            }
        }

        public string justificativa_cancelamento { get; set; }
        public string finalidade { get; set; }
        public string indicador_finalidade { get; set; }
        public string indicador_presencial { get; set; }
        public string data_hora_contingencia { get; set; }
        public string justificativa_contingencia { get; set; }
        public string cobranca_numero_fatura { get; set; }
        public string cobranca_valor_original { get; set; }
        public string cobranca_valor_desconto { get; set; }
        public string cobranca_valor_liquido { get; set; }
        public string total_frete_valor { get; set; }
        public string total_seguro_valor { get; set; }
        public string total_valor_outras_despesas { get; set; }
        public string total_desconto_percentual { get; set; }
        public string total_desconto_valor { get; set; }
        public string total_icms_base_calculo { get; set; }
        public string total_icms_valor { get; set; }
        public string total_icmsst_base_calculo { get; set; }
        public string total_icmsst_valor { get; set; }
        public object total_produto_valor { get; set; }
        public string total_ipi_valor { get; set; }
        public string total_pis_valor { get; set; }
        public string total_cofins_valor { get; set; }
        public object total_nota_valor { get; set; }
        public string total_tributos_valor { get; set; }
        public string total_icmsdesoneracao_valor { get; set; }
        public object total_icms_uf_destino_valor { get; set; }
        public object total_icms_uf_remetente_valor { get; set; }
        public object total_fcp_uf_destino_valor { get; set; }
        public string informacoes_adicionais_complementares { get; set; }
        public string informacoes_adicionais_fisco { get; set; }
        /// <summary>
        /// Kept as raw text only; xmlTratado parses xml, never this field.
        /// </summary>
        public string xml_cancelamento { get; set; }
        public string numero_protocolo_autorizacao { get; set; }
        public DateTime? data_hora_protocolo_autorizacao { get; set; }
    }

    /// <summary>
    /// Holds just the tax regime code; no other emitter data is modelled here.
    /// </summary>
    public class NFEmitente
    {
        public string emitente_codigo_regime_tributario { get; set; }
    }

    /// <summary>
    /// Has both a CPF/CNPJ field and a foreign-id field; the class doesn't enforce which one is
    /// filled.
    /// </summary>
    public class NFDestinatario
    {
        public string destinatario_cpf_cnpj { get; set; }
        public string destinatario_id_estrangeiro { get; set; }
        public string destinatario_nome { get; set; }
        public string destinatario_endereco { get; set; }
        public string destinatario_numero { get; set; }
        public string destinatario_complemento { get; set; }
        public string destinatario_bairro { get; set; }
        public string destinatario_codigo_cidade { get; set; }
        public string destinatario_nome_cidade { get; set; }
        public string destinatario_uf { get; set; }
        public string destinatario_cep { get; set; }
        public string destinatario_codigo_pais { get; set; }
        public string destinatario_nome_pais { get; set; }
        public string destinatario_telefone { get; set; }
        public string destinatario_indicador_ie { get; set; }
        public string destinatario_ie { get; set; }
        public string destinatario_inscricao_suframa { get; set; }
        public string destinatario_inscricao_municipal { get; set; }
        public string destinatario_email { get; set; }
    }

    /// <summary>
    /// Quantities and weights are strings, so numeric parsing is left to the caller.
    /// </summary>
    public class NFVolume
    {
        public string volumes_quantidade { get; set; }
        public string volumes_especie { get; set; }
        public string volumes_marca { get; set; }
        public string volumes_numero { get; set; }
        public string volumes_peso_bruto { get; set; }
        public string volumes_peso_liquido { get; set; }
    }

    /// <summary>
    /// NFData has a single transportador of this type, whichever header is filled.
    /// </summary>
    public class NFeTransportador
    {
        public string transportador_nome { get; set; }
        public string transportador_cpf_cnpj { get; set; }
        public string transportador_ie { get; set; }
        public string transportador_uf { get; set; }
        public string transportador_endereco { get; set; }
        public string transportador_nome_cidade { get; set; }
        public string transportador_modalidade_frete { get; set; }
        public string transportador_placa { get; set; }
        public string transportador_placa_uf { get; set; }
        public string transportador_rntc { get; set; }
    }
}
