/*
 * Plain data holders for a SAT network configuration. They carry enum choices for interface, LAN
 * and proxy type, address settings as strings, and nested wireless and proxy settings objects. No
 * member validates, converts or derives its value.
 */
using SAT.Api.Controller;

namespace SAT.Api.Models
{
    public class SATReqConfigRede
    {
        public Enum_SAT_TipoRede TipoInterface { get; set; }
        /// <summary>
        /// No initializer creates this object, so it stays null until a caller assigns one.
        /// </summary>
        public SATReqConfigRede_SemFio ConfigSemFio { get; set; }

        public Enum_SAT_TipoLan TipoLan { get; set; }
        public string RedeIP { get; set; }
        public string RedeMascara { get; set; }
        public string RedeGateway { get; set; }
        public string RedeDNS1 { get; set; }
        public string RedeDNS2 { get; set; }

        public string usuario { get; set; }
        public string senha { get; set; }

        public Enum_SAT_TipoProxy ProxyUtilizado { get; set; }
        /// <summary>
        /// Like ConfigSemFio, this stays null unless assigned, whatever ProxyUtilizado holds.
        /// </summary>
        public SATReqConfigRede_ProxyConfig ProxyConfig { get; set; }
    } //SATReqConfigRede

    public class SATReqConfigRede_SemFio
    {
        public string NomeRede { get; set; }
        public Enum_SAT_TipoSegurancaWIFI TipoSeguranca { get; set; }
        public string SenhaDeAcesso { get; set; }
    } //SATReqConfigRede_SemFio

    public class SATReqConfigRede_ProxyConfig
    {
        public string ProxyIP { get; set; }
        /// <summary>
        /// The port is kept as text rather than a number, so nothing here checks its range.
        /// </summary>
        public string ProxyPorta { get; set; }
        public string ProxyUsuario { get; set; }
        public string ProxySenha { get; set; }
    } //SATReqConfigRede_ProxyConfig
}
