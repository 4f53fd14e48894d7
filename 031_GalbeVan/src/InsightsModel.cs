/*
 * Carries one event's data into RegistrarEvento(InsightsModel). That method drops the event when
 * ChaveInstrumentacao, AppVersion, Categoria or CNPJ is empty, and it sends Metricas entries as
 * separate metrics.
 */
using System.Collections.Generic;

namespace GalbeVan
{
    public class InsightsModel
    {
        public string ChaveInstrumentacao { get; set; }
        public string AppVersion { get; set; }
        public string Categoria { get; set; }
        public string Subcategoria { get; set; }
        public string NomeEvento { get; set; }
        public string MensagemCapturada { get; set; }
        public string CNPJ { get; set; }
        public string IDsessao { get; set; }
        public Dictionary<string,string> PropriedadesAdicionais { get; set; }
        public Dictionary<string,double> Metricas { get; set; }
    }
       
}
