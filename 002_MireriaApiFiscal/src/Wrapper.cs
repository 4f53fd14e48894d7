/*
 * Wraps an NFCe web-service controller to query, cancel and void numbers, copying server results
 * into a Pedido passed by ref. Each operation builds a fresh controller from MireriaConfig through
 * GetControllerApiNFCe. For successful cancellations and voids, the request and response are
 * combined into one proc object and serialized with a UTF-8 declaration. That XML is saved under
 * GetPastaAutorizado in year/month/day subfolders. Returned server messages go through
 * HumanizarMensagemServidor, and InutilizarFaixa leaves its receipt time in
 * DataEventoInutilizacao.
 */
using System;
using System.Xml;
using Mireria.DataManager.Modelo;
using Mireria.Configuracao;
using System.Windows.Forms;
using System.IO;
using NFeManager.API.v1.Controllers;
using NFeManager.API.v1.Models;
using NFeManager.API.v1.Models.XSD;

namespace Mireria.ApiFiscal
{
    public class Wrapper
    {
        /// <summary>
        /// Reset to empty at the start of each InutilizarFaixa call and filled with the response
        /// dhRecbto only when that call gets cStat "102".
        /// </summary>
        public String DataEventoInutilizacao;

        public Wrapper()
        {
        }

        /// <summary>
        /// Base folder for saved cancellation and void XML, under the configured CNPJ folder.
        /// </summary>
        public String GetPastaAutorizado
        {
            get
            {
                return Path.Combine(MireriaConfig.NFCe_PastaCNPJ, "Enviado\\Autorizados");
            }
        }

        /// <summary>
        /// A new controller is built on every call, so configuration changes apply to the next
        /// operation; the certificate type is fixed to A3 and temp files go to a "Temp" folder
        /// under the CNPJ folder.
        /// </summary>
        public NFeController GetControllerApiNFCe()
        {
            NFeController controller = null;

            var config = new NFeConfigModel();
            config.UF = MireriaConfig.NFCe_UF;
            config.CertificadoTipo = CertificadoController.CERTIFICADO_TYPE.A3;
            config.Certificado = MireriaConfig.NFCe_X509Certificado;
            config.tpAmb = MireriaConfig.NFCe_TipoAmbiente.ToString();
            config.PathFolderTemp = Path.Combine(MireriaConfig.NFCe_PastaCNPJ, "Temp");

            controller = new NFeController(config);

            return controller;
        }

        /// <summary>
        /// Queries the service with the pedido's stored key and returns the server's xMotivo in
        /// both branches.
        /// </summary>
        public String ConsultarNFCe(ref Mireria.DataManager.Modelo.Pedido pedido)
        {
            NFeRetornoModel retorno = GetControllerApiNFCe().NFCe_ConsultarChave(pedido.NFCe_Chave);
            var retConsSitNFe = (TRetConsSitNFe)XmlController.CreateObject(retorno.respXML.OuterXml, new TRetConsSitNFe());
            
            var protNfe = retConsSitNFe.protNFe;
            if (protNfe != null)
            {
                pedido.NFCe_Protocolo = protNfe.infProt.nProt;
                pedido.NFCe_DigestValue = Convert.ToBase64String(protNfe.infProt.digVal);
                pedido.NFCe_Data = protNfe.infProt.dhRecbto;
                pedido.NFCe_cStat = protNfe.infProt.cStat;
                pedido.NFCeProtData = protNfe;
                // The double negation reduces to cStat being "100", "150" or "101"; only then is
                // the stored error message cleared.
                if (!(!(retConsSitNFe.cStat == "100") && !(retConsSitNFe.cStat == "150")) || retConsSitNFe.cStat == "101")
                {
                    pedido.NFCe_MsgErro = string.Empty;
                }

                // Status "101" marks the pedido cancelled and stores "135" in place of the
                // protocol cStat copied just above.
                if (retConsSitNFe.cStat == "101")
                {
                    pedido.cancelado = true;
                    pedido.NFCe_cStat = "135";
                }

                return retConsSitNFe.xMotivo;
            }
            else
            {
                // Without a protocol in the response, "101" is still stored as "135" and any other
                // status is copied as is.
                if (retConsSitNFe.cStat == "101")
                {
                    pedido.NFCe_cStat = "135";
                }
                else
                {
                    pedido.NFCe_cStat = retConsSitNFe.cStat;
                }
                
                return retConsSitNFe.xMotivo;
            }
        }

