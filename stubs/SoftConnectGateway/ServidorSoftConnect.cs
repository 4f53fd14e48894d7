// Stand-in for the messaging gateway that alrarel.softconnect.integration.api.APIController (030)
// calls. HttpListener on 127.0.0.1, everything kept in memory:
//   POST /authentication/token   client-credentials form -> {access_token, token_type, expires_in}; 401 otherwise
//   GET  /companies              {"data":[{id,name}]}
//   GET  /devices                {"data":[{id,companyId,name,number,situation,online}]}, in order of creation
//   GET  /device/{id}            {"data":{...}}; 404 when unknown
//   DELETE /device/{id}          {"data":true}; 404 {"data":false} when unknown
//   POST /device/add             {CompanyId,Name,Number} -> {"data":{"id":...}}, situation "waiting"; 404 for an unknown company
//   GET  /device/qrcode/{id}     {"data":{authenticated,qrcode}}: the first request starts the code
//                                (qrcode null while it is generated), later ones give it; paired -> authenticated
//   POST /message                one message {CompanyId,DeviceId,Type,Message,Additional} -> {"data":{"id":...}},
//                                or a lot with Messages[] -> {"data":[{"id":...},...]}; the device must be paired (409)
//   GET  /message/{id}           {"data":{id,companyId,deviceId,type,message,additional,status}}; 404 when unknown
// Every route but the token needs "Authorization: Bearer <token>" (401). Parear(code) plays the
// phone that scans the QR code: the device becomes "ready" and online.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using StandInHttp;

namespace SoftConnectGateway
{
    public class ServidorSoftConnect : ServidorHttp
    {
        private readonly string clientId, clientSecret;
        private readonly HashSet<string> tokens = new HashSet<string>();
        private readonly List<JObject> empresas = new List<JObject>();
        private readonly List<JObject> dispositivos = new List<JObject>();
        private readonly Dictionary<string, string> codigos = new Dictionary<string, string>();
        private readonly Dictionary<string, JObject> mensagens = new Dictionary<string, JObject>();

        public ServidorSoftConnect(int porta, string clientId, string clientSecret) : base(porta)
        {
            this.clientId = clientId;
            this.clientSecret = clientSecret;
            Url = "http://127.0.0.1:" + porta + "/";
        }

        public string Url { get; private set; }

        public void AdicionarEmpresa(string id, string nome)
        {
            lock (trava) empresas.Add(new JObject { ["id"] = id, ["name"] = nome });
        }

        /// <summary>
        /// The phone scans a device's QR code: that device is paired. False for an unknown code.
        /// </summary>
        public bool Parear(string codigo)
        {
            lock (trava)
            {
                var dispositivo = dispositivos.FirstOrDefault(d => codigos.TryGetValue((string)d["id"], out var c) && c == codigo);
                if (dispositivo == null) return false;
                dispositivo["situation"] = "ready";
                dispositivo["online"] = 1;
                codigos.Remove((string)dispositivo["id"]);
                return true;
            }
        }

        protected override void Responder(HttpListenerContext ctx)
        {
            string corpo = LerCorpo(ctx.Request);
            string[] caminho = ctx.Request.Url.AbsolutePath.Trim('/').Split('/');
            string metodo = ctx.Request.HttpMethod;
            int status = 200;
            JObject resposta;
            lock (trava)
            {
                if (metodo == "POST" && ctx.Request.Url.AbsolutePath.TrimEnd('/') == "/authentication/token")
                    resposta = Token(System.Web.HttpUtility.ParseQueryString(corpo), ref status);
                else if (!tokens.Contains((ctx.Request.Headers["Authorization"] ?? "").Replace("Bearer ", "")))
                    resposta = Erro("Access Token inválido", 401, ref status);
                else
                    resposta = Rota(metodo, caminho, corpo, ref status);
            }
            Escrever(ctx, status, resposta);
        }

        private JObject Token(System.Collections.Specialized.NameValueCollection form, ref int status)
        {
            if (form["grant_type"] != "client_credentials" || form["client_id"] != clientId || form["client_secret"] != clientSecret)
                return Erro("invalid_client", 401, ref status);
            string token = Guid.NewGuid().ToString("N");
            tokens.Add(token);
            return new JObject { ["access_token"] = token, ["token_type"] = "Bearer", ["expires_in"] = 3600 };
        }

