/*
 * Exchanges NFe requests with an integrator through two folders. Each public operation first
 * checks that both folders are configured. It wraps the request XML in a SOAP envelope,
 * Base64-encodes it and places it in an integrator message tagged with a timestamp identifier.
 * GravaXMLRequisicao writes that message into the input folder, and then CapturarRespostaXML polls
 * the output folder until a response with the same identifier appears. The response's Retorno is
 * split on '|', and its Base64 payload is decoded into the matching typed result. The
 * configuration and the production flag are set once in the constructor and drive folder paths,
 * method names and tpAmb.
 */
using System;
using System.Xml;
using System.Text;
using System.Collections.Generic;
using System.Linq;
using NFeManager.Integracao.Models;
using SAT.Api.Models.MFE;
using MFeIntegrador = SAT.Api.Models.MFE.Integrador;
using NFeManager.API;
using NFeManager.API.Models;
using System.Threading;
using NFeManager.API.Controllers;
using System.IO;
using NFeManager.Integracao.Commom;
using NFeManager.API.Models.XSD;


namespace NFeManager.Integracao.Controllers
{
	/// <summary>
	/// Each public call blocks the calling thread until a response file arrives or the timeout
	/// throws, so calls are synchronous.
	/// </summary>
	internal class MFeController_400
	{
		#region Configurações padrões para a integração


		/// <summary>
		/// True only when the configured tpAmb is exactly "1". It selects the integrator method
		/// names without the "H" prefix and writes tpAmb 1 into the requests.
		/// </summary>
		private bool _Producao { get; set; }
		/// <summary>
		/// Longest wait, in seconds, that CapturarRespostaXML allows for a matching response before
		/// it deletes the request and throws.
		/// </summary>
		private const double SEGUNDOSTIMEOUT = 15.0;
		/// <summary>
		/// Supplies the input and output folders, the temporary folder for diagnostic copies, and
		/// tpAmb.
		/// </summary>
		private NFeConfigModel _config { get; set; }


		//Pasta que será criado um backup com os arquivos que foram enviados para o integrador
		private const string PASTA_BACKUP = "Backup";

		/*
			Quando trabalhamos com o integrador:

			PastaInput: Ela será chamada de pasta de envio, pois é nela que vamos jogar os arquivos
			PastaOutput: Ela será chamada de pasta de recebimento, pois é nela que receberemos os arquivos (respostas)
		*/

		#endregion


		public MFeController_400 (NFeConfigModel config)
		{
			_config = config;
			// Any other value, including "2", empty or null, leaves the class in the
			// non-production mode.
			_Producao = _config.tpAmb == "1" ? true : false;

			// Folder creation errors are swallowed, so the constructor does not fail on a bad
			// path. Later writes to that path fail instead.
			CriaPastasSeNaoExiste();

			//Pequena pausa de 200 milisegundos
			Thread.Sleep(200);
		}

		#region StatusServico

		/// <summary>
		/// Asks for service status and returns cStat/xMotivo from retConsStatServ, or cStat "0"
		/// with a message when the integrator reports a failure.
		/// </summary>
		public NFeRetornoModel StatusServico(string UF)
		{
			NFeRetornoModel retorno = new NFeRetornoModel();

			// Every public operation starts with this same guard, because both folders are needed
			// to send and to receive.
			if (string.IsNullOrEmpty(_config.PastaInput) || string.IsNullOrEmpty(_config.PastaOutput))
			{
				retorno.cStat = "0";
				retorno.xMotivo = "Pasta Input OU Pasta Output não foram definidas";
				return retorno;
			}

			// The identifier is 18 digits with ten-thousandth-of-a-second resolution. It names the
			// request files and is how the response is matched, so two requests must not share it.
			var identificador = System.DateTime.Now.ToString("yyyyMMddHHmmssffff");

			var xml = GerarXML_StatusServico(identificador);

			// The request must be on disk before polling starts, since the response search looks
			// only for this identifier.
			GravaXMLRequisicao(xml, identificador);

			var resp = CapturarRespostaXML(identificador);

			// For example, a Retorno of "x|06000|y|msg|a|b|PHg+" gives field 1 "06000" and field 6
			// "PHg+", which is decoded. Fewer than seven fields on the success path make the
			// indexing throw.
			string[] respMetodo = resp.Retorno.Split(new char[] { '|' });

			// An error marker in field 0 takes the text of field 1 as the reason, and the other
			// fields are not read.
			if (respMetodo[0].Contains("Erro"))
			{
				retorno.xMotivo = "Erro da Execução do Comando - " + respMetodo[1];
				retorno.cStat = "0";
			}
			else if (respMetodo[1] != "06000")
			{
				retorno.cStat = "0";
				// Any status other than "06000" is reported with field 3 as the reason and cStat
				// "0".
				retorno.xMotivo = respMetodo[3];
			}
			else
			{
				string statusMotivo = "";
				try
				{
					// If field 6 is not valid Base64, its raw text is returned as the reason
					// instead.
					statusMotivo = Util.DecodeBase64(respMetodo[6]);
				}
				catch (Exception)
				{
					retorno.cStat = "0";
					retorno.xMotivo = respMetodo[6];
					return retorno;
				}

				XmlDocument statXml = new XmlDocument();
				statXml.LoadXml(statusMotivo);

				// local-name() matches the element whatever namespace or prefix the response uses.
				XmlNode xmlStatus = statXml.SelectSingleNode("//*[local-name()='retConsStatServ']");

				//Método que efetua a conversão, de XML (String) para Object
				API.Models.XSD4.TRetConsStatServ consRetorno = (API.Models.XSD4.TRetConsStatServ)XmlController.CreateObject(xmlStatus.OuterXml, new API.Models.XSD4.TRetConsStatServ());

				// The state's own cStat and xMotivo are passed through unchanged, with the raw
				// node kept in respXML.
				retorno.cStat = consRetorno.cStat;
				retorno.xMotivo = consRetorno.xMotivo;
				retorno.respXML = xmlStatus;
			}

			return retorno;
		}

