/*
 * Carries one exception and its context into RegistrarException(InsightsModelException), which
 * sends AppVersion, CNPJ and the extras as properties.
 */
using System;
using System.Collections.Generic;

namespace GalbeVan
{
    public class InsightsModelException
    {
        public string ChaveInstrumentacao { get; set; }
        public string AppVersion { get; set; }
        public Exception exception { get; set; }
        public string CNPJ { get; set; }
        public string IDsessao { get; set; }
        public Dictionary<string, string> PropriedadesAdicionais { get; set; }
    }
}
