/*
 * Uploads local XML files to Azure Blob Storage and downloads archived XML from a REST service.
 * EnviarArquivo records the path in the local LiteDB queue and gets or reuses a token whose Uri
 * names a blob container. It then uploads the file and deletes the queue record on success, or
 * writes the error reason into the record on failure. The token stays in an instance field, so
 * later uploads on the same instance reuse it until it nears expiry. EnviarArquivoAssincrono only
 * queues the path and leaves the upload to XmlAzureBackupTimer.
 */
using System;
using System.Net;
using System.Xml;
using System.IO;
using Newtonsoft.Json.Linq;
using RestSharp;
using Microsoft.WindowsAzure.Storage.Blob;
using Newtonsoft.Json;
using XmlAzureBackup.DataBase;

namespace XmlAzureBackup
{
    public class XmlAzureBackup
    {
        public static string AZURE_SERVIDOR { get; set; } = "https://xmlbackup.example/";
        const string AZURE_API = @"api/TokenGenerator";


        TokenModel token { get; set; }
        BancoDadosLocal dbLocal;
        public XmlAzureBackup()
        {
            dbLocal = new BancoDadosLocal();
        }
        public XmlAzureBackup(string caminhoParaSalvarBancoDeDadosXMLBackupTemp)
        {
            dbLocal = new BancoDadosLocal(caminhoParaSalvarBancoDeDadosXMLBackupTemp);
        }

        /// <summary>
        /// Posts the CNPJ as JSON to the token endpoint and stores the deserialized reply in the
        /// token field. Any exception, or a reply with no Token value, yields a fresh TokenModel
        /// whose Token is null, and EnviarArquivo treats that as a failure.
        /// </summary>
        TokenModel SolicitarTokenAutorizacao(string CNPJ)
        {
            try
            {
                var client = new RestClient(AZURE_SERVIDOR);

                var request = new RestRequest(AZURE_API, Method.POST);
                JObject joRequest = JObject.FromObject(new
                {
                    cnpj = CNPJ
                });
                request.AddParameter("application/json; charset=utf-8", joRequest.ToString(), ParameterType.RequestBody);

                IRestResponse response = client.Execute(request);

                token = JsonConvert.DeserializeObject<TokenModel>(response.Content);

                if (token.Token == null)
                    return new TokenModel();

                return token;
            }
            catch (Exception)
            {
                return new TokenModel();
            }
        }


        public RetornoEnvioArquivoModel EnviarArquivo(string LocalArquivo, string CNPJ, bool Pendente = false)
        {

            // This value only supplies the blob name; the file itself is opened from the
            // unmodified LocalArquivo.
            string nomeArquivoComExtensao = LocalArquivo.Replace(@"\\", @"\");

            // Uploads retried by the timer already have a queue record, so they skip the insert
            // and add no duplicate.
            if (!Pendente)
            {
                Console.WriteLine("LiteDB - Gravando no Banco Local: " + LocalArquivo);
                dbLocal.GravarRegistro(LocalArquivo);
            }


            RetornoEnvioArquivoModel RetornoEnvioArquivoModel = new RetornoEnvioArquivoModel();

            RetornoEnvioArquivoModel.Sucesso = true;

            try
            {
                // A new token is requested when expiry is less than two minutes away: with expiry
                // at 10:01 and now at 10:00, 10:01 < 10:02, so the token is refreshed.
                if (token == null || token.DataHoraExpiracao < DateTime.Now.AddMinutes(2))
                    token = SolicitarTokenAutorizacao(CNPJ);


                if (token.Token != null)
                {
                    CloudBlobContainer blobContainer = new CloudBlobContainer(new Uri(token.Uri));

                    // The blob is named by file name alone, so files with the same name in
                    // different folders map to the same blob.
                    CloudBlockBlob blockBlob = blobContainer.GetBlockBlobReference(System.IO.Path.GetFileName(nomeArquivoComExtensao));
                    blockBlob.Properties.ContentType = "application/xml";

                    using (var fileStream = System.IO.File.OpenRead(LocalArquivo))
                    {
                        blockBlob.UploadFromStream(fileStream);
                    }


                    Console.WriteLine("LiteDB - Apagamento do Banco Local: " + LocalArquivo);
                    dbLocal.ApagarRegistro(LocalArquivo);


                    return RetornoEnvioArquivoModel;
                }

                Console.WriteLine("LiteDB - Token não foi gerado - Atualizando Status no Banco Local: " + LocalArquivo);
                dbLocal.InformarErro(LocalArquivo, "Token não foi Gerado Corretamente");

                // Throwing here sends control to the catch below, whose InformarErro call replaces
                // this reason with the exception message.
                throw new Exception("Token não foi Gerado");
            }
            catch (Exception ex)
            {
                Console.WriteLine("LiteDB - Erro ao Enviar - Atualizando Status no Banco Local: " + LocalArquivo);
                dbLocal.InformarErro(LocalArquivo, ex.Message);



                RetornoEnvioArquivoModel.Sucesso = false;
                RetornoEnvioArquivoModel.Erro = ex;

                return RetornoEnvioArquivoModel;
            }
        }

        /// <summary>
        /// Only queues the path; nothing is uploaded until an active XmlAzureBackupTimer on the
        /// same database folder picks up the record.
        /// </summary>
        public void EnviarArquivoAssincrono(string LocalArquivo, string CNPJ)
        {
            Console.WriteLine("LiteDB - 'Assincrono' - Gravando no Banco Local: " + LocalArquivo);
            dbLocal.GravarRegistro(LocalArquivo);
        }

        /// <summary>
        /// Returns the parsed XmlDocument for a 200 response, and null for any other status, for an
        /// exception or for a body that is not valid XML.
        /// </summary>
        public XmlNode CapturarArquivo(string ChaveAcesso)
        {
            try
            {
                var client = new RestClient(AZURE_SERVIDOR);

                var request = new RestRequest(@"api/XMLBackup/DownloadXML", Method.POST);
                JObject joRequest = JObject.FromObject(new
                {
                    chavedeacesso = ChaveAcesso,
                    gravardbafter = true
                });
                request.AddParameter("application/json; charset=utf-8", joRequest.ToString(), ParameterType.RequestBody);

                IRestResponse response = client.Execute(request);
                if (response.StatusCode == HttpStatusCode.OK)
                {
                    XmlDocument doc = new XmlDocument();
                    doc.LoadXml(response.Content);

                    return doc;

                }
                return null;
            }
            catch (Exception)
            {
                return null;
            }
        }
    }
}