		/// <summary>
		/// Builds the integrator message for the status query by hand, with the SOAP envelope
		/// written as literal text. Only tpAmb varies, and cUF and the version are fixed.
		/// </summary>
		private string GerarXML_StatusServico(string IdentificadorUnico)
		{
			List<Parametro> listaDeParametros = new List<Parametro>();

			// A new random session number is drawn for every request message.
			listaDeParametros.Add(new Parametro { Nome = "numeroSessao", Valor = Util.GerarNumeroAleatorio().ToString() });
			listaDeParametros.Add(new Parametro { Nome = "versaoDados", Valor = "4.00" });
			listaDeParametros.Add(new Parametro { Nome = "cUF", Valor = "23" });

			StringBuilder soapXml = new StringBuilder();

			soapXml.Append("<soap12:Envelope xmlns:soap12=\"http://www.w3.org/2003/05/soap-envelope\"><soap12:Header>");
			soapXml.Append("<nfeCabecMsg xmlns=\"http://www.portalfiscal.inf.br/nfe/wsdl/NFeStatusServico4\">");
			soapXml.Append("<cUF>23</cUF><versaoDados>4.00</versaoDados>");
			soapXml.Append("</nfeCabecMsg>");
			soapXml.Append("</soap12:Header>");
			soapXml.Append("<soap12:Body>");
			soapXml.Append("<nfeDadosMsg xmlns=\"http://www.portalfiscal.inf.br/nfe/wsdl/NFeStatusServico4\">");
			soapXml.Append("<consStatServ xmlns=\"http://www.portalfiscal.inf.br/nfe\" versao=\"4.00\">");
			soapXml.Append("<tpAmb>" + (_Producao ? "1" : "2") + "</tpAmb>");
			soapXml.Append("<cUF>23</cUF>");
			soapXml.Append("<xServ>STATUS</xServ>");
			soapXml.Append("</consStatServ>");
			soapXml.Append("</nfeDadosMsg>");
			soapXml.Append("</soap12:Body>");
			soapXml.Append("</soap12:Envelope>");

			// The SOAP envelope travels Base64-encoded in the "dados" parameter, just as in the
			// other message builders.
			listaDeParametros.Add(new Parametro { Nome = "dados", Valor = Util.EncodeBase64(soapXml.ToString()) });

			Metodo metodo = new Metodo();
			// The "H"-prefixed names are used whenever _Producao is false.
			metodo.Nome = _Producao ? "NfeStatusServico2Soap12" : "HNfeStatusServico2Soap12";
			metodo.Parametros = new Parametros();
			metodo.Parametros.Parametro = listaDeParametros;

			Componente componente = new Componente();

			componente.Nome = "NFCE";
			componente.Metodo = metodo;


			Identificador identificador = new Identificador();
			identificador.Valor = IdentificadorUnico;

			MFeIntegrador mfeIntegrador = new MFeIntegrador();
			mfeIntegrador.Identificador = identificador;
			mfeIntegrador.Componente = componente;

			// The serialized integrator message is the file content that GravaXMLRequisicao
			// writes.
			return XmlController.CreateXML(mfeIntegrador, true);//Serializar o obejto em XML
		}

		#endregion


		#region InutilizarFaixa

