// Stand-in for the SEFAZ web services of NF-e and NFC-e (layouts 4.00 and 3.10), which can't be had
// here. It takes SOAP 1.1 or 1.2 on 127.0.0.1, whatever the path, and answers by the message in the
// body (nfeDadosMsg, bare or inside the operation's element), in the message's own layout version:
// consStatServ -> retConsStatServ 107; enviNFe -> retEnviNFe 103 with infRec, or 104 with protNFe when
// indSinc=1; consReciNFe -> retConsReciNFe 104 (106 unknown receipt); consSitNFe -> retConsSitNFe 100,
// 101 once cancelled (217 unknown key); envEvento -> retEnvEvento 128 with retEvento 135 (cancel,
// tpEvento 110111, or correction letter, 110110); inutNFe -> retInutNFe 102 (256 range already
// voided); ConsCad -> retConsCad 111
// for a taxpayer that has issued a received NF-e (259 otherwise). It keeps in memory what it was
// sent, so later queries answer from it, and checks the XML signature of each NF-e, event and
// voiding: missing 225, wrong 297 (rejected, nothing kept). Layout 3.10 calls without the
// nfeCabecMsg header (cUF, versaoDados) get a SOAP fault (242).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Cryptography.Xml;
using System.Text;
using System.Xml;
using StandInHttp;

namespace Sefaz
{
    public class SefazServer : ServidorHttp
    {
        public const string NsNFe = "http://www.portalfiscal.inf.br/nfe";
        private const string VerAplic = "SEFAZ-STANDIN_1.0";


        private class Nota { public string Chave, NProt, DigVal, DhRecbto, CStat, XMotivo, CNPJ, IE, XNome, UF, Versao; public List<string> Eventos = new List<string>(); }
        private readonly Dictionary<string, Nota> notas = new Dictionary<string, Nota>();
        private readonly Dictionary<string, List<string>> recibos = new Dictionary<string, List<string>>();
        private readonly List<Tuple<string, int, int>> inutilizadas = new List<Tuple<string, int, int>>();
        private long sequencia = 1;

        public SefazServer(int porta) : base(porta)
        {
            Url = "http://127.0.0.1:" + porta + "/";
        }

        public string Url { get; private set; }

        protected override void Responder(HttpListenerContext ctx)
        {
            string resposta, tipo;
            int status = 200;
            bool soap12 = false;
            try
            {
                string corpo = LerCorpo(ctx.Request);
                var envelope = new XmlDocument { PreserveWhitespace = true };
                envelope.LoadXml(corpo);
                soap12 = envelope.DocumentElement.NamespaceURI == "http://www.w3.org/2003/05/soap-envelope";
                var body = envelope.DocumentElement.ChildNodes.OfType<XmlElement>().First(e => e.LocalName == "Body");
                var operacao = body.ChildNodes.OfType<XmlElement>().First();
                // Layout 3.10 services (WSDL namespaces not ending in 4) need the nfeCabecMsg header.
                if (!operacao.NamespaceURI.EndsWith("4"))
                {
                    var cab = envelope.DocumentElement.ChildNodes.OfType<XmlElement>().FirstOrDefault(e => e.LocalName == "Header")?.SelectSingleNode("*[local-name()='nfeCabecMsg']");
                    if (cab == null || Txt(cab, "cUF") == "" || Txt(cab, "versaoDados") == "")
                        throw new InvalidOperationException("242 Rejeição: Elemento nfeCabecMsg inexistente no SOAP Header");
                }
                var msg = operacao.SelectSingleNode(".//*[namespace-uri()='" + NsNFe + "']") as XmlElement;
                if (msg == null) throw new InvalidOperationException("nfeDadosMsg sem mensagem da NF-e");
                string ret;
                lock (trava) ret = Processar(msg);
                // Bare: <nfeResultMsg>ret</nfeResultMsg>; wrapped: <nfeResultMsg><{operation}Result>ret</...></nfeResultMsg>.
                string wsdl = operacao.NamespaceURI;
                string conteudo = operacao.LocalName == "nfeDadosMsg" ? ret : "<" + operacao.LocalName + "Result>" + ret + "</" + operacao.LocalName + "Result>";
                resposta = Envelope(soap12, "<nfeResultMsg xmlns=\"" + wsdl + "\">" + conteudo + "</nfeResultMsg>");
            }
            catch (Exception ex)
            {
                status = 500;
                string texto = SecurityElement(ex.Message);
                resposta = Envelope(soap12, soap12
                    ? "<soap:Fault><soap:Code><soap:Value>soap:Receiver</soap:Value></soap:Code><soap:Reason><soap:Text xml:lang=\"pt\">" + texto + "</soap:Text></soap:Reason></soap:Fault>"
                    : "<soap:Fault><faultcode>soap:Server</faultcode><faultstring>" + texto + "</faultstring></soap:Fault>");
            }
            tipo = soap12 ? "application/soap+xml; charset=utf-8" : "text/xml; charset=utf-8";
            Escrever(ctx, status, resposta, tipo);
        }

