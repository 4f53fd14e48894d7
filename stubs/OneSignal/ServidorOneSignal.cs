// Stand-in for the push-notification REST service (onesignal.com's v1 API) that 033's
// OneSignalController reads for the alerts badge: POST /api/v1/notifications sends a notification
// to segments (kept in memory, completed at once), GET /api/v1/notifications?app_id&limit&offset
// lists the app's notifications, newest first. Both ask for an Authorization header.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using Newtonsoft.Json.Linq;
using StandInHttp;

namespace OneSignal
{
    public class ServidorOneSignal : ServidorHttp
    {
        private readonly List<JObject> notificacoes = new List<JObject>();

        public ServidorOneSignal(int porta) : base(porta)
        {
            Url = "http://127.0.0.1:" + porta + "/api/v1";
        }

        /// <summary>The API's base address (the setting OneSignal_UrlApi).</summary>
        public string Url { get; private set; }

        /// <summary>
        /// Sends a notification (app_id, included_segments, headings, contents, data): it gets an id
        /// and is completed now. Answers the id.
        /// </summary>
        public string Enviar(JObject notificacao)
        {
            var agora = DateTimeOffset.UtcNow.ToUnixTimeSeconds();
            var nova = (JObject)notificacao.DeepClone();
            nova["id"] = Guid.NewGuid().ToString();
            nova["send_after"] = agora;
            nova["completed_at"] = agora;
            if (nova["included_segments"] == null) nova["included_segments"] = new JArray("Subscribed Users");
            lock (trava) notificacoes.Insert(0, nova);
            return (string)nova["id"];
        }

        protected override void Responder(HttpListenerContext ctx)
        {
            var req = ctx.Request;
            if (req.Url.AbsolutePath.TrimEnd('/') != "/api/v1/notifications")
            {
                Escrever(ctx, 404, new JObject { ["errors"] = new JArray("Not found") });
                return;
            }
            if (string.IsNullOrEmpty(req.Headers["Authorization"]))
            {
                Escrever(ctx, 400, new JObject { ["errors"] = new JArray("Please include a case-sensitive header of Authorization") });
                return;
            }
            if (req.HttpMethod == "POST")
            {
                string id = Enviar(JObject.Parse(LerCorpo(req)));
                Escrever(ctx, 200, new JObject { ["id"] = id, ["recipients"] = 1 });
                return;
            }
            var campos = LerCampos(req.Url.Query.TrimStart('?'));
            string app;
            campos.TryGetValue("app_id", out app);
            int limite = campos.ContainsKey("limit") ? int.Parse(campos["limit"]) : 50;
            int inicio = campos.ContainsKey("offset") ? int.Parse(campos["offset"]) : 0;
            List<JObject> doApp;
            lock (trava) doApp = notificacoes.Where(n => (string)n["app_id"] == app).ToList();
            Escrever(ctx, 200, new JObject
            {
                ["total_count"] = doApp.Count,
                ["offset"] = inicio,
                ["limit"] = limite,
                ["notifications"] = new JArray(doApp.Skip(inicio).Take(limite))
            });
        }
    }
}