		/// <summary>
		/// Sends an inutilização request and reads cStat/xMotivo from the infInut part of
		/// retInutNFe.
		/// </summary>
		public NFeRetornoModel InutilizarFaixa(XmlNode Inutilizar)
		{
			NFeRetornoModel retorno = new NFeRetornoModel();
			if (string.IsNullOrEmpty(_config.PastaInput) || string.IsNullOrEmpty(_config.PastaOutput))
			{
				retorno.cStat = "0";
				retorno.xMotivo = "Pasta Input OU Pasta Output não foram definidas";
				return retorno;
			}

			// Diagnostic copy in the temporary folder. If it fails, only a console line is
			// written.
			CreateFileTemp(Inutilizar.OuterXml, "InutilizarFaixaReq");

			var identificador = System.DateTime.Now.ToString("yyyyMMddHHmmssffff");

			// The namespace name passed here is bound to the nfe prefix in the envelope and must
			// match the service being called.
			var xml = EnveloparSOAP(Inutilizar, "NFeInutilizacao4");

			string xmlEncapsulado = Util.EncodeBase64(xml);

			string metodoInutilizacao = _Producao ? "NfeInutilizacao2Soap12" : "HNfeInutilizacao2Soap12";

			var xmlBody = GerarXML_Generico(identificador, xmlEncapsulado, metodoInutilizacao
				, cUF: 23);

			GravaXMLRequisicao(xmlBody, identificador);

			var resp = CapturarRespostaXML(identificador);

			string[] respMetodo = resp.Retorno.Split(new char[] { '|' });

			if (respMetodo[0].Contains("Erro"))
			{
				retorno.xMotivo = "Erro da Execução do Comando - " + respMetodo[1];
				retorno.cStat = "0";
			}
			else if (respMetodo[1] != "06000")
			{
				retorno.cStat = "0";
				retorno.xMotivo = respMetodo[3];
			}
			else
			{
				string respostaRetorno = "";
				try
				{
					respostaRetorno = Util.DecodeBase64(respMetodo[6]);
				}
				catch (Exception)
				{
					retorno.cStat = "0";
					retorno.xMotivo = respMetodo[6];
					return retorno;
				}

				XmlDocument statXml = new XmlDocument();
				statXml.LoadXml(respostaRetorno);

				// A response without retInutNFe leaves xmlStatus null, and the next line then
				// throws.
				XmlNode xmlStatus = statXml.SelectSingleNode("//*[local-name()='retInutNFe']");
				CreateFileTemp(xmlStatus.OuterXml, "InutilizarFaixaResp");

				//Antes de Serializar o Objeto, eu percorro o XmlStatus
				//Caso não encontre os valores esperados (tpAmb = 1 ou tpAmb = 2), eu troco o conteudo pelo valor definido na configuração
				foreach (XmlNode node in xmlStatus.ChildNodes.Item(0))
				{
					// Only the children of the first child of retInutNFe are searched, and only
					// the first bad tpAmb is replaced. For example, an empty tpAmb with the config
					// at "2" becomes "2" before deserialization.
					if (node.Name == "tpAmb" && (node.InnerText != "1" && node.InnerText != "2"))
					{
						node.InnerText = _config.tpAmb;
						break;
					}
				}

				//Método que efetua a conversão, de XML (String) para Object
				API.Models.XSD4.TRetInutNFe consRetorno = (API.Models.XSD4.TRetInutNFe)XmlController.CreateObject(xmlStatus.OuterXml, new API.Models.XSD4.TRetInutNFe());

				// Unlike the other operations, status is read from infInut rather than from the
				// root of the response.
				retorno.cStat = consRetorno.infInut.cStat;
				retorno.xMotivo = consRetorno.infInut.xMotivo;
				retorno.respXML = xmlStatus;
			}

			return retorno;
		}
		#endregion

