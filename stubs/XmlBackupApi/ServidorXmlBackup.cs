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
using Microsoft.WindowsAzure.Storage;
using Microsoft.WindowsAzure.Storage.Auth;
using Microsoft.WindowsAzure.Storage.Blob;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using StandInHttp;

namespace XmlBackupApi
{
    public class ServidorXmlBackup : ServidorHttp
    {
        private readonly CloudBlobClient blobs;

        public ServidorXmlBackup(int porta, string blobEndpoint) : base(porta)
        {
            var conta = new CloudStorageAccount(new StorageCredentials(Azurite.Conta, Azurite.Chave), new Uri(blobEndpoint), null, null, null);
            blobs = conta.CreateCloudBlobClient();
            Url = "http://127.0.0.1:" + porta + "/";
        }

        public string Url { get; private set; }

        protected override void Responder(HttpListenerContext ctx)
        {
            try { Rotear(ctx); }
            catch (Exception ex) { Escrever(ctx, 500, JsonConvert.SerializeObject(new { erro = ex.Message }), "application/json; charset=utf-8"); }
        }

        private void Rotear(HttpListenerContext ctx)
        {
            string caminho = ctx.Request.Url.AbsolutePath.Trim('/');
            JObject pedido;
            try
            {
                pedido = JObject.Parse(LerCorpo(ctx.Request));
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
                    Escrever(ctx, 400, JsonConvert.SerializeObject(new { erro = "CNPJ inválido." }), "application/json; charset=utf-8");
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
                Escrever(ctx, 200, JsonConvert.SerializeObject(new { Token = sas, Uri = container.Uri + sas, DataHoraExpiracao = expira }), "application/json; charset=utf-8");
            }
            else if (ctx.Request.HttpMethod == "POST" && caminho == "api/XMLBackup/DownloadXML")
            {
                string chave = Digitos((string)pedido?["chavedeacesso"]);
                if (chave.Length != 44)
                {
                    Escrever(ctx, 400, JsonConvert.SerializeObject(new { erro = "Chave de acesso inválida." }), "application/json; charset=utf-8");
                    return;
                }
                CloudBlobContainer container = blobs.GetContainerReference("xml" + chave.Substring(6, 14));
                CloudBlockBlob blob = container.Exists()
                    ? container.ListBlobs(null, true).OfType<CloudBlockBlob>().FirstOrDefault(b => b.Name.Contains(chave))
                    : null;
                if (blob == null)
                    Escrever(ctx, 404, JsonConvert.SerializeObject(new { erro = "XML não encontrado." }), "application/json; charset=utf-8");
                else
                    Escrever(ctx, 200, blob.DownloadText(Encoding.UTF8), "application/xml; charset=utf-8");
            }
            else
            {
                Escrever(ctx, 404, JsonConvert.SerializeObject(new { erro = "Não encontrado." }), "application/json; charset=utf-8");
            }
        }

        private static string Digitos(string s)
        {
            return new string((s ?? "").Where(char.IsDigit).ToArray());
        }
    }
}
