/*
 * Holds everything needed to send a sale document to a customer, along with the files to attach.
 * DadosEnvioModel carries the contact data, message text, service credentials and sale details,
 * and lists its attachments as DadosEnvioFileModel items. Each attachment keeps a single string
 * that is either a file path or Base64 text, and converts it on demand. Reading ArquivoBase64
 * loads a path from disk, and reading ArquivoFisico decodes Base64 to a file. Whether the string
 * counts as a path depends on whether that file exists at the moment of reading.
 */
using SAT.Api.Models;
using Mireria.DataManager.Modelo;
using Mireria.PrintManager.Models;
using System.Collections.Generic;

namespace Alrarel.ComprovanteMultichannel.Models
{
    public class DadosEnvioModel
    {
        public string ClienteNome { get; set; }
        public string ClienteTelefone { get; set; }
        public string ClienteEmail { get; set; }
        public string Mensagem { get; set; }
        public string Assunto { get; set; }
        public List<DadosEnvioFileModel> Arquivos { get; set; }

        /// <summary>
        /// With Newtonsoft.Json, these four properties are serialized under snake_case names, as
        /// are name, description and content below; all other properties keep their C# names.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("company_id")]
        public string SoftconnectCompanyId { get; set; }
        [Newtonsoft.Json.JsonProperty("device_id")]
        public string SoftconnectDeviceId { get; set; }
        [Newtonsoft.Json.JsonProperty("client_id")]
        public string SoftconnectClientId { get; set; }
        [Newtonsoft.Json.JsonProperty("client_secret")]
        public string SoftconnectClientSecret { get; set; }
        public DadosEmailModel dadosEmailEmpresa { get; set; }
        public bool SoftconnectTestEnvironment { get; set; }

        public Enums.Enumeradores.Tipo_Documento TipoDocumento { get; set; }
        public bool DocumentoAutorizado { get; set; }
        public Pedido Venda { get; set; }
        public Empresa EmpresaLogada { get; set; }
        public Vendedor VendedorLogado { get; set; }
        public System.Drawing.Bitmap ImagemLogo { get; set; }
        public SATResposta RetornoEnvioSAT { get; set; }
        public int PrinterQuantidadeCaracteres { get; set; }
        public SATReqVenda_Pagamentos[] Pagamentos { get; set; }
    }

    public class DadosEnvioFileModel
    {
        /// <summary>
        /// Documento fisico ou base 64
        /// </summary>
        public string ArquivoFisicoOuBase64 { get; set; }
        [Newtonsoft.Json.JsonProperty("name")]
        public string NomeDoArquivoComExtensao { get; set; }
        [Newtonsoft.Json.JsonProperty("description")]
        public string DescricaoOpcional { get; set; }

        /// <summary>
        /// This property has only a getter, so Newtonsoft.Json writes it but never reads it back;
        /// when the value is a path, the file is read and encoded again on every access.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("content")]
        public string ArquivoBase64 { 
            get 
            { 
                if (ArquivoEstaEmBase64)
                {
                    return ArquivoFisicoOuBase64;
                }
                else
                {
                    var arquivoByte = System.IO.File.ReadAllBytes(ArquivoFisicoOuBase64);
                    return System.Convert.ToBase64String(arquivoByte);
                }
            } 
        }
        /// <summary>
        /// Decodes the Base64 text on every read and writes the bytes only when a save path is set;
        /// it returns that save path either way, so the result may be null or empty.
        /// </summary>
        public string ArquivoFisico
        {
            get
            {
                if(ArquivoEstaEmBase64)
                {
                    var arquivoByte = System.Convert.FromBase64String(ArquivoFisicoOuBase64);
                    if (!string.IsNullOrEmpty(LocalSalvamentoSeForArquivoBase64))
                        System.IO.File.WriteAllBytes(LocalSalvamentoSeForArquivoBase64, arquivoByte);
                    return LocalSalvamentoSeForArquivoBase64;
                }
                else
                {
                    return ArquivoFisicoOuBase64;
                }
            }
        }
        public string LocalSalvamentoSeForArquivoBase64 { get; set; }
        /// <summary>
        /// Any string that does not name an existing file counts as Base64, including null or a
        /// path to a missing file, since File.Exists then returns false; decoding such a path
        /// throws FormatException.
        /// </summary>
        protected bool ArquivoEstaEmBase64
        {
            get
            {
                var arquivoFisicoOuBase64 = this.ArquivoFisicoOuBase64;
                if (System.IO.File.Exists(arquivoFisicoOuBase64))
                    return false;
                else
                    return true;
            }
        }
    }
}