		#region EnviarNF
		/// <summary>
		/// Sends an authorization batch and returns cStat/xMotivo from retEnviNFe.
		/// </summary>
		public NFeRetornoModel EnviarNF(XmlNode Enviar)
		{
			NFeRetornoModel retorno = new NFeRetornoModel();

			if (string.IsNullOrEmpty(_config.PastaInput) || string.IsNullOrEmpty(_config.PastaOutput))
			{
				retorno.cStat = "0";
				retorno.xMotivo = "Pasta Input OU Pasta Output não foram definidas";
				return retorno;
			}

			CreateFileTemp(Enviar.OuterXml, "EnviarNFReq");

			var identificador = System.DateTime.Now.ToString("yyyyMMddHHmmssffff");

			var xml = EnveloparSOAP(Enviar, "NFeAutorizacao4");

			string xmlEncapsulado = Util.EncodeBase64(xml);

			//Dados da nota que acompanham a requisição
			API.Models.XSD4.TEnviNFe teste = (API.Models.XSD4.TEnviNFe)XmlController.CreateObject(Enviar.OuterXml, new API.Models.XSD4.TEnviNFe());

			// The key, number, date and value sent as extra integrator parameters come from the
			// first NFe of the batch only.
			string chaveAcesso = teste.NFe.FirstOrDefault().infNFe.Id.SomenteNumeros();
			string numeroNF = teste.NFe.FirstOrDefault().infNFe.ide.nNF;
			// Convert.ToDateTime parses dhEmi with the current culture, and an offset in it is
			// shifted to local time. The result is formatted as, for example, "20190102030405".
			string DataHoraNF = Convert.ToDateTime(teste.NFe.FirstOrDefault().infNFe.ide.dhEmi).ToString("yyyyMMddHHmmss");
			string ValorNF = teste.NFe.FirstOrDefault().infNFe.total.ICMSTot.vNF;

			// This path uses its own builder because the authorization method needs three
			// parameters beyond the generic four.
			var xmlBody = GerarXML_EnviarNF(identificador, xmlEncapsulado
					, chaveAcesso
					, numeroNF
					, DataHoraNF
					, ValorNF
					, cUF: 23);

			GravaXMLRequisicao(xmlBody, identificador);

			var resp = CapturarRespostaXML(identificador);

			string[] respMetodo = resp.Retorno.Split(new char[] { '|' });

			if (respMetodo[0].Contains("Erro"))
			{
				retorno.xMotivo = "Erro da Execução do Comando - " + respMetodo[1];
				retorno.cStat = "0";
			}
			else if (respMetodo[1] != "06000")
			{
				retorno.cStat = "0";
				retorno.xMotivo = respMetodo[3];
			}
			else
			{
				string respostaEnvio = "";
				try
				{
					respostaEnvio = Util.DecodeBase64(respMetodo[6]);
				}
				catch (Exception)
				{
					retorno.cStat = "0";
					retorno.xMotivo = respMetodo[6];
					return retorno;
				}

				XmlDocument enviarXml = new XmlDocument();
				enviarXml.LoadXml(respostaEnvio);

				XmlNode xmlStatus = enviarXml.SelectSingleNode("//*[local-name()='retEnviNFe']");
				API.Models.XSD4.TRetEnviNFe consRetorno = (API.Models.XSD4.TRetEnviNFe)XmlController.CreateObject(xmlStatus.OuterXml, new API.Models.XSD4.TRetEnviNFe());

				// The response copy is saved only after deserialization succeeds.
				CreateFileTemp(xmlStatus.OuterXml, "EnviarNFResp");

				retorno.cStat = consRetorno.cStat;
				retorno.xMotivo = consRetorno.xMotivo;
				retorno.respXML = xmlStatus;
			}

			return retorno;
		}


		/// <summary>
		/// Same message layout as GerarXML_Generico, plus the number, emission date-time and total
		/// of the note as separate parameters.
		/// </summary>
		private string GerarXML_EnviarNF(
			string IdenfificadorUnico,
			string XMLEncapsulado,
			string ChaveAcesso,
			string NumeroNF,
			string DataHoraNF,
			string ValorNF,
			string VersaoXML = "4.00",
			int cUF = 23)
		{
			List<Parametro> listaDeParametros = new List<Parametro>();

			listaDeParametros.Add(new Parametro { Nome = "numeroSessao", Valor = Util.GerarNumeroAleatorio().ToString() });
			listaDeParametros.Add(new Parametro { Nome = "versaoDados", Valor = VersaoXML });
			listaDeParametros.Add(new Parametro { Nome = "cUF", Valor = cUF.ToString() });
			listaDeParametros.Add(new Parametro { Nome = "dados", Valor = XMLEncapsulado });
			listaDeParametros.Add(new Parametro { Nome = "NumeroNFCe", Valor = NumeroNF });
			listaDeParametros.Add(new Parametro { Nome = "DataHoraNFCeGerado", Valor = DataHoraNF });
			listaDeParametros.Add(new Parametro { Nome = "ValorNFCe", Valor = ValorNF });

			Metodo metodo = new Metodo();
			metodo.Nome = _Producao ? "NfeAutorizacaoLote12" : "HNfeAutorizacaoLote12";
			metodo.Parametros = new Parametros();
			metodo.Parametros.Parametro = listaDeParametros;

			Componente componente = new Componente();

			componente.Nome = "NFCE";
			componente.Metodo = metodo;


			Identificador identificador = new Identificador();
			identificador.Valor = IdenfificadorUnico;

			MFeIntegrador mfeIntegrador = new MFeIntegrador();
			mfeIntegrador.Identificador = identificador;
			mfeIntegrador.Componente = componente;

			return XmlController.CreateXML(mfeIntegrador, true);//Serializar o obejto em XML
		}
		#endregion

		#region ConsultarRecibo

