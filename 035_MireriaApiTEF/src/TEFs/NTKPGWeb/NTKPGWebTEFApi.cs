/*
 * Wraps a native payment-terminal library, reached through the static Declaracoes calls, behind
 * the ITEF interface. The constructor turns the capability flags into a number and calls PTI_Init;
 * terminals that connect are then collected into ListagemDispositivos, one entry per serial
 * number. Each payment operation follows the same order: clear the terminal keys, PTI_EFT_Start
 * with an operation code, add parameters, PTI_EFT_Exec, then PopularTransacao reads the results
 * back into a Transacao through PTI_EFT_GetInfo. Confirmar, NaoConfirmar and the Finalizar
 * overloads close operations on the terminal and update or clear the list kept by BackupWrapper.
 * The selected terminal and the linked fiscal document are shared fields that several methods set
 * and PopularTransacao reads.
 */
using Mireria.Api.TEF.Interface;
using Mireria.Api.TEF.Modelo;
using Mireria.Api.TEF.TEFs.NTKPGWeb.Visao;
using Mireria.Api.TEF.Util;
using Mireria.TEF.Util;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using static Mireria.Api.TEF.TEFs.NTKPGWeb.Enums.Enums;

namespace Mireria.Api.TEF.TEFs.NTKPGWeb
{
    public partial class NTKPGWebTEFApi : ITEF
    {
        /// <summary>
        /// Both values are padded with spaces to 40 characters before they reach PTI_Init.
        /// </summary>
        private const string NomeEmpresa = "EMPRESA EXEMPLO LTDA";
        private const string VersaoAutomacao = "1.0.0.0";

        private const string STATUS_SEM_CONEXAO = "Sem Conexao";
        private const string STATUS_EM_EXECUCAO = "Em Execucao";
        private NTKPGWebConfig _Configuracao { get; set; }

        /// <summary>
        /// Variaveis de controle da operação atual do TEF
        /// </summary>
        private string mDocumentoFiscalVinculado { get; set; }
        private string mDataOperacao { get; set; }
        private string mHoraOperacao { get; set; }
        public event RespostaClienteEventHandler OnRespostaCliente;
        public event SetMenuEventHandler OnSetMenu;
        public event SetMensagemOperadorEventHandler OnSetMensagemOperador;
        public event SetTituloMenuEventHandler OnSetTituloMenu;
        public event SetEntradaOperadorEventHandler OnSetEntradaOperador;
        public event SetBloqueioFuncoesEventHandler OnSetBloqueioFuncoes;
        public event OperacaoFinalizadaEventHandler OnOperacaoFinalizada;
        public event SetDialogOperadorEventHandler OnSetDialogOperador;
        /// <summary>
        /// Default timeout of 120, held as a per-instance setting.
        /// </summary>
        int mTimeoutSeconds { get; set; } = 120;
        /// <summary>
        /// Known terminals, with at most one entry per serial number as long as only
        /// VerificarTerminaisAtivos adds to it. The selection form receives this same list by
        /// reference.
        /// </summary>
        internal List<TerminalInfo> ListagemDispositivos = new List<TerminalInfo>();
        /// <summary>
        /// Terminal of the latest operation. Finalizar() and the fallback in Confirmar read its
        /// terminalId, so a terminal must already have been chosen or a NullReferenceException
        /// follows.
        /// </summary>
        TerminalInfo mDispositivoSelecionado { get; set; }
        /// <summary>
        /// Each capability flag adds a distinct power of two, so the sum identifies the exact set
        /// of flags. For example, PermitirTrocoSaque plus ImpressaoCupomReduzido gives 1 + 16 = 17,
        /// passed as "17". A PTI_Init return that TratarRetorno turns into an exception makes the
        /// constructor itself throw.
        /// </summary>
        public NTKPGWebTEFApi(NTKPGWebConfig Configuracao)
        {
            _Configuracao = Configuracao;
            string iniciarConfig = null;
            int config = 0;
            if (Configuracao.Cap_PermitirTrocoSaque) config += 1;
            if (Configuracao.Cap_PermitirDesconto) config += 2;
            if (Configuracao.Cap_ValorFixoSempreIncluir) config += 4;
            if (Configuracao.Cap_ImpressaoViasDiferenciadasClienteEstab) config += 8;
            if (Configuracao.Cap_ImpressaoCupomReduzido) config += 16;
            if (Configuracao.Cap_UtilizarSaldoVoucherAbatimento) config += 32;
            iniciarConfig = config.ToString();
            short retorno = 0;
            // The initial message, idle time and number of terminals are passed to the library
            // exactly as they appear in the configuration.
            Declaracoes.PTI_Init(NomeEmpresa.PadRight(40, ' ')
                , VersaoAutomacao.PadRight(40, ' ')
                , iniciarConfig
                , Configuracao.PastaLog
                , Configuracao.PortaBase
                , Configuracao.NumeroTerminais
                , Configuracao.MensagemInicial, Configuracao.TempoOciosidadeTerminais, ref retorno);
            TratarRetorno(retorno);
        }

