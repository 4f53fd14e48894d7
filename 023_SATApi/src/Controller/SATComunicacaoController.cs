/*
 * Wraps one device-specific command object, chosen at construction from the configured
 * manufacturer, and turns each command's pipe-delimited text reply into a SATResposta. Most
 * operations first call SAT_ConsultarSAT as a reachability probe and return its message at once if
 * that fails; sale and cancellation skip the probe for MFE_GERAL_DIRETO, and the session-number
 * query never probes. Each reply is split on '|': field 0 is checked for "Erro", field 1 is
 * compared with that command's success code, and only on a match are the later fields read.
 * SAT_ConsultarSAT runs the device call on its own thread and gives up after 31 seconds. After a
 * successful sale or cancellation, SATUtils is asked to record the next session number.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

using SAT.Api.Controller.Abstracao;
using SAT.Api.Models;
using SAT.Api.Models.RetornosInternos;
using SAT.Api.TabelasUteis;


namespace SAT.Api.Controller
{
    /// <summary>
    /// Single entry point for all device commands. Every method returns a fresh response object,
    /// and none of them throws on a device-reported failure; those come back as Sucesso false with
    /// a message.
    /// </summary>
    internal class SATComunicacaoController
    {
        /// <summary>
        /// Assigned once in the constructor and used by every command method. It remains null if
        /// Fabricante matches none of the switch cases.
        /// </summary>
        private SATAbstracao SATComandos;
        /// <summary>
        /// Kept after construction so that the sale and cancellation methods can check Fabricante
        /// and skip the status probe for MFE_GERAL_DIRETO.
        /// </summary>
        private SATReq _Configuracoes;


        /// <summary>
        /// Picks the command implementation from Configuracoes.Fabricante. The switch has no
        /// default branch, so an unlisted value leaves SATComandos unset.
        /// </summary>
        internal SATComunicacaoController(SATReq Configuracoes)
        {
            _Configuracoes = Configuracoes;
            switch (Configuracoes.Fabricante)
            {
                case Enum_SAT_Fabricantes.EMULADOR:
                    // The emulator and the seven listed hardware manufacturers receive only the
                    // activation code.
                    SATComandos = new SATEmulador(Configuracoes.CodigoDeAtivacao);
                    break;
                case Enum_SAT_Fabricantes.BEMATECH:
                    SATComandos = new SATBematech(Configuracoes.CodigoDeAtivacao);
                    break;
                case Enum_SAT_Fabricantes.DIMEP:
                    SATComandos = new SATDimep(Configuracoes.CodigoDeAtivacao);
                    break;
                case Enum_SAT_Fabricantes.CONTROL_ID:
                    SATComandos = new SATControlId(Configuracoes.CodigoDeAtivacao);
                    break;
                case Enum_SAT_Fabricantes.EPSON:
                    SATComandos = new SATEpson(Configuracoes.CodigoDeAtivacao);
                    break;
                case Enum_SAT_Fabricantes.TANCA:
                    SATComandos = new SATTanca(Configuracoes.CodigoDeAtivacao);
                    break;
                case Enum_SAT_Fabricantes.ELGIN:
                    SATComandos = new SATElgin(Configuracoes.CodigoDeAtivacao);
                    break;
                case Enum_SAT_Fabricantes.MFE_GERAL:
                    // The two MFE variants receive the whole configuration object instead of just
                    // the activation code.
                    SATComandos = new MFEGeral(Configuracoes);
                    break;
                case Enum_SAT_Fabricantes.MFE_GERAL_DIRETO:
                    SATComandos = new MFEConexaoDireta(Configuracoes);
                    break;
            }
        }

        #region [ Funções ]
        /// <summary>
        /// Sends the signature association for the given CNPJs. Success code 13000; on success the
        /// message is reply field 2.
        /// </summary>
        internal virtual SATResposta SAT_AssociarAssinatura(string CNPJs, string AssinaturaCNPJs)
        {
            // Status probe: if the device does not answer or reports a failure, its message is
            // returned and the command is never sent.
            SATSefaz Sefaz = SAT_ConsultarSAT();

            if (!Sefaz.Sucesso)
            {
                return new SATResposta()
                {
                    Sucesso = false,
                    Mensagem = Sefaz.MensagemSEFAZ
                };
            }

            SATRetornoBasicoModel RetornoModel = new SATRetornoBasicoModel();
            SATResposta SATResponse = new SATResposta();

            SATResponse.Sucesso = false;
            SATResponse.TipoSat = SATComandos.TipoDispositivo;

            string retorno = SATComandos.AssociarAssinatura(CNPJs, AssinaturaCNPJs);
            // Expected reply layout: field 0 session number, 1 return code, 2 return message, 3
            // SEFAZ code, 4 SEFAZ message.
            var retornoVet = retorno.Split('|');

            // "Erro" anywhere in field 0 marks a local execution failure, and field 1 then holds
            // its text. Any other code than 13000 is a device rejection, and field 2 becomes the
            // message.
            if (retornoVet[0].Contains("Erro"))
            {
                SATResponse.Mensagem = "Erro da Execução do Comando - " + retornoVet[1];
            }
            else if (retornoVet[1] != "13000")
            {
                SATResponse.Mensagem = retornoVet[2];
            }
            else
            {
                RetornoModel.NumeroDaSessao = retornoVet[0];
                RetornoModel.CodigoRetorno = retornoVet[1];
                RetornoModel.MensagemCodigoRetorno = retornoVet[2];
                // Empty SEFAZ fields are stored as null rather than as empty strings.
                RetornoModel.CodigoSEFAZ = string.IsNullOrEmpty(retornoVet[3]) ? null : retornoVet[3];
                RetornoModel.MensagemCodigoSEFAZ = string.IsNullOrEmpty(retornoVet[4]) ? null : retornoVet[4];

                SATResponse.Sucesso = true;
                SATResponse.Mensagem = RetornoModel.MensagemCodigoRetorno;

            }

            return SATResponse;
        }


        /// <summary>
        /// Sends activation with the sub-command, CNPJ and the UF enum cast to its integer value.
        /// Success code 04000.
        /// </summary>
        internal virtual SATResposta SAT_AtivarSAT(int subComando, string CNPJ, Enum_UFs UF)
        {
            SATSefaz Sefaz = SAT_ConsultarSAT();

            if (!Sefaz.Sucesso)
            {
                return new SATResposta()
                {
                    Sucesso = false,
                    Mensagem = Sefaz.MensagemSEFAZ
                };
            }

            SATRetornoCertificadoDigitalModel RetornoModel = new SATRetornoCertificadoDigitalModel();
            SATResposta SATResponse = new SATResposta();

            SATResponse.Sucesso = false;
            SATResponse.TipoSat = SATComandos.TipoDispositivo;

            // The UF travels as the enum's underlying number, so the enum's values must match the
            // numbering the device expects.
            string retorno = SATComandos.AtivarSAT(subComando, CNPJ, (int)UF);
            var retornoVet = retorno.Split('|');

            if (retornoVet[0].Contains("Erro"))
            {
                SATResponse.Mensagem = "Erro da Execução do Comando - " + retornoVet[1];
            }
            else if (retornoVet[1] != "04000")
            {
                // Rejection text is field 2, with " - " plus field 3 appended only when field 3 is
                // non-empty; for example, a field 2 of "A" and an empty field 3 yield "A".
                SATResponse.Mensagem = retornoVet[2] + (string.IsNullOrEmpty(retornoVet[3]) ? null : " - " + retornoVet[3]);
            }
            else
            {
                RetornoModel.NumeroDaSessao = retornoVet[0];
                RetornoModel.CodigoRetorno = retornoVet[1];
                RetornoModel.MensagemCodigoRetorno = retornoVet[2];
                RetornoModel.CodigoSEFAZ = string.IsNullOrEmpty(retornoVet[3]) ? null : retornoVet[3];
                RetornoModel.MensagemCodigoSEFAZ = string.IsNullOrEmpty(retornoVet[4]) ? null : retornoVet[4];
                // The CSR is read from field 5, which the success branch requires to exist.
                RetornoModel.CSR = retornoVet[5];

                SATResponse.Sucesso = true;
                // On success the caller receives a fixed text instead of the device's message.
                SATResponse.Mensagem = "Sucesso na Ativação do SAT";
            }

            return SATResponse;
        }


        /// <summary>
        /// Requests a software update. Codes 14000 and 14002 both count as success.
        /// </summary>
        internal virtual SATResposta SAT_AtualizarSoftwareSAT()
        {
            SATSefaz Sefaz = SAT_ConsultarSAT();

            if (!Sefaz.Sucesso)
            {
                return new SATResposta()
                {
                    Sucesso = false,
                    Mensagem = Sefaz.MensagemSEFAZ
                };
            }

            SATRetornoBasicoModel RetornoModel = new SATRetornoBasicoModel();
            SATResposta SATResponse = new SATResposta();

            SATResponse.TipoSat = SATComandos.TipoDispositivo;

            string retorno = SATComandos.AtualizarSoftwareSAT();
            var retornoVet = retorno.Split('|');

            // On the "Erro" branch and on the rejection branch, Sucesso is left at whatever value
            // a new SATResposta holds.
            if (retornoVet[0].Contains("Erro"))
            {
                SATResponse.Mensagem = "Erro da Execução do Comando - " + retornoVet[1];
            }
            else if (retornoVet[1] != "14000" && retornoVet[1] != "14002")
            {
                SATResponse.Mensagem = retornoVet[2];
            }
            else if (retornoVet[1] == "14002")
            {
                // Code 14002 is accepted as success, but only field 2 is used and the model fields
                // are not filled.
                SATResponse.Sucesso = true;
                SATResponse.Mensagem = retornoVet[2];
            }
            else
            {
                RetornoModel.NumeroDaSessao = retornoVet[0];
                RetornoModel.CodigoRetorno = retornoVet[1];
                RetornoModel.MensagemCodigoRetorno = retornoVet[2];
                RetornoModel.CodigoSEFAZ = string.IsNullOrEmpty(retornoVet[3]) ? null : retornoVet[3];
                RetornoModel.MensagemCodigoSEFAZ = string.IsNullOrEmpty(retornoVet[4]) ? null : retornoVet[4];

                SATResponse.Sucesso = true;
                SATResponse.Mensagem = RetornoModel.MensagemCodigoRetorno;

            }

            return SATResponse;
        }


        /// <summary>
        /// Blocks the device. Success code 16000; the rest follows the same reply layout as the
        /// association command.
        /// </summary>
        internal virtual SATResposta SAT_BloquearSAT ()
        {
            SATSefaz Sefaz = SAT_ConsultarSAT();

            if (!Sefaz.Sucesso)
            {
                return new SATResposta()
                {
                    Sucesso = false,
                    Mensagem = Sefaz.MensagemSEFAZ
                };
            }

            SATRetornoBasicoModel RetornoModel = new SATRetornoBasicoModel();
            SATResposta SATResponse = new SATResposta();

            SATResponse.TipoSat = SATComandos.TipoDispositivo;

            string retorno = SATComandos.BloquearSAT();
            var retornoVet = retorno.Split('|');

            if (retornoVet[0].Contains("Erro"))
            {
                SATResponse.Mensagem = "Erro da Execução do Comando - " + retornoVet[1];
            }
            else if (retornoVet[1] != "16000")
            {
                SATResponse.Mensagem = retornoVet[2];
            }
            else
            {
                RetornoModel.NumeroDaSessao = retornoVet[0];
                RetornoModel.CodigoRetorno = retornoVet[1];
                RetornoModel.MensagemCodigoRetorno = retornoVet[2];
                RetornoModel.CodigoSEFAZ = string.IsNullOrEmpty(retornoVet[3]) ? null : retornoVet[3];
                RetornoModel.MensagemCodigoSEFAZ = string.IsNullOrEmpty(retornoVet[4]) ? null : retornoVet[4];

                SATResponse.Sucesso = true;
                SATResponse.Mensagem = RetornoModel.MensagemCodigoRetorno;

            }

            return SATResponse;
        }


        /// <summary>
        /// Cancels the last sale identified by ChaveDeAcesso. Success code 07000. The request XML
        /// is echoed back in Cancelamento.SolicitacaoXML whatever the outcome.
        /// </summary>
        internal virtual SATResposta SAT_CancelarUltimaVenda(string ChaveDeAcesso, string DadosCancelamento)
        {
            // For MFE_GERAL_DIRETO the status probe is skipped and the command goes straight to
            // the device.
            if (_Configuracoes.Fabricante != Enum_SAT_Fabricantes.MFE_GERAL_DIRETO)
            {
                SATSefaz Sefaz = SAT_ConsultarSAT();

                if (!Sefaz.Sucesso)
                {
                    return new SATResposta()
                    {
                        Sucesso = false,
                        Mensagem = Sefaz.MensagemSEFAZ
                    };
                }
            }

            SATRetornoAcaoFiscalModel RetornoModel = new SATRetornoAcaoFiscalModel();
            SATResposta SATResponse = new SATResposta();
            SATResponse.Cancelamento = new SATResposta_Cancelamento();
            SATResponse.Sucesso = false;
            SATResponse.Cancelamento.SolicitacaoXML = DadosCancelamento;
            SATResponse.TipoSat = SATComandos.TipoDispositivo;

            // Fetches a session number from SATUtils and converts it to int; a non-numeric string
            // would make Convert.ToInt32 throw FormatException.
            string NumeroSessao = SATUtils.CapturaEGravarNumeroProximaSessao(true);
            string retorno = SATComandos.CancelarUltimaVenda(Convert.ToInt32(NumeroSessao), ChaveDeAcesso, DadosCancelamento);
            var retornoVet = retorno.Split('|');

            if (retornoVet[0].Contains("Erro"))
            {
                SATResponse.Mensagem = "Erro da Execução do Comando - " + retornoVet[1];
            }
            else if (retornoVet[1] != "07000")
            {
                // On rejection this command uses field 3 as its message, not field 2 as most other
                // commands do.
                SATResponse.Mensagem = retornoVet[3];
            }
            else
            {
                RetornoModel.NumeroDaSessao = retornoVet[0];
                RetornoModel.CodigoRetorno = retornoVet[1];
                RetornoModel.MensagemCodigoRetorno = retornoVet[2];
                RetornoModel.CodigoSEFAZ = string.IsNullOrEmpty(retornoVet[3]) ? null : retornoVet[3];
                // When field 4 is empty, the SEFAZ message falls back to SATCodigosDeErro's
                // description for the value in field 2.
                RetornoModel.MensagemCodigoSEFAZ = string.IsNullOrEmpty(retornoVet[4]) ? SATCodigosDeErro.getDescricaoErro(retornoVet[2]) : retornoVet[4];
                // Field 6 carries the base64 CF-e XML, which is decoded here and returned as
                // Cancelamento.RespostaXML.
                RetornoModel.arquivoCFeBase64 = SATUtils.DecodeBase64(retornoVet[6]);

                // Field 7 must hold at least 14 digits laid out as year(4), month, day, hour,
                // minute, second. They are rebuilt as "yyyy-MM-dd HH:mm:ss" and parsed by
                // Convert.ToDateTime with the current culture; a shorter field throws
                // ArgumentOutOfRangeException.
                string dadosCF_E = retornoVet[7];
                string Ano = dadosCF_E.Substring(0, 4);
                string Mes = dadosCF_E.Substring(4, 2);
                string Dia = dadosCF_E.Substring(6, 2);
                string Hora = dadosCF_E.Substring(8, 2);
                string Minuto = dadosCF_E.Substring(10, 2);
                string Segundo = dadosCF_E.Substring(12, 2);
                string dataEvento = Ano + "-" + Mes + "-" + Dia + " " + Hora + ":" + Minuto + ":" + Segundo;
                RetornoModel.timestamp = Convert.ToDateTime(dataEvento);

                RetornoModel.ChaveConsulta = retornoVet[8];
                // '.' is swapped for ',' before parsing with the current culture, so "12.50"
                // becomes "12,50" and is read as 12.50 under a culture whose decimal separator is
                // ','.
                RetornoModel.ValorTotalCFe = Convert.ToDecimal(retornoVet[9].Replace(".", ","));
                RetornoModel.CPF_CNPJ = retornoVet[10];
                RetornoModel.AssinaturaQRCode = retornoVet[11];

                SATResponse.Sucesso = true;
                SATResponse.Cancelamento.RespostaXML = RetornoModel.arquivoCFeBase64;
                // On success the message is also field 3.
                SATResponse.Mensagem = retornoVet[3];
                // Called a second time, after a confirmed success, so that the next session number
                // is recorded only for commands the device accepted.
                SATUtils.CapturaEGravarNumeroProximaSessao(true);//grava o próximo número da sessão
            }

            return SATResponse;
        }


        /// <summary>
        /// Sends network interface configuration data. Success code 12000. Here the command is
        /// issued before TipoSat is read, which does not change the result.
        /// </summary>
        internal virtual SATResposta SAT_ConfigurarInterfaceDeRede(string DadosConfiguracao)
        {
            SATSefaz Sefaz = SAT_ConsultarSAT();

            if (!Sefaz.Sucesso)
            {
                return new SATResposta()
                {
                    Sucesso = false,
                    Mensagem = Sefaz.MensagemSEFAZ
                };
            }

            SATRetornoBasicoModel RetornoModel = new SATRetornoBasicoModel();
            SATResposta SATResponse = new SATResposta();

            string retorno = SATComandos.ConfigurarInterfaceDeRede(DadosConfiguracao);
            SATResponse.TipoSat = SATComandos.TipoDispositivo;

            var retornoVet = retorno.Split('|');

            if (retornoVet[0].Contains("Erro"))
            {
                SATResponse.Mensagem = "Erro da Execução do Comando - " + retornoVet[1];
            }
            else if (retornoVet[1] != "12000")
            {
                SATResponse.Mensagem = retornoVet[2];
            }
            else
            {
                RetornoModel.NumeroDaSessao = retornoVet[0];
                RetornoModel.CodigoRetorno = retornoVet[1];
                RetornoModel.MensagemCodigoRetorno = retornoVet[2];
                RetornoModel.CodigoSEFAZ = string.IsNullOrEmpty(retornoVet[3]) ? null : retornoVet[3];
                RetornoModel.MensagemCodigoSEFAZ = string.IsNullOrEmpty(retornoVet[4]) ? null : retornoVet[4];

                SATResponse.Sucesso = true;
                SATResponse.Mensagem = RetornoModel.MensagemCodigoRetorno;

            }

            return SATResponse;
        }


        /// <summary>
        /// Queries a past session by number. No status probe is made here, and the returned
        /// response carries the device type only.
        /// </summary>
        internal virtual SATResposta SAT_ConsultarNumeroSessao (int NumeroDaSessaoASerConsultado)
        {
            SATRetornoBasicoModel RetornoModel = new SATRetornoBasicoModel();
            SATResposta SATResponse = new SATResposta();

            string retorno = SATComandos.ConsultarNumeroSessao(NumeroDaSessaoASerConsultado);
            SATResponse.TipoSat = SATComandos.TipoDispositivo;

            var retornoVet = retorno.Split('|');

            return SATResponse;
         }


        /// <summary>
        /// Status query used as the probe by most other methods. Sucesso is true only for reply
        /// code 08000; the SEFAZ message and event time are filled only when the device supplies
        /// field 4.
        /// </summary>
        internal virtual SATSefaz SAT_ConsultarSAT()
        {
            SATRetornoBasicoModel RetornoModel = new SATRetornoBasicoModel();
            SATSefaz SefazResponse = new SATSefaz();

            string retorno = null;
            // tempo em segundos para executar o comando de modo a evitar ficar aguardando eternamente uma resposta do SAT
            int qtdSegundosParaExpresar = 31;
            // Starts unsignalled and is set by the worker thread once the device call returns,
            // which is the only signal WaitOne waits for.
            ManualResetEvent wait = new ManualResetEvent(false);

            // The lambda writes the captured retorno. It is read only after the event is set, so
            // the main thread sees the finished value.
            Thread waitThread = new Thread(() =>
            {
                retorno = SATComandos.ConsultarSAT();
                wait.Set();
            });

            waitThread.Start();
            // WaitOne returns false when 31000 ms pass without Set, which means the device call is
            // still blocked.
            if (!wait.WaitOne(qtdSegundosParaExpresar * 1000))
            {
                // On timeout the worker is aborted and a failure is returned with the current time
                // and a fixed message; retorno is never split in this path.
                waitThread.Abort();
                SefazResponse.Sucesso = false;
                SefazResponse.DataHoraEvento = DateTime.Now;
                SefazResponse.MensagemSEFAZ = "TIMEOUT: Sem conexão com o CF-e SAT, verifique se o aparelho está ligado e conectado no computador";
                return (SefazResponse);
            }

            // If the worker returned null, Split would throw NullReferenceException here, since
            // only the timeout is handled above.
            var retornoVet = retorno.Split('|');

            // A reply without any '|' is treated as plain text: Sucesso is false and the whole
            // text becomes MensagemSEFAZ.
            if (retornoVet.Count() > 1)
            {
                // These two failure branches set no MensagemSEFAZ, so callers that forward it pass
                // on whatever a new SATSefaz holds.
                if (retornoVet[0].Contains("Erro"))
                {
                    SefazResponse.Sucesso = false;
                }
                else if (retornoVet[1] != "08000")
                {
                    SefazResponse.Sucesso = false;
                }
                else
                {
                    RetornoModel.NumeroDaSessao = retornoVet[0];
                    RetornoModel.CodigoRetorno = retornoVet[1];
                    RetornoModel.MensagemCodigoRetorno = retornoVet[2];
                    RetornoModel.CodigoSEFAZ = string.IsNullOrEmpty(retornoVet[3]) ? null : retornoVet[3];
                    RetornoModel.MensagemCodigoSEFAZ = string.IsNullOrEmpty(retornoVet[4]) ? null : retornoVet[4];
                    // MensagemSEFAZ and DataHoraEvento are set only when field 4 is non-empty; an
                    // 08000 reply with an empty field 4 still counts as success.
                    if (!string.IsNullOrEmpty(RetornoModel.MensagemCodigoSEFAZ))
                    {
                        SefazResponse.MensagemSEFAZ = RetornoModel.MensagemCodigoSEFAZ;
                        SefazResponse.DataHoraEvento = DateTime.Now;
                    }

                    SefazResponse.Sucesso = true;
                }
            }
            else
            {
                SefazResponse.Sucesso = false;
                SefazResponse.MensagemSEFAZ = retornoVet[0];
            }

            return SefazResponse;
        }


        /// <summary>
        /// Reads the operational status. Success code 10000, and on success the reply must have at
        /// least 28 fields, indexes 0 to 27.
        /// </summary>
        internal virtual SATResposta SAT_ConsultarStatusOperacional ()
        {
            SATSefaz Sefaz = SAT_ConsultarSAT();

            if (!Sefaz.Sucesso)
            {
                return new SATResposta()
                {
                    Sucesso = false,
                    Mensagem = Sefaz.MensagemSEFAZ
                };
            }

            SATRetornoConsultarStatusOperacionalModel RetornoModel = new SATRetornoConsultarStatusOperacionalModel();
            SATResposta SATResponse = new SATResposta();
            // Status_Operacional is created before the command, so it is non-null even when the
            // reply is an error.
            SATResponse.Status_Operacional = new SATResposta_StatusOperacional();
            SATResponse.Sucesso = false;
            SATResponse.TipoSat = SATComandos.TipoDispositivo;

            string retorno = SATComandos.ConsultarStatusOperacional();
            var retornoVet = retorno.Split('|');

            if (retornoVet[0].Contains("Erro"))
            {
                SATResponse.Mensagem = "Erro da Execução do Comando - " + retornoVet[1];
            }
            else if (retornoVet[1] != "10000")
            {
                SATResponse.Mensagem = retornoVet[2];
            }
            else
            {
                RetornoModel.NumeroDaSessao = retornoVet[0];
                RetornoModel.CodigoRetorno = retornoVet[1];
                RetornoModel.MensagemCodigoRetorno = retornoVet[2];
                RetornoModel.CodigoSEFAZ = string.IsNullOrEmpty(retornoVet[3]) ? null : retornoVet[3];
                RetornoModel.MensagemCodigoSEFAZ = string.IsNullOrEmpty(retornoVet[4]) ? null : retornoVet[4];

                // Fields 5 to 27 map in order onto the status properties; each empty field becomes
                // null. None of them is parsed, so dates, memory sizes and battery level stay as
                // the device's text.
                SATResponse.Status_Operacional.NumeroSerie = string.IsNullOrEmpty(retornoVet[5]) ? null : retornoVet[5];
                SATResponse.Status_Operacional.TipoLan  = string.IsNullOrEmpty(retornoVet[6]) ? null : retornoVet[6];
                SATResponse.Status_Operacional.LanIP = string.IsNullOrEmpty(retornoVet[7]) ? null : retornoVet[7];
                SATResponse.Status_Operacional.LanMAC = string.IsNullOrEmpty(retornoVet[8]) ? null : retornoVet[8];
                SATResponse.Status_Operacional.LanMask = string.IsNullOrEmpty(retornoVet[9]) ? null : retornoVet[9];
                SATResponse.Status_Operacional.LanGateway = string.IsNullOrEmpty(retornoVet[10]) ? null : retornoVet[10];
                SATResponse.Status_Operacional.LanDNS1 = string.IsNullOrEmpty(retornoVet[11]) ? null : retornoVet[11];
                SATResponse.Status_Operacional.LanDNS2 = string.IsNullOrEmpty(retornoVet[12]) ? null : retornoVet[12];
                SATResponse.Status_Operacional.StatusLan = string.IsNullOrEmpty(retornoVet[13]) ? null : retornoVet[13];
                SATResponse.Status_Operacional.NivelBateria = string.IsNullOrEmpty(retornoVet[14]) ? null : retornoVet[14];
                SATResponse.Status_Operacional.MemoriaTrabalhoTotal = string.IsNullOrEmpty(retornoVet[15]) ? null : retornoVet[15];
                SATResponse.Status_Operacional.MemoriaTrabalhoUsada = string.IsNullOrEmpty(retornoVet[16]) ? null : retornoVet[16];
                SATResponse.Status_Operacional.DataHoraAtual = string.IsNullOrEmpty(retornoVet[17]) ? null : retornoVet[17];
                SATResponse.Status_Operacional.VersaoSoftwareBasico = string.IsNullOrEmpty(retornoVet[18]) ? null : retornoVet[18];
                SATResponse.Status_Operacional.VersaoLayout = string.IsNullOrEmpty(retornoVet[19]) ? null : retornoVet[19];
                SATResponse.Status_Operacional.UltimoCFeSat = string.IsNullOrEmpty(retornoVet[20]) ? null : retornoVet[20];
                SATResponse.Status_Operacional.ListaInicial = string.IsNullOrEmpty(retornoVet[21]) ? null : retornoVet[21];
                SATResponse.Status_Operacional.ListaFinal = string.IsNullOrEmpty(retornoVet[22]) ? null : retornoVet[22];
                SATResponse.Status_Operacional.DataHoraUltimaCFe = string.IsNullOrEmpty(retornoVet[23]) ? null : retornoVet[23];
                SATResponse.Status_Operacional.DataHoraUltimaComunicacaoSefaz = string.IsNullOrEmpty(retornoVet[24]) ? null : retornoVet[24];
                SATResponse.Status_Operacional.DataCertificadoEmissao = string.IsNullOrEmpty(retornoVet[25]) ? null : retornoVet[25];
                SATResponse.Status_Operacional.DataCertificadoValidade = string.IsNullOrEmpty(retornoVet[26]) ? null : retornoVet[26];
                SATResponse.Status_Operacional.EstadoOperacaoSAT = string.IsNullOrEmpty(retornoVet[27]) ? null : retornoVet[27];

                // Success sets no Mensagem; callers read the data from Status_Operacional.
                SATResponse.Sucesso = true;
                
            }

            return SATResponse;
        }


        /// <summary>
        /// Unblocks the device. Success code 17000.
        /// </summary>
        internal virtual SATResposta SAT_DesbloquearSAT()
        {
            SATSefaz Sefaz = SAT_ConsultarSAT();

            if (!Sefaz.Sucesso)
            {
                return new SATResposta()
                {
                    Sucesso = false,
                    Mensagem = Sefaz.MensagemSEFAZ
                };
            }

            SATRetornoBasicoModel RetornoModel = new SATRetornoBasicoModel();
            SATResposta SATResponse = new SATResposta();
            SATResponse.TipoSat = SATComandos.TipoDispositivo;

            string retorno = SATComandos.DesbloquearSAT();
            var retornoVet = retorno.Split('|');

            // Unlike most commands, an "Erro" reply here sets no message, only Sucesso false.
            if (retornoVet[0].Contains("Erro"))
            {
                SATResponse.Sucesso = false;
            }
            else if (retornoVet[1] != "17000")
            {
                SATResponse.Mensagem = retornoVet[2];
                SATResponse.Sucesso = false;
            }
            else
            {
                RetornoModel.NumeroDaSessao = retornoVet[0];
                RetornoModel.CodigoRetorno = retornoVet[1];
                RetornoModel.MensagemCodigoRetorno = retornoVet[2];
                RetornoModel.CodigoSEFAZ = string.IsNullOrEmpty(retornoVet[3]) ? null : retornoVet[3];
                RetornoModel.MensagemCodigoSEFAZ = string.IsNullOrEmpty(retornoVet[4]) ? null : retornoVet[4];

                SATResponse.Sucesso = true;
                SATResponse.Mensagem = RetornoModel.MensagemCodigoRetorno;

            }

            return SATResponse;
        }


        /// <summary>
        /// Sends sale XML to the device. Code 06000 is success; 06010 is handled separately and
        /// stays a failure. SolicitacaoXML echoes the input whatever the outcome.
        /// </summary>
        internal virtual SATResposta SAT_EnviarDadosVenda(string DadosDaVenda)
        {
            // Same probe skip as cancellation: MFE_GERAL_DIRETO goes straight to the device.
            if (_Configuracoes.Fabricante != Enum_SAT_Fabricantes.MFE_GERAL_DIRETO)
            {
                SATSefaz Sefaz = SAT_ConsultarSAT();

                if (!Sefaz.Sucesso)
                {
                    return new SATResposta()
                    {
                        Sucesso = false,
                        Mensagem = Sefaz.MensagemSEFAZ
                    };
                }
            }

            SATRetornoAcaoFiscalModel RetornoModel = new SATRetornoAcaoFiscalModel();
            SATResposta SATResponse = new SATResposta();
            SATResponse.Venda = new SATResposta_Vendas();
            SATResponse.Sucesso = false;
            SATResponse.Venda.SolicitacaoXML = DadosDaVenda;
            SATResponse.TipoSat = SATComandos.TipoDispositivo;

            // A random number from SATUtils serves as the session number; it is turned into a
            // string and back into an int.
            string NumeroAleatorio = SATUtils.GerarNumeroAleatorio().ToString();
            string retorno = SATComandos.EnviarDadosVenda(Convert.ToInt32(NumeroAleatorio), DadosDaVenda);
            var retornoVet = retorno.Split('|');

            if (retornoVet[0].Contains("Erro"))
            {
                SATResponse.Mensagem = "Erro da Execução do Comando - " + retornoVet[1];
            }
            else if (retornoVet[1] != "06000" && retornoVet[1] != "06010")
            {
                SATResponse.Mensagem = retornoVet[2] + (string.IsNullOrEmpty(retornoVet[3]) ? null : " - " + retornoVet[3]);
                SATResponse.Mensagem += string.IsNullOrEmpty(retornoVet[4]) ? SATCodigosDeErro.getDescricaoErro(retornoVet[2]) : retornoVet[4];
            }
            else if (retornoVet[1] == "06010")
            {
                // For 06010, Mensagem starts unset and receives field 4, or the description looked
                // up from field 2 when field 4 is empty or the literal text "null". Sucesso stays
                // false.
                SATResponse.Mensagem += string.IsNullOrEmpty(retornoVet[4]) || retornoVet[4] == "null" ? SATCodigosDeErro.getDescricaoErro(retornoVet[2]) : retornoVet[4];
            }
            else
            {
                RetornoModel.NumeroDaSessao = retornoVet[0];
                RetornoModel.CodigoRetorno = retornoVet[1];
                RetornoModel.MensagemCodigoRetorno = retornoVet[2];
                RetornoModel.CodigoSEFAZ = string.IsNullOrEmpty(retornoVet[3]) ? null : retornoVet[3];
                // The SEFAZ message uses the same fallback to the field 2 description as in
                // cancellation.
                RetornoModel.MensagemCodigoSEFAZ = string.IsNullOrEmpty(retornoVet[4]) ? SATCodigosDeErro.getDescricaoErro(retornoVet[2]) : retornoVet[4];
                // The reply layout matches cancellation: base64 XML in field 6, timestamp in field
                // 7, consultation key in 8, total in 9, CPF/CNPJ in 10 and QR code signature in
                // 11.
                RetornoModel.arquivoCFeBase64 = SATUtils.DecodeBase64(retornoVet[6]);

                // Same 14-character timestamp split as in cancellation; a shorter field 7 throws.
                string dadosCF_E = retornoVet[7];
                string Ano = dadosCF_E.Substring(0, 4);
                string Mes = dadosCF_E.Substring(4, 2);
                string Dia = dadosCF_E.Substring(6, 2);
                string Hora = dadosCF_E.Substring(8, 2);
                string Minuto = dadosCF_E.Substring(10, 2);
                string Segundo = dadosCF_E.Substring(12, 2);
                string dataEvento = Ano + "-" + Mes + "-" + Dia + " " + Hora + ":" + Minuto + ":" + Segundo;
                RetornoModel.timestamp = Convert.ToDateTime(dataEvento);

                RetornoModel.ChaveConsulta = retornoVet[8];
                // Same '.'-to-',' swap and culture-dependent decimal parse as in cancellation.
                RetornoModel.ValorTotalCFe = Convert.ToDecimal(retornoVet[9].Replace(".", ","));
                RetornoModel.CPF_CNPJ = retornoVet[10];
                RetornoModel.AssinaturaQRCode = retornoVet[11];

                SATResponse.Sucesso = true;
                SATResponse.Venda.RespostaXML = RetornoModel.arquivoCFeBase64;
                // The session number is recorded only after the device accepted the sale. A
                // successful sale leaves Mensagem unset, and the XML is in Venda.RespostaXML.
                SATUtils.CapturaEGravarNumeroProximaSessao(true);//grava o próximo número da sessão
            }

            return SATResponse;
        }


        /// <summary>
        /// Extracts the device logs. Success code 15000. The decoded text is returned whole and
        /// also as a list of parsed entries.
        /// </summary>
        internal virtual SATResposta SAT_ExtrairLogs ()
        {
            SATSefaz Sefaz = SAT_ConsultarSAT();

            if (!Sefaz.Sucesso)
            {
                return new SATResposta()
                {
                    Sucesso = false,
                    Mensagem = Sefaz.MensagemSEFAZ
                };
            }

            SATRetornoExtracaoLogsModel RetornoModel = new SATRetornoExtracaoLogsModel();
            SATResposta SATResponse = new SATResposta();
            SATResponse.TipoSat = SATComandos.TipoDispositivo;

            string retorno = SATComandos.ExtrairLogs();
            var retornoVet = retorno.Split('|');

            if (retornoVet[0].Contains("Erro"))
            {
                SATResponse.Mensagem = "Erro da Execução do Comando - " + retornoVet[1];
            }
            else if (retornoVet[1] != "15000")
            {
                SATResponse.Mensagem = retornoVet[2];
            }
            else
            {
                RetornoModel.NumeroDaSessao = retornoVet[0];
                RetornoModel.CodigoRetorno = retornoVet[1];
                RetornoModel.MensagemCodigoRetorno = retornoVet[2];
                RetornoModel.CodigoSEFAZ = string.IsNullOrEmpty(retornoVet[3]) ? null : retornoVet[3];
                RetornoModel.MensagemCodigoSEFAZ = string.IsNullOrEmpty(retornoVet[4]) ? null : retornoVet[4];
                // Field 5 is base64-decoded and each '\n' becomes Environment.NewLine; an empty
                // field gives null, and the loop below then runs over a single empty line.
                RetornoModel.arquivoCFeBase64 = string.IsNullOrEmpty(retornoVet[5]) ? null : SATUtils.DecodeBase64(retornoVet[5]).Replace("\n", Environment.NewLine);

                SATResponse.Sucesso = true;
                SATResponse.Mensagem = RetornoModel.MensagemCodigoRetorno;
                SATResponse.ExtracaoLogs = new SATResposta_ExtracaoLogs();
                SATResponse.ExtracaoLogs.LOGsExtraidos = RetornoModel.arquivoCFeBase64;
                SATResponse.ExtracaoLogs.LOGsExtraidosObjeto = new List<SATResposta_ExtracaoLogsObj>();

                foreach (string log in (RetornoModel.arquivoCFeBase64 ?? string.Empty).Split('\n'))
                {
                    string linhaLog = log.Replace("\r", "");
                    SATResposta_ExtracaoLogsObj logObj = new SATResposta_ExtracaoLogsObj();

                    // Each log line is expected as a 14-digit timestamp, then communication, event
                    // type and message, all separated by '|'.
                    try
                    {
                        string campoDataHora = linhaLog.Split('|')[0];
                        string Ano = campoDataHora.Substring(0, 4);
                        string Mes = campoDataHora.Substring(4, 2);
                        string Dia = campoDataHora.Substring(6, 2);
                        string Hora = campoDataHora.Substring(8, 2);
                        string Minuto = campoDataHora.Substring(10, 2);
                        string Segundo = campoDataHora.Substring(12, 2);
                        string dataEvento = Ano + "-" + Mes + "-" + Dia + " " + Hora + ":" + Minuto + ":" + Segundo;
                        // The timestamp is rebuilt and parsed exactly as in the sale reply.
                        logObj.DataHoraEvento = Convert.ToDateTime( dataEvento );
                        logObj.Comunicacao = linhaLog.Split('|')[1];
                        logObj.TipoEvento = linhaLog.Split('|')[2];
                        // The message is element 3 of a split limited to 4 pieces, trimmed.
                        logObj.MensagemEvento = linhaLog.SplitLimitado('|', 4)[3].Trim();

                        // Only lines that parse completely reach the list; blank, short or
                        // malformed lines throw inside the try and are dropped silently.
                        SATResponse.ExtracaoLogs.LOGsExtraidosObjeto.Add(logObj);
                        logObj = new SATResposta_ExtracaoLogsObj();
                    }
                    catch (Exception)
                    {

                        // Não consegui converter o log desta maneira 
                    }
                }
            }

            return SATResponse;
        }


        /// <summary>
        /// Runs the end-to-end test with sale XML. Success code 09000. No session number is passed
        /// and none is recorded.
        /// </summary>
        internal virtual SATResposta SAT_TesteFimAFim(string DadosDaVenda)
        {
            SATSefaz Sefaz = SAT_ConsultarSAT();

            if (!Sefaz.Sucesso)
            {
                return new SATResposta()
                {
                    Sucesso = false,
                    Mensagem = Sefaz.MensagemSEFAZ
                };
            }

            SATRetornoAcaoFiscalModel RetornoModel = new SATRetornoAcaoFiscalModel();
            SATResposta SATResponse = new SATResposta();
            SATResponse.TesteFimAFim = new SATResposta_Vendas();
            SATResponse.Sucesso = false;
            SATResponse.TesteFimAFim.SolicitacaoXML = DadosDaVenda;
            SATResponse.TipoSat = SATComandos.TipoDispositivo;

            string retorno = SATComandos.TesteFimAFim(DadosDaVenda);
            var retornoVet = retorno.Split('|');

            if (retornoVet[0].Contains("Erro"))
            {
                SATResponse.Mensagem = "Erro da Execução do Comando - " + retornoVet[1];
            }
            else if (retornoVet[1] != "09000")
            {
                // Rejection text is built as in the sale: field 2, an optional " - " plus field 3,
                // then field 4 or the description for field 2, with no separator.
                SATResponse.Mensagem = retornoVet[2] + (string.IsNullOrEmpty(retornoVet[3]) ? null : " - " + retornoVet[3]);
                SATResponse.Mensagem += string.IsNullOrEmpty(retornoVet[4]) ? SATCodigosDeErro.getDescricaoErro(retornoVet[2]) : retornoVet[4];
            }
            else
            {
                RetornoModel.NumeroDaSessao = retornoVet[0];
                RetornoModel.CodigoRetorno = retornoVet[1];
                RetornoModel.MensagemCodigoRetorno = retornoVet[2];
                RetornoModel.CodigoSEFAZ = string.IsNullOrEmpty(retornoVet[3]) ? null : retornoVet[3];
                RetornoModel.MensagemCodigoSEFAZ = string.IsNullOrEmpty(retornoVet[4]) ? SATCodigosDeErro.getDescricaoErro(retornoVet[2]) : retornoVet[4];
                // This reply is shifted by one compared with a sale: the XML is in field 5 and the
                // timestamp in field 6.
                RetornoModel.arquivoCFeBase64 = SATUtils.DecodeBase64(retornoVet[5]);

                // Field 6 must hold the same 14-character timestamp, or Substring throws.
                string dadosCF_E = retornoVet[6];
                string Ano = dadosCF_E.Substring(0, 4);
                string Mes = dadosCF_E.Substring(4, 2);
                string Dia = dadosCF_E.Substring(6, 2);
                string Hora = dadosCF_E.Substring(8, 2);
                string Minuto = dadosCF_E.Substring(10, 2);
                string Segundo = dadosCF_E.Substring(12, 2);
                string dataEvento = Ano + "-" + Mes + "-" + Dia + " " + Hora + ":" + Minuto + ":" + Segundo;
                RetornoModel.timestamp = Convert.ToDateTime(dataEvento);

                // The consultation key is read from field 8, and field 7 is not read.
                RetornoModel.ChaveConsulta = retornoVet[8];

                SATResponse.Sucesso = true;
                SATResponse.TesteFimAFim.RespostaXML = RetornoModel.arquivoCFeBase64;
                SATResponse.Mensagem = RetornoModel.MensagemCodigoRetorno;
            }

            return (SATResponse);
        }


        /// <summary>
        /// Changes the activation code, where Opcao chooses the code type. Success code 18000; as
        /// with unblocking, an "Erro" reply sets no message.
        /// </summary>
        internal virtual SATResposta SAT_TrocarCodigoDeAtivacao (int Opcao, string NovoCodigo, string ConfirmarNovoCodigo)
        {
            SATSefaz Sefaz = SAT_ConsultarSAT();

            if (!Sefaz.Sucesso)
            {
                return new SATResposta()
                {
                    Sucesso = false,
                    Mensagem = Sefaz.MensagemSEFAZ
                };
            }

            SATRetornoBasicoModel RetornoModel = new SATRetornoBasicoModel();
            SATResposta SATResponse = new SATResposta();
            SATResponse.TipoSat = SATComandos.TipoDispositivo;

            // Both the new code and its confirmation are sent to the device; this method does not
            // compare them itself.
            string retorno = SATComandos.TrocarCodigoDeAtivacao(Opcao, NovoCodigo, ConfirmarNovoCodigo);
            var retornoVet = retorno.Split('|');

            if (retornoVet[0].Contains("Erro"))
            {
                SATResponse.Sucesso = false;
            }
            else if (retornoVet[1] != "18000")
            {
                SATResponse.Mensagem = retornoVet[2];
                SATResponse.Sucesso = false;
            }
            else
            {
                RetornoModel.NumeroDaSessao = retornoVet[0];
                RetornoModel.CodigoRetorno = retornoVet[1];
                RetornoModel.MensagemCodigoRetorno = retornoVet[2];
                RetornoModel.CodigoSEFAZ = string.IsNullOrEmpty(retornoVet[3]) ? null : retornoVet[3];
                RetornoModel.MensagemCodigoSEFAZ = string.IsNullOrEmpty(retornoVet[4]) ? null : retornoVet[4];

                SATResponse.Sucesso = true;
                SATResponse.Mensagem = RetornoModel.MensagemCodigoRetorno;

            }

            return SATResponse;
        }
        #endregion
    }
}