		/// <summary>
		/// Queries the processing result of a receipt number and returns the cStat/xMotivo of
		/// retConsReciNFe.
		/// </summary>
		public NFeRetornoModel ConsultarRecibo(string NumeroRecibo)
		{
			NFeRetornoModel retorno = new NFeRetornoModel();

			if (string.IsNullOrEmpty(_config.PastaInput) || string.IsNullOrEmpty(_config.PastaOutput))
			{
				retorno.cStat = "0";
				retorno.xMotivo = "Pasta Input OU Pasta Output não foram definidas";
				return retorno;
			}

			var identificador = System.DateTime.Now.ToString("yyyyMMddHHmmssffff");

			var consNFe = new API.Models.XSD4.TConsReciNFe()
			{
				versao = "4.00",
				nRec = NumeroRecibo,
				tpAmb = _Producao ? API.Models.XSD4.TAmb.Item1 : API.Models.XSD4.TAmb.Item2 //Producao false = 2 , diferente disso é  1
			};

			// The request object is serialized to an XML document and then enveloped.
			// EnveloparSOAP removes that document's XML declaration before embedding it.
			var xml = EnveloparSOAP(XmlController.CreateXmlDoc(consNFe, true), "NFeRetAutorizacao4");

			string xmlEncapsulado = Util.EncodeBase64(xml);


			string metodoConsultaRecibo = _Producao ? "NfeRetAutorizacaoLote12" : "HNfeRetAutorizacaoLote12";

			var xmlBody = GerarXML_Generico(identificador, xmlEncapsulado, metodoConsultaRecibo
				, cUF: 23);


			GravaXMLRequisicao(xmlBody, identificador);

			var resp = CapturarRespostaXML(identificador);

			string[] respMetodo = resp.Retorno.Split(new char[] { '|' });

			if (respMetodo[0].Contains("Erro"))
			{
				retorno.xMotivo = "Erro da Execução do Comando - " + respMetodo[1];
				retorno.cStat = "0";
			}
			else if (respMetodo[1] != "06000")
			{
				retorno.cStat = "0";
				retorno.xMotivo = respMetodo[3];
			}
			else
			{
				string respostaRecibo = "";
				try
				{
					respostaRecibo = Util.DecodeBase64(respMetodo[6]);
				}
				catch (Exception)
				{
					retorno.cStat = "0";
					retorno.xMotivo = respMetodo[6];
					return retorno;
				}

				XmlDocument statXml = new XmlDocument();
				statXml.LoadXml(respostaRecibo);

				XmlNode xmlStatus = statXml.SelectSingleNode("//*[local-name()='retConsReciNFe']");

				API.Models.XSD4.TRetConsReciNFe consRetorno = (API.Models.XSD4.TRetConsReciNFe)XmlController.CreateObject(xmlStatus.OuterXml, new API.Models.XSD4.TRetConsReciNFe());

				retorno.cStat = consRetorno.cStat;
				retorno.xMotivo = consRetorno.xMotivo;
				retorno.respXML = xmlStatus;
			}

			return retorno;
		}
		#endregion

		#region ConsultarChave