        /// <summary>
        /// Runs a single pass of the library's connection loop and does not wait for more. Only a
        /// PTIRET_NEWCONN result fills the returned TerminalInfo and stores it. Any other result
        /// returns a new TerminalInfo with its fields unset, and that object is not added to the
        /// list.
        /// </summary>
        internal TerminalInfo VerificarTerminaisAtivos()
        {
            TerminalInfo termInfo = new TerminalInfo();
            short Retorno = 99;

            // The capacities give the native call room to write each text field. A StringBuilder
            // with a fixed capacity is the usual way to receive output strings from native code.
            var TerminalId = new StringBuilder(30);
            var Mac = new StringBuilder(30);
            var SerialNumber = new StringBuilder(50);
            var Model = new StringBuilder(30);


            Declaracoes.PTI_ConnectionLoop(TerminalId, Model, Mac, SerialNumber, ref Retorno);

            if (Retorno == (short)PTI_Retorno.PTIRET_NEWCONN)
            {
                termInfo.terminalId = TerminalId.ToString();
                termInfo.model = Model.ToString();
                termInfo.mac = Mac.ToString();
                termInfo.serialNumber = SerialNumber.ToString();

                // A terminal that reconnects replaces its earlier entry instead of being listed
                // twice. The match uses the serial number, not the terminal id.
                if (ListagemDispositivos.Exists(w => w.serialNumber == termInfo.serialNumber))
                    ListagemDispositivos.RemoveAll(w => w.serialNumber == termInfo.serialNumber);

                ListagemDispositivos.Add(termInfo);
            }
            return termInfo;
        }
        /// <summary>
        /// The terminal is chosen through the selection dialog, and cancelling it throws. The
        /// result of PTI_EFT_Exec is not passed to TratarRetorno here, so no exception comes from
        /// it. When it succeeds, the receipt is printed, the operation confirmed with status 1 and
        /// the terminal disconnected. Otherwise the company message is shown on the display. In
        /// both cases the Transacao is filled from the terminal.
        /// </summary>
        public Transacao Administrativo()
        {
            short Retorno = 0;
            Transacao transacao = new Transacao();

            Visao.frmSelecionarDispositivo formSelecionarTerminal = new Visao.frmSelecionarDispositivo(this, ref ListagemDispositivos);
            if (formSelecionarTerminal.ShowDialog() == DialogResult.OK)
                mDispositivoSelecionado = formSelecionarTerminal.IDTerminalSelecionado;
            else
                throw new Exception("CANCELADO PELO USUÁRIO");
            // Every operation in this class that starts a terminal interaction, including menus
            // and field capture, first clears the terminal's pending keys.
            Declaracoes.PTI_ClearKey(mDispositivoSelecionado.terminalId, ref Retorno);
            TratarRetorno(Retorno);
            Declaracoes.PTI_EFT_Start(mDispositivoSelecionado.terminalId,
                                        32,
                                        ref Retorno);
            TratarRetorno(Retorno);

            Declaracoes.PTI_EFT_Exec(mDispositivoSelecionado.terminalId, ref Retorno);

            if (Retorno == 0)
            {
                // The print, confirm and disconnect calls all write into the same Retorno, and
                // none of them is checked, so a failure in one does not stop the next.
                Declaracoes.PTI_EFT_PrintReceipt(mDispositivoSelecionado.terminalId, 1, ref Retorno);
                Declaracoes.PTI_EFT_Confirm(mDispositivoSelecionado.terminalId, 1, ref Retorno);
                Declaracoes.PTI_Disconnect(mDispositivoSelecionado.terminalId, 1, ref Retorno);
            }
            else
                DefinirMensagemEmpresaDisplay(mDispositivoSelecionado);

            // Runs even after a failed Exec, so TextoOperador carries whatever result message the
            // terminal reports.
            PopularTransacao(mDispositivoSelecionado, ref transacao);

            return transacao;
        }
        /// <summary>
        /// Stores the linked fiscal document, lets the user choose a terminal and delegates to
        /// AutorizarTransacao. Closing the dialog without OK throws "CANCELADO PELO USUÁRIO", and
        /// no terminal call is made in that case.
        /// </summary>
        public Transacao Autorizar(TipoOperacao mTipoOperacao, decimal ValorOperacao, string DocumentoFiscalVinculado = "", List<SelecaoMenu> mOpcoesSelecionadas = null)
        {

            mDocumentoFiscalVinculado = DocumentoFiscalVinculado;

            Visao.frmSelecionarDispositivo formSelecionarTerminal = new Visao.frmSelecionarDispositivo(this, ref ListagemDispositivos);
            if (formSelecionarTerminal.ShowDialog() == DialogResult.OK)
                mDispositivoSelecionado = formSelecionarTerminal.IDTerminalSelecionado;
            else
                throw new Exception("CANCELADO PELO USUÁRIO");

            return AutorizarTransacao(mDispositivoSelecionado, DocumentoFiscalVinculado, ValorOperacao);

        }
        /// <summary>
        /// Performs one discovery pass and then returns the shared list instance, not a copy. Later
        /// discoveries therefore show up in the list the caller already holds.
        /// </summary>
        public List<TerminalInfo> GetListaTerminais()
        {
            VerificarTerminaisAtivos();
            return ListagemDispositivos;
        }

