/*
 * Holds the shared fixed values the fiscal API code compares against or prints: status codes and
 * ambiente values as strings, emission, tax-regime and tax-type numbers as ints, file-name
 * suffixes, user messages, query page addresses per state, payment codes and default tax codes.
 * Because every member is a public const, other assemblies get the value copied in at compile
 * time, so changing one here takes effect there only after they are rebuilt.
 */
namespace Mireria.ApiFiscal
{
    public static class Constantes
    {
        /// <summary>
        /// Status codes are strings, not ints, so a comparison must use the text form: for example
        /// "100" matches but 100 does not compile against these.
        /// </summary>
        public const string CODIGO_AUTORIZADO = "100";
        public const string CODIGO_AUTORIZADO_FORA_PRAZO = "150";
        public const string CODIGO_LOTE_RECEBIDO = "103";
        public const string CODIGO_LOTE_PROCESSADO = "104";
        public const string CODIGO_LOTE_EM_PROCESSAMENTO = "105";
        public const string CODIGO_DUPLICIDADE = "204";
        public const string CODIGO_DUPLICIDADE_ID_DIVERGENTE = "539";
        public const string CODIGO_INUTILIZACAO_HOMOLOGADO = "102";
        public const string CODIGO_DENEGADA = "110";
        public const string CODIGO_REJEITADO = "106";
        public const string CODIGO_EVENTO_PROCESSADO = "128";
        public const string CODIGO_DATA_HORA_ATRASADA = "704";
        public const string CODIGO_NCM_INEXISTENTE = "778";
        public const string CODIGO_NAO_ENVIADO = "999";
        public const string CODIGO_CANCELAMENTO_HOMOLOGADO = "135";
        public const string CODIGO_CANCELADO = "101";

        /// <summary>
        /// Emission types are ints while the ambiente values below are strings, so code comparing
        /// against each must use the matching type.
        /// </summary>
        public const int TIPO_EMISSAO_NORMAL = 1;
        public const int TIPO_EMISSAO_OFFLINE = 9;

        public const string AMBIENTE_HOMOLOGACAO = "2";
        public const string AMBIENTE_PRODUCAO = "1";

        /// <summary>
        /// Suffixes and file names, as opposed to full paths; callers are expected to join them
        /// with a directory or key themselves.
        /// </summary>
        public const string NOME_ARQUIVO_PROC = "-procNFe";
        public const string NOME_ARQUIVO_CONTINGENCIA = "-contNFe";
        public const string NOME_ARQUIVO_TXT = "NFe.txt";
        public const string NomeArqEmpresa = "UniNfeEmpresa.xml";
        public const string NomeArqConfig = "UniNfeConfig.xml";

        public const string MSG_OPERACAO_CANCELADA = "Operação cancelada";
        public const string MSG_INUTILIZAR = "INUTILIZAR";
        public const string MSG_CONEXAO = "Aguardando conexão com a SEFAZ ";

        /// <summary>
        /// Width of an NCM code; the default NCM below has exactly 8 characters, matching this
        /// width.
        /// </summary>
        public const int TAMANHO_NCM = 8;

        public const string VALOR_PADRAO_NCM = "01019000";

        /// <summary>
        /// Texts printed in place of the first item name and the customer name when the ambiente is
        /// homologação, as the strings themselves state.
        /// </summary>
        public const string NOME_PRIMEIRO_ITEM = "NOTA FISCAL EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL";
        public const string NOME_CLIENTE_HOMOLOGACAO = "NF-E EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL";

        /// <summary>
        /// Tax regime numbers run 1 to 3 with no gap.
        /// </summary>
        public const int REGIME_SIMPLES = 1;
        public const int REGIME_SIMPLES_EXCESSO = 2;
        public const int REGIME_NORMAL = 3;

        /// <summary>
        /// Two-character situation codes; each value here is exactly two characters long.
        /// </summary>
        public const string ST_ISENTO = "II";
        public const string ST_TRIBUTADO_INTEGRALMENTE = "01";
        public const string ST_NAO_INCIDENTE = "NN";
        public const string ST_SUBSTITUTO = "FF";


        /// <summary>
        /// Upper bound on send attempts; its use is not in this class.
        /// </summary>
        public const int MAX_TENTATIVAS_ENVIO = 3;

        #region Mensagens
        public const string MSG_PEDIDO_NULL = "Pedido não pode ser null";
        /// <summary>
        /// Format string with three placeholders, {0} number, {1} series and {2} key, so
        /// string.Format must receive the arguments in that order.
        /// </summary>
        public const string MSG_LOG_DUPLICIDADE = "Duplicidade encontrada NFC-e Nro. {0} Serie {1} Chave {2}";
        #endregion