		/// <summary>
		/// Queries a note by access key and, when the note is found, also fills in its protocol
		/// number, receipt time, key and digest value.
		/// </summary>
		public NFeRetornoModelNota ConsultarChave(string ChaveAcesso)
		{
			NFeRetornoModelNota retorno = new NFeRetornoModelNota();

			if (string.IsNullOrEmpty(_config.PastaInput) || string.IsNullOrEmpty(_config.PastaOutput))
			{
				retorno.cStat = "0";
				retorno.xMotivo = "Pasta Input OU Pasta Output não foram definidas";
				return retorno;
			}

			var identificador = System.DateTime.Now.ToString("yyyyMMddHHmmssffff");

			var consNFe = new API.Models.XSD4.TConsSitNFe()
			{
				versao = API.Models.XSD4.TVerConsSitNFe.Item400, //Fixo
				xServ = API.Models.XSD4.TConsSitNFeXServ.CONSULTAR,  //Fixo
				chNFe = ChaveAcesso,
				tpAmb = _Producao ? API.Models.XSD4.TAmb.Item1 : API.Models.XSD4.TAmb.Item2 //Producao false = 2 , diferente disso é  1
			};

			// The serialized request is kept as a document so it can be both saved as a diagnostic
			// copy and enveloped.
			var xmldoc = XmlController.CreateXmlDoc(consNFe, true);

			CreateFileTemp(xmldoc.OuterXml, "ConsultarChaveReq");

			var xml = EnveloparSOAP(xmldoc, "NFeConsultaProtocolo4");

			string xmlEncapsulado = Util.EncodeBase64(xml);


			string metodoConsultaChave = _Producao ? "NfeConsulta2Soap12" : "HNfeConsulta2Soap12";

			var xmlBody = GerarXML_Generico(identificador, xmlEncapsulado, metodoConsultaChave
				, cUF: 23);


			GravaXMLRequisicao(xmlBody, identificador);

			var resp = CapturarRespostaXML(identificador);

			string[] respMetodo = resp.Retorno.Split(new char[] { '|' });

			if (respMetodo[0].Contains("Erro"))
			{
				retorno.xMotivo = "Erro da Execução do Comando - " + respMetodo[1];
				retorno.cStat = "0";
			}
			else if (respMetodo[1] != "06000")
			{
				retorno.cStat = "0";
				retorno.xMotivo = respMetodo[3];
			}
			else
			{
				string respostaNota = "";
				try
				{
					respostaNota = Util.DecodeBase64(respMetodo[6]);
				}
				catch (Exception)
				{
					retorno.cStat = "0";
					retorno.xMotivo = respMetodo[6];
					return retorno;
				}

				XmlDocument statXml = new XmlDocument();
				statXml.LoadXml(respostaNota);

				XmlNode xmlStatus = statXml.SelectSingleNode("//*[local-name()='retConsSitNFe']");

				CreateFileTemp(xmlStatus.OuterXml, "ConsultarChaveResp");

				API.Models.XSD4.TRetConsSitNFe consRetorno = (API.Models.XSD4.TRetConsSitNFe)XmlController.CreateObject(xmlStatus.OuterXml, new API.Models.XSD4.TRetConsSitNFe());

				retorno.cStat = consRetorno.cStat;
				retorno.xMotivo = consRetorno.xMotivo;
				retorno.respXML = xmlStatus;

				// Protocol fields are copied only when xMotivo has no "Rejei" text and cStat is
				// not "226". Otherwise they keep their default values.
				if (!consRetorno.xMotivo.Contains("Rejei") && consRetorno.cStat != "226")
				{
					retorno.nProtNFe = consRetorno.protNFe.infProt.nProt;
					retorno.dhReciboNFe = consRetorno.protNFe.infProt.dhRecbto;
					retorno.chNFe = consRetorno.protNFe.infProt.chNFe;
					retorno.DigestValue = consRetorno.protNFe.infProt.digVal;
				}
			}

			return retorno;
		}
		#endregion

		#region RegistrarEvento
		/// <summary>
		/// Sends an event and returns the cStat/xMotivo of retEnvEvento. The instance is an
		/// NFeRetornoModelNota exposed through the base type.
		/// </summary>
		public NFeRetornoModel RegistrarEvento(XmlNode evento)
		{
			NFeRetornoModel retorno = new NFeRetornoModelNota();

			if (string.IsNullOrEmpty(_config.PastaInput) || string.IsNullOrEmpty(_config.PastaOutput))
			{
				retorno.cStat = "0";
				retorno.xMotivo = "Pasta Input OU Pasta Output não foram definidas";
				return retorno;
			}

			CreateFileTemp(evento.OuterXml, "RegistrarEventoReq");

			var identificador = System.DateTime.Now.ToString("yyyyMMddHHmmssffff");

			var xml = EnveloparSOAP(evento, "NFeRecepcaoEvento4");

			string xmlEncapsulado = Util.EncodeBase64(xml);

			string metodoEvento = _Producao ? "RecepcaoEvento" : "HRecepcaoEvento";

			var xmlBody = GerarXML_Generico(identificador, xmlEncapsulado, metodoEvento
				, cUF: 23);


			GravaXMLRequisicao(xmlBody, identificador);

			var resp = CapturarRespostaXML(identificador);

			string[] respMetodo = resp.Retorno.Split(new char[] { '|' });

			if (respMetodo[0].Contains("Erro"))
			{
				retorno.cStat = "0";
				retorno.xMotivo = "Erro da Execução do Comando - " + respMetodo[1];
			}
			else if (respMetodo[1] != "06000")
			{
				retorno.cStat = "0";
				retorno.xMotivo = respMetodo[3];
			}
			else
			{
				string respostaEvento = "";
				try
				{
					respostaEvento = Util.DecodeBase64(respMetodo[6]);
				}
				catch (Exception)
				{
					retorno.cStat = "0";
					retorno.xMotivo = respMetodo[6];
					return retorno;
				}
				XmlDocument statXml = new XmlDocument();
				statXml.LoadXml(respostaEvento);

				XmlNode xmlStatus = statXml.SelectSingleNode("//*[local-name()='retEnvEvento']");
				// The response copy is saved before deserialization, so it exists even if
				// conversion fails.
				CreateFileTemp(xmlStatus.OuterXml, "RegistrarEventoResp");
				API.Models.XSD4.TRetEnvEvento consRetorno = (API.Models.XSD4.TRetEnvEvento)XmlController.CreateObject(xmlStatus.OuterXml, new API.Models.XSD4.TRetEnvEvento());

				retorno.cStat = consRetorno.cStat;
				retorno.xMotivo = consRetorno.xMotivo;
				retorno.respXML = xmlStatus;
			}

			return retorno;
		}
		#endregion
		/// <summary>
		/// Builds the integrator message that the inutilização, receipt, key and event calls share.
		/// It carries the four standard parameters and the caller's method name.
		/// </summary>
		private string GerarXML_Generico(string IdentificadorUnico, string XMLEncapsulado, string NomeMetodo
			, string VersaoXML = "4.00"
			, int cUF = 23)
		{
			List<Parametro> listaDeParametros = new List<Parametro>();

			listaDeParametros.Add(new Parametro { Nome = "numeroSessao", Valor = Util.GerarNumeroAleatorio().ToString() });
			listaDeParametros.Add(new Parametro { Nome = "versaoDados", Valor = VersaoXML });
			listaDeParametros.Add(new Parametro { Nome = "cUF", Valor = cUF.ToString() });
			listaDeParametros.Add(new Parametro { Nome = "dados", Valor = XMLEncapsulado });

			Metodo metodo = new Metodo();
			metodo.Nome = NomeMetodo;
			metodo.Parametros = new Parametros();
			metodo.Parametros.Parametro = listaDeParametros;

			Componente componente = new Componente();

			componente.Nome = "NFCE";
			componente.Metodo = metodo;


			Identificador identificador = new Identificador();
			identificador.Valor = IdentificadorUnico;

			MFeIntegrador mfeIntegrador = new MFeIntegrador();
			mfeIntegrador.Identificador = identificador;
			mfeIntegrador.Componente = componente;

			return XmlController.CreateXML(mfeIntegrador, true);//Serializar o obejto em XML
		}

