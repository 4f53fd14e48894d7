/*
 * Models the response to adding a device: the valido, code, message and human envelope, with data
 * carrying client credentials, device and company identifiers and a nested resources block holding
 * url_base and pasta_xmls.
 */
using Newtonsoft.Json;

namespace IntegracaoBriveVo.Models.BriveVo.Device
{
    public class RespostaDeviceAdd
    {
        public bool valido { get; set; }
        public int code { get; set; }
        public string message { get; set; }
        public string human { get; set; }
        public RespostaDataDeviceAdd data { get; set; }
    }

    public class RespostaDataDeviceAdd
    {
        public string client_id { get; set; }
        public string client_secret { get; set; }
        public string device_id { get; set; }
        public string device_name { get; set; }
        public string empresa_id { get; set; }
        public string empresa_name { get; set; }

        /// <summary>
        /// Stays null when the payload omits resources.
        /// </summary>
        public ResourcesDataDeviceAdd resources { get; set; }
    }

    public class ResourcesDataDeviceAdd
    {
        public string url_base { get; set; }
        public string pasta_xmls { get; set; }
    }
}
