// Stand-in for the cloud digital-certificate API that AlsaRex.Services.CertificateService (027)
// calls, on 127.0.0.1. Each account (client id, client secret, CNPJ) is given by AddAccount; a
// request is known by its Basic authorization, else 401.
//   POST api/certificate {certificatetobase64, certificatepassword}: keeps the file and the
//        (client-encrypted) password in memory for that account, 201; a missing field or a file
//        that is not Base64 gives 400 with the reason.
//   GET  api/certificate: what the account uploaded last {cnpj, certificate_file,
//        certificate_secret, certificate_starton, certificate_expireson}, 204 before any upload.
//   GET  api/certificate/info: the same without the file and the password.
// The password comes encrypted, so the stand-in can't open the file: the two dates stay empty.
// Any other path gives 404.
using System;
using System.Collections.Concurrent;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace CertificateApi
{
    public class CertificateApiServer : IDisposable
    {
        private class Conta
        {
            public string Secret;
            public string Cnpj;
            public string Arquivo;
            public string Senha;
        }

        private readonly HttpListener listener = new HttpListener();
        private readonly ConcurrentDictionary<string, Conta> contas = new ConcurrentDictionary<string, Conta>();
        private Thread thread;

        public CertificateApiServer(int porta)
        {
            Url = "http://127.0.0.1:" + porta + "/";
            listener.Prefixes.Add(Url);
        }

        public string Url { get; private set; }

        public void AddAccount(string clientId, string clientSecret, string cnpj)
        {
            contas[clientId] = new Conta { Secret = clientSecret, Cnpj = cnpj };
        }

        public void Start()
        {
            listener.Start();
            thread = new Thread(Atender) { IsBackground = true };
            thread.Start();
        }

        public void Dispose()
        {
            listener.Close();
        }

        private void Atender()
        {
            while (listener.IsListening)
            {
                HttpListenerContext ctx;
                try
                {
                    ctx = listener.GetContext();
                }
                catch (Exception)
                {
                    return;
                }
                try
                {
                    Responder(ctx);
                }
                catch (Exception ex)
                {
                    Escrever(ctx.Response, 500, ex.Message, "text/plain");
                }
            }
        }

        private void Responder(HttpListenerContext ctx)
        {
            string caminho = ctx.Request.Url.AbsolutePath.TrimEnd('/');
            string metodo = ctx.Request.HttpMethod;
            bool rotaCertificado = caminho == "/api/certificate";
            bool rotaInfo = caminho == "/api/certificate/info";
            if (!(rotaCertificado && (metodo == "GET" || metodo == "POST")) && !(rotaInfo && metodo == "GET"))
            {
                Escrever(ctx.Response, 404, "Não encontrado", "text/plain");
                return;
            }

            Conta conta = Autenticar(ctx.Request.Headers["Authorization"]);
            if (conta == null)
            {
                Escrever(ctx.Response, 401, "Não autorizado", "text/plain");
                return;
            }

            if (metodo == "POST")
            {
                string corpo;
                using (var leitor = new StreamReader(ctx.Request.InputStream, Encoding.UTF8))
                {
                    corpo = leitor.ReadToEnd();
                }
                JObject json;
                try
                {
                    json = JObject.Parse(corpo);
                }
                catch (JsonException)
                {
                    Escrever(ctx.Response, 400, "Corpo da requisição inválido", "text/plain");
                    return;
                }
                string arquivo = (string)json["certificatetobase64"];
                string senha = (string)json["certificatepassword"];
                if (string.IsNullOrEmpty(arquivo) || string.IsNullOrEmpty(senha))
                {
                    Escrever(ctx.Response, 400, "certificatetobase64 e certificatepassword são obrigatórios", "text/plain");
                    return;
                }
                try
                {
                    Convert.FromBase64String(arquivo);
                }
                catch (FormatException)
                {
                    Escrever(ctx.Response, 400, "certificatetobase64 não está em Base64", "text/plain");
                    return;
                }
                lock (conta)
                {
                    conta.Arquivo = arquivo;
                    conta.Senha = senha;
                }
                Escrever(ctx.Response, 201, "", "text/plain");
                return;
            }

            string arquivoGuardado, senhaGuardada;
            lock (conta)
            {
                arquivoGuardado = conta.Arquivo;
                senhaGuardada = conta.Senha;
            }
            if (arquivoGuardado == null)
            {
                Escrever(ctx.Response, 204, null, null);
                return;
            }
            var resposta = new JObject
            {
                ["cnpj"] = conta.Cnpj,
                ["certificate_starton"] = null,
                ["certificate_expireson"] = null
            };
            if (rotaCertificado)
            {
                resposta["certificate_file"] = arquivoGuardado;
                resposta["certificate_secret"] = senhaGuardada;
            }
            Escrever(ctx.Response, 200, resposta.ToString(Formatting.None), "application/json");
        }

        private Conta Autenticar(string cabecalho)
        {
            if (cabecalho == null || !cabecalho.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase))
            {
                return null;
            }
            string par;
            try
            {
                par = Encoding.GetEncoding("ISO-8859-1").GetString(Convert.FromBase64String(cabecalho.Substring(6).Trim()));
            }
            catch (FormatException)
            {
                return null;
            }
            int i = par.IndexOf(':');
            if (i < 0)
            {
                return null;
            }
            Conta conta;
            if (contas.TryGetValue(par.Substring(0, i), out conta) && conta.Secret == par.Substring(i + 1))
            {
                return conta;
            }
            return null;
        }

        private static void Escrever(HttpListenerResponse resposta, int status, string texto, string tipo)
        {
            resposta.StatusCode = status;
            if (texto != null)
            {
                byte[] dados = Encoding.UTF8.GetBytes(texto);
                resposta.ContentType = tipo + "; charset=utf-8";
                resposta.ContentLength64 = dados.Length;
                resposta.OutputStream.Write(dados, 0, dados.Length);
            }
            resposta.Close();
        }
    }
}
