using System;
using System.IO;
using System.Linq;
using System.Threading;
using System.Xml;
using LiteDB;
using StandInHttp;
using XmlBackupApi;
using Xunit;

namespace XmlAzureBackup.Tests
{
    // Azurite (blob store) and the backup service stand-in (stubs/XmlBackupApi), started once for the class.
    public class Servicos : IDisposable
    {
        public readonly Azurite Azurite = Azurite.Iniciar();
        public readonly ServidorXmlBackup Api;

        public Servicos()
        {
            Api = new ServidorXmlBackup(StandInHttp.Portas.Livre(), Azurite.BlobEndpoint);
            Api.Start();
        }

        public void Dispose()
        {
            Api.Dispose();
            Azurite.Dispose();
        }
    }

    // XmlAzureBackup and XmlAzureBackupTimer against the stand-ins; each test has its own queue folder.
    public class XmlAzureBackupTests : IClassFixture<Servicos>, IDisposable
    {
        const string CNPJ = "11222333000181";
        const string CHAVE = "35240111222333000181590000000010000000010005";

        private readonly Servicos servicos;
        private readonly string raiz;
        private readonly string pasta;

        public XmlAzureBackupTests(Servicos servicos)
        {
            this.servicos = servicos;
            XmlAzureBackup.AZURE_SERVIDOR = servicos.Api.Url;
            raiz = Path.Combine(Path.GetTempPath(), "xmlbkp" + Guid.NewGuid().ToString("N"));
            pasta = Path.Combine(raiz, "fila");
            Directory.CreateDirectory(pasta);
        }

        public void Dispose()
        {
            Directory.Delete(raiz, true);
        }

        private string Arquivo(string chave, string conteudo)
        {
            string caminho = Path.Combine(pasta, "AD" + chave + ".xml");
            File.WriteAllText(caminho, conteudo);
            return caminho;
        }

        private static string Xml(string chave) => "<CFe><infCFe Id=\"CFe" + chave + "\"><total>10.00</total></infCFe></CFe>";

        private static string Chave(int numero) => CHAVE.Substring(0, 34) + numero.ToString("0000000000");

        // The local retry queue, read from the file the part writes (folder + "\XMLBackupTemp.db").
        private BsonDocument[] Fila()
        {
            using (var db = new LiteDatabase(new ConnectionString { Filename = pasta + @"\" + "XMLBackupTemp.db", Connection = ConnectionType.Shared }))
                return db.GetCollection("DadosAEnviar").FindAll().ToArray();
        }

        [Fact]
        public void EnviarArquivo_UploadsEmptiesTheQueueAndCapturarArquivoFetchesItBack()
        {
            var r = new XmlAzureBackup(pasta).EnviarArquivo(Arquivo(CHAVE, Xml(CHAVE)), CNPJ);

            Assert.True(r.Sucesso, r.Erro?.ToString());
            Assert.Empty(Fila());
            XmlNode doc = new XmlAzureBackup(pasta).CapturarArquivo(CHAVE);
            Assert.Equal("10.00", doc.SelectSingleNode("/CFe/infCFe/total").InnerText);
        }

        [Fact]
        public void EnviarArquivoAssincrono_OnlyQueuesAndTheTimerUploadsIt()
        {
            string chave = Chave(2);
            string arquivo = Arquivo(chave, Xml(chave));
            new XmlAzureBackup(pasta).EnviarArquivoAssincrono(arquivo, CNPJ);
            Assert.Equal(arquivo, Fila().Single()["LocalArquivo"].AsString);
            Assert.Null(new XmlAzureBackup(pasta).CapturarArquivo(chave));

            XmlAzureBackupTimer.AtivarTimer(CNPJ, pasta);

            // The timer passes over the queue every ten seconds.
            for (int i = 0; i < 250 && Fila().Length > 0; i++)
                Thread.Sleep(100);
            Assert.Empty(Fila());
            Assert.NotNull(new XmlAzureBackup(pasta).CapturarArquivo(chave));
        }

        [Fact]
        public void ServiceDown_KeepsTheFileQueuedWithTheReason_ButAHeldTokenStillUploads()
        {
            var bkp = new XmlAzureBackup(pasta);
            Assert.True(bkp.EnviarArquivo(Arquivo(Chave(3), Xml(Chave(3))), CNPJ).Sucesso);

            using var fechada = new PortaFechada();
            XmlAzureBackup.AZURE_SERVIDOR = fechada.Url + "/";
            // The token from the first call is still valid for an hour, so no new one is asked for.
            Assert.True(bkp.EnviarArquivo(Arquivo(Chave(4), Xml(Chave(4))), CNPJ).Sucesso);

            string arquivo = Arquivo(Chave(5), Xml(Chave(5)));
            var r = new XmlAzureBackup(pasta).EnviarArquivo(arquivo, CNPJ);
            Assert.False(r.Sucesso);
            Assert.Equal("Token não foi Gerado", r.Erro.Message);
            BsonDocument pendente = Fila().Single();
            Assert.Equal(arquivo, pendente["LocalArquivo"].AsString);
            Assert.Equal("Token não foi Gerado", pendente["MotivoErro"].AsString);

            Assert.Null(new XmlAzureBackup(pasta).CapturarArquivo(Chave(3)));
        }

        [Fact]
        public void WrongStatusCode_GivesNoTokenAndNoXml()
        {
            // 400: the service refuses an empty CNPJ.
            var r = new XmlAzureBackup(pasta).EnviarArquivo(Arquivo(Chave(6), Xml(Chave(6))), "");
            Assert.False(r.Sucesso);
            Assert.Single(Fila());

            // 404: no XML under this key.
            Assert.Null(new XmlAzureBackup(pasta).CapturarArquivo(Chave(7)));
        }

        [Fact]
        public void EmptyAnswer_GivesNoXml()
        {
            // An empty file is stored as an empty blob and comes back as an empty 200 answer.
            string chave = Chave(8);
            Assert.True(new XmlAzureBackup(pasta).EnviarArquivo(Arquivo(chave, ""), CNPJ).Sucesso);

            Assert.Null(new XmlAzureBackup(pasta).CapturarArquivo(chave));
        }
    }
}
