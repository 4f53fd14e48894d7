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
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using StandInHttp;

namespace CertificateApi
{
    public class CertificateApiServer : ServidorHttp
    {
        private class Conta
        {
            public string Secret;
            public string Cnpj;
            public string Arquivo;
            public string Senha;
        }

        private readonly ConcurrentDictionary<string, Conta> contas = new ConcurrentDictionary<string, Conta>();

        public CertificateApiServer(int porta) : base(porta)
        {
            Url = "http://127.0.0.1:" + porta + "/";
        }

        public string Url { get; private set; }

        public void AddAccount(string clientId, string clientSecret, string cnpj)
        {
            contas[clientId] = new Conta { Secret = clientSecret, Cnpj = cnpj };
        }

        protected override void Responder(HttpListenerContext ctx)
        {
            try
            {
                Rotear(ctx);
            }
            catch (Exception ex)
            {
                Escrever(ctx, 500, ex.Message, "text/plain; charset=utf-8");
            }
        }

        private void Rotear(HttpListenerContext ctx)
        {
            string caminho = ctx.Request.Url.AbsolutePath.TrimEnd('/');
            string metodo = ctx.Request.HttpMethod;
            bool rotaCertificado = caminho == "/api/certificate";
            bool rotaInfo = caminho == "/api/certificate/info";
            if (!(rotaCertificado && (metodo == "GET" || metodo == "POST")) && !(rotaInfo && metodo == "GET"))
            {
                Escrever(ctx, 404, "Não encontrado", "text/plain; charset=utf-8");
                return;
            }

            Conta conta = Autenticar(ctx.Request.Headers["Authorization"]);
            if (conta == null)
            {
                Escrever(ctx, 401, "Não autorizado", "text/plain; charset=utf-8");
                return;
            }

            if (metodo == "POST")
            {
                string corpo = LerCorpo(ctx.Request);
                JObject json;
                try
                {
                    json = JObject.Parse(corpo);
                }
                catch (JsonException)
                {
                    Escrever(ctx, 400, "Corpo da requisição inválido", "text/plain; charset=utf-8");
                    return;
                }
                string arquivo = (string)json["certificatetobase64"];
                string senha = (string)json["certificatepassword"];
                if (string.IsNullOrEmpty(arquivo) || string.IsNullOrEmpty(senha))
                {
                    Escrever(ctx, 400, "certificatetobase64 e certificatepassword são obrigatórios", "text/plain; charset=utf-8");
                    return;
                }
                try
                {
                    Convert.FromBase64String(arquivo);
                }
                catch (FormatException)
                {
                    Escrever(ctx, 400, "certificatetobase64 não está em Base64", "text/plain; charset=utf-8");
                    return;
                }
                lock (conta)
                {
                    conta.Arquivo = arquivo;
                    conta.Senha = senha;
                }
                Escrever(ctx, 201, "", "text/plain; charset=utf-8");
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
                Escrever(ctx, 204, null);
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
            Escrever(ctx, 200, resposta.ToString(Formatting.None));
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
    }
}
