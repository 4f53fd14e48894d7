/*
 * Builds the query string for an NFC-e QR code and picks the state consultation address it is
 * appended to. The constructor stores the note fields and fixes the version at "100". getURL
 * builds the parameter string twice: once for the visible part, and once inside GetHashQRCode,
 * where the security code CSC is appended before hashing, so CSC itself never appears in the
 * output. GetUrlByUF is static and does not use the instance fields.
 */
using System;
using System.Security.Cryptography;
using System.Text;

namespace Mireria.ApiFiscal
{

	/// <remarks>Host e gerador da URL do QrCode</remarks>
	public class URLCreator
	{
		private string chave;
		private string versao;
		private string tpAmb;
		private string cDest;
		private string dhEmi;
		private string vNF;
		private string vICMS;
		private string digVal;
		private string cIdToken;
		private string CSC;

		/// <summary>
		///  Criador da URL do QRCode
		/// </summary>
		/// <param name="chave">Chave NF-e</param>
		/// <param name="tpAmb">Versão ambiente NF-E</param>
		/// <param name="cDest">Destinatário NF-E</param>
		/// <param name="dhEmi">Digest data/hora emissão NF-E</param>
		/// <param name="vNF">Valor total NF-E</param>
		/// <param name="vICMS">Valor total ICMS NF-E</param>
		/// <param name="digVal">digest value NF-E</param>
		/// <param name="cIdToken">Token ID</param>
		/// <param name="CSC">Código de segurança</param>
		public URLCreator(string chave, string tpAmb, string cDest, string dhEmi, string vNF, string vICMS, string digVal, string cIdToken, string CSC)
		{
			this.chave = chave;
			this.versao = "100";
			this.tpAmb = tpAmb;
			this.cDest = cDest;
			this.dhEmi = dhEmi;
			this.vNF = vNF;
			this.vICMS = vICMS;
			this.digVal = digVal;
			this.cIdToken = cIdToken;
			this.CSC = CSC;
		}
		/// <summary>
		/// Leaves every field null, and getURL still runs: ToHexa returns an empty string for null,
		/// and string.Format writes null arguments as empty text.
		/// </summary>
		public URLCreator()
		{
		}

		public string getURL()
		{
			string param = this.getParams();

			param += "&cHashQRCode=" + this.GetHashQRCode();

			return param;
		}

		private string getParams()
		{
			// cDest is optional: when it is null or empty, the "cDest={3}&" piece is left out and
			// argument 3 is ignored. dhEmi and digVal go in as lowercase hex of their characters.
			string param = string.Format("chNFe={0}&nVersao={1}&tpAmb={2}&"
								+ (string.IsNullOrEmpty(this.cDest) ? "" : "cDest={3}&")
								+ "dhEmi={4}&vNF={5}&vICMS={6}&digVal={7}&cIdToken={8}",
								this.chave,
								this.versao,
								this.tpAmb,
								this.cDest,
								this.ToHexa(this.dhEmi).ToLower(),
								this.vNF,
								this.vICMS,
								this.ToHexa(this.digVal).ToLower(),
								this.cIdToken);
			return param;
		}

		private string GetHashQRCode()
		{
			// The hash covers the same parameter string followed directly by CSC, with no
			// separator between them.
			string param = this.getParams() + this.CSC;

			string ret = this.GetSHA1(param);

			// SHA-1 gives 20 bytes, which become 40 uppercase hex characters, so this keeps the
			// whole digest.
			return ret.Substring(0, 40);
		}

		/// <summary>
		/// Writes each character's code in uppercase hex without padding and joins the results; for
		/// example "20" is codes 50 and 48 and becomes "3230". Null gives an empty string.
		/// </summary>
		private string ToHexa(string entrada)
		{
			string saida = "";

			if (entrada == null)
				return saida;

			char[] valores = entrada.ToCharArray();

			foreach (char letra in valores)
			{
				int value = Convert.ToInt32(letra);
				string hexOutput = string.Format("{0:X}", value);
				saida += hexOutput;
			}
			return saida;
		}

