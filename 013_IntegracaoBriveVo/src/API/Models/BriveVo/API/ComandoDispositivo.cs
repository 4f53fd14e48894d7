/*
 * Shape of a device entry whose device_id, name, empresa_id and client_id are all strings.
 * ComandoDispositivo wraps it through ModeloBase.
 */
using Newtonsoft.Json;
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    // Referente ao Comando recebido no Websocket
    public class ComandoDispositivo : ModeloBase<ComandoDispositivoData>{}
    public class ComandoDispositivoData
    {

        public string device_id { get; set; }

        public string name { get; set; }

        public string empresa_id { get; set; }
        public string client_id { get; set; }
    }
}
