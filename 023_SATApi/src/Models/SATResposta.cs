using System;
using System.Collections.Generic;

using SAT.Api.Controller;
using SAT.Api.Models.XSD;

namespace SAT.Api.Models
{
    /// <summary>
    /// Internal holder for a raw SEFAZ reply and the moment it happened. In it, Mensagem holds
    /// either the SEFAZ reply or the exception text, depending on Sucesso.
    /// </summary>
    internal class SATSefaz
    {
        /// <summary>
        /// Indica se o Status da Resposta o Sucesso ou Erro da Operação
        /// </summary>
        public bool Sucesso { get; set; }

        /// <summary>
        /// Caso [Sucesso=TRUE] Esse campo contêm a resposta da SEFAZ
        /// Caso [Sucesso=FALSE] Esse campo contêm a Exceção da Function/Metodo
        /// </summary>
        public string MensagemSEFAZ { get; set; }

        public DateTime DataHoraEvento { get; set; }
    }

    /// <summary>
    /// One response type serves every operation. Any section may be null, so check Sucesso before
    /// reading Mensagem as a SEFAZ reply.
    /// </summary>
    public class SATResposta
    {
        /// <summary>
        /// Indica se o Status da Resposta o Sucesso ou Erro da Operação
        /// </summary>
        public bool Sucesso { get; set; }

        /// <summary>
        /// Caso [Sucesso=TRUE] Esse campo contêm a resposta da SEFAZ
        /// Caso [Sucesso=FALSE] Esse campo contêm a Exceção da Function/Metodo
        /// </summary>
        public string Mensagem { get; set; }
        
        /// <summary>
        /// Status Operacional do SAT
        /// </summary>
        public SATResposta_StatusOperacional Status_Operacional { get; set; }

        /// <summary>
        /// Resposta das Vendas
        /// </summary>
        public SATResposta_Vendas Venda { get; set; }

        /// <summary>
        /// Resposta do Cancelamento da Venda
        /// </summary>
        public SATResposta_Cancelamento Cancelamento { get; set; }

        /// <summary>
        /// Resposta da Extração dos LOGs
        /// </summary>
        public SATResposta_ExtracaoLogs ExtracaoLogs { get; set; }

        /// <summary>
        /// Tipo de SAT
        /// </summary>
        public Enum_SAT_TipoSAT TipoSat { get; set; }

        /// <summary>
        /// Resposta do teste fim a fim
        /// </summary>
        public SATResposta_Vendas TesteFimAFim { get; set; }
    } //SATResposta

    /// <summary>
    /// All status values stay as text. None of them is parsed to a number or date here.
    /// </summary>
    public class SATResposta_StatusOperacional
    {
        public string NumeroSerie { get; set; }            //&9 - Número de série do SAT
        public string TipoLan { get; set; }                //&9 - Tipo da configuração de rede corrente para uso do SAT

        public string LanIP { get; set; }                  //&9 - IP do SAT na rede corrente, se disponível
        public string LanMAC { get; set; }                 //&9 - endereço MAC do SAT
        public string LanMask { get; set; }                //&9 - Máscara de rede do SAT
        public string LanGateway { get; set; }             //&9 - IP do roteador que o SAT está utilizando
        public string LanDNS1 { get; set; }                //&9 - IP do DNS primário que o SAT está utilizando
        public string LanDNS2 { get; set; }                //&9 - IP do DNS secundário que o SAT está utilizando
        public string StatusLan { get; set; }              //&9 - Situação do Link
        public string NivelBateria { get; set; }           //&9 - Nível de carga da bateria do SAT, se disponível
        public string MemoriaTrabalhoTotal { get; set; }   //&9 - Total de memória de trabalho disponível no SAT
        public string MemoriaTrabalhoUsada { get; set; }   //&9 - Total de memória de trabalho usada pelo SAT
        public string DataHoraAtual { get; set; }          //&8 - Data e hora atual no SAT
        public string VersaoSoftwareBasico { get; set; }   //&9 - Versão do software básico
        public string VersaoLayout { get; set; }           //&8 - Layout utilizado no manual de integração fiscal
        public string UltimoCFeSat { get; set; }           //&6 - Número do último cupom emitido pelo SAT
        public string ListaInicial { get; set; }           //&9 - Número CF-e inicial – número CF-es não transmitidos
        public string ListaFinal { get; set; }             //&9 - Número CF-e final – número CF-es não transmitidos
        public string DataHoraUltimaCFe { get; set; }      //&14 - Ano, mês, dia, hora e minuto do último CF-e emitido
        public string DataHoraUltimaComunicacaoSefaz { get; set; } //&14 - Ano, mês, dia, hora e minuto da última comunicação com a SEFAZ SP
        public string DataCertificadoEmissao { get; set; } //&8 - Data de emissão do certificado
        public string DataCertificadoValidade { get; set; }//&8 - Data de validade do certificado
        public string EstadoOperacaoSAT { get; set; }      //&9 - Indica se o SAT está operacional ou se bloqueado, em fábrica, em desbloqueio, teste de comunicação ou aguardando ativação
    } //SATResposta_StatusOperacional

    public class SATResposta_Vendas
    {
        public string SolicitacaoXML { get; set; }
        public string RespostaXML { get; set; }

