/*
 * Holds the values PaygowebApi sends as transaction parameters, with defaults for most of them.
 */
namespace Mireria.Api.TEF.TEFs.Paygoweb
{
    public class PaygowebConfig
    {
        /// <summary>
        /// A plain field with no default, so it stays null unless set; it is sent as the authorizer
        /// id.
        /// </summary>
        public string Pdc;

        public string AutenticacaoUsuario { get; set; } = "<SENHA_TECNICA>";
        public string UsarPinPad { get; set; } = "1";
        public string IpDestino { get; set; } = "esba-hom01.tpgweb.io:17500";
        /// <summary>
        /// Has no default; only activation sends it.
        /// </summary>
        public string CnpjLogista { get; set; }
        public string AutomacaoVersao { get; set; } = "8.10.0.0";
        public string AutomacaoNome { get; set; } = "PDV";
        public string AutomacaoDesenvolvimento { get; set; } = "Alrarel Tecnologia Ltda";
        public string AutomacaoCapacidades { get; set; } = "412";
    }
}
