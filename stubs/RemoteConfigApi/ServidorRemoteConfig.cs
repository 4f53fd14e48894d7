// Stand-in for the remote-configuration web service that Alrarel.RemoteConfigWSocket.API (022)
// calls: the HTTP API (api/Login, api/TrocarSenha, api/Gravar..., api/Lista..., api/EnviarDados,
// api/CapturarDados) and the WebSocket endpoint (wss://.../Terminal) that answers a terminal's
// request "<operation><terminal JSON>" with the answer of the API operation of that name.
// The client only speaks wss://, so the WebSocket side (websocket-sharp's WebSocketServer, on its
// own port) uses the self-signed certificate certificado.pfx beside it (CN=127.0.0.1, no password,
// made for this stand-in alone); the client accepts any certificate.
// Everything lives in memory on 127.0.0.1: users added by AdicionarUsuario, configurations saved,
// data sent by the terminals.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Authentication;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using WebSocketSharp;
using WebSocketSharp.Server;

namespace RemoteConfigApi
{
    public class ServidorRemoteConfig : IDisposable
    {
        private readonly HttpServer servidor;
        private readonly WebSocketServer servidorWS;
        private readonly Dictionary<string, string> usuarios = new Dictionary<string, string>();
        private readonly List<JObject> configs = new List<JObject>();
        private readonly Dictionary<string, JObject> variaveis = new Dictionary<string, JObject>();
        private readonly Dictionary<string, JObject> dados = new Dictionary<string, JObject>();

        public ServidorRemoteConfig(int porta, int portaWebSocket)
        {
            Url = "http://127.0.0.1:" + porta + "/";
            UrlWebSocket = "wss://127.0.0.1:" + portaWebSocket + "/Terminal";
            servidor = new HttpServer(IPAddress.Loopback, porta);
            servidor.Log.Output = (d, s) => { };
            servidor.OnGet += (s, e) => Responder(e);
            servidor.OnPost += (s, e) => Responder(e);
            servidorWS = new WebSocketServer(IPAddress.Loopback, portaWebSocket, true);
            servidorWS.Log.Output = (d, s) => { };
            servidorWS.SslConfiguration.ServerCertificate = new X509Certificate2(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "certificado.pfx"), "");
            servidorWS.SslConfiguration.EnabledSslProtocols = SslProtocols.Tls12;
            servidorWS.AddWebSocketService<TerminalWS>("/Terminal", () => new TerminalWS(this));
        }

        public string Url { get; private set; }
        public string UrlWebSocket { get; private set; }

        public void AdicionarUsuario(string usuario, string senha)
        {
            lock (usuarios) usuarios[usuario] = senha;
        }

        public void Start()
        {
            servidor.Start();
            servidorWS.Start();
        }

        public void Dispose()
        {
            servidor.Stop();
            servidorWS.Stop();
        }

        private void Responder(HttpRequestEventArgs e)
        {
            string corpo;
            using (var leitor = new StreamReader(e.Request.InputStream, Encoding.UTF8))
                corpo = leitor.ReadToEnd();
            int status;
            string resposta = Tratar(e.Request.HttpMethod, e.Request.Url.AbsolutePath, corpo, out status);
            byte[] bytes = Encoding.UTF8.GetBytes(resposta);
            e.Response.StatusCode = status;
            e.Response.ContentType = "application/json; charset=utf-8";
            e.Response.ContentLength64 = bytes.Length;
            e.Response.OutputStream.Write(bytes, 0, bytes.Length);
            e.Response.Close();
        }