        private static string SecurityElement(string s) => System.Security.SecurityElement.Escape(s ?? "");

        private static string Envelope(bool soap12, string body)
        {
            string ns = soap12 ? "http://www.w3.org/2003/05/soap-envelope" : "http://schemas.xmlsoap.org/soap/envelope/";
            return "<?xml version=\"1.0\" encoding=\"utf-8\"?><soap:Envelope xmlns:soap=\"" + ns + "\"><soap:Body>" + body + "</soap:Body></soap:Envelope>";
        }

        private string Processar(XmlElement msg)
        {
            switch (msg.LocalName)
            {
                case "consStatServ": return StatusServico(msg);
                case "enviNFe": return Autorizacao(msg);
                case "consReciNFe": return RetAutorizacao(msg);
                case "consSitNFe": return ConsultaProtocolo(msg);
                case "envEvento": return RecepcaoEvento(msg);
                case "inutNFe": return Inutilizacao(msg);
                case "ConsCad": return ConsultaCadastro(msg);
                default: throw new InvalidOperationException("Mensagem não atendida: " + msg.LocalName);
            }
        }

        // ---------- helpers ----------

        private static string Txt(XmlNode n, string nome)
        {
            var e = n.SelectSingleNode(".//*[local-name()='" + nome + "']");
            return e == null ? "" : e.InnerText;
        }

        private static string Agora() => DateTime.Now.ToString("yyyy-MM-dd'T'HH:mm:ss", CultureInfo.InvariantCulture) + DateTime.Now.ToString("zzz", CultureInfo.InvariantCulture);

        private string NovoNumero(string cUF) => cUF.PadLeft(2, '0').Substring(0, 1) + DateTime.Now.ToString("yy") + (sequencia++).ToString("000000000000");

        private static string CUFdaChave(string chave) => chave.Length >= 2 ? chave.Substring(0, 2) : "";

        /// <summary>225 when the element has no Signature, 297 when it does not check, 0 when it does.</summary>
        private static int ConferirAssinatura(XmlElement assinado, out string digVal)
        {
            digVal = "";
            var doc = new XmlDocument { PreserveWhitespace = true };
            doc.LoadXml(assinado.OuterXml);
            var sig = doc.GetElementsByTagName("Signature", "http://www.w3.org/2000/09/xmldsig#").OfType<XmlElement>().FirstOrDefault();
            if (sig == null) return 225;
            try
            {
                var signed = new SignedXml(doc);
                signed.LoadXml(sig);
                digVal = Txt(sig, "DigestValue");
                string id = doc.DocumentElement.ChildNodes.OfType<XmlElement>().Select(e => e.GetAttribute("Id")).FirstOrDefault(a => a != "");
                var uri = signed.SignedInfo.References.OfType<Reference>().Select(r => r.Uri).FirstOrDefault();
                if (id == null || uri != "#" + id) return 297;
                return signed.CheckSignature() ? 0 : 297;
            }
            catch (Exception) { return 297; }
        }