		public string GetSHA1(string text)
		{
			byte[] buffer = Encoding.UTF8.GetBytes(text);

			SHA1CryptoServiceProvider cryptoTransformSHA1 =
				   new SHA1CryptoServiceProvider();

			// BitConverter.ToString gives pairs such as "A1-0F"; removing the dashes leaves a
			// plain hex string.
			string hash = BitConverter.ToString(
				   cryptoTransformSHA1.ComputeHash(buffer)).Replace("-", "");

			return hash;
		}

		/// <summary>
		/// Maps the numeric state code to its NFC-e consultation address. versaoImpressao and tpAmb
		/// (2 meaning homologation) change the result only for some states, and any code not listed
		/// falls to the default case.
		/// </summary>
		public static string GetUrlByUF(int cUf, bool versaoImpressao, int tpAmb)
		{
			switch (cUf)
			{
				case 11:
					return "http://www.nfce.sefin.ro.gov.br/consultanfce/consulta.jsp?";
				case 12:
					return "http://www.sefaznet.ac.gov.br/nfe?";
				case 13:
					return "http://sistemas.sefaz.am.gov.br/nfceweb/consultarNFCe.jsp?";
				case 21:
					return "http://www.nfce.sefaz.ma.gov.br/portal/consultarNFCe.jsp?";
				case 22:
					return "http://webas.sefaz.pi.gov.br/nfceweb/consultarNFCe.jsf?";
				case 24:
					return "http://nfce.set.rn.gov.br/consultarNFCe.aspx?";
				case 25:
					// For this state, tpAmb selects the homologation address in both branches;
					// versaoImpressao changes only the production address.
					if (versaoImpressao)
					{
						if (tpAmb.ToString() == "2")
						{
							return "http://www.receita.pb.gov.br/nfcehom?";
						}
						else
						{
							return "www.receita.pb.gov.br/nfce?";
						}
					}
					else
					{
						if (tpAmb.ToString() == "2")
						{
							return "http://www.receita.pb.gov.br/nfcehom?";
						}
						else
						{
							return "http://www.receita.pb.gov.br/nfce?";
						}
					}
				case 26:
					if (tpAmb.ToString() == "2")
					{
						return "http://nfcehomolog.sefaz.pe.gov.br/nfce-web/consultarNFCe?";
					}
					else
					{
						return "http://nfce.sefaz.pe.gov.br/nfce-web/consultarNFCe?";
					}
				case 27:
					if (versaoImpressao)
					{
						return "http://nfce.sefaz.al.gov.br/consultaNFCe.htm";
					}
					else
					{
						return "http://nfce.sefaz.al.gov.br/QRCode/consultarNFCe.jsp?";
					}
				case 28:
					return "http://www.nfce.se.gov.br/portal/consultarNFCe.jsp?";
				case 29:
					if (tpAmb.ToString() == "2")
					{
						if (versaoImpressao)
							return "http://hnfe.sefaz.ba.gov.br/servicos/nfce/default.aspx";

						return "http://hnfe.sefaz.ba.gov.br/servicos/nfce/modulos/geral/NFCEC_consulta_chave_acesso.aspx?";
					}
					else
					{
						if (versaoImpressao)
							return "nfe.sefaz.ba.gov.br/servicos/nfce/default.aspx";

						return "http://nfe.sefaz.ba.gov.br/servicos/nfce/modulos/geral/NFCEC_consulta_chave_acesso.aspx?";
					}
				case 35:
					return "https://www.nfce.fazenda.sp.gov.br/NFCeConsultaPublica/Paginas/ConsultaQRCode.aspx?";
				case 51:
					return "http://www.sefaz.mt.gov.br/nfce/consultanfce?";
				case 33:
					return "http://www4.fazenda.rj.gov.br/consultaNFCe/QRCode?";
				default:
					return "https://www.sefaz.rs.gov.br/NFCE/NFCE-COM.aspx?";
			}

		}
	}

}
