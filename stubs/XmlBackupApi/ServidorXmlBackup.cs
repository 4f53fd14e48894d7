// Stand-in for the XML backup web service that XmlAzureBackup (039) calls, on 127.0.0.1:
// POST api/TokenGenerator {"cnpj"} makes the taxpayer's container ("xml" + CNPJ) in the blob store
// and answers {Token, Uri, DataHoraExpiracao}: a one-hour write SAS and the container address with it.
// POST api/XMLBackup/DownloadXML {"chavedeacesso", "gravardbafter"} finds the container by the CNPJ
// inside the 44-digit access key and answers the first blob, in name order, whose name holds the key
// (the document comes before its events); gravardbafter is accepted and ignored. A bad CNPJ or key
// gets 400, an unknown key or path 404. The blob store is Azurite (Azurite.cs) or any endpoint of
// Azurite's development account.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using Microsoft.WindowsAzure.Storage;
using Microsoft.WindowsAzure.Storage.Auth;
using Microsoft.WindowsAzure.Storage.Blob;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace XmlBackupApi
{
    public class ServidorXmlBackup : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();
        private readonly CloudBlobClient blobs;
        private Thread thread;

        public ServidorXmlBackup(int porta, string blobEndpoint)
        {
            var conta = new CloudStorageAccount(new StorageCredentials(Azurite.Conta, Azurite.Chave), new Uri(blobEndpoint), null, null, null);
            blobs = conta.CreateCloudBlobClient();
            Url = "http://127.0.0.1:" + porta + "/";
            listener.Prefixes.Add(Url);
        }

        public string Url { get; private set; }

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
                try { ctx = listener.GetContext(); }
                catch (Exception) { return; }
                ThreadPool.QueueUserWorkItem(_ =>
                {
                    try { Responder(ctx); }
                    catch (Exception ex) { Escrever(ctx, 500, "application/json", JsonConvert.SerializeObject(new { erro = ex.Message })); }
                });
            }
        }

        private void Responder(HttpListenerContext ctx)
        {
            string caminho = ctx.Request.Url.AbsolutePath.Trim('/');
            JObject pedido;
            try
            {
                using (var r = new StreamReader(ctx.Request.InputStream, Encoding.UTF8))
                    pedido = JObject.Parse(r.ReadToEnd());
            }
            catch (JsonException)
            {
                pedido = null;
            }

            if (ctx.Request.HttpMethod == "POST" && caminho == "api/TokenGenerator")
            {
                string cnpj = Digitos((string)pedido?["cnpj"]);
                if (cnpj.Length != 14)
                {
                    Escrever(ctx, 400, "application/json", JsonConvert.SerializeObject(new { erro = "CNPJ inválido." }));
                    return;
                }
                CloudBlobContainer container = blobs.GetContainerReference("xml" + cnpj);
                container.CreateIfNotExists();
                DateTime expira = DateTime.Now.AddHours(1);
                string sas = container.GetSharedAccessSignature(new SharedAccessBlobPolicy
                {
                    Permissions = SharedAccessBlobPermissions.Create | SharedAccessBlobPermissions.Write,
                    SharedAccessExpiryTime = expira.ToUniversalTime(),
                });
                Escrever(ctx, 200, "application/json", JsonConvert.SerializeObject(new { Token = sas, Uri = container.Uri + sas, DataHoraExpiracao = expira }));
            }
            else if (ctx.Request.HttpMethod == "POST" && caminho == "api/XMLBackup/DownloadXML")
            {
                string chave = Digitos((string)pedido?["chavedeacesso"]);
                if (chave.Length != 44)
                {
                    Escrever(ctx, 400, "application/json", JsonConvert.SerializeObject(new { erro = "Chave de acesso inválida." }));
                    return;
                }
                CloudBlobContainer container = blobs.GetContainerReference("xml" + chave.Substring(6, 14));
                CloudBlockBlob blob = container.Exists()
                    ? container.ListBlobs(null, true).OfType<CloudBlockBlob>().FirstOrDefault(b => b.Name.Contains(chave))
                    : null;
                if (blob == null)
                    Escrever(ctx, 404, "application/json", JsonConvert.SerializeObject(new { erro = "XML não encontrado." }));
                else
                    Escrever(ctx, 200, "application/xml", blob.DownloadText(Encoding.UTF8));
            }
            else
            {
                Escrever(ctx, 404, "application/json", JsonConvert.SerializeObject(new { erro = "Não encontrado." }));
            }
        }

        private static string Digitos(string s)
        {
            return new string((s ?? "").Where(char.IsDigit).ToArray());
        }

        private static void Escrever(HttpListenerContext ctx, int status, string tipo, string corpo)
        {
            byte[] bytes = Encoding.UTF8.GetBytes(corpo);
            ctx.Response.StatusCode = status;
            ctx.Response.ContentType = tipo + "; charset=utf-8";
            ctx.Response.ContentLength64 = bytes.Length;
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            ctx.Response.Close();
        }
    }
}
