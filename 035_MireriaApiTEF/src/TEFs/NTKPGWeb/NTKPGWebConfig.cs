/*
 * Carries the startup settings for the NTKPGWeb integration: log folder, base port, terminal
 * count, idle time, initial message and six capability flags. Both constructors only copy values
 * into properties, and the parameterless one chains to the full one with null, zero and false. The
 * System import serves the Obsolete attribute.
 */
using System;

namespace Mireria.Api.TEF.TEFs.NTKPGWeb
{
    public class NTKPGWebConfig
    {
        public string PastaLog { get; set; }
        public string MensagemInicial { get; set; }
        public ushort PortaBase { get; set; }
        public ushort NumeroTerminais { get; set; }
        public ushort TempoOciosidadeTerminais { get; set; }
        /// <summary>
        /// Marked obsolete so the compiler warns wherever it is used; neither constructor sets it,
        /// so it stays null unless assigned directly.
        /// </summary>
        [Obsolete("Utilize as propriedades iniciadas por 'Cap_'")]
        public string CapacidadesDeAutomacao { get; set; }
        public bool Cap_PermitirTrocoSaque { get; set; }
        public bool Cap_PermitirDesconto { get; set; }
        public bool Cap_ValorFixoSempreIncluir { get; set; }
        public bool Cap_ImpressaoViasDiferenciadasClienteEstab { get; set; }
        public bool Cap_ImpressaoCupomReduzido { get; set; }
        public bool Cap_UtilizarSaldoVoucherAbatimento { get; set; }

        /// <summary>
        /// The chained arguments follow the full constructor's order, where PortaBase comes before
        /// MensagemInicial rather than the property declaration order; both strings end up null and
        /// all numbers zero.
        /// </summary>
        public NTKPGWebConfig() : this(null,
                                       0,
                                       0,
                                       0,
                                       null,
                                       false,
                                       false,
                                       false,
                                       false,
                                       false,
                                       false)
        {
        }

        public NTKPGWebConfig(
            string PastaLog,
            ushort PortaBase,
            ushort NumeroTerminais,
            ushort TempoOciosidadeTerminais,
            string MensagemInicial,
            bool Cap_PermitirTrocoSaque,
            bool Cap_PermitirDesconto,
            bool Cap_ValorFixoSempreIncluir,
            bool Cap_ImpressaoViasDiferenciadasClienteEstab,
            bool Cap_ImpressaoCupomReduzido,
            bool Cap_UtilizarSaldoVoucherAbatimento)
        {
            // The parameters share the property names, so the this qualifier is needed; without it
            // each line would assign the parameter to itself and leave the property at its
            // default.
            this.PastaLog = PastaLog;
            this.PortaBase = PortaBase;
            this.NumeroTerminais = NumeroTerminais;
            this.TempoOciosidadeTerminais = TempoOciosidadeTerminais;
            this.MensagemInicial = MensagemInicial;
            this.Cap_PermitirTrocoSaque = Cap_PermitirTrocoSaque;
            this.Cap_PermitirDesconto = Cap_PermitirDesconto;
            this.Cap_ValorFixoSempreIncluir = Cap_ValorFixoSempreIncluir;
            this.Cap_ImpressaoViasDiferenciadasClienteEstab = Cap_ImpressaoViasDiferenciadasClienteEstab;
            this.Cap_ImpressaoCupomReduzido = Cap_ImpressaoCupomReduzido;
            this.Cap_UtilizarSaldoVoucherAbatimento = Cap_UtilizarSaldoVoucherAbatimento;
        }
    }
}