        private static string MotivoAssinatura(int cStat) => cStat == 225 ? "Rejeição: Falha no Schema XML (assinatura ausente)" : "Rejeição: Assinatura difere do calculado";

        // ---------- services ----------

        private string StatusServico(XmlElement msg)
        {
            string versao = msg.GetAttribute("versao");
            return "<retConsStatServ xmlns=\"" + NsNFe + "\" versao=\"" + versao + "\"><tpAmb>" + Txt(msg, "tpAmb") + "</tpAmb><verAplic>" + VerAplic +
                   "</verAplic><cStat>107</cStat><xMotivo>Serviço em Operação</xMotivo><cUF>" + Txt(msg, "cUF") + "</cUF><dhRecbto>" + Agora() +
                   "</dhRecbto><tMed>1</tMed></retConsStatServ>";
        }

        private string Autorizacao(XmlElement msg)
        {
            string versao = msg.GetAttribute("versao");
            bool sincrono = Txt(msg, "indSinc") == "1";
            string tpAmb = "", cUF = "";
            var protocolos = new List<string>();
            foreach (XmlElement nfe in msg.ChildNodes.OfType<XmlElement>().Where(e => e.LocalName == "NFe"))
            {
                var inf = nfe.ChildNodes.OfType<XmlElement>().First(e => e.LocalName == "infNFe");
                string chave = inf.GetAttribute("Id").Replace("NFe", "");
                tpAmb = Txt(inf, "tpAmb"); cUF = CUFdaChave(chave);
                var emit = inf.ChildNodes.OfType<XmlElement>().FirstOrDefault(e => e.LocalName == "emit");
                string digVal;
                int erro = ConferirAssinatura(nfe, out digVal);
                string cStat, xMotivo, nProt = null, dh = Agora();
                if (erro != 0) { cStat = erro.ToString(); xMotivo = MotivoAssinatura(erro); }
                else if (notas.ContainsKey(chave)) { cStat = "204"; xMotivo = "Rejeição: Duplicidade de NF-e [nProt:" + notas[chave].NProt + "]"; }
                else
                {
                    cStat = "100"; xMotivo = "Autorizado o uso da NF-e"; nProt = NovoNumero(cUF);
                    notas[chave] = new Nota
                    {
                        Chave = chave, NProt = nProt, DigVal = digVal, DhRecbto = dh, CStat = cStat, XMotivo = xMotivo, Versao = versao, UF = Txt(emit, "UF"),
                        CNPJ = Txt(emit, "CNPJ"), IE = Txt(emit, "IE"), XNome = Txt(emit, "xNome")
                    };
                }
                protocolos.Add(ProtNFe(versao, tpAmb, chave, dh, nProt, digVal, cStat, xMotivo));
            }
            string cab = "<retEnviNFe xmlns=\"" + NsNFe + "\" versao=\"" + versao + "\"><tpAmb>" + tpAmb + "</tpAmb><verAplic>" + VerAplic + "</verAplic>";
            if (sincrono)
                return cab + "<cStat>104</cStat><xMotivo>Lote processado</xMotivo><cUF>" + cUF + "</cUF><dhRecbto>" + Agora() + "</dhRecbto>" + protocolos.FirstOrDefault() + "</retEnviNFe>";
            string nRec = NovoNumero(cUF);
            recibos[nRec] = protocolos;
            return cab + "<cStat>103</cStat><xMotivo>Lote recebido com sucesso</xMotivo><cUF>" + cUF + "</cUF><dhRecbto>" + Agora() +
                   "</dhRecbto><infRec><nRec>" + nRec + "</nRec><tMed>1</tMed></infRec></retEnviNFe>";
        }