        /// <summary>
        /// The shared fields are set first because PopularTransacao reads mDocumentoFiscalVinculado
        /// into NumeroCupomFiscal. Later calls such as Finalizar() also reuse the stored terminal.
        /// </summary>
        public Transacao AutorizarTransacao(TerminalInfo mDispositivoSelecionado, string DocumentoFiscalVinculado, decimal ValorOperacao)
        {
            short Retorno = 0;
            this.mDispositivoSelecionado = mDispositivoSelecionado;
            mDocumentoFiscalVinculado = DocumentoFiscalVinculado;
            Declaracoes.PTI_ClearKey(mDispositivoSelecionado.terminalId, ref Retorno);
            TratarRetorno(Retorno);
            Transacao transacao = new Transacao();
            Declaracoes.PTI_EFT_Start(mDispositivoSelecionado.terminalId,
                                        33,
                                        ref Retorno);
            TratarRetorno(Retorno);

            // The amount is formatted with the invariant culture and then the dot is removed, so
            // 12.5 becomes "12.50" and then "1250", whatever the machine culture.
            Declaracoes.PTI_EFT_AddParam(mDispositivoSelecionado.terminalId, 37, ValorOperacao.ToString("0.00", CultureInfo.InvariantCulture).Replace(".", ""), ref Retorno);
            TratarRetorno(Retorno);

            // Parameter 38 is always sent with the fixed value "986", whatever the amount.
            Declaracoes.PTI_EFT_AddParam(mDispositivoSelecionado.terminalId, 38, "986", ref Retorno);
            TratarRetorno(Retorno);
            // Exec passes through TratarRetorno. Codes mapped to exceptions therefore abort before
            // the transaction is read, while codes mapped to break, such as PTIRET_CANCEL,
            // continue to the else branch below.
            Declaracoes.PTI_EFT_Exec(mDispositivoSelecionado.terminalId, ref Retorno);

            TratarRetorno(Retorno);
            PopularTransacao(mDispositivoSelecionado, ref transacao);

            // If printing fails, the authorization code is blanked and the pending keys cleared.
            // The message then stays on the display for three seconds before the method returns.
            if (Retorno == 0)
            {
                Declaracoes.PTI_EFT_PrintReceipt(mDispositivoSelecionado.terminalId, 1, ref Retorno);
                if (Retorno != 0)
                {
                    transacao.CodigoAutorizacao = string.Empty;
                    Declaracoes.PTI_ClearKey(mDispositivoSelecionado.terminalId, ref Retorno);
                    // The {0} placeholders insert line breaks, splitting the message across
                    // display lines.
                    MostrarMensagemDisplay(mDispositivoSelecionado, string.Format("Nao foi possivel {0}imprimir a transacao {0}sera cancelada.", Environment.NewLine));
                    Thread.Sleep(3000);
                }
            }
            else
                transacao.CodigoAutorizacao = string.Empty;
            return transacao;
        }

        /// <summary>
        /// Confirms on the terminal stored in the given transaction, or on the terminal chosen
        /// last when it has none. Only the first backup entry with the same Identificacao gets the new
        /// Impressa and Confirmada flags. Entries with a null Identificacao never match. The method
        /// always returns true, whatever code the terminal returned.
        /// </summary>
        public bool Confirmar(Modelo.Transacao mTransacaoConfirmar)
        {
            short Retorno = 0;

            // The transaction's own terminal takes priority, so confirming an older operation goes
            // to the terminal that ran it.
            Declaracoes.PTI_EFT_Confirm((mTransacaoConfirmar.Dispositivo ?? mDispositivoSelecionado).terminalId, 1, ref Retorno);

            // The backup operations are copied into a local list before searching them.
            List<Transacao> transacoesRegistradas = new List<Transacao>();
            foreach (Transacao transacao in BackupWrapper.GetOperacoes())
            {
                transacoesRegistradas.Add(transacao);
            }

            if (transacoesRegistradas.Count > 0)
            {
                // Matching is by Identificacao, which PopularTransacao fills from
                // PWINFO_AUTLOCREF.
                var transacoesIguais = transacoesRegistradas.Where(e => e.Identificacao != null && e.Identificacao.Equals(mTransacaoConfirmar.Identificacao)).ToList();
                if (transacoesIguais.Count > 0)
                {

                    // FirstOrDefault returns the same first match on each call, so all three
                    // statements act on one object.
                    transacoesIguais.FirstOrDefault().Impressa = mTransacaoConfirmar.Impressa;
                    transacoesIguais.FirstOrDefault().Confirmada = mTransacaoConfirmar.Confirmada;
                    BackupWrapper.SalvarOperacao(transacoesIguais.FirstOrDefault());
                }
            }

            return true;
        }