		/// <summary>
		/// Creates the input and output folders, each with a Backup subfolder. Each step has its
		/// own try, so one failure does not skip the rest.
		/// </summary>
		private void CriaPastasSeNaoExiste()
		{
			//Criar Pasta que vão receber os arquivos
			try
			{
				if (!Directory.Exists(_config.PastaInput)) Directory.CreateDirectory(_config.PastaInput);
			}
			catch (Exception) { }

			try
			{
				if (!Directory.Exists(Path.Combine(_config.PastaInput, PASTA_BACKUP))) Directory.CreateDirectory(Path.Combine(_config.PastaInput, PASTA_BACKUP));
			}
			catch (Exception) { }

			try
			{
				if (!Directory.Exists(_config.PastaOutput)) Directory.CreateDirectory(_config.PastaOutput);
			}
			catch (Exception) { }

			try
			{
				if (!Directory.Exists(Path.Combine(_config.PastaOutput, PASTA_BACKUP))) Directory.CreateDirectory(Path.Combine(_config.PastaOutput, PASTA_BACKUP));
			}
			catch (Exception) { }
		}
		/// <summary>
		/// Writes the request to a .tmp file, copies it into the input Backup folder, then renames
		/// it to .xml. The .xml name therefore appears only once the content is complete.
		/// </summary>
		private void GravaXMLRequisicao(string ConteudoArquivo, string Identificador)
		{
			//Criando o caminho completo onde será criado o arquivo temporario
			var arqTemp = $"{Identificador}.tmp";
			var caminhoCompletoArqTemp = Path.Combine(_config.PastaInput, arqTemp);

			//Criar o caminho do backup dentro da pasta de envio
			var caminhoCompletoCopia = Path.Combine(_config.PastaInput, PASTA_BACKUP, Identificador + ".xml");

			// The writer opens in append mode, so an existing .tmp with the same identifier would
			// receive the content appended to it.
			StreamWriter myWritter = new StreamWriter(caminhoCompletoArqTemp, true, Encoding.GetEncoding("UTF-8"));
			myWritter.Write(ConteudoArquivo);
			myWritter.Flush();
			myWritter.Dispose();
			myWritter.Close();


			//Efetua uma cópia para a pasta de backup dentro da pasta de envio
			File.Copy(caminhoCompletoArqTemp, caminhoCompletoCopia);

			//Renomeando o arquivo de TMP para XML, deixando-o pronto a ser lido
			var nomeXML = $"{Identificador}.xml";
			var caminhoarqXML = Path.Combine(_config.PastaInput, nomeXML);
			File.Move(caminhoCompletoArqTemp, caminhoarqXML);
		}

