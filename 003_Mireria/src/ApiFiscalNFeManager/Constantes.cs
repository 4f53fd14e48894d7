namespace ApiFiscalNFeManager
{
    /// <summary>
    /// Classe para centralizar todas as constantes do sistema EmissorNFCe
    /// Organizadas por categorias para facilitar manutenção
    /// </summary>
    public static class Constantes
    {
        // ================================================================
        // CÓDIGOS DE STATUS NFCE
        // ================================================================

        /// <summary>
        /// Código de status: NFCe Autorizada
        /// </summary>
        public const string CODIGO_AUTORIZADO = "100";

        /// <summary>
        /// Código de status: NFCe Autorizada fora do prazo
        /// </summary>
        public const string CODIGO_AUTORIZADO_FORA_PRAZO = "150";

        /// <summary>
        /// Código de status: NFCe não enviada ou estado inválido
        /// </summary>
        public const string CODIGO_NAO_ENVIADO = "999";

        /// <summary>
        /// Código de status: Cancelamento Homologado
        /// </summary>
        public const string CODIGO_CANCELAMENTO_HOMOLOGADO = "135";

        /// <summary>
        /// Código de status: NFCe Cancelada
        /// </summary>
        public const string CODIGO_CANCELADO = "101";

        // ================================================================
        // TIPOS DE EMISSÃO
        // ================================================================

        /// <summary>
        /// Tipo de emissão: Normal
        /// </summary>
        public const int TIPO_EMISSAO_NORMAL = 1;

        /// <summary>
        /// Tipo de emissão: Offline (Contingência)
        /// </summary>
        public const int TIPO_EMISSAO_OFFLINE = 9;

        // ================================================================
        // CÓDIGOS DE AMBIENTE DE EMISSÃO
        // ================================================================

        /// <summary>
        /// Código de ambiente: Homologação
        /// </summary>
        public const string AMBIENTE_HOMOLOGACAO = "2";

        /// <summary>
        /// Código de ambiente: Produção
        /// </summary>
        public const string AMBIENTE_PRODUCAO = "1";

        // ================================================================
        // CONFIGURAÇÕES DE PADRÃO DE NCM
        // ================================================================

        /// <summary>
        /// Tamanho esperado do NCM para validação (todos devem ter 8 dígitos)
        /// </summary>
        public const int TAMANHO_NCM = 8;

        /// <summary>
        /// NCM padrão para produtos que não têm NCM válido
        /// </summary>
        public const string VALOR_PADRAO_NCM = "01019000";

        /// <summary>
        /// Define NCM padrão com 8 zeros para MEI que possuem NCM errado cadastrado em banco
        /// </summary>
        public const string VALOR_PADRAO_NCM_MEI = "00000000";

        // ================================================================
        // CÓDIGOS DE TIPO PARA A COLUNA TRIBUTAVEL DA TABELA PRODUTO
        // ================================================================
        /// <summary>
        /// Identificador para o tipo tributavel para valor da operação aliquota de ICMS.
        /// </summary>
        public const int TIPO_TRIBUTAVEL_VALOR_OPERACAO = 1;

        /// <summary>
        /// Identificadr para o tipo tributavel para aliquota diferencial.
        /// </summary>
        public const int TIPO_TRIBUTAVEL_ALIQUOTA_DIFERENCIAL = 2;

        /// <summary>
        /// Identificador para o tipo tributavel para quantidade do produto.
        /// </summary>
        public const int TIPO_TRIBUTAVEL_QUANTIDADE = 3;

        /// <summary>
        /// Identificador para o tipo tributavel para monafásico.
        /// </summary>
        public const int TIPO_TRIBUTAVEL_MONAFASICA = 4;

        /// <summary>
        /// Identificador para o tipo tributavel para aliquota zero do produto em questão.
        /// </summary>
        public const int TIPO_TRIBUTAVEL_ALIQUOTA_ZERO = 5;

        /// <summary>
        /// Identificador para o tipo tributavel para isento.
        /// </summary>
        public const int TIPO_ISENTO = 6;

        /// <summary>
        /// Identificador para o tipo tributavel para sem incidencia de imposto.
        /// </summary>
        public const int TIPO_SEM_INCIDENCIA = 7;

        /// <summary>
        /// Identificador para o tipo tributavel para quando o produto possuir suspensão de imposto.
        /// </summary>
        public const int TIPO_COM_SUSPENSAO = 9;

        /// <summary>
        /// Identificador para o tipo tributavel para quando for um produto de substituição.
        /// </summary>
        public const int TIPO_SUBSTITUICAO = 8;

        /// <summary>
        /// Identificador para o tipo tributavel para quando for um produto de outras operações.
        /// <para>Mesmo que outras operações mas flag de imposto em True.</para>
        /// </summary>
        public const int TIPO_OUTRAS_OPERACOES = 10;

        /// <summary>
        /// Identificador para o tipo tributavel para quando for um produto de outras operações devido ao fato de não ter imposto
        /// <para>Mesmo que outras operações mas flag de imposto em false.</para>
        /// </summary>
        public const int TIPO_OUTRAS_OPERACOES_SAIDA = 11;

        //==================================================================
        // CÓDIGOS ESTATÍSTICOS
        // ================================================================

        /// <summary>
        /// Cest padrão para envio que identifica um produto conforme a tabela do CONFAZ para produtos que não possuem CEST
        /// </summary>
        public const string CEST_PADRAO = "2802100";

        #region CÓDIGOS REFERENTE ÀS OPERADORAS DE CARTÃO DE CRÉDITO
        #region CNPJ'S CADASTRADOS

        //ELAVON
        public const string CNPJ_ELAVON = "12592831000189";

        //REDECARD
        public const string CNPJ_REDECARD = "01425787000104";

        //CIELO
        public const string CNPJ_CIELO = "01027058000191";

        //AMEX
        public const string CNPJ_AMEX = "58503129000100";

        //BANRISUL
        public const string CNPJ_BANRISUL = null;

        //REDEBASE
        public const string CNPJ_REDEBASE = "05953950000154";

        //BIN
        public const string CNPJ_BIN = null;

        //BANESCARD
        public const string CNPJ_BANESCARD = "27054261000140";

        //SERASA
        public const string CNPJ_SERASA = "62173620000180";

        //VALECARD
        public const string CNPJ_VALECARD = "10575350000130";

        //TELEDATA
        public const string CNPJ_TELEDATA = null;

        //STONE
        public const string CNPJ_STONE = "16501555000157";

        //PAGSEGURO
        public const string CNPJ_PAGSEGURO = "08561701000101";

        //GETNET
        public const string CNPJ_GETNET = "10440482000154"; 

        //TECBAN
        public const string CNPJ_TECBAN = "51427102000129";
        #endregion
        #endregion

        #region CODIGOS FORMA DE PAGAMENTO

        /// <summary>
        /// Forma de pagamento em dinheiro (código SEFAZ: 01)
        /// </summary>
        public const string TPAG_DINHEIRO = "01";

        /// <summary>
        /// Forma de pagamento com cartão de crédito (código SEFAZ: 03)
        /// </summary>
        public const string TPAG_CARTAO_CREDITO = "03";

        /// <summary>
        /// Forma de pagamento com cartão de débito (código SEFAZ: 04)
        /// </summary>
        public const string TPAG_CARTAO_DEBITO = "04";

        /// <summary>
        /// Forma de pagamento com PIX (código SEFAZ: 17)
        /// </summary>
        public const string TPAG_PIX = "17";

        #endregion

        #region CLIENTE HOMOLOG

        /// <summary>
        /// Fixed recipient name for documents issued in the test environment (AMBIENTE_HOMOLOGACAO
        /// "2"), where the text itself marks the document as having no fiscal value. Because it is
        /// a const, every assembly that reads it compiles the value into itself, so a change here
        /// only takes effect after those assemblies are rebuilt. The same applies to every other
        /// constant in this class, including the status, environment and payment codes, which are
        /// all compared as strings such as "100" or "01". A leading zero is therefore significant:
        /// "01" and "1" are different values, and an int parsed from a response will never equal
        /// these strings without formatting it back.
        /// </summary>
        public const string NOME_CLIENTE_HOMOLOGACAO = "NF-E EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL";

        #endregion

        #region CODIGOS CRT CST E CSOSN DE IMPOSTO PARA O INTERNO E VISUAL.

        /// <summary>
        /// Define o regime do simples nacional
        /// </summary>
        public const int REGIME_SIMPLES = 1;

        /// <summary>
        /// Define co código do icms para st Isento 
        /// </summary>
        public const string ST_ISENTO = "II";

        /// <summary>
        /// Define co código do icms para st Tributado Integralmente 
        /// </summary>
        public const string ST_TRIBUTADO_INTEGRALMENTE = "01";

        /// <summary>
        /// Define co código do icms para ST Não Incidente, Diferenciado ou Monofásico
        /// </summary>
        public const string ST_NAO_INCIDENTE = "NN";

        /// <summary>
        /// Define co código do icms para ST Substituto 
        /// </summary>
        public const string ST_SUBSTITUTO = "FF";

        #endregion
        
    }
}