        /// <summary>
        /// Runs the same sequence as AutorizarTransacao with operation code 34. It sends the amount
        /// under parameter 37, the original NSU under 88 and the original date under 87, and
        /// returns nothing on success.
        /// </summary>
        public void Estorno(TerminalInfo mDispositivoSelecionado, decimal ValorAEstornar, string NumeroNSUOriginal, DateTime DataTransacaoOriginal)
        {
            short Retorno = 0;
            this.mDispositivoSelecionado = mDispositivoSelecionado;
            Declaracoes.PTI_ClearKey(mDispositivoSelecionado.terminalId, ref Retorno);
            TratarRetorno(Retorno);
            Transacao transacao = new Transacao();
            Declaracoes.PTI_EFT_Start(mDispositivoSelecionado.terminalId,
                                            34,
                                          ref Retorno);
            TratarRetorno(Retorno);

            // Same conversion as in AutorizarTransacao: 12.5 becomes "1250".
            string ValorFormatado = ValorAEstornar.ToString("0.00", CultureInfo.InvariantCulture).Replace(".", "");
            Declaracoes.PTI_EFT_AddParam(mDispositivoSelecionado.terminalId, 37, ValorFormatado, ref Retorno);
            TratarRetorno(Retorno);

            Declaracoes.PTI_EFT_AddParam(mDispositivoSelecionado.terminalId, 88, NumeroNSUOriginal, ref Retorno);
            TratarRetorno(Retorno);

            // Day, month and two-digit year, each zero-padded. For example, the 5th of March of a
            // year ending in 24 gives "050324".
            string DataFormatada = DataTransacaoOriginal.ToString("ddMMyy");
            Declaracoes.PTI_EFT_AddParam(mDispositivoSelecionado.terminalId, 87, DataFormatada, ref Retorno);
            TratarRetorno(Retorno);

            Declaracoes.PTI_EFT_Exec(mDispositivoSelecionado.terminalId, ref Retorno);
            TratarRetorno(Retorno);
            PopularTransacao(mDispositivoSelecionado, ref transacao);
            // This is reached only for nonzero codes that TratarRetorno lets pass. The exception
            // carries the terminal's result message read just before.
            if (Retorno != 0)
                throw new Exception(string.Format("Erro na execução do metodo {0}. Erro {1}", "PTI_EFT_Exec", transacao.TextoOperador));
        }

        public bool ExistemTransacoesPendentes()
        {
            // Delegates to the backup store, using the method name exactly as BackupWrapper
            // declares it.
            return BackupWrapper.ExistemTransasoesPentendes();
        }


        /// <summary>
        /// Confirms on the last chosen terminal and then clears the whole backup list. When the
        /// terminal returns an error, the list is kept and false is returned.
        /// </summary>
        public bool Finalizar()
        {
            short Retorno = 0;

            Declaracoes.PTI_EFT_Confirm(mDispositivoSelecionado.terminalId, 1, ref Retorno);
            if (Retorno != 0)
                return false;
            BackupWrapper.LimparListaOperacoes();
            return true;
        }

        /// <summary>
        /// Each operation is confirmed on its own stored terminal. Any null Dispositivo throws
        /// before the backup list is cleared; a terminal error keeps the list and returns false.
        /// </summary>
        public bool Finalizar(List<Transacao> mOperacoes)
        {
            short Retorno = 0;
            // Operations are confirmed in list order and the loop stops at the first error. The
            // ones before it stay confirmed on their terminals. An empty list confirms nothing,
            // clears the backup and returns true.
            foreach (Transacao Operacao in mOperacoes)
            {
                Declaracoes.PTI_EFT_Confirm(Operacao.Dispositivo.terminalId, 1, ref Retorno);
                if (Retorno != 0)
                    return false;
            }
            BackupWrapper.LimparListaOperacoes();
            return true;
        }

        /// <summary>
        /// Returns a new list built from the backup operations, so adding to or removing from it
        /// does not change the backup enumeration.
        /// </summary>
        public List<Transacao> GetTransacoesPendentes()
        {
            List<Transacao> listaTransacoes = new List<Transacao>();
            foreach (Transacao transacao in BackupWrapper.GetOperacoes())
            {
                listaTransacoes.Add(transacao);
            }
            return listaTransacoes;
        }

