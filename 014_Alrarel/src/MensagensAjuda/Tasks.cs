/*
 * Keeps a local cache of help messages for one application code and turns an error code into a
 * help form. GetMensagens reads the cached JSON file to get the last update date, sends that date
 * to the SOAP service and writes the reply over the file only when it holds messages. It then
 * always reloads mMensagensAjuda from the file. ExistemMensagem and ExibirFormularioMensagem
 * search that loaded list and share the last found item through mMenssagemPesquisada. Call
 * GetMensagens first, or lookups find nothing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Newtonsoft.Json;
using MensagensAjuda.Visao;
using System.IO;
using System.Windows.Forms;
using Alrarel.MensagensAjuda.wsMensagemAjuda;
using System.Net;
using System.Reflection;
using System.ServiceModel;

namespace MensagensAjuda
{
    public class Tasks
    {
        /// <summary>
        /// Shape of both the service reply and the cached file, since SalvarJsonAjuda writes the
        /// reply text to disk unchanged.
        /// </summary>
        public class ListaMensagens
        {
            /// <summary>
            /// A Codigo other than 0 makes SalvarJsonAjuda throw with Descricao as the message.
            /// </summary>
            public StatusRequisicao Status;
            /// <summary>
            /// Returned as is by GetUltimaDataAtualizacao and sent back to the service as the date
            /// of the last update.
            /// </summary>
            public string DataAt;
            public List<ItemMensagem> Mensagens;
            /// <summary>
            /// When 0, the reply is still loaded but the cached file is left untouched.
            /// </summary>
            public int MensagensCount;
        }

        public class StatusRequisicao
        {
            public int Codigo;
            public string Descricao;
        }

        public class ItemMensagem
        {
            public string CodigoErro;
            public string Mensagem;
            public string CodigoFaq;
            public string Link;
            public string CodigoProduto;

            /// <summary>
            /// Shallow copy, but every field is a string, so editing the copy's Mensagem leaves the
            /// cached item unchanged.
            /// </summary>
            public object Clone()
            {
                return MemberwiseClone();
            }
        }

        private ListaMensagens mMensagensAjuda 
        {
            get;
            set;
        }

        private string mPastaCaminhoArquivo
        {
            get;
            set;
        }

        private int mCodigoAplicativo
        {
            get;
            set;
        }

        private string mNomeUsuarioChat
        {
            get;
            set;
        }

        private string mCNPJEmpresaChat
        {
            get;
            set;
        }

        private string mEmpresaNome
        {
            get;
            set;
        }

        private string mMensagemDetalhe
        {
            get;
            set;
        }

        private ItemMensagem mMenssagemPesquisada
        {
            get;
            set;
        }

        #region  "propriedades"

        /// <summary>
        /// Falls back to the directory of the executing assembly the first time it is read while no
        /// folder is set, and keeps that value.
        /// </summary>
        public string PastaDestinoArquivo
        {
            get
            {
                if (mPastaCaminhoArquivo != null)
                    return mPastaCaminhoArquivo;
                else{
                    mPastaCaminhoArquivo = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location);
                    return mPastaCaminhoArquivo;
                }
            }
        }
        #endregion

        #region "construtor"
        /// <summary>
        /// An empty folder keeps the assembly directory default, and a code of 0 throws. The folder
        /// is assigned before the code check.
        /// </summary>
        public Tasks(int codigoAplicativo, string usuarioChat, string cnpjEmpresaChat, string pastaDestinoArquivo = "")
        {
            if (pastaDestinoArquivo != "") mPastaCaminhoArquivo = pastaDestinoArquivo;
            if (codigoAplicativo == 0) throw new Exception("Código do aplicativo informado inválido");

            mCodigoAplicativo = codigoAplicativo;
            mNomeUsuarioChat = usuarioChat;
            mCNPJEmpresaChat = cnpjEmpresaChat;
        }

        public Tasks(int codigoAplicativo, string usuarioChat, string cnpjEmpresaChat, string EmpresaNome, string pastaDestinoArquivo = "")
        {
            if (pastaDestinoArquivo != "") mPastaCaminhoArquivo = pastaDestinoArquivo;
            if (codigoAplicativo == 0) throw new Exception("Código do aplicativo informado inválido");

            mCodigoAplicativo = codigoAplicativo;
            mNomeUsuarioChat = usuarioChat;
            mCNPJEmpresaChat = cnpjEmpresaChat;
            mEmpresaNome = EmpresaNome;
        }


        #endregion

        #region "metodos privados"

        /// <summary>
        /// Changes only the user and company shown by forms opened after this call; the cached
        /// messages stay loaded.
        /// </summary>
        public void TrocarDados(string usuarioChat, string cnpjEmpresaChat, string EmpresaNome)
        {
            mNomeUsuarioChat = usuarioChat;
            mCNPJEmpresaChat = cnpjEmpresaChat;
            mEmpresaNome = EmpresaNome;
        }

        /// <summary>
        /// The finally block reloads from the file even when the service call or parsing fails. A
        /// failed refresh therefore still leaves the last saved list in memory before the exception
        /// propagates.
        /// </summary>
        public void GetMensagens()
        {
            try
            {
                string parametros = GetParametrosJson();
                string json;

                wsMsgAjudaSoapClient ws = getWsAjuda();
                
                json = ws.getMsgAjuda(parametros);

                // The client is closed only on success; an exception from getMsgAjuda skips this
                // line.
                ws.Close();
                ws = null;
                
                SalvarJsonAjuda(json);
            }
            catch (Exception e)
            {
                throw e;
            } 
            finally
            {
                try
                {
                    SetListaMensagens();
                }
                catch (Exception e)
                {
                    throw e;
                }
            }
             
        }

        /// <summary>
        /// Also caches the found item, so a following ExibirFormularioMensagem with the same code
        /// skips a second search.
        /// </summary>
        public bool ExistemMensagem(string codigoErro)
        {
            mMenssagemPesquisada = BuscarMensagem(codigoErro);

            if (mMenssagemPesquisada != null)
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Example: "...[nItem:3]" gives the substring "[nItem:3]", which is stripped to "3",
        /// parsed and decremented to 2. With no "[", Substring(-1) throws and 0 is returned. Text
        /// after "]" makes the parse fail, and the out value 0 is returned undecremented.
        /// </summary>
        public long GetCodigoItemMensagem(string mensagemOriginal)
        {
            try
            {
                Int32 result = 0;
                int pos = mensagemOriginal.IndexOf("[");
                String str = mensagemOriginal.Substring(pos);

                str = str.Replace("nItem:", string.Empty)
                    .Replace("[", string.Empty)
                    .Replace("]", string.Empty);

                bool resultado = Int32.TryParse(str, out result);
                if (resultado)
                {
                    result--;
                }

                return result;
            }
            catch (Exception)
            {

                return 0;
            }
            
        }

        /// <summary>
        /// Returns null when the code has no message. Otherwise it returns an unshown form built
        /// from a copy of the message.
        /// </summary>
        public Form ExibirFormularioMensagem(string codigoErro, Dictionary<string, string> informacoesNota = null)
        {
            if (mMenssagemPesquisada != null)
            {
                if (mMenssagemPesquisada.CodigoErro != codigoErro)
                {
                    mMenssagemPesquisada = BuscarMensagem(codigoErro);
                }
            }
            else
            {
                mMenssagemPesquisada = BuscarMensagem(codigoErro);
            }


            if (mMenssagemPesquisada == null) return null;

            // Works on a copy so the placeholder replacements below never reach the cached item.
            ItemMensagem mensagemExibida = (ItemMensagem)mMenssagemPesquisada.Clone();

            if (informacoesNota != null)
            {
                string erroDetalhado = string.Empty;
                // A missing "$ERRO$" key stores null. mMensagemDetalhe is set only when a
                // dictionary is passed, so a call without one reuses the previous detail.
                informacoesNota.TryGetValue("$ERRO$", out erroDetalhado);
                mMensagemDetalhe = erroDetalhado;

                foreach (var item in informacoesNota)
                {
                    // Every key is replaced as plain text in the message, including "$ERRO$"
                    // itself.
                    mensagemExibida.Mensagem = mensagemExibida.Mensagem.Replace(item.Key, item.Value);
                }
            }

            // The company label is the CNPJ alone, or "CNPJ - name" when a name was given.
            return new frmHelp(mensagemExibida, mNomeUsuarioChat, mCNPJEmpresaChat + (String.IsNullOrEmpty(mEmpresaNome) ? "" : " - " + mEmpresaNome), mMensagemDetalhe);
        }

        private ItemMensagem BuscarMensagem(string codigoMensagem)
        {
            ItemMensagem itemMensagem = null;

            try
            {
                // Any exception, such as no list loaded yet, is swallowed and leaves the result
                // null.
                itemMensagem = mMensagensAjuda.Mensagens.Where(f => f.CodigoErro == codigoMensagem).FirstOrDefault();
            }
            catch (Exception)
            {
            }

            ItemMensagem Result = null;

            if (itemMensagem != null)
            {
                Result = (ItemMensagem)itemMensagem.Clone();
            }

            return Result;
        }

        /// <summary>
        /// The deserialized reply replaces the in-memory list before the status check. On an error
        /// status, memory holds the reply until GetMensagens reloads the file.
        /// </summary>
        private void SalvarJsonAjuda(string json)
        {
            ListaMensagens obj = JsonConvert.DeserializeObject<ListaMensagens>(json);
            mMensagensAjuda = obj;

            if (obj.Status.Codigo != 0)
            {
                throw new Exception(obj.Status.Descricao);
            }

            if (mMensagensAjuda.MensagensCount == 0) return;

            string path = GetPathArquivo();

            if (!File.Exists(path))
            {
                StreamWriter sw = File.CreateText(path);
                sw.Close();
            }

            // Overwrites the whole file as UTF-8. The false argument means no append.
            var file = new StreamWriter(path, false, Encoding.UTF8);
            file.Write(json);
            file.Flush();
            file.Close();
        }

        /// <summary>
        /// Has a side effect: it loads the cached file into mMensagensAjuda. Without a file, or
        /// when parsing yields null, it returns one month before now, formatted with the current
        /// culture.
        /// </summary>
        private string GetUltimaDataAtualizacao()
        {
            string path = GetPathArquivo();
            DateTime dataRetorno = DateTime.Now.AddMonths(-1);

            if (!File.Exists(path)) return dataRetorno.ToString();

            var rd = new StreamReader(path, true);
            string myFileText = rd.ReadToEnd();
            rd.Close();

            mMensagensAjuda = Newtonsoft.Json.JsonConvert.DeserializeObject<ListaMensagens>(myFileText);

            if (mMensagensAjuda == null)
            {
                return dataRetorno.ToString();
            }
            else
                return mMensagensAjuda.DataAt;
        }

        private string GetParametrosJson()
        {

            // JSON is built by concatenation with single quotes. The date string is inserted
            // unescaped.
            return "{'CodigoApp':" + mCodigoAplicativo + ",'DataAt':'" + GetUltimaDataAtualizacao() + "','Token':'{YOUR-SERVICE-TOKEN}'}";
        }



        /// <summary>
        /// Creates an empty file if none exists, so the reader below never fails on a missing path.
        /// </summary>
        private void SetListaMensagens()
        {
            string path = GetPathArquivo();

            if (!File.Exists(path))
            {
                StreamWriter sw = File.CreateText(path);
                sw.Close();
            }

            var rd = new StreamReader(path, true);
            string myFileText = rd.ReadToEnd();
            rd.Close();

            mMensagensAjuda = JsonConvert.DeserializeObject<ListaMensagens>(myFileText);
        }

        /// <summary>
        /// Example: application code 7 gives "mensagens_App7.json" inside PastaDestinoArquivo.
        /// </summary>
        private string GetPathArquivo()
        {
            return Path.Combine(PastaDestinoArquivo, String.Format("mensagens_App{0}.json", mCodigoAplicativo));
        }

        #endregion

        #region "propriedades"

        /// <summary>
        /// Returns the live list object, not a copy.
        /// </summary>
        public ListaMensagens Mensagens
        {
            get
            {
                return mMensagensAjuda;
            }
        }
        #endregion

        /// <summary>
        /// Static, so one URL is shared by every instance. It is read each time getWsAjuda builds a
        /// client.
        /// </summary>
        public static string UrlWsAjuda { get; set; } = @"http://www.servicos-ajuda.example/servicos/wsMsgAjuda.asmx";

        /// <summary>
        /// Each call returns a new client, and the caller must close it. The ServicePointManager
        /// settings below are process-wide and affect every HTTP connection in the application.
        /// </summary>
        public wsMsgAjudaSoapClient getWsAjuda()
        {
            try
            {
                // The OR adds TLS 1.2 to the protocols already enabled rather than replacing them.
                System.Net.ServicePointManager.SecurityProtocol |= System.Net.SecurityProtocolType.Tls12;
                System.Net.ServicePointManager.Expect100Continue = false;

                BasicHttpBinding binding = new BasicHttpBinding();
                binding.Name = @"wsMsgAjudaSoap";
                binding.CloseTimeout = TimeSpan.FromMinutes(4);
                binding.OpenTimeout = TimeSpan.FromMinutes(4);
                binding.ReceiveTimeout = TimeSpan.FromMinutes(10);
                binding.SendTimeout = TimeSpan.FromMinutes(4);
                binding.AllowCookies = false;
                binding.HostNameComparisonMode = HostNameComparisonMode.StrongWildcard;
                binding.MaxBufferSize = 999999;
                binding.MaxBufferPoolSize = 999999;
                // Replies larger than 999999 bytes make the service call fail, and so does string
                // content beyond the matching reader quota.
                binding.MaxReceivedMessageSize = 999999;
                binding.MessageEncoding = WSMessageEncoding.Text;
                binding.TransferMode = TransferMode.Buffered;
                binding.BypassProxyOnLocal = false;
                // With this false and no proxy address set, the system proxy is not used.
                binding.UseDefaultWebProxy = false;
                binding.Security.Transport.ProxyCredentialType = HttpProxyCredentialType.None;
                binding.ReaderQuotas.MaxDepth = 32;
                binding.ReaderQuotas.MaxStringContentLength = 999999;
                binding.ReaderQuotas.MaxArrayLength = 16384;
                binding.ReaderQuotas.MaxBytesPerRead = 4096;
                binding.ReaderQuotas.MaxNameTableCharCount = 16384;
                // No transport or message security is configured, which matches the http scheme of
                // the default URL.
                binding.Security.Mode = BasicHttpSecurityMode.None;
                binding.Security.Transport.ClientCredentialType = HttpClientCredentialType.None;
                EndpointAddress address = new EndpointAddress(UrlWsAjuda);
                return new wsMsgAjudaSoapClient(binding, address);
            }
            catch (Exception)
            {
                
                throw;
            }
        }

    }
}
