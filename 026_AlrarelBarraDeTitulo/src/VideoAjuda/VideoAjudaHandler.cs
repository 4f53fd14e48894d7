using System.Net;
using System.Text;
using Alrarel.VideoAjuda.API.Models;
using Newtonsoft.Json;

namespace Alrarel.VideoAjuda.API
{
    /// <summary>
    /// Client of the VideoAjuda web service, which lists the help video and text of each screen of an app.
    /// </summary>
    public class VideoAjudaHandler
    {
        /// <summary>
        /// Address of the web service; a setting, so a run or a test can point it at another server.
        /// </summary>
        public static string BaseUrl { get; set; } = "http://videoajuda.example/api/";

        private readonly string _chaveApp;
        private readonly int _codigoApp;

        public VideoAjudaHandler(string chaveApp, int codigoApp)
        {
            this._chaveApp = chaveApp;
            this._codigoApp = codigoApp;
        }

        /// <summary>
        /// Posts the app's version and returns the screens' list. A server that can't be reached or
        /// answers an error status throws a WebException; an empty answer gives an empty list.
        /// </summary>
        public RetornoWSBusca Buscar(DadosWS dados)
        {
            using (WebClient web = new WebClient { Encoding = Encoding.UTF8 })
            {
                web.Headers[HttpRequestHeader.ContentType] = "application/json";
                web.Headers["ChaveApp"] = this._chaveApp;
                string resposta = web.UploadString(BaseUrl + "Buscar/" + this._codigoApp, JsonConvert.SerializeObject(dados));
                return JsonConvert.DeserializeObject<RetornoWSBusca>(resposta) ?? new RetornoWSBusca();
            }
        }
    }
}
