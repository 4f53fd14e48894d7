/*
 * Lists transaction types, each pairing a Portuguese label in Description with its two-digit code
 * in DefaultValue, a string that keeps the leading zero the enum's integer value drops (CHEQUE is
 * 0, but "00").
 */
using System.ComponentModel;

namespace Mireria.Api.TEF.TEFs.SITEF.Tabelas
{
    public enum TransacaoTipo
    {
        [Description("Cheque")]
        [DefaultValue("00")]
        CHEQUE=00,

        [Description("Cartão de Débito")]
        [DefaultValue("01")]
        CARTAO_DEBITO=01,

        [Description("Cartão de Crédito")]
        [DefaultValue("02")]
        CARTAO_CREDITO=02,

        [Description("Cartão tipo Voucher")]
        [DefaultValue("03")]
        VOUCHER=03,

        [Description("Cartão Fidelidade")]
        [DefaultValue("05")]
        CARTAO_FIDELIDADE=05,

        /// <summary>
        /// Codes jump from 05 to 98 here.
        /// </summary>
        [Description("Dinheiro")]
        [DefaultValue("98")]
        DINHEIRO = 98,

        [Description("Outro tipo de cartão")]
        [DefaultValue("99")]
        OUTRO = 99

    }
}