        public string NumeroCFe
        {
            get
            {
                // Convert.ToInt64 drops leading zeros, so "000123" comes back as "123". A null
                // nCFe gives "0". Non-numeric text throws FormatException.
                if (RespostaCFe != null)
                    return Convert.ToInt64(RespostaCFe.infCFe.ide.nCFe).ToString();
                else
                    return null;
            }
        }

        public string ChaveCFe
        {
            get
            {
                if (RespostaCFe != null)
                    return RespostaCFe.infCFe.Id;
                else
                    return null;
            }
        }

        public DateTime? DataHoraEmissao
        {
            get
            {
                // By position, dEmi is read as year (4), month (2) and day (2), and hEmi as hour,
                // minute and second (2 each). A shorter string throws ArgumentOutOfRangeException.
                if (RespostaCFe != null)
                {
                    string DataEmissao = RespostaCFe.infCFe.ide.dEmi;
                    string HoraEmissao = RespostaCFe.infCFe.ide.hEmi;

                    string Ano = DataEmissao.Substring(0, 4);
                    string Mes = DataEmissao.Substring(4, 2);
                    string Dia = DataEmissao.Substring(6, 2);

                    string Horas = HoraEmissao.Substring(0, 2);
                    string Minutos = HoraEmissao.Substring(2, 2);
                    string Segundos = HoraEmissao.Substring(4, 2);

                    // The parts are converted to numbers and built into a DateTime, independent of
                    // the current culture.
                    return new DateTime(Convert.ToInt32(Ano), Convert.ToInt32(Mes), Convert.ToInt32(Dia), Convert.ToInt32(Horas), Convert.ToInt32(Minutos), Convert.ToInt32(Segundos));
                }
                else
                    return null;
            }
        }

        public string AssinaturaQRCode
        {
            get
            {
                if (RespostaCFe != null)
                    return RespostaCFe.infCFe.ide.assinaturaQRCODE;
                else
                    return null;
            }
        }

        public CFe RespostaCFe
        {
            get
            {
                // RespostaXML is parsed afresh on every access, and each getter above calls this
                // twice. Hold the returned object when reading several fields.
                if (RespostaXML != null)
                    return (CFe)XMLController.CreateObject(RespostaXML, new CFe());
                else
                    return null;
            }
        }

        public string NumeroSerieSAT
        {
            get
            {
                if (RespostaCFe != null)
                    return RespostaCFe.infCFe.ide.nserieSAT;
                else
                    return null;
            }
        }

        /// <summary>
        /// Null unless the caller fills it.
        /// </summary>
        public List<SATRespFinalizacaoCartao> MFe_DadosFinalizacaoCartao { get; set; }
    } //SATResposta_Vendas

    public class SATResposta_Cancelamento
    {
        public DateTime? DataHoraEmissao
        {
            get
            {
                // Same positional layout and culture-independent parsing as the sale's
                // DataHoraEmissao, taken from the cancellation's ide.
                if (RespostaCFe != null)
                {
                    string DataEmissao = RespostaCFe.infCFe.ide.dEmi;
                    string HoraEmissao = RespostaCFe.infCFe.ide.hEmi;

                    string Ano = DataEmissao.Substring(0, 4);
                    string Mes = DataEmissao.Substring(4, 2);
                    string Dia = DataEmissao.Substring(6, 2);

                    string Horas = HoraEmissao.Substring(0, 2);
                    string Minutos = HoraEmissao.Substring(2, 2);
                    string Segundos = HoraEmissao.Substring(4, 2);

                    return new DateTime(Convert.ToInt32(Ano), Convert.ToInt32(Mes), Convert.ToInt32(Dia), Convert.ToInt32(Horas), Convert.ToInt32(Minutos), Convert.ToInt32(Segundos));
                }
                else
                    return null;
            }
        }

        public string SolicitacaoXML { get; set; }
        public string RespostaXML { get; set; }

        public CFeCanc RespostaCFe
        {
            get
            {
                // Parsed from RespostaXML on every access. Null only when RespostaXML is null.
                if (RespostaXML != null)
                    return (CFeCanc)XMLController.CreateObject(RespostaXML, new CFeCanc());
                else
                    return null;
            }
        }
    } //SATResposta_Cancelamento

    /// <summary>
    /// LOGsExtraidos keeps the raw text. LOGsExtraidosObjeto is null unless filled.
    /// </summary>
    public class SATResposta_ExtracaoLogs
    {
        public string LOGsExtraidos { get; set; }
        public List<SATResposta_ExtracaoLogsObj> LOGsExtraidosObjeto { get; set; }
    } //SATResposta_ExtracaoLogs

    public class SATResposta_ExtracaoLogsObj
    {
        /// <summary>
        /// Data/Hora do evento
        /// </summary>
        public DateTime DataHoraEvento { get; set; }

        /// <summary>
        /// Evento R = Recebida
        ///        E = Enviada
        ///
        /// Somente para eventos do tipo "C" e "A"
        /// </summary>
        public string Comunicacao { get; set; }

        /// <summary>
        /// T = Título Sistema.
        /// C = Comunicação SEFAZ.
        /// A = Autorizador.
        /// N = Tratamento Negócio
        /// D = Diagnóstico de Comunic.
        /// </summary>
        public string TipoEvento { get; set; }

        /// <summary>
        /// Mensagem do evento
        /// </summary>
        public string MensagemEvento { get; set; }
    } //SATResposta_ExtracaoLogsObj
}
