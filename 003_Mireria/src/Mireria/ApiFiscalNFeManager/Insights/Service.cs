using System;
using GalbeVan;

namespace alrarel.insights.Controllers
{
    /// <summary>
    /// One telemetry record (event or exception) for Application Insights, sent through 031's GalbeVan.Insights,
    /// whose client sends to the ingestion endpoint of the Application Insights configuration.
    /// </summary>
    public class Service : InsightsModel
    {
        public Service(string chaveInstrumentacao)
        {
            ChaveInstrumentacao = chaveInstrumentacao;
        }

        public void Send()
        {
            Insights.RegistrarEvento(this);
        }

        public void TrackException(Exception ex)
        {
            Insights.RegistrarException(new InsightsModelException
            {
                ChaveInstrumentacao = ChaveInstrumentacao, AppVersion = AppVersion, exception = ex,
                CNPJ = CNPJ, IDsessao = IDsessao, PropriedadesAdicionais = PropriedadesAdicionais
            });
        }
    }
}