        /// <summary>
        /// Builds the cancellation event from the pedido and sends it; the pedido's tpAmb is set
        /// from configuration before sending.
        /// </summary>
        public String CancelarNFCe(ref Pedido pedido)
        {

            FileCreator fileCreator = new FileCreator();
            XmlNode evento = fileCreator.CriarSolicitacaoCancelamento(pedido);
            pedido.NFCe_tpAmb = MireriaConfig.NFCe_TipoAmbiente.ToString();
            NFeRetornoModel retorno = GetControllerApiNFCe().NFCe_RegistrarEvento(evento);
            // Only a response cStat of "128" is parsed; any other value returns "Concluído"
            // without touching the pedido's other fields.
            if (retorno.cStat == "128")
            {
                TProcEvento procEvento = new TProcEvento();
                var evenvo = (TEnvEvento)XmlController.CreateObject(evento.OuterXml, new TEnvEvento());
                var retEvenvo = (TRetEnvEvento)XmlController.CreateObject(retorno.respXML.OuterXml, new  TRetEnvEvento());
                // Only the first sent event and the first returned result are used.
                procEvento.evento = evenvo.evento[0];
                procEvento.retEvento = retEvenvo.retEvento[0];
                procEvento.versao = procEvento.evento.versao;
                // Pedido fields are updated and the file written only when the event itself
                // returns "135"; the message is returned either way.
                if (retEvenvo.retEvento[0].infEvento.cStat == "135")//Registrado
                {
                    pedido.NFCe_Protocolo = retEvenvo.retEvento[0].infEvento.nProt;
                    pedido.NFCe_DigestValue = Convert.ToBase64String(procEvento.evento.Signature.SignedInfo.Reference.DigestValue);
                    pedido.NFCe_Data = retEvenvo.retEvento[0].infEvento.dhRegEvento;
                    pedido.NFCe_cStat = retEvenvo.retEvento[0].infEvento.cStat;
                    // Builds a relative path of year, two-digit month and two-digit day; month 3
                    // and day 7 become "03" and "07".
                    string saveFolder = Path.Combine(Path.Combine(DateTime.Now.Year.ToString(), DateTime.Now.Month.ToString("00")), DateTime.Now.Day.ToString("00"));
                    // Swaps the serializer's version-only XML declaration for one that also
                    // declares UTF-8.
                    string NFCe_XML_Canc = "<?xml version=\"1.0\" encoding=\"UTF-8\"?>" + XmlController.CreateXML(procEvento, true).Replace("<?xml version=\"1.0\"?>", string.Empty);
                    pedido.NFCe_XML = NFCe_XML_Canc;
                    XmlController.CreateXmlFile(NFCe_XML_Canc, Path.Combine(GetPastaAutorizado, saveFolder), procEvento.evento.infEvento.chNFe + "-env-canc", false);
                }
                return HumanizarMensagemServidor(retEvenvo.retEvento[0].infEvento.xMotivo);
            }
            else
                return "Concluído";
        }

