/*
 * Plain result holder: a Valido flag and three string identifiers, each kept exactly as assigned.
 */
using SAT.Api.Controller;
using SAT.Api.Models.XSD;

namespace SAT.Api.Models
{
    public class SATRespFinalizacaoCartao
    {
        public bool Valido { get; set; }
        public string NSUSefaz { get; set; }
        public string CodigoNSUCartao { get; set; }
        public string IDFechamento { get; set; }
    } //SATRespFinalizacaoCartao
}