        /// <summary>
        /// A null transaction does nothing and still returns true. Otherwise its document, date and
        /// time become the current operation values, the terminal is told to undo the transaction
        /// (status 4, where 1 confirms it), and the backup list is cleared.
        /// </summary>
        public bool NaoConfirmar(Transacao mTransacaoNaoConfirmar)
        {
            short Retorno = 0;
            if (mTransacaoNaoConfirmar != null)
            {
                mDocumentoFiscalVinculado = mTransacaoNaoConfirmar.NumeroCupomFiscal;
                mDataOperacao = mTransacaoNaoConfirmar.Data;
                mHoraOperacao = mTransacaoNaoConfirmar.Hora;
                // The returned code is not checked, so the backup list is cleared whatever the
                // terminal answers. A transaction whose Dispositivo is null throws here, before
                // anything is cleared.
                Declaracoes.PTI_EFT_Confirm(mTransacaoNaoConfirmar.Dispositivo.terminalId, 4, ref Retorno);
                BackupWrapper.LimparListaOperacoes();
            }
            return true;
        }

        public bool SolicitarCampo(string dispositivo, string mensagemMenu, ref string valorDigitado, bool mascaraSenha, short tamanhoMinimo, short tamanhoMaximo)
        {
            short Retorno = 0;
            string formato = "       @@@@";
            mensagemMenu += "\r";
            bool iniciarPelaEsquerda = false;
            bool alfanumerico = false;
            short tempoEspera = 1000;
            short linhaCaptura = 3;
            StringBuilder valorBuffer = new StringBuilder();

            Declaracoes.PTI_ClearKey(dispositivo, ref Retorno);
            TratarRetorno(Retorno);
            Declaracoes.PTI_GetData(dispositivo, mensagemMenu, formato, tamanhoMinimo, tamanhoMaximo, iniciarPelaEsquerda, alfanumerico, mascaraSenha, tempoEspera, valorBuffer, linhaCaptura, ref Retorno);

            if (Retorno == 0)
            {
                string valor = valorBuffer.ToString();
                // An empty entry leaves valorDigitado unchanged, so the caller's previous value
                // survives and the method still returns true.
                if (valor.Length > 0)
                    valorDigitado = valor;
                return true;
            }
            return false;
        }

        /// <summary>
        /// Reports failure through the return value instead of TratarRetorno, so this method never
        /// throws on a terminal error code.
        /// </summary>
        public bool DesconectarDispositivo(TerminalInfo mDispositivoSelecionado)
        {
            short Retorno = 0;
            Declaracoes.PTI_Disconnect(mDispositivoSelecionado.terminalId, 0, ref Retorno);
            return Retorno == 0;
        }
        /// <summary>
        /// The terminal id is the integer converted to text. Only the state output is returned,
        /// cast to PTI_Status. The call's own return code and the id, MAC and serial buffers are
        /// not read.
        /// </summary>
        private PTI_Status GetStatusTerminal(int mDispositivo)
        {

            short Status = 0;

            ushort estado = 0;
            var TerminalId = new StringBuilder();
            var Mac = new StringBuilder();
            var SerialNumber = new StringBuilder();

            Declaracoes.PTI_CheckStatus(mDispositivo.ToString(), ref estado, TerminalId, Mac, SerialNumber, ref Status);

            return (PTI_Status)estado;
        }
        /// <summary>
        /// The public overload casts the raw code to the enum and forwards it. A value outside the
        /// enum falls to default and is ignored.
        /// </summary>
        public void TratarRetorno(short mRetorno)
        {
            TratarRetorno((PTI_Retorno)mRetorno);
        }
        private void TratarRetorno(PTI_Retorno mRetorno)
        {

            // Nine codes throw: invalid parameter, no connection, busy, timeout, no data, buffer
            // overflow, socket, write and EFT errors. All others, including cancel, print errors,
            // no paper and the connection-loop codes, return normally, so callers must check those
            // results themselves.
            switch (mRetorno)
            {
                case PTI_Retorno.PTIRET_OK:
                    break;
                case PTI_Retorno.PTIRET_NOTSUPPORTED:
                    {
                        break;
                    }
                case PTI_Retorno.PTIRET_CRYPTERR:
                    {
                        break;
                    }
                case PTI_Retorno.PTIRET_INVPARAM:
                    {
                        throw new Exception(string.Format("Erro na execução do metodo {0}. Erro {1}", "PTI_Init", "Parâmetro inválido passado à função"));

                    }
                case PTI_Retorno.PTIRET_NOCONN:
                    {
                        throw new Exception(string.Format("Erro na execução do metodo {0}. Erro {1}", "PTI_Init", "O terminal não está conectado ao Servidor de Automação Comercial"));
                    }
                case PTI_Retorno.PTIRET_BUSY:
                    {
                        throw new Exception(string.Format("Erro na execução do metodo {0}. Erro {1}", "PTI_Init", "O terminal está ocupado processando outro comando."));
                    }
                case PTI_Retorno.PTIRET_TIMEOUT:
                    {
                        throw new Exception(string.Format("Erro na execução do metodo {0}. Erro {1}", "PTI_Init", "Não foi pressionada uma tecla no espaço de tempo definido."));
                    }
                case PTI_Retorno.PTIRET_CANCEL:
                    {
                        break;
                    }
                case PTI_Retorno.PTIRET_NODATA:
                    {
                        throw new Exception(string.Format("Erro na execução do metodo {0}. Erro {1}", "PTI_Init", "Informação não disponível."));
                    }
                case PTI_Retorno.PTIRET_BUFOVRFLW:
                    {
                        throw new Exception(string.Format("Erro na execução do metodo {0}. Erro {1}", "PTI_Init", "O dado é maior que uiBufLen."));
                    }
                case PTI_Retorno.PTIRET_SOCKETERR:
                    {
                        throw new Exception(string.Format("Erro na execução do metodo {0}. Erro {1}", "PTI_Init", "Não foi possível iniciar a escuta das portas TCP definidas"));
                    }
                case PTI_Retorno.PTIRET_WRITEERR:
                    {
                        throw new Exception(string.Format("Erro na execução do metodo {0}. Erro {1}", "PTI_Init", "Não foi possível utilizar o diretório informado."));
                    }
                case PTI_Retorno.PTIRET_EFTERR:
                    {
                        throw new Exception(string.Format("Erro na execução do metodo {0}. Erro {1}", "PTI_Init", "A transação foi realizada, entretanto falhou."));
                    }
                case PTI_Retorno.PTIRET_INTERNALERR:
                    {
                        break;
                    }
                case PTI_Retorno.PTIRET_PROTOCOLERR:
                    {
                        break;
                    }
                case PTI_Retorno.PTIRET_SECURITYERR:
                    {
                        break;
                    }
                case PTI_Retorno.PTIRET_PRINTERR:
                    {
                        break;
                    }
                case PTI_Retorno.PTIRET_NOPAPER:
                    {
                        break;
                    }
                case PTI_Retorno.PTIRET_NEWCONN:
                    {
                        break;
                    }
                case PTI_Retorno.PTIRET_NONEWCONN:
                    {
                        break;
                    }
                default: break;
            }
        }