        #region URLs cosulta NFCe
        //QRCode
        public const string URL_CONSULTA_RS = "https://www.sefaz.rs.gov.br/NFCE/NFCE-COM.aspx?";
        /// <summary>
        /// Entries ending in "?" are ready to have a query string appended directly; entries that
        /// end in a page name carry no query separator.
        /// </summary>
        public const string URL_CONSULTA_AM = "http://sistemas.sefaz.am.gov.br/nfceweb/consultarNFCe.jsp?";
        public const string URL_CONSULTA_P_BA = "http://nfe.sefaz.ba.gov.br/servicos/nfce/modulos/geral/NFCEC_consulta_chave_acesso.aspx?";
        public const string URL_CONSULTA_P_IMP_BA = "nfe.sefaz.ba.gov.br/servicos/nfce/default.aspx";
        public const string URL_CONSULTA_H_BA = "http://hnfe.sefaz.ba.gov.br/servicos/nfce/modulos/geral/NFCEC_consulta_chave_acesso.aspx?";
        public const string URL_CONSULTA_H_IMP_BA = "http://hnfe.sefaz.ba.gov.br/servicos/nfce/default.aspx";
        public const string URL_CONSULTA_SP = "https://www.nfce.fazenda.sp.gov.br/NFCeConsultaPublica/Paginas/ConsultaQRCode.aspx?";
        public const string URL_CONSULTA_PE = "";
        public const string URL_CONSULTA_PI = "http://webas.sefaz.pi.gov.br/nfceweb/consultarNFCe.jsf?";
        public const string URL_CONSULTA_AC = "http://www.sefaznet.ac.gov.br/nfe?";
        public const string URL_CONSULTA_SE = "http://www.nfce.se.gov.br/portal/consultarNFCe.jsp?";
        public const string URL_CONSULTA_RN = "http://nfce.set.rn.gov.br/consultarNFCe.aspx?";
        public const string URL_CONSULTA_MA = "http://www.nfce.sefaz.ma.gov.br/portal/consultarNFCe.jsp?";
        public const string URL_CONSULTA_MT = "http://www.sefaz.mt.gov.br/nfce/consultanfce?";
        public const string URL_CONSULTA_RJ = "http://www4.fazenda.rj.gov.br/consultaNFCe/QRCode?";

        //Impressão
        public const string URL_CONSULTA_AL = "http://nfce.sefaz.al.gov.br/QRCode/consultarNFCe.jsp?";
        public const string URL_CONSULTA_IMP_AL = "http://nfce.sefaz.al.gov.br/consultaNFCe.htm";
        public const string URL_CONSULTA_RO = "http://www.nfce.sefin.ro.gov.br/consultanfce/consulta.jsp";
        public const string URL_P_CONSULTA_IMP_PB = "www.receita.pb.gov.br/nfce?";
        public const string URL_H_CONSULTA_IMP_PB = "http://www.receita.pb.gov.br/nfcehom?";
        public const string URL_P_CONSULTA_IMP_PE = "http://nfce.sefaz.pe.gov.br/nfce-web/consultarNFCe?";
        public const string URL_H_CONSULTA_IMP_PE = "http://nfcehomolog.sefaz.pe.gov.br/nfce-web/consultarNFCe?";
        #endregion

        /// <summary>
        /// Kept as text, so it can be written into a version field without formatting.
        /// </summary>
        public const string VERSAO_3_10 = "3.10";

        #region Tipo de Pagamentos

        /// <summary>
        /// Payment type codes are two-digit strings; 99 covers any method not listed.
        /// </summary>
        public const string TPAG_DINHEIRO = "01";
        public const string TPAG_CHEQUE = "02";
        public const string TPAG_CARTAO = "03";
        public const string TPAG_OUTROS = "99";

        public const string CNPJ_CIELO = "01027058000191";
        public const string CNPJ_GETNET = "10440482000154";
        public const string CNPJ_AMEX = "58503129000100";
        public const string CNPJ_BANESCARD = "27054261000140";
        public const string CNPJ_ELAVON = "12592831000189";
        public const string CNPJ_REDEBASE = "05953950000154";
        public const string CNPJ_REDECARD = "01425787000104";
        public const string CNPJ_SERASA = "62173620000180";
        public const string CNPJ_TECBAN = "51427102000129";
        /// <summary>
        /// This constant and the two in the same group below are null rather than a digit string,
        /// so code using them must handle a null value.
        /// </summary>
        public const string CNPJ_TELEDATA = null;
        public const string CNPJ_VALECARD = "10575350000130";
        public const string CNPJ_BANRISUL = null;
        public const string CNPJ_BIN = null;
        public const string CNPJ_STONE = "16501555000157";

        #endregion

        /// <summary>
        /// Seven-character default CEST code, used wherever no other code is given.
        /// </summary>
        public const string CEST_PADRAO = "2802100";

        #region Tipos de Tributação do PIS e COFINS

        /// <summary>
        /// PIS/COFINS tax types share one numbering with the constants after this region: 8 is
        /// taken by TIPO_SUBSTITUICAO and 10 and 11 follow it, so a new value must avoid all of
        /// these.
        /// </summary>
        public const int TIPO_TRIBUTAVEL_VALOR_OPERACAO = 1;

        public const int TIPO_TRIBUTAVEL_ALIQUOTA_DIFERENCIAL = 2;

        public const int TIPO_TRIBUTAVEL_QUANTIDADE = 3;

        public const int TIPO_TRIBUTAVEL_MONAFASICA = 4;

        public const int TIPO_TRIBUTAVEL_ALIQUOTA_ZERO = 5;

        public const int TIPO_ISENTO = 6;

        public const int TIPO_SEM_INCIDENCIA = 7;

        public const int TIPO_COM_SUSPENSAO = 9;

        #endregion

        /// <summary>
        /// Continues the same numbering as the PIS/COFINS region above, filling its gap at 8 and
        /// extending past 9.
        /// </summary>
        public const int TIPO_SUBSTITUICAO = 8;
        public const int TIPO_OUTRAS_OPERACOES = 10;
        public const int TIPO_OUTRAS_OPERACOES_SAIDA = 11;
    }
}