        private static string ProtNFe(string versao, string tpAmb, string chave, string dh, string nProt, string digVal, string cStat, string xMotivo)
        {
            return "<protNFe versao=\"" + versao + "\"><infProt><tpAmb>" + tpAmb + "</tpAmb><verAplic>" + VerAplic + "</verAplic><chNFe>" + chave +
                   "</chNFe><dhRecbto>" + dh + "</dhRecbto>" + (nProt != null ? "<nProt>" + nProt + "</nProt>" : "") +
                   (digVal != "" ? "<digVal>" + digVal + "</digVal>" : "") + "<cStat>" + cStat + "</cStat><xMotivo>" + xMotivo + "</xMotivo></infProt></protNFe>";
        }

        private string RetAutorizacao(XmlElement msg)
        {
            string versao = msg.GetAttribute("versao"), nRec = Txt(msg, "nRec"), tpAmb = Txt(msg, "tpAmb");
            string cab = "<retConsReciNFe xmlns=\"" + NsNFe + "\" versao=\"" + versao + "\"><tpAmb>" + tpAmb + "</tpAmb><verAplic>" + VerAplic + "</verAplic><nRec>" + nRec + "</nRec>";
            List<string> protocolos;
            if (!recibos.TryGetValue(nRec, out protocolos))
                return cab + "<cStat>106</cStat><xMotivo>Lote não localizado</xMotivo><cUF>" + nRec.PadRight(2, '0').Substring(0, 2) + "</cUF><dhRecbto>" + Agora() + "</dhRecbto></retConsReciNFe>";
            string cUF = protocolos.Select(p => Txt(Carregar(p), "chNFe")).Select(CUFdaChave).FirstOrDefault() ?? "";
            return cab + "<cStat>104</cStat><xMotivo>Lote processado</xMotivo><cUF>" + cUF + "</cUF><dhRecbto>" + Agora() + "</dhRecbto>" + string.Concat(protocolos) + "</retConsReciNFe>";
        }

        private static XmlElement Carregar(string xml)
        {
            var d = new XmlDocument();
            d.LoadXml(xml);
            return d.DocumentElement;
        }

        private string ConsultaProtocolo(XmlElement msg)
        {
            string versao = msg.GetAttribute("versao"), chave = Txt(msg, "chNFe"), tpAmb = Txt(msg, "tpAmb");
            string cab = "<retConsSitNFe xmlns=\"" + NsNFe + "\" versao=\"" + versao + "\"><tpAmb>" + tpAmb + "</tpAmb><verAplic>" + VerAplic + "</verAplic>";
            Nota nota;
            if (!notas.TryGetValue(chave, out nota))
                return cab + "<cStat>217</cStat><xMotivo>Rejeição: NF-e não consta na base de dados da SEFAZ</xMotivo><cUF>" + CUFdaChave(chave) + "</cUF><dhRecbto>" + Agora() + "</dhRecbto><chNFe>" + chave + "</chNFe></retConsSitNFe>";
            return cab + "<cStat>" + nota.CStat + "</cStat><xMotivo>" + nota.XMotivo + "</xMotivo><cUF>" + CUFdaChave(chave) + "</cUF><dhRecbto>" + Agora() + "</dhRecbto><chNFe>" + chave + "</chNFe>" +
                   ProtNFe(nota.Versao, tpAmb, chave, nota.DhRecbto, nota.NProt, nota.DigVal, "100", "Autorizado o uso da NF-e") + string.Concat(nota.Eventos) + "</retConsSitNFe>";
        }