        /// <summary>
        /// Each field is a separate PTI_EFT_GetInfo call on the given terminal, read after Exec.
        /// Bandeira and Rede are both filled from PWINFO_CARDNAME. Status is set to "0" only when
        /// the authorization code is empty; otherwise the value it already had is kept.
        /// </summary>
        private void PopularTransacao(TerminalInfo mDispositivoSelecionado, ref Transacao mTransacao)
        {
            mTransacao.Bandeira = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_CARDNAME);
            mTransacao.NSU = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_AUTEXTREF);

            string valorTransacao = (getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_TOTAMNT));

            // The terminal reports the amount in cents, for example "1250" / 100 = 12.50. An empty
            // value leaves Valor untouched.
            if (!string.IsNullOrEmpty(valorTransacao))
                mTransacao.Valor = Convert.ToDecimal(valorTransacao) / 100;
            mTransacao.CodigoAutorizacao = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_AUTHCODE);
            mTransacao.Rede = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_CARDNAME);
            mTransacao.TextoOperador = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_RESULTMSG);
            mTransacao.Identificacao = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_AUTLOCREF);
            mTransacao.Data = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_TRNORIGDATE);
            mTransacao.TipoParcelamento = TipoParcelamento(getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_FINTYPE));
            mTransacao.QuantidadeParcelas = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_INSTALLMENTS);
            // A terminal that reports no installment count is treated as a single payment, "1".
            if (string.IsNullOrEmpty(mTransacao.QuantidadeParcelas))
                mTransacao.QuantidadeParcelas = "1";
            mTransacao.DataVencimentoParcela = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_INSTALLMDATE);
            mTransacao.DescontoImediato = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_DISCOUNTAMT);
            // Taken from the shared field, not from the terminal, so it reflects the document set
            // by the latest Autorizar, AutorizarTransacao or NaoConfirmar.
            mTransacao.NumeroCupomFiscal = mDocumentoFiscalVinculado;
            mTransacao.Administradora = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_AUTHSYST);
            if (string.IsNullOrEmpty(mTransacao.CodigoAutorizacao))
            {
                mTransacao.Status = "0";
            }
            // Each receipt is stored as one list element holding the whole text the terminal
            // returned.
            mTransacao.ViaCliente = new List<string>();
            mTransacao.ViaCliente.Add(getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_RCPTCHOLDER));
            mTransacao.ViaEstabelecimento = new List<string>();
            mTransacao.ViaEstabelecimento.Add(getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_RCPTMERCH));

            // Stores the terminal so Confirmar, NaoConfirmar and Finalizar(list) can later address
            // the same device.
            mTransacao.Dispositivo = mDispositivoSelecionado;

            string Operation = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_OPERATION);
            string MerchantCNPJCPF = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_MERCHANTCNPJCPF);
            string OnAmnt = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_TOTAMNT);
            string Currency = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_CURRENCY);
            string FiscalRef = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_FISCALREF);
            string CardType = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_CARDTYPE);
            string ProductName = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_PRODUCTNAME);
            string ReqNum = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_REQNUM);
            string AuthSyst = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_AUTHSYST);
            string VirtMerch = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_VIRTMERCH);
            string AutMerchID = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_AUTMERCHID);
            string FinType = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_FINTYPE);
            string Installments = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_INSTALLMENTS);
            string InstallmDate = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_INSTALLMDATE);
            string AutRespCode = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_AUTRESPCODE);
            string ResultMsg = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_RESULTMSG);
            string AutLocRef = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_AUTLOCREF);
            string AutExtRef = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_AUTEXTREF);
            string AuthCode = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_AUTHCODE);
            string DiscountAmt = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_DISCOUNTAMT);
            string CashBackAmt = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_CASHBACKAMT);
            string CardName = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_CARDNAME);
            string BoardingTax = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_BOARDINGTAX);
            string TipAmount = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_TIPAMOUNT);
            string RcptMerch = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_RCPTMERCH);
            string RcptCHolder = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_RCPTCHOLDER);
            string RcptFull = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_RCPTFULL);
            string RcptChShort = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_RCPTCHSHORT);
            string DateTime = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_DATETIME);
            string CardEntMode = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_CARDENTMODE);
            string CardParcPan = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_CARDPARCPAN);
            string CHolderVerif = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_CHOLDVERIF);
            string PndAuthSyst = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_PNDAUTHSYST);
            string PndVirtMerch = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_PNDVIRTMERCH);
            string PndAutLocRef = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_PNDAUTLOCREF);
            string PndAutExtRef = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_PNDAUTEXTREF);
            string DueAmnt = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_DUEAMNT);
            string ReadJustedAmnt = getInformacaoTransacao(mDispositivoSelecionado, PRI_OperacoesParametros.PWINFO_READJUSTEDAMNT);
        }
        /// <summary>
        /// The byte array is used only for its length, which is passed as the buffer size. The
        /// reply is written into InfoBuffer. The status is not checked, so an unavailable field
        /// comes back as whatever the buffer holds, an empty string if nothing was written.
        /// Surrounding spaces are trimmed.
        /// </summary>
        public string getInformacaoTransacao(TerminalInfo mDispositivoSelecionado, PRI_OperacoesParametros mParametro)
        {
            short Status = 0;
            byte[] info = new byte[32000];
            var InfoBuffer = new StringBuilder(32000);


            Declaracoes.PTI_EFT_GetInfo(mDispositivoSelecionado.terminalId, (int)mParametro, info.Length, InfoBuffer, ref Status);


            return InfoBuffer.ToString().Trim();
        }
        /// <summary>
        /// Options are added in list order, and the chosen index comes back in mOpcaoSelecionada.
        /// An empty list starts a menu but never executes it, leaving mOpcaoSelecionada unchanged.
        /// The method returns true or throws; it never returns false.
        /// </summary>
        public bool SolicitarMenu(TerminalInfo mDispositivoSelecionado, string mMensagemMenu, List<SelecaoMenu> mMenu, ref short mOpcaoSelecionada)
        {
            short Retorno = 0;

            Declaracoes.PTI_ClearKey(mDispositivoSelecionado.terminalId, ref Retorno);
            TratarRetorno(Retorno);
            Declaracoes.PTI_StartMenu(mDispositivoSelecionado.terminalId, ref Retorno);
            TratarRetorno(Retorno);
            if (mMenu.Count > 0)
            {
                foreach (SelecaoMenu Menu in mMenu)
                {
                    Declaracoes.PTI_AddMenuOption(mDispositivoSelecionado.terminalId, Menu.Menu, ref Retorno);
                    TratarRetorno(Retorno);
                }
                Declaracoes.PTI_ExecMenu(mDispositivoSelecionado.terminalId, mMensagemMenu, 6000, ref mOpcaoSelecionada, ref Retorno);
                TratarRetorno(Retorno);
            }
            return true;
        }

        public bool MostrarMensagemDisplay(TerminalInfo mDispositivoSelecionado, string mMensagemDisplay)
        {
            // A terminal without an id is skipped silently, and true is still returned.
            if (!string.IsNullOrEmpty(mDispositivoSelecionado.terminalId))
            {
                short Retorno = 0;
                Declaracoes.PTI_Display(mDispositivoSelecionado.terminalId, mMensagemDisplay, ref Retorno);
                TratarRetorno((PTI_Retorno)Retorno);
            }
            return true;
        }
        /// <summary>
        /// Mostrar mensagem de identificação da empresa para os terminais que não estão sendo utilizados.
        /// </summary>
        private void DefinirMensagemEmpresaDisplay(TerminalInfo mDispositivo)
        {
            // Two display lines separated by Environment.NewLine.
            MostrarMensagemDisplay(mDispositivo, string.Format(" Empresa Exemplo{0}    00-00000000", Environment.NewLine));
        }

        private string TipoParcelamento(string Codigo)
        {
            //Atribui tipo de financiamento
            switch (Codigo)
            {
                // The codes are single powers of two. Any other value, including an empty string
                // when the terminal has no PWINFO_FINTYPE, maps to null.
                case "1":
                    return "Á vista";

                case "2":
                    return "Parcelado com financiamento pela administradora";

                case "4":
                    return "Parcelado com financiamento pelo estabelecimento";

                case "8":
                    return "Pré-datado";

                case "16":
                    return "Crédito Emissor";

                case "32":
                    return "Pré-datado parcelado";
            }
            return null;
        }

        /// <summary>
        /// Shows the message first and then waits for a key for up to mTimeoutSegundos. The key
        /// code is returned through mTecla, and a timeout throws through TratarRetorno.
        /// </summary>
        public bool SolicitarTeclaDisplay(TerminalInfo mDispositivoSelecionado, string mMensagem, ref short mTecla, short mTimeoutSegundos)
        {
            short Retorno = 0;
            MostrarMensagemDisplay(mDispositivoSelecionado, mMensagem);
            Declaracoes.PTI_WaitKey(mDispositivoSelecionado.terminalId, mTimeoutSegundos, ref mTecla, ref Retorno);
            TratarRetorno(Retorno);
            return true;
        }

        public bool ImprimirDocumento(TerminalInfo mDispositivoSelecionado, List<string> mTexto, short CaracteresPorLinha = 0)
        {
            short Retorno = 0;
            // Each line passes through Caracteres.ReplaceCaracteres, and lines that end up empty
            // are skipped. With CaracteresPorLinha at 0 a line is sent whole. Otherwise
            // DividirString splits it into pieces, each printed and checked in turn.
            foreach (string Linha in mTexto)
            {
                string texto = Caracteres.ReplaceCaracteres(Linha);
                if (!string.IsNullOrEmpty(texto))
                {
                    if (CaracteresPorLinha == 0)
                        Declaracoes.PTI_Print(mDispositivoSelecionado.terminalId, Caracteres.ReplaceCaracteres(Linha), ref Retorno);
                    else
                    {
                        List<string> TextoCaracteresPorLinha = ImpressaoDivisaoString.DividirString(Caracteres.ReplaceCaracteres(Linha), CaracteresPorLinha);
                        foreach (string MsgCaracteresPorLinha in TextoCaracteresPorLinha)
                        {
                            Declaracoes.PTI_Print(mDispositivoSelecionado.terminalId, MsgCaracteresPorLinha, ref Retorno);
                            TratarRetorno(Retorno);
                        }
                    }
                    // Checks the code of the last print call for the line, so in the split case
                    // the final piece is checked twice.
                    TratarRetorno(Retorno);
                }
            }
            return true;
        }

        public bool ImprimirSimboloDeCodigo(TerminalInfo mDispositivoSelecionado, string mTexto, ImpressaoTipoCodigo mTipoCodigo)
        {
            short Retorno = 0;
            int nTipoImpressao = 0;

            // An enum value other than the three listed leaves the type at 0, which is still sent
            // to the printer.
            switch (mTipoCodigo)
            {
                case ImpressaoTipoCodigo.BARRAS_128:
                    nTipoImpressao = 2;
                    break;
                case ImpressaoTipoCodigo.BARRAS_ITF:
                    nTipoImpressao = 3;
                    break;
                case ImpressaoTipoCodigo.QRCODE:
                    nTipoImpressao = 4;
                    break;
            }

            Declaracoes.PTI_PrnSymbolCode(mDispositivoSelecionado.terminalId, mTexto, nTipoImpressao, ref Retorno);
            TratarRetorno(Retorno);
            return true;
        }

        public bool ImpressaoAvancarPapel(TerminalInfo mDispositivoSelecionado)
        {
            short Retorno = 0;
            // Feeds the paper on the terminal's printer, and error codes go through TratarRetorno
            // like any other call.
            Declaracoes.PTI_PrnFeed(mDispositivoSelecionado.terminalId, ref Retorno);
            TratarRetorno(Retorno);
            return true;
        }

    }
}
