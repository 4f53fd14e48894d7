/*
 * Holds the enums shared by the SAT layer. They cover device manufacturers tagged with their
 * device type, proxy and activation-code choices, state codes, tax situation codes, ICMS origins,
 * payment methods and service operation kinds. Every member has an explicit value, so reordering
 * lines keeps the values the same, but renumbering a member changes it.
 */
namespace SAT.Api.Controller
{
    /// <summary>
    /// Every member carries AtributteTipoSAT. MFE_GERAL and MFE_GERAL_DIRETO map to MFE_CE, and all
    /// the others map to SAT_SP.
    /// </summary>
    public enum Enum_SAT_Fabricantes
    {
        [AtributteTipoSAT(Enum_SAT_TipoSAT.SAT_SP)]
        EMULADOR = 0,
        [AtributteTipoSAT(Enum_SAT_TipoSAT.SAT_SP)]
        BEMATECH = 1,
        [AtributteTipoSAT(Enum_SAT_TipoSAT.SAT_SP)]
        ELGIN = 2,
        [AtributteTipoSAT(Enum_SAT_TipoSAT.MFE_CE)]
        MFE_GERAL = 3,
        [AtributteTipoSAT(Enum_SAT_TipoSAT.MFE_CE)]
        MFE_GERAL_DIRETO = 4,
        [AtributteTipoSAT(Enum_SAT_TipoSAT.SAT_SP)]
        DIMEP = 5,
        [AtributteTipoSAT(Enum_SAT_TipoSAT.SAT_SP)]
        CONTROL_ID = 6,
        [AtributteTipoSAT(Enum_SAT_TipoSAT.SAT_SP)]
        EPSON = 7,
        [AtributteTipoSAT(Enum_SAT_TipoSAT.SAT_SP)]
        TANCA = 8,
        /// <summary>
        /// No device chosen (SATController picks the software-house CNPJ for it); no adapter.
        /// </summary>
        [AtributteTipoSAT(Enum_SAT_TipoSAT.SAT_SP)]
        NENHUM = 9,
    }

    public enum Enum_SAT_TipoProxy
    {
        NAO_USAR_PROXY = 0,
        PROXY_COM_CONFIGURACAO = 1,
        PROXY_TRANSPARENTE = 2
    }

    /// <summary>
    /// Starts at 1, so default(Enum_SAT_TipoCodigoAtivacao), which is 0, matches no named member.
    /// </summary>
    public enum Enum_SAT_TipoCodigoAtivacao
    {
        CODIGO_ATIVACAO = 1,
        CODIGO_ATIVACAO_EMERGENCIA = 2,
    }

    /// <summary>
    /// Values are the IBGE numeric state codes; for example, Sao_Paulo is 35. Gaps such as 18 to 20
    /// have no member.
    /// </summary>
    public enum Enum_UFs
    {
        Rondonia = 11,
        Acre = 12,
        Amazonas = 13,
        Roraima = 14,
        Para = 15,
        Amapa = 16,
        Tocantins = 17,
        Maranhao = 21,
        Piaui = 22,
        Ceara = 23,
        Rio_Grande_do_Norte = 24,
        Paraiba = 25,
        Pernambuco = 26,
        Alagoas = 27,
        Sergipe = 28,
        Bahia = 29,
        Minas_Gerais = 31,
        Espirito_Santo = 32,
        Rio_de_Janeiro = 33,
        Sao_Paulo = 35,
        Parana = 41,
        Santa_Catarina = 42,
        Rio_Grande_do_Sul = 43,
        Mato_Grosso_do_Sul = 50,
        Mato_Grosso = 51,
        Goias = 52,
        Distrito_Federal = 53
    }

    

    /// <summary>
    /// Holds two-digit CST values and three-digit CSOSN values in one enum. CST_00 is 0, so the
    /// default value is CST_00, not CST_NULL.
    /// </summary>
    public enum Enum_SAT_CST_CSOSN_ICMS
    {
        CST_NULL = -1, //Utilizado para nao enviar o CST
        CST_00 = 0,
        CST_20 = 20,
        CST_40 = 40,
        CST_41 = 41,
        CST_60 = 60,
        CST_90 = 90,
        CST_102 = 102,
        CST_300 = 300,
        CST_400 = 400,
        CST_500 = 500,
        CST_900 = 900
    }

    /// <summary>
    /// No member is 0, so an unassigned field of this type holds a value with no name.
    /// </summary>
    public enum Enum_SAT_CST_PIS_COFINS
    {
        CST_01 = 1,
        CST_02 = 2,
        CST_03 = 3,
        CST_04 = 4,
        CST_05 = 5,
        CST_06 = 6,
        CST_07 = 7,
        CST_08 = 8,
        CST_09 = 9,
        CST_49 = 49,
        CST_99 = 99
    }

    public enum Enum_SAT_Origem_ICMS
    {
        ORIGEM_0 = 0,
        ORIGEM_1 = 1,
        ORIGEM_2 = 2,
        ORIGEM_3 = 3,
        ORIGEM_4 = 4,
        ORIGEM_5 = 5,
        ORIGEM_6 = 6,
        ORIGEM_7 = 7,
        ORIGEM_8 = 8
    }

    /// <summary>
    /// Values are not contiguous. PIX (17) is listed after CARTEIRA_DIGITAL (18), which changes
    /// nothing because each member has an explicit value.
    /// </summary>
    public enum Enum_SAT_MeioPagamento
    {
        DINHEIRO = 1,
        CHEQUE = 2,
        CARTAO_CREDITO = 3,
        CARTAO_DEBITO = 4,
        CREDITO_LOJA = 5,
        VALE_ALIMENTACAO = 10,
        VALE_REFEICAO = 11,
        VALE_PRESENTE = 12,
        VALE_COMBUSTIVEL = 13,
        DUPLICATA_EM_CARTEIRA = 15,
        DEPOSITO = 16,
        CARTEIRA_DIGITAL = 18,
        PIX = 17,
        OUTROS = 99
    }

    public enum Enum_SAT_ServicoNaturezaOperacao
    {
        TRIBUTACAO_MUNICPIO = 1,
        TRIBUTACAO_FORA_MUNICPIO = 2,
        ISENCAO = 3,
        IMUNE = 4,
        EXIGIBILIDADE_SUSPENSA_DECISAO_JUDICIAL = 5,
        EXIGIBILIDADE_SUSPENSA_PROCEDIMENTO_ADMINISTRATIVO = 6,
        NAO_TRIBUTAVEL = 7,
        EXPORTACAO_SERVICO = 8
    }

    /// <summary>
    /// SAT_SP is 0 and is therefore the default value of this enum.
    /// </summary>
    public enum Enum_SAT_TipoSAT
    {
        SAT_SP = 0,
        MFE_CE = 1
    }
}