        private string RecepcaoEvento(XmlElement msg)
        {
            string versao = msg.GetAttribute("versao"), idLote = Txt(msg, "idLote"), tpAmb = "", cOrgao = "";
            var retornos = new StringBuilder();
            foreach (XmlElement evento in msg.ChildNodes.OfType<XmlElement>().Where(e => e.LocalName == "evento"))
            {
                var inf = evento.ChildNodes.OfType<XmlElement>().First(e => e.LocalName == "infEvento");
                string chave = Txt(inf, "chNFe"), tpEvento = Txt(inf, "tpEvento"), nSeq = Txt(inf, "nSeqEvento");
                tpAmb = Txt(inf, "tpAmb"); cOrgao = Txt(inf, "cOrgao");
                string digVal, cStat, xMotivo, nProt = null, dh = Agora();
                int erro = ConferirAssinatura(evento, out digVal);
                Nota nota;
                notas.TryGetValue(chave, out nota);
                if (erro != 0) { cStat = erro.ToString(); xMotivo = MotivoAssinatura(erro); }
                else if (nota == null) { cStat = "217"; xMotivo = "Rejeição: NF-e não consta na base de dados da SEFAZ"; }
                else if (tpEvento != "110111" && tpEvento != "110110") { cStat = "490"; xMotivo = "Rejeição: Tipo do evento não atendido"; }
                else if (nota.CStat == "101") { cStat = "573"; xMotivo = "Rejeição: Duplicidade de evento"; }
                else if (tpEvento == "110111" && Txt(inf, "nProt") != nota.NProt) { cStat = "222"; xMotivo = "Rejeição: Protocolo de Autorização de Uso difere do cadastrado"; }
                else { cStat = "135"; xMotivo = "Evento registrado e vinculado a NF-e"; nProt = NovoNumero(cOrgao); }
                string ret = "<retEvento versao=\"" + versao + "\"><infEvento><tpAmb>" + tpAmb + "</tpAmb><verAplic>" + VerAplic + "</verAplic><cOrgao>" + cOrgao +
                             "</cOrgao><cStat>" + cStat + "</cStat><xMotivo>" + xMotivo + "</xMotivo><chNFe>" + chave + "</chNFe><tpEvento>" + tpEvento +
                             "</tpEvento><xEvento>" + (tpEvento == "110110" ? "Carta de Correcao" : "Cancelamento") + "</xEvento><nSeqEvento>" + nSeq + "</nSeqEvento><dhRegEvento>" + dh + "</dhRegEvento>" +
                             (nProt != null ? "<nProt>" + nProt + "</nProt>" : "") + "</infEvento></retEvento>";
                if (cStat == "135")
                {
                    if (tpEvento == "110111") { nota.CStat = "101"; nota.XMotivo = "Cancelamento de NF-e homologado"; }
                    nota.Eventos.Add("<procEventoNFe versao=\"" + versao + "\">" + evento.OuterXml.Replace(" xmlns=\"" + NsNFe + "\"", "") + ret + "</procEventoNFe>");
                }
                retornos.Append(ret);
            }
            return "<retEnvEvento xmlns=\"" + NsNFe + "\" versao=\"" + versao + "\"><idLote>" + idLote + "</idLote><tpAmb>" + tpAmb + "</tpAmb><verAplic>" + VerAplic +
                   "</verAplic><cOrgao>" + cOrgao + "</cOrgao><cStat>128</cStat><xMotivo>Lote de Evento Processado</xMotivo>" + retornos + "</retEnvEvento>";
        }

