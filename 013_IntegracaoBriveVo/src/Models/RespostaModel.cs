/*
 * Carries the HTTP status code, a message and the JSON body of one response.
 */
using System.Runtime.InteropServices;
using Newtonsoft.Json;

namespace IntegracaoBriveVo.Models
{
    [ComVisible(false)]
    internal class RespostaModel
    {
        public int CodigoHTTP { get; set; }
        public string Mensagem { get; set; }
        public object RespJSON { get; set; }
    }
}