        /// <summary>One API operation: the answer's body, and its HTTP status in status.</summary>
        internal string Tratar(string metodo, string rota, string corpo, out int status)
        {
            status = 200;
            string operacao = rota.Trim('/');
            if (!operacao.StartsWith("api/") || (metodo == "GET") != (operacao == "api/ListaAplicacoes"))
                return Erro(404, "Operação não encontrada: " + metodo + " " + rota, out status);
            operacao = operacao.Substring(4);
            if (operacao == "ListaAplicacoes")
                lock (configs)
                    return new JArray(configs.Select(c => (string)c["AppName"]).Concat(variaveis.Keys)
                        .Concat(dados.Values.Select(d => (string)d["AppName"])).Distinct()).ToString(Formatting.None);

            JObject p;
            try { p = JObject.Parse(corpo); }
            catch (Exception) { return Erro(400, "Corpo JSON inválido.", out status); }
            string app = (string)p["AppName"];

            switch (operacao)
            {
                case "Login":
                case "TrocarSenha":
                    lock (usuarios)
                    {
                        string usuario = (string)p["Usuario"] ?? "", senha;
                        if (!usuarios.TryGetValue(usuario, out senha) || senha != (string)p["Senha"])
                            return Erro(401, "Usuário ou senha inválidos.", out status);
                        if (operacao == "Login")
                            return new JObject { ["Usuario"] = usuario, ["IP"] = p["IP"] }.ToString(Formatting.None);
                        if (string.IsNullOrEmpty((string)p["NovaSenha"]))
                            return Erro(400, "Nova senha vazia.", out status);
                        usuarios[usuario] = (string)p["NovaSenha"];
                        return Mensagem("Senha alterada.");
                    }
                case "EnviarDados":
                    if (string.IsNullOrEmpty(app) || string.IsNullOrEmpty((string)p["CNPJ"]))
                        return Erro(400, "AppName e CNPJ são obrigatórios.", out status);
                    lock (configs) dados[Chave(p)] = p;
                    return Mensagem("Dados recebidos.");
                case "CapturarDados":
                    lock (configs)
                    {
                        JObject enviado;
                        return dados.TryGetValue(Chave(p), out enviado) ? enviado.ToString(Formatting.None) : "{}";
                    }
            }

            if (string.IsNullOrEmpty(app))
                return Erro(400, "AppName é obrigatório.", out status);
            lock (configs)
            {
                var doApp = configs.Where(c => (string)c["AppName"] == app);
                switch (operacao)
                {
                    case "GravarConfigs":
                    case "GravarConfigsEspecificasDispositivo":
                        if (string.IsNullOrEmpty((string)p["CNPJ"]) || string.IsNullOrEmpty((string)p["Dispositivo"]))
                            return Erro(400, "CNPJ e Dispositivo são obrigatórios.", out status);
                        return Gravar(p, "Dispositivo", new[] { new JObject() }, out status);
                    case "GravarConfigsEspecificasUf":
                        return Gravar(p, "UF", p["UfsLsta"], out status);
                    case "GravarConfigsEspecificasCidade":
                        return Gravar(p, "Cidade", p["CidadesLista"], out status);
                    case "GravarConfigsEspecificasMultiplos":
                        return Gravar(p, "Multiplo", p["MultiplosLista"], out status);
                    case "GravarConfigsVariaveis":
                        variaveis[app] = p;
                        return Mensagem("Configurações variáveis gravadas.");
                    case "ListaConfigs":
                        return Lista(doApp.Where(c => (string)c["Tipo"] == "Dispositivo" && (string)c["CNPJ"] == (string)p["CNPJ"]
                            && (Vazio(p["Dispositivo"]) || (string)c["Dispositivo"] == (string)p["Dispositivo"])));
                    case "ListaConfigsEspecificas":
                        return Lista(doApp);
                    case "ListaConfigsUFs":
                        return Lista(doApp.Where(c => (string)c["Tipo"] == "UF" && (Vazio(p["UF"]) || (string)c["UF"] == (string)p["UF"])));
                    case "ListaConfigsCidades":
                        return Lista(doApp.Where(c => (string)c["Tipo"] == "Cidade" && (Vazio(p["Cidade"]) || (string)c["CodigoCidade"] == (string)p["Cidade"])));
                    case "ListaConfigsDeCNPJs":
                        return new JArray(doApp.SelectMany(c => c["CNPJ"] is JArray a ? a.Select(x => (string)x) : new[] { (string)c["CNPJ"] })
                            .Where(x => !string.IsNullOrEmpty(x)).Distinct()).ToString(Formatting.None);
                }
            }
            return Erro(404, "Operação não encontrada: " + metodo + " " + rota, out status);
        }

        // Each entry of the list becomes one configuration, holding the request's common fields too.
        private string Gravar(JObject p, string tipo, IEnumerable<JToken> lista, out int status)
        {
            status = 200;
            if (lista == null || !lista.Any())
                return Erro(400, "Lista de configurações vazia.", out status);
            int n = 0;
            foreach (JObject item in lista)
            {
                var c = (JObject)p.DeepClone();
                foreach (var prop in c.Properties().Where(x => x.Value is JArray).ToList())
                    prop.Remove();
                c.Merge(item);
                c["Tipo"] = tipo;
                configs.Add(c);
                n++;
            }
            return new JObject { ["Gravadas"] = n }.ToString(Formatting.None);
        }

        private static bool Vazio(JToken t) => t == null || t.Type == JTokenType.Null;

        private static string Lista(IEnumerable<JObject> itens) => new JArray(itens).ToString(Formatting.None);

        private static string Chave(JObject p) => p["CNPJ"] + "|" + p["Dispositivo"] + "|" + p["AppName"];

        private static string Mensagem(string texto) => new JObject { ["Mensagem"] = texto }.ToString(Formatting.None);

        private static string Erro(int codigo, string texto, out int status)
        {
            status = codigo;
            return Mensagem(texto);
        }

        /// <summary>A terminal's request "<operation><terminal JSON>", answered as api/<operation>.</summary>
        private class TerminalWS : WebSocketBehavior
        {
            private readonly ServidorRemoteConfig servidor;

            public TerminalWS(ServidorRemoteConfig servidor) { this.servidor = servidor; }

            protected override void OnMessage(MessageEventArgs e)
            {
                int inicio = e.Data.IndexOf('{');
                if (inicio < 0)
                {
                    Send(Mensagem("Terminal ausente."));
                    return;
                }
                Send(servidor.Tratar("POST", "/api/" + e.Data.Substring(0, inicio), e.Data.Substring(inicio), out int _));
            }
        }
    }
}