        private JObject Rota(string metodo, string[] caminho, string corpo, ref int status)
        {
            string rota = metodo + " " + caminho[0] + (caminho.Length > 1 ? "/" + caminho[1] : "");
            string id = caminho.Last();
            JObject dispositivo = dispositivos.FirstOrDefault(d => (string)d["id"] == id);
            switch (caminho.Length == 3 ? rota + "/" : rota)
            {
                case "GET companies":
                    return Dados(new JArray(empresas));
                case "GET devices":
                    return Dados(new JArray(dispositivos));
                case "POST device/add":
                    return AdicionarDispositivo(JObject.Parse(corpo), ref status);
                case "GET device/qrcode/":
                    return dispositivo == null ? Erro("Dispositivo não encontrado", 404, ref status) : QrCode(dispositivo);
                case "POST message":
                    return EnviarMensagem(JObject.Parse(corpo), ref status);
            }
            if (caminho.Length == 2 && caminho[0] == "device" && metodo == "GET")
                return dispositivo == null ? Erro("Dispositivo não encontrado", 404, ref status) : Dados(dispositivo);
            if (caminho.Length == 2 && caminho[0] == "device" && metodo == "DELETE")
            {
                if (dispositivo == null) status = 404;
                dispositivos.Remove(dispositivo);
                codigos.Remove(id);
                return Dados(dispositivo != null);
            }
            if (caminho.Length == 2 && caminho[0] == "message" && metodo == "GET")
                return mensagens.TryGetValue(id, out var mensagem) ? Dados(mensagem) : Erro("Mensagem não encontrada", 404, ref status);
            return Erro("Rota não encontrada", 404, ref status);
        }

        private JObject AdicionarDispositivo(JObject req, ref int status)
        {
            string empresa = Campo(req, "CompanyId");
            if (!empresas.Any(e => (string)e["id"] == empresa))
                return Erro("Empresa não encontrada", 404, ref status);
            var dispositivo = new JObject
            {
                ["id"] = Guid.NewGuid().ToString("N"),
                ["companyId"] = empresa,
                ["name"] = Campo(req, "Name"),
                ["number"] = Campo(req, "Number"),
                ["situation"] = "waiting",
                ["online"] = 0
            };
            dispositivos.Add(dispositivo);
            return Dados(new JObject { ["id"] = dispositivo["id"] });
        }

        /// <summary>
        /// The first request for an unpaired device starts its code, which is ready from the next.
        /// </summary>
        private JObject QrCode(JObject dispositivo)
        {
            string id = (string)dispositivo["id"];
            bool autenticado = (string)dispositivo["situation"] == "ready";
            string codigo = null;
            if (!autenticado && !codigos.TryGetValue(id, out codigo))
                codigos[id] = "PAIR-" + id + "-" + Guid.NewGuid().ToString("N");
            return Dados(new JObject { ["authenticated"] = autenticado, ["qrcode"] = codigo });
        }

        private JObject EnviarMensagem(JObject req, ref int status)
        {
            string empresa = Campo(req, "CompanyId"), idDispositivo = Campo(req, "DeviceId");
            var dispositivo = dispositivos.FirstOrDefault(d => (string)d["id"] == idDispositivo && (string)d["companyId"] == empresa);
            if (dispositivo == null)
                return Erro("Dispositivo não encontrado", 404, ref status);
            if ((string)dispositivo["situation"] != "ready")
                return Erro("Dispositivo não conectado", 409, ref status);
            var lote = req.GetValue("Messages", StringComparison.OrdinalIgnoreCase) as JArray;
            var textos = lote != null ? lote.Select(t => (string)t).ToList() : new List<string> { Campo(req, "Message") };
            var ids = new JArray();
            foreach (string texto in textos)
            {
                string id = Guid.NewGuid().ToString("N");
                mensagens[id] = new JObject
                {
                    ["id"] = id,
                    ["companyId"] = empresa,
                    ["deviceId"] = idDispositivo,
                    ["type"] = Campo(req, "Type"),
                    ["message"] = texto,
                    ["additional"] = Campo(req, "Additional"),
                    ["status"] = "sent"
                };
                ids.Add(new JObject { ["id"] = id });
            }
            return lote != null ? Dados(ids) : Dados(ids[0]);
        }

        private static string Campo(JObject obj, string nome)
        {
            return (string)obj.GetValue(nome, StringComparison.OrdinalIgnoreCase);
        }

        private static JObject Dados(JToken dados)
        {
            return new JObject { ["data"] = dados };
        }

        private static JObject Erro(string mensagem, int codigo, ref int status)
        {
            status = codigo;
            return new JObject { ["error"] = mensagem };
        }
    }
}