        /// <summary>
        /// Builds, signs and sends a void request for numbers numInicial to numFinal of the given
        /// series, returning the humanized server message.
        /// </summary>
        public String InutilizarFaixa(int numInicial, int numFinal, int serie, string motivo)
        {
            DataEventoInutilizacao = String.Empty;
            XmlNode inutNFe;

            // Request version, two-digit year and model "65" feed both the Id and the matching
            // infInut fields.
            string versao = "3.10";
            string ano = DateTime.Now.ToString("yy");
            string mod = "65";
            string cnpj = MireriaConfig.NFCe_CNPJ;
            // Numbers are padded to nine digits, so 42 becomes "000000042".
            string numInutIni = numInicial.ToString("000000000");
            string numInutFin = numFinal.ToString("000000000");

            TInutNFe inut = new TInutNFe();
            inut.versao = versao;
            inut.infInut = new TInutNFeInfInut();
            // Id concatenates "ID", the UF code, year, CNPJ, model, three-digit series and both
            // padded numbers; series 1 gives "001".
            inut.infInut.Id = "ID" + SettingsManager.GetCodigoUf(MireriaConfig.NFCe_UF) + ano + cnpj + mod + serie.ToString("000") + numInutIni + numInutFin;
            inut.infInut.tpAmb = (TAmb)XmlController.getEnum(typeof(TAmb), MireriaConfig.NFCe_TipoAmbiente.ToString());
            inut.infInut.xServ = TInutNFeInfInutXServ.INUTILIZAR;
            inut.infInut.cUF = (TCodUfIBGE)XmlController.getEnum(typeof(TCodUfIBGE), SettingsManager.GetCodigoUf(MireriaConfig.NFCe_UF).ToString());
            inut.infInut.ano = ano;
            inut.infInut.CNPJ = cnpj;
            inut.infInut.mod = (TMod)XmlController.getEnum(typeof(TMod), mod);
            inut.infInut.serie = serie.ToString();
            inut.infInut.nNFIni = numInicial.ToString();
            inut.infInut.nNFFin = numFinal.ToString();
            inut.infInut.xJust = motivo;            
            // Every infInut field must be set before this point, since the signature built next
            // covers the serialized document and references the element by "#" plus its Id.
            XmlDocument docInut = XmlController.CreateXmlDoc(inut, true);
            string uri = "#" + inut.infInut.Id;
            XmlElement signature = XmlController.AssinarXml(docInut, uri, MireriaConfig.NFCe_X509Certificado);
            // The signature is deserialized into the object and the whole request serialized
            // again, so the document sent carries it.
            inut.Signature = (SignatureType)XmlController.CreateObject(signature.OuterXml, new SignatureType());
            inutNFe = XmlController.CreateXmlDoc(inut, true);
            NFeRetornoModel retorno = GetControllerApiNFCe().NFCe_InutilizarFaixa(inutNFe);
            // Status "102" is the only case that saves the request with its response and records
            // the receipt time.
            if (retorno.cStat == "102")
            {
                string saveFolder = Path.Combine(Path.Combine(DateTime.Now.Year.ToString(), DateTime.Now.Month.ToString("00")), DateTime.Now.Day.ToString("00"));
                TProcInutNFe ProcInutNFe = new TProcInutNFe();

                TInutNFe inutNFe1 = (TInutNFe)XmlController.CreateObject(inutNFe.OuterXml, new TInutNFe());
                TRetInutNFe retInutNFe = (TRetInutNFe)XmlController.CreateObject(retorno.respXML.OuterXml, new TRetInutNFe());
                ProcInutNFe.inutNFe = inutNFe1;
                ProcInutNFe.retInutNFe = retInutNFe;
                ProcInutNFe.versao = ProcInutNFe.inutNFe.versao;
                string NFCe_XML_Inut = "<?xml version=\"1.0\" encoding=\"UTF-8\"?>" + XmlController.CreateXML(ProcInutNFe, true).Replace("<?xml version=\"1.0\"?>", string.Empty);
                // File name is the request Id followed by "-inu-nfce".
                XmlController.CreateXmlFile(NFCe_XML_Inut, Path.Combine(GetPastaAutorizado, saveFolder), ProcInutNFe.inutNFe.infInut.Id + "-inu-nfce", false);
                DataEventoInutilizacao = retInutNFe.infInut.dhRecbto;
            }
            // The humanized text is also written back into the response object before returning.
            retorno.xMotivo = HumanizarMensagemServidor(retorno.xMotivo);
            return retorno.xMotivo;
        }

        /// <summary>
        /// Delegates to FileCreator.TestarRecuperacao with the pedido, company and protocol.
        /// </summary>
        public void RecuperarXml(Pedido pedido, Empresa empresa, TProtNFe protNfe)
        {
            FileCreator fileCreator = new FileCreator();
            fileCreator.TestarRecuperacao(pedido, empresa, protNfe);
        }

        /// <summary>
        /// Delegates access-key building to FileCreator with the same arguments.
        /// </summary>
        public String GetChaveAcesso(String cUF, String dhEmissao, String cpfOuCnpj, String modelo, String serie, int numero, int tipoEmissao)
        {
            FileCreator fileCreator = new FileCreator();
            return fileCreator.GetChaveAcesso(cUF, dhEmissao, cpfOuCnpj, modelo, serie, numero, tipoEmissao);
        }

        /// <summary>
        /// Maps two exact server messages to Portuguese success text; any other message, including
        /// null, is returned unchanged through the default case.
        /// </summary>
        string HumanizarMensagemServidor(string mMensagem)
        {
            switch (mMensagem)
            {
                case "Evento registrado e vinculado a NF-e":
                    return "Cancelamento realizado com sucesso";
                case "Inutilizacao de numero homologado":
                    return "Inutilização realizada com sucesso";
                default:
                    return mMensagem;
            }
        }
    }
}