        private string Inutilizacao(XmlElement msg)
        {
            string versao = msg.GetAttribute("versao");
            var inf = msg.ChildNodes.OfType<XmlElement>().First(e => e.LocalName == "infInut");
            string tpAmb = Txt(inf, "tpAmb"), cUF = Txt(inf, "cUF"), ano = Txt(inf, "ano"), cnpj = Txt(inf, "CNPJ"), mod = Txt(inf, "mod"), serie = Txt(inf, "serie");
            int ini = int.Parse(Txt(inf, "nNFIni")), fim = int.Parse(Txt(inf, "nNFFin"));
            string digVal, cStat, xMotivo, nProt = null;
            int erro = ConferirAssinatura(msg, out digVal);
            string serieChave = cnpj + "|" + mod + "|" + serie;
            if (erro != 0) { cStat = erro.ToString(); xMotivo = MotivoAssinatura(erro); }
            else if (inutilizadas.Any(t => t.Item1 == serieChave && t.Item2 <= fim && ini <= t.Item3)) { cStat = "256"; xMotivo = "Rejeição: Uma NF-e da faixa já está inutilizada na Base de dados da SEFAZ"; }
            else { cStat = "102"; xMotivo = "Inutilizacao de numero homologado"; nProt = NovoNumero(cUF); inutilizadas.Add(Tuple.Create(serieChave, ini, fim)); }
            return "<retInutNFe xmlns=\"" + NsNFe + "\" versao=\"" + versao + "\"><infInut><tpAmb>" + tpAmb + "</tpAmb><verAplic>" + VerAplic + "</verAplic><cStat>" + cStat +
                   "</cStat><xMotivo>" + xMotivo + "</xMotivo><cUF>" + cUF + "</cUF><ano>" + ano + "</ano><CNPJ>" + cnpj + "</CNPJ><mod>" + mod + "</mod><serie>" + serie +
                   "</serie><nNFIni>" + ini + "</nNFIni><nNFFin>" + fim + "</nNFFin><dhRecbto>" + Agora() + "</dhRecbto>" + (nProt != null ? "<nProt>" + nProt + "</nProt>" : "") + "</infInut></retInutNFe>";
        }

        private string ConsultaCadastro(XmlElement msg)
        {
            string versao = msg.GetAttribute("versao"), uf = Txt(msg, "UF"), cnpj = Txt(msg, "CNPJ"), ie = Txt(msg, "IE"), cpf = Txt(msg, "CPF");
            var achado = notas.Values.FirstOrDefault(n => n.UF == uf && ((cnpj != "" && n.CNPJ == cnpj) || (ie != "" && n.IE == ie)));
            string chaveConsulta = cnpj != "" ? "<CNPJ>" + cnpj + "</CNPJ>" : ie != "" ? "<IE>" + ie + "</IE>" : "<CPF>" + cpf + "</CPF>";
            string cab = "<retConsCad xmlns=\"" + NsNFe + "\" versao=\"" + versao + "\"><infCons><verAplic>" + VerAplic + "</verAplic>";
            string cUF = achado == null ? "" : CUFdaChave(achado.Chave);
            if (achado == null)
                return cab + "<cStat>259</cStat><xMotivo>Rejeição: CNPJ da consulta não cadastrado como contribuinte na UF</xMotivo><UF>" + uf + "</UF>" + chaveConsulta +
                       "<dhCons>" + Agora() + "</dhCons><cUF>" + UfParaCodigo(uf) + "</cUF></infCons></retConsCad>";
            return cab + "<cStat>111</cStat><xMotivo>Consulta cadastro com uma ocorrência</xMotivo><UF>" + uf + "</UF>" + chaveConsulta + "<dhCons>" + Agora() + "</dhCons><cUF>" + cUF +
                   "</cUF><infCad><IE>" + achado.IE + "</IE><CNPJ>" + achado.CNPJ + "</CNPJ><UF>" + uf + "</UF><cSit>1</cSit><indCredNFe>1</indCredNFe><indCredCTe>4</indCredCTe><xNome>" +
                   SecurityElement(achado.XNome) + "</xNome></infCad></infCons></retConsCad>";
        }

        private static string UfParaCodigo(string uf)
        {
            string[] ufs = { "RO11", "AC12", "AM13", "RR14", "PA15", "AP16", "TO17", "MA21", "PI22", "CE23", "RN24", "PB25", "PE26", "AL27", "SE28", "BA29", "MG31", "ES32", "RJ33", "SP35", "PR41", "SC42", "RS43", "MS50", "MT51", "GO52", "DF53" };
            return ufs.Where(u => u.StartsWith(uf ?? "-")).Select(u => u.Substring(2)).FirstOrDefault() ?? "";
        }
    }
}
