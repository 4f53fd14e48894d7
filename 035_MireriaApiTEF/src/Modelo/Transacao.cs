/*
 * Holds the data of one payment transaction as a serializable set of mostly string properties,
 * with no behaviour of its own. Dates, times, installment counts and every amount except Valor are
 * kept as text, so any parsing or formatting falls to the code that fills or reads them. Receipt
 * text is held in several lists of lines. Tipo takes its type from the SITEF tables namespace
 * imported here.
 */
using Mireria.Api.TEF.TEFs.SITEF.Tabelas;
using System;
using System.Collections.Generic;

namespace Mireria.Api.TEF.Modelo
{
    /// <summary>
    /// Serializable lets runtime serializers copy the whole object graph, so the TerminalInfo held
    /// in Dispositivo must stay serializable too; a property type without that attribute added here
    /// would make serialization fail.
    /// </summary>
    [Serializable]
    public class Transacao
    {
        public TerminalInfo Dispositivo { get; set; }

        public string Administradora { get; set; }

        public string Agencia { get; set; }

        public string Autenticacao { get; set; }

        public string Banco { get; set; }

        public string CMC7 { get; set; }

        public string CodigoAutorizacao { get; set; }

        public string BIN { get; set; }

        public string ContaCorrente { get; set; }

        public string CPF_CNPJ { get; set; }

        public string CupomVinculado { get; set; }

        public string Data { get; set; }

        public string DataFiscal { get; set; }

        public string DataVencimentoParcela { get; set; }

        public string DigitoAgencia { get; set; }

        public string Finalizacao { get; set; }

        public string FormaPagamento { get; set; }

        public string Hora { get; set; }

        public string HoraFiscal { get; set; }

        public string Identificacao { get; set; }

        public string IdentificacaoTransacaoSaque { get; set; }

        /// <summary>
        /// Like the other list properties, this starts null, so readers must check it before
        /// enumerating.
        /// </summary>
        public List<string> LinhasComprovante { get; set; }

        public string Moeda { get; set; }

        public string NSU { get; set; }

        public string HOST { get; set; }

        public string NSUTransacaoCancelada { get; set; }

        public string CCF { get; set; }

        public string NumeroCupomFiscal { get; set; }

        public string NumeroLote { get; set; }

        public string Rede { get; set; }

        public string Bandeira { get; set; }

        public string CodigoBandeira { get; set; }

        public string NomeInstituicao { get; set; }

        public string Status { get; set; }

        public string TextoCliente { get; set; }

        public string TextoOperador { get; set; }

        public string TimeStampCancelamento { get; set; }

        public string TimeStampHost { get; set; }

        public string TimeStampLocal { get; set; }

        public TransacaoTipo Tipo { get; set; }

        public string TipoParcelamento { get; set; }

        /// <summary>
        /// Defaults to the text "1", so a transaction built without setting it carries one
        /// installment instead of null; every other string property here starts null.
        /// </summary>
        public string QuantidadeParcelas { get; set; } = "1";

        public string TipoPessoa { get; set; }

        /// <summary>
        /// This is the only amount held as decimal; ValorFormaPagamento, ValorParcela and
        /// ValorOriginal are strings and need conversion before any arithmetic with it.
        /// </summary>
        public decimal Valor { get; set; }

        public string ValorFormaPagamento { get; set; }

        public string ValorParcela { get; set; }

        public bool Impressa { get; set; }

        public bool Confirmada { get; set; }

        public string DescontoImediato { get; set; }

        public string ValorOriginal { get; set; }

        public bool Cancelada { get; set; }

        public string ComprovanteTipo { get; set; }

        public string ModalidadePagamento { get; set; }

        public string ValidadeCartao { get; set; }

        public string QuatroUltimosDigitos { get; set; }
        /// <summary>
        /// The internal setter lets only code in this assembly assign it, while every other
        /// property here is publicly writable.
        /// </summary>
        public string PrimeirosSeisDigitos { get; internal set; }

        public string NomeImpresso { get; set; }

        public List<string> CupomReduzido
        {
            get;
            set;
        }

        public List<string> ViaCliente
        {
            get;
            set;
        }

        public List<string> ViaEstabelecimento
        {
            get;
            set;
        }

        public bool TransacaoAprovada
        {
            get;
            set;
        }

        public string SatIdTransacao
        {
            get;
            set;
        }

        public string NfeTipoIntegracao { get; set; }

        public string NfeCnpjCredenciadora { get; set; }

        public string NfeCodigoCredenciadora { get; set; }

        public string NfeCodigoBandeira { get; set; }

        public string NfeCodigoAutorizacao { get; set; }
    }
}