		/// <summary>
		/// Scans every .xml at the top of the output folder and deserializes each one. It returns
		/// the Resposta of the first file whose identifier matches.
		/// </summary>
		private Resposta LerXMLResposta(string LocalArquivo, string Identificador)
		{
			//Captura todos os arquivos XML contidos na pasta LocalArquivo
			DirectoryInfo Pasta = new DirectoryInfo(LocalArquivo);
			FileInfo[] ArrayDeArquivos = Pasta.GetFiles("*.xml", SearchOption.TopDirectoryOnly);
			foreach (FileInfo arq in ArrayDeArquivos)
			{
				// A file still held by the integrator, or already gone, is skipped after a short
				// pause and looked at again on the next scan, so a partly written response is never parsed.
				if (IsFileLocked(arq)) { Thread.Sleep(200); continue; }

				XmlDocument xmlRetorno = new XmlDocument();
				xmlRetorno.Load(arq.FullName);//Caminho Completo

				MFeIntegrador objRetorno = (MFeIntegrador)XmlController.CreateObject(xmlRetorno.OuterXml, new MFeIntegrador());

				// Files with no identifier or another identifier are left in place for other
				// requests.
				if (objRetorno.Identificador != null && objRetorno.Identificador.Valor == Identificador)
				{
					// Moving the matched file into the output Backup folder stops later scans from
					// reading the same response again.
					arq.MoveTo(Path.Combine(_config.PastaOutput, PASTA_BACKUP, arq.Name));
					return objRetorno.Resposta;
				}
			}

			// An empty Resposta means nothing matched yet, and the caller keeps polling.
			return new Resposta();
		}

		/// <summary>
		/// Treats a file as locked when it cannot be opened for exclusive reading. Any IOException
		/// counts, and other exceptions propagate.
		/// </summary>
		private bool IsFileLocked(FileInfo file)
		{
			FileStream stream = null;

			try
			{
				stream = file.Open(FileMode.Open, FileAccess.Read, FileShare.None);
			}
			catch (IOException)
			{
				return true;
			}
			finally
			{
				if (stream != null)
					stream.Close();
			}

			//file is not locked
			return false;
		}

		/// <summary>
		/// Polls the output folder until a response has Retorno, IdPagamento or IdFila set. Between
		/// scans it pauses only when a file is locked.
		/// </summary>
		private Resposta CapturarRespostaXML(string Identificador)
		{
			bool continua = false;

			Resposta objResposta = new Resposta();

			var timer = DateTime.Now;

			while (!continua || DateTime.Now > timer.AddSeconds(SEGUNDOSTIMEOUT))
			{
				// Once 15 seconds have passed, the pending request is deleted so it is not
				// processed later. The TimeoutException is not caught by the public methods, so it
				// propagates to their callers.
				if (DateTime.Now > timer.AddSeconds(SEGUNDOSTIMEOUT))
				{
					//Excluir o arquivo XML enviado, para não ficar esperando e processar isso mais tarde
					File.Delete(Path.Combine(_config.PastaInput, Identificador + ".xml"));
					throw new TimeoutException("Tempo Excedido, verifique se o Integrador está ativo");
				}

				objResposta = LerXMLResposta(_config.PastaOutput, Identificador);
				if (!string.IsNullOrEmpty(objResposta.Retorno) || !string.IsNullOrEmpty(objResposta.IdPagamento) | !string.IsNullOrEmpty(objResposta.IdFila))
					continua = true;
			}

			return objResposta;
		}

		/// <summary>
		/// Wraps the node in a SOAP 1.2 body whose nfe prefix is bound to the given service
		/// namespace. The passed node is modified in place.
		/// </summary>
		private string EnveloparSOAP(XmlNode XMLBody, string wsdl)
		{
			StringBuilder xmlString = new StringBuilder();

			xmlString.Append("<soap:Envelope xmlns:soap=\"http://www.w3.org/2003/05/soap-envelope\" xmlns:nfe=\"http://www.portalfiscal.inf.br/nfe/wsdl/" + wsdl + "\">");
			xmlString.Append("<soap:Header/>");
			xmlString.Append("<soap:Body>");
			xmlString.Append("<nfe:nfeDadosMsg>");
			// An XML declaration would be invalid inside the body. Only document nodes have one,
			// such as those passed by ConsultarRecibo and ConsultarChave.
			foreach (XmlNode item in XMLBody)
				if (item.NodeType == XmlNodeType.XmlDeclaration)
					XMLBody.RemoveChild(item);

			xmlString.Append(XMLBody.OuterXml);
			xmlString.Append("</nfe:nfeDadosMsg>");
			xmlString.Append("</soap:Body>");
			xmlString.Append("</soap:Envelope>");

			return xmlString.ToString();
		}

		/// <summary>
		/// Saves a diagnostic copy in PathFolderTemp. Any failure is reduced to a console message
		/// so it never aborts the request.
		/// </summary>
		private void CreateFileTemp(string Content, string FileName)
		{
			try
			{
				XmlController.CreateXmlFile(Content, _config.PathFolderTemp, FileName, true);
			}
			catch (Exception)
			{
				Console.WriteLine("Pasta temporária para a criação do XML de requisição, não encontrado");
			}
		}
	}
}
