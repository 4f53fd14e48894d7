/*
 * Runs one interactive SiTef session on a background worker and relays each step to the host
 * screen through events. Inicializar picks the operation, configuration, optional automatic menu
 * answers and a fresh Transacao. IniciarTread then runs Processar, which starts the function and
 * keeps calling ContinuaFuncaoSiTefInterativo while the return code is 10000. Each step either
 * fills the Transacao or prompts the UI, after which the worker polls shared flags every 300 ms
 * until SetEntradaUsuario, SetDialogOperadorResult, CancelarOperacaoUsuaro or VoltarEntradaUsuario
 * changes them. When the loop ends, bw_RunWorkerCompleted calls FinalizarTransacao, which
 * translates the final code and raises OnOperacaoFinalizada.
 */
using Mireria.Api.TEF.Interface;
using Mireria.Api.TEF.Modelo;
using Mireria.Api.TEF.TEFs.SITEF.Tabelas;
using Mireria.Api.TEF.Util;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Threading;
using System.Windows.Forms;

namespace Mireria.Api.TEF.TEFs.SITEF.Visao
{
    public class Interacao
    {
        /// <summary>
        /// Shared exchange buffer handed to ContinuaFuncaoSiTefInterativo: SiTef writes its message
        /// here, and the reply is written back from index 0 before the next call. It is replaced,
        /// not cleared, by SetValorInicialBuffer.
        /// </summary>
        private byte[] mBuffer;
        private string mMensagem;
        private Transacao mTransacao;
        private bool mAcessandoPinPad;
        /// <summary>
        /// Last return code from SiTef. 10000 means continue, 0 means success, and any other value
        /// ends the loop; ProcessarRetorno reads it.
        /// </summary>
        private int mRetornoOperacao;
        private TipoOperacaoSitef mTipoOperacao;
        /// <summary>
        /// Optional automatic answers. When a prompt contains an entry's Menu text, that entry's
        /// OpcaoSelecionada is sent instead of asking the operator.
        /// </summary>
        private List<SelecaoMenu> mOpcoesSelecionadas;

        // Variaveis de status
        private TipoExecucao mTipoExecucao = TipoExecucao.Padrao;
        /// <summary>
        /// Requests a step back. GetContinua turns it into continuation code 1 unless the pinpad is
        /// in use, and both wait loops stop when it is set.
        /// </summary>
        private bool mRetornarMenu = false;
        /// <summary>
        /// Last text typed by the operator, set by SetEntradaUsuario on the caller's thread and
        /// read by the worker after the wait loop ends.
        /// </summary>
        private string mEntradaValor = string.Empty;
        private bool mConsiderarMascara = false;
        private bool mConsiderarMascaraData = false;
        /// <summary>
        /// Starts at 1 and is replaced only when an input is read after an installments prompt;
        /// FinalizarTransacao copies it into the Transacao.
        /// </summary>
        private int mQuantidadeParcelas = 1;
        private bool mDigitacaoParcelas = false;
        /// <summary>
        /// Set when an operator message mentions the supervisor code, and cleared by the next
        /// GetEntradaValor.
        /// </summary>
        private bool mSolicitacaoSenha = false;
        /// <summary>
        /// Set for input commands whose field type is 500; the next accepted input is then compared
        /// with the configured operator password.
        /// </summary>
        private bool mDigitacaoOperador = false;
        private string mSenhaOperador = string.Empty;
        /// <summary>
        /// Handshake flag: set by SetEntradaUsuario (or a cancel in GetContinua) to release
        /// GetEntradaValor, which resets it.
        /// </summary>
        private bool mEntradaLida = false;
        /// <summary>
        /// Handshake flag: set by SetDialogOperadorResult to release GetDialogValor, which resets
        /// it.
        /// </summary>
        private bool mDialogLido = false;
        /// <summary>
        /// Cancel request. It is consumed by GetContinua, which sends -1 to SiTef, and it also
        /// breaks both wait loops.
        /// </summary>
        private bool mCancelaOperacao = false;
        /// <summary>
        /// Operation code passed as an int to IniciaFuncaoSiTefInterativo.
        /// </summary>
        private SITEFApi.Operacoes mOpcaoSelecionada = 0;
        /// <summary>
        /// True from the start of Processar until the worker completes; CancelarOperacaoUsuaro uses
        /// it to choose between flagging a cancel and finishing at once.
        /// </summary>
        private bool mProcessamentoIniciado = false;
        /// <summary>
        /// Depth counter: raised by each accepted input and lowered by back requests, a wrong
        /// password, and commands 22 and 31. At zero, VoltarEntradaUsuario can cancel instead of
        /// going back.
        /// </summary>
        private int mMenusSelecionados = 0;
        /// <summary>
        /// Set when a yes/no prompt containing "Cancel" is answered automatically, so
        /// FinalizarTransacao reports the session as cancelled even when SiTef returns 0.
        /// </summary>
        private bool mCanceladoPeloUsuarioSelf = false;

        public event RespostaClienteEventHandler OnRespostaCliente;

        /// <summary>
        /// Used both for menu text and for the result messages written by ProcessarRetorno.
        /// </summary>
        public event SetMenuEventHandler OnSetMenu;

        public event SetMensagemOperadorEventHandler OnSetMensagemOperador;

        public event SetTituloMenuEventHandler OnSetTituloMenu;

        /// <summary>
        /// Raised to open and close the operator input field with a mask type and a size.
        /// </summary>
        public event SetEntradaOperadorEventHandler OnSetEntradaOperador;

        /// <summary>
        /// Only raised with false here, when a session ends or fails.
        /// </summary>
        public event SetBloqueioFuncoesEventHandler OnSetBloqueioFuncoes;

        /// <summary>
        /// Raised with true on success and with false on failure or cancellation.
        /// </summary>
        public event OperacaoFinalizadaEventHandler OnOperacaoFinalizada;

        public event SetDialogOperadorEventHandler OnSetDialogOperador;

        public string mIDTransacao { get; set; }

        /// <summary>
        /// Sent to SiTef formatted as "0.00"; FinalizarTransacao copies it into the Transacao.
        /// </summary>
        public decimal mValorOperacao { get; set; }

        public string mDocumentoFiscal { get; set; }

        /// <summary>
        /// Filled by Processar as yyyyMMdd.
        /// </summary>
        public string mDataOperacao { get; set; }

        /// <summary>
        /// Filled by Processar as HHmmss; for example, 09:05:07 becomes "090507".
        /// </summary>
        public string mHorarioOperacao { get; set; }

        /// <summary>
        /// Supplies SenhaOperador and Restricoes to the start call, and the password used by
        /// ValidarSenhaOperador.
        /// </summary>
        private SITEFConfig mConfiguracao { get; set; }

        /// <summary>
        /// True when SiTef asks for a minimum length above zero; SetEntradaUsuario then ignores
        /// empty input.
        /// </summary>
        private bool mNaoAceitarEntradaZerada { get; set; }

        /// <summary>
        /// Este método inicializa a variável de tipo operação baseado no tipo de operação que
        /// se deseja executar, além de inicializar os objetos de configurações e transações.
        /// </summary>
        /// <param name="mOperacao">Tipo de operação para para execução do método de ProcessarTransação.</param>
        /// <param name="mValorOperacao">Valor total da operação.</param>
        /// <param name="mIDTransacao">Identificador da transação no PDV.</param>
        /// <param name="mDocumentoFiscal">Documento Fiscal da transação</param>
        /// <param name="mConfiguracao">Objeto que utiliza as informações de configurações do SITEF.</param>
        /// <param name="mOpcoesSelecionadas">Lista de informações iniciais do SITEF a serem utilizadas.</param>
        public void Inicializar(SITEFApi.Operacoes mOperacao, decimal mValorOperacao, string mIDTransacao, string mDocumentoFiscal, SITEFConfig mConfiguracao, List<SelecaoMenu> mOpcoesSelecionadas = null)
        {
            // Must be called before IniciarTread, because Processar reads the configuration and
            // the Transacao set here.
            this.mIDTransacao = mIDTransacao;
            this.mValorOperacao = mValorOperacao;
            this.mDocumentoFiscal = mDocumentoFiscal;
            this.mConfiguracao = mConfiguracao;

            // A new Transacao per session, seeded with the fiscal document and the host's
            // transaction identifier.
            this.mTransacao = new Transacao();

            this.mTransacao.NumeroCupomFiscal = mDocumentoFiscal;
            this.mTransacao.Identificacao = mIDTransacao;
            this.mOpcoesSelecionadas = mOpcoesSelecionadas;

            // In this overload ReImpressao and Cancelamento fall to the default branch and run as
            // Transacao/Padrao; the shorter overload maps them.
            switch (mOperacao)
            {
                case SITEFApi.Operacoes.Administrativo:
                    this.mTipoOperacao = TipoOperacaoSitef.Administrativo;
                    this.mTipoExecucao = TipoExecucao.Administrativo;
                    break;
                case SITEFApi.Operacoes.CorrespondenteBancario:
                    this.mTipoOperacao = TipoOperacaoSitef.CorrespondenteBancario;
                    this.mTipoExecucao = TipoExecucao.CorrespondenteBancario;
                    break;
                case SITEFApi.Operacoes.Recarga:
                    this.mTipoOperacao = TipoOperacaoSitef.Recarga;
                    this.mTipoExecucao = TipoExecucao.Recarga;
                    break;
                case SITEFApi.Operacoes.Debito:
                    this.mTipoOperacao = TipoOperacaoSitef.Debito;
                    this.mTipoExecucao = TipoExecucao.Debito;
                    break;
                case SITEFApi.Operacoes.Credito:
                    this.mTipoOperacao = TipoOperacaoSitef.Credito;
                    this.mTipoExecucao = TipoExecucao.Credito;
                    break;
                default:
                    this.mTipoOperacao = TipoOperacaoSitef.Transacao;
                    this.mTipoExecucao = TipoExecucao.Padrao;
                    break;
            }

            mOpcaoSelecionada = mOperacao;
        }

        /// <summary>
        /// Overload for operations without amount or ID: the fiscal document becomes empty,
        /// Identificacao is not set, and mValorOperacao keeps whatever value it already had.
        /// </summary>
        public void Inicializar(SITEFApi.Operacoes mOperacao, SITEFConfig mConfiguracao, List<SelecaoMenu> mOpcoesSelecionadas = null)
        {
            switch (mOperacao)
            {
                case SITEFApi.Operacoes.Administrativo:
                    this.mTipoOperacao = TipoOperacaoSitef.Administrativo;
                    this.mTipoExecucao = TipoExecucao.Administrativo;
                    break;
                case SITEFApi.Operacoes.CorrespondenteBancario:
                    this.mTipoOperacao = TipoOperacaoSitef.CorrespondenteBancario;
                    this.mTipoExecucao = TipoExecucao.CorrespondenteBancario;
                    break;
                case SITEFApi.Operacoes.Recarga:
                    this.mTipoOperacao = TipoOperacaoSitef.Recarga;
                    this.mTipoExecucao = TipoExecucao.Recarga;
                    break;
                case SITEFApi.Operacoes.Debito:
                    this.mTipoOperacao = TipoOperacaoSitef.Debito;
                    this.mTipoExecucao = TipoExecucao.Debito;
                    break;
                case SITEFApi.Operacoes.Credito:
                    this.mTipoOperacao = TipoOperacaoSitef.Credito;
                    this.mTipoExecucao = TipoExecucao.Credito;
                    break;
                case SITEFApi.Operacoes.ReImpressao:
                    this.mTipoOperacao = TipoOperacaoSitef.ReImpressao;
                    this.mTipoExecucao = TipoExecucao.ReImpressao;
                    break;
                // Cancelamento is run as an Estorno.
                case SITEFApi.Operacoes.Cancelamento:
                    this.mTipoOperacao = TipoOperacaoSitef.Estorno;
                    this.mTipoExecucao = TipoExecucao.Estorno;
                    break;
                default:
                    this.mTipoOperacao = TipoOperacaoSitef.Transacao;
                    this.mTipoExecucao = TipoExecucao.Padrao;
                    break;
            }
            mOpcaoSelecionada = mOperacao;
            this.mConfiguracao = mConfiguracao;
            this.mOpcoesSelecionadas = mOpcoesSelecionadas;
            this.mDocumentoFiscal = string.Empty;
            this.mTransacao = new Transacao();
        }

        /// <summary>
        /// Runs on the BackgroundWorker thread and blocks there for the whole session, including
        /// every operator wait.
        /// </summary>
        private void Processar()
        {
            this.mHorarioOperacao = string.Empty;
            // Date and time are captured once and reused for the start call and the Transacao.
            this.mDataOperacao = DateTime.Today.ToString("yyyyMMdd");
            this.mHorarioOperacao = DateTime.Now.ToString("HHmmss");

            this.mTransacao.Data = mDataOperacao;
            this.mTransacao.Hora = mHorarioOperacao;
            // The Transacao is stored through BackupWrapper as unconfirmed before SiTef is
            // contacted.
            this.mTransacao.Confirmada = false;

            BackupWrapper.SalvarOperacao(this.mTransacao);

            string mRestricoes = this.mConfiguracao.Restricoes;

            int mRetorno = 0;

            int mTamanhoEntrada = 0;
            int mTamanhoMinimo = 0;
            int mTipoCampo = 0;
            int mComando = 0;

            // From here on, CancelarOperacaoUsuaro only sets a flag, which the loop passes on to
            // SiTef.
            mProcessamentoIniciado = true;

            // The amount uses the current culture; for example, 12.5 becomes "12.50", or "12,50"
            // under a comma-decimal culture. Every argument is sent as ASCII bytes.
            mRetorno = SITEFApi.IniciaFuncaoSiTefInterativo((int)this.mOpcaoSelecionada,
                System.Text.Encoding.ASCII.GetBytes(mValorOperacao.ToString("0.00")),
                System.Text.Encoding.ASCII.GetBytes(mDocumentoFiscal),
                System.Text.Encoding.ASCII.GetBytes(mDataOperacao),
                System.Text.Encoding.ASCII.GetBytes(mHorarioOperacao),
                System.Text.Encoding.ASCII.GetBytes(mConfiguracao.SenhaOperador),
                System.Text.Encoding.ASCII.GetBytes(mConfiguracao.Restricoes));

            mRetornoOperacao = mRetorno;

            // The buffer must exist before the first ContinuaFuncaoSiTefInterativo call.
            SetValorInicialBuffer();

            // 10000 means SiTef expects another step; any other code, including the start call's
            // own code, ends the loop.
            while (mRetorno == 10000)
            {
                // The four ref values come back describing the current step. GetContinua is
                // evaluated on each call, sending 0 to continue, 1 to go back, or -1 to cancel.
                mRetorno = SITEFApi.ContinuaFuncaoSiTefInterativo(ref mComando,
                    ref mTipoCampo,
                    ref mTamanhoMinimo,
                    ref mTamanhoEntrada,
                    mBuffer,
                    mBuffer.Length,
                    GetContinua());

                // Command 0 carries a result field identified by mTipoCampo, which is stored in
                // the Transacao rather than shown.
                if (mComando == 0)
                {
                    mMensagem = SITEFApi.GetMensagemResultado(mTipoCampo, mBuffer);

                    // NSU handling is enabled only for credit, debit and generic transactions.
                    bool mUsarNSU = false;
                    if (this.mTipoOperacao == TipoOperacaoSitef.Credito)
                        mUsarNSU = true;
                    if (this.mTipoOperacao == TipoOperacaoSitef.Debito)
                        mUsarNSU = true;
                    if (this.mTipoOperacao == TipoOperacaoSitef.Transacao)
                        mUsarNSU = true;

                    SITEFApi.PopularTransacao(mTipoCampo, mMensagem, ref this.mTransacao, mUsarNSU);
                }
                else
                {
                    // Any other command is a display or collection step; its text is read from the
                    // buffer first.
                    mMensagem = SITEFApi.GetMensagemColeta(mComando, mBuffer);

                    if (this.mOpcoesSelecionadas != null)
                    {
                        if (this.mOpcoesSelecionadas.Where(f => mMensagem.Contains(f.Menu)).Count() > 0)
                        {
                            this.SetValorInicialBuffer();
                            // The first matching entry's characters are written one byte each from
                            // index 0; for example, "2" puts 0x32 in mBuffer[0] and the rest stays
                            // zero.
                            char[] charArray = this.mOpcoesSelecionadas.Where(f => mMensagem.Contains(f.Menu)).FirstOrDefault().OpcaoSelecionada.ToCharArray();
                            int buffPosi = 0;
                            foreach (char key in charArray)
                            {
                                this.mBuffer[buffPosi] = System.Convert.ToByte(key);
                                buffPosi++;
                            }
                        }
                        else
                            ProcessarComando(mComando, mTamanhoEntrada, mTamanhoMinimo, mTipoCampo);
                    }
                    else
                    {
                        ProcessarComando(mComando, mTamanhoEntrada, mTamanhoMinimo, mTipoCampo);
                    }
                        
                }

                // Checked after every step, so a code of 10000 clears the menu display between
                // steps.
                mRetornoOperacao = mRetorno;
                ProcessarRetorno();
            }
        }

        /// <summary>
        /// Allocates a new zeroed 20001-byte array. This erases any earlier reply, and a reply
        /// written from index 0 ends at the first zero byte.
        /// </summary>
        private void SetValorInicialBuffer()
        {
            mBuffer = new byte[20001];
        }

        /// <summary>
        /// Blocks are independent if statements, not else-if, so one command can hit several. For
        /// example, 34 picks the MOEDA mask and then runs the input block at 406. The buffer is
        /// reset first so the reply starts clean.
        /// </summary>
        private void ProcessarComando(int mComando, int mTamanhoEntrada, int mTamanhoMinimo, int mTipoCampo)
        {
            SetValorInicialBuffer();
            mNaoAceitarEntradaZerada = true;

            if (mTamanhoMinimo == 0)
                mNaoAceitarEntradaZerada = false;

            // Command 1 shows the text to the operator; SetMensagemOperador also scans it for
            // installment and supervisor prompts.
            if (mComando == 1)
            {
                SetMensagemOperador(this.mMensagem);
            }

            TipoMascaraEntrada mMascaraEntrada = TipoMascaraEntrada.NUMERO;

            // Input mask: field type 500 means a password field and turns on the password check,
            // command 34 means currency, and everything else is numeric.
            if ((mComando == 21) | (mComando == 30) | (mComando == 34) | (mComando == 41))
            {
                if (mTipoCampo == 500)
                {
                    mMascaraEntrada = TipoMascaraEntrada.SENHA;
                    mDigitacaoOperador = true;
                }
                else
                {
                    if (mComando == 34)
                    {
                        mMascaraEntrada = TipoMascaraEntrada.MOEDA;
                    }
                    else
                    {
                        mMascaraEntrada = TipoMascaraEntrada.NUMERO;
                    }
                }
            }

            if (mComando == 2)
            {
                SetMensagemCliente(this.mMensagem);
            }

            if (mComando == 3)
            {
                SetMensagemOperador(this.mMensagem);
                SetMensagemCliente(this.mMensagem);
            }

            if (mComando == 4)
            {
                SetTituloMenu(this.mMensagem);
            }

            if (mComando == 11)
            {
                SetMensagemOperador(string.Empty);
            }

            if (mComando == 13)
            {
                SetMensagemCliente(string.Empty);
                SetMensagemOperador(string.Empty);
            }

            if (mComando == 14)
            {
                SetTituloMenu(string.Empty);
            }

            // Yes/no question, handled only when the text before the first NUL is longer than one
            // character.
            if (mComando == 20)
            {
                if (this.mMensagem.Split(new char[] { '\0' })[0].Length > 1)
                {
                    // Questions containing "Cancel" are answered "0" without asking, and the
                    // session is marked as cancelled by the user.
                    if (this.mMensagem.Contains("Cancel"))
                    {
                        this.mBuffer[0] = System.Text.Encoding.ASCII.GetBytes("0")[0];
                        this.mCancelaOperacao = true;
                        this.mCanceladoPeloUsuarioSelf = true;
                    }
                    else
                    {
                        this.mDialogLido = false;

                        if (this.OnSetDialogOperador != null)
                            this.OnSetDialogOperador(TipoDialogOperador.SIM_NAO, TratarTexto(TratarTexto(this.mMensagem)));

                        // Blocks the worker until SetDialogOperadorResult writes "0" for yes or
                        // "1" for no into the buffer.
                        this.GetDialogValor();
                    }
                }
            }

            // Menu: ';'-separated options are shown one per line and the operator's choice is
            // read.
            if (mComando == 21)
            {
                SetMenu(this.mMensagem.Replace(";", "\n"));

                SetMensagemOperador(string.Empty);
                GetEntradaValor(mTamanhoEntrada, mMascaraEntrada);
                SetValorInicialBuffer();
                if (this.mEntradaValor != string.Empty)
                {
                    // Only the first three characters of the choice are sent; for example, "12"
                    // gives bytes '1','2'.
                    mBuffer[0] = System.Convert.ToByte(this.mEntradaValor.ToCharArray()[0]);
                    if (this.mEntradaValor.Length > 1)
                        mBuffer[1] = System.Convert.ToByte(this.mEntradaValor.ToCharArray()[1]);
                    if (this.mEntradaValor.Length > 2)
                        mBuffer[2] = System.Convert.ToByte(this.mEntradaValor.ToCharArray()[2]);
                }
                else
                {
                    // An empty choice, for example after a cancel or back, clears the title and
                    // message; the empty buffer then goes with the next continuation code.
                    SetTituloMenu(string.Empty);
                    SetMensagemOperador(string.Empty);
                }
                SetMenu(string.Empty);
            }

            if (mComando == 22)
            {
                // This return skips every later block, including the pinpad flag update.
                if (!(this.mMensagem.Split(new char[] { '\0' })[0].Length > 1))
                {
                    return;
                }

                mDialogLido = false;

                if (this.OnSetDialogOperador != null)
                    this.OnSetDialogOperador(TipoDialogOperador.OK, TratarTexto(this.mMensagem));

                this.GetDialogValor();

                // Acknowledging an OK dialog counts as leaving one menu level.
                mMenusSelecionados--;
            }

            // The pinpad flag stays true only while command 23 is current; any later command
            // clears it, unless 22 returned early.
            if (mComando == 23)
            {
                mAcessandoPinPad = true;
            }
            else
            {
                mAcessandoPinPad = false;
            }

            // Free input commands: the prompt stays visible while the worker waits, and is cleared
            // afterwards.
            if ((mComando == 30) | (mComando == 34) | (mComando == 41))
            {
                if (mComando == 30)
                {
                    mConsiderarMascara = false;
                }
                else
                {
                    mConsiderarMascara = true;
                }


                SetMensagemOperador(this.mMensagem);
                GetEntradaValor(mTamanhoEntrada, mMascaraEntrada);
                SetMensagemOperador(string.Empty);
                SetValorInicialBuffer();

                if (this.mDigitacaoParcelas)
                {
                    // int.Parse throws on non-numeric input; the exception reaches
                    // bw_RunWorkerCompleted through e.Error.
                    if (!string.IsNullOrEmpty(this.mEntradaValor))
                        mQuantidadeParcelas = int.Parse(this.mEntradaValor);

                    this.mDigitacaoParcelas = false;
                }

                // The whole input is copied byte by byte from index 0, so its length is limited
                // only by the buffer size.
                char[] charArray = this.mEntradaValor.ToCharArray();
                int buffPosi = 0;
                foreach (char key in charArray)
                {
                    this.mBuffer[buffPosi] = System.Convert.ToByte(key);
                    buffPosi++;
                }
            }

            // Command 31 shows its text and makes the next GetContinua ask SiTef to go back.
            if (mComando == 31)
            {
                SetMensagemOperador(this.mMensagem);

                this.mRetornarMenu = true;
                this.mMenusSelecionados--;
            }
        }

        /// <summary>
        /// The event gets the text before the first NUL, but the phrase checks scan the raw text.
        /// The checks are case-sensitive, and the supervisor phrase is matched with and without an
        /// accent.
        /// </summary>
        private void SetMensagemOperador(string msg)
        {
            if (OnSetMensagemOperador != null)
                OnSetMensagemOperador(this.TratarTexto(msg));

            if (msg.Contains("numero de parcelas"))
            {
                this.mDigitacaoParcelas = true;
            }

            if (msg.Contains("codigo do supervisor"))
            {
                this.mSolicitacaoSenha = true;
            }
            if (msg.Contains("código do supervisor"))
            {
                this.mSolicitacaoSenha = true;
            }
        }

        /// <summary>
        /// Returns true for 10000 (continue) and 0 (success), and false for every other code after
        /// clearing the operator message. For example, -2 shows "operação cancelada pelo operador"
        /// and returns false.
        /// </summary>
        private bool ProcessarRetorno()
        {
            if (mRetornoOperacao == 10000)
            {
                if (OnSetMenu != null)
                    OnSetMenu("");
                return true;
            }
            else
            {
                // Any positive code is shown as a denial from the authorizer.
                if (mRetornoOperacao > 0)
                {
                    if (OnSetMenu != null)
                        OnSetMenu("negada pelo autorizador");
                }
                else
                {
                    switch (mRetornoOperacao)
                    {
                        case 0:
                            if (this.OnSetMenu != null)
                                this.OnSetMenu("");
                            break;
                        case -1:
                            if (this.OnSetMenu != null)
                                this.OnSetMenu("módulo não inicializado");
                            break;
                        case -2:
                            if (this.OnSetMenu != null)
                                this.OnSetMenu("operação cancelada pelo operador");
                            break;
                        case -3:
                            if (this.OnSetMenu != null)
                                this.OnSetMenu("fornecida uma modalidade inválida");
                            break;
                        case -4:
                            if (this.OnSetMenu != null)
                                this.OnSetMenu("falta de memória para rodar a função");
                            break;
                        case -5:
                            if (this.OnSetMenu != null)
                                this.OnSetMenu("sem comunicação com o SiTef");
                            break;
                        case -6:
                            if (this.OnSetMenu != null)
                                this.OnSetMenu("operação cancelada pelo usuário");
                            break;
                        case -40:
                            if (this.OnSetMenu != null)
                                this.OnSetMenu("transação negada pelo Sitef");
                            break;
                        case -43:
                            if (this.OnSetMenu != null)
                                this.OnSetMenu("falha no pinpad");
                            break;
                        case -50:
                            if (this.OnSetMenu != null)
                                this.OnSetMenu("transação não segura");
                            break;
                        case -100:
                            if (this.OnSetMenu != null)
                                this.OnSetMenu("erro interno do módulo");
                            break;
                        default:
                            if (this.OnSetMenu != null)
                                this.OnSetMenu("erro interno da rotina");
                            break;
                    }
                }

                if (mRetornoOperacao != 0)
                {
                    SetMensagemOperador(string.Empty);
                    return false;
                }

                return true;
            }
        }

        /// <summary>
        /// Cancel comes first, then back. A cancel during pinpad use just sends -1; otherwise it
        /// also marks input as read and empties it, so the next GetEntradaValor returns without
        /// waiting. Back is sent as 1 only while the pinpad is not in use.
        /// </summary>
        private int GetContinua()
        {
            if ((mCancelaOperacao) & (mAcessandoPinPad))
            {
                mCancelaOperacao = false;
                mAcessandoPinPad = false;
                return -1;
            }
            else if (mCancelaOperacao)
            {
                mCancelaOperacao = false;
                mEntradaLida = true;
                SetTituloMenu(string.Empty);
                mEntradaValor = string.Empty;
                return -1;
            }
            else if ((mRetornarMenu) & (!mAcessandoPinPad))
            {
                mRetornarMenu = false;
                return 1;
            }

            return 0;
        }

        /// <summary>
        /// Called from the UI thread when the operator confirms input. Empty input is ignored when
        /// a minimum length is required; otherwise the worker is released, or the input is rejected
        /// if the password check fails.
        /// </summary>
        public void SetEntradaUsuario(string mEntrada)
        {
            if (mEntrada != string.Empty | !this.mNaoAceitarEntradaZerada)
            {
                this.mEntradaValor = mEntrada;

                if (this.OnSetEntradaOperador != null)
                    this.OnSetEntradaOperador(
                        string.Empty,
                        true,
                        0,
                        TipoMascaraEntrada.NUMERO);

                // A wrong password shows an OK dialog and waits on the caller's thread, which
                // keeps pumping messages through Application.DoEvents. Setting mRetornarMenu then
                // ends the worker's wait and makes SiTef go back a step.
                if (!this.ValidarSenhaOperador())
                {
                    mDialogLido = false;

                    if (this.OnSetDialogOperador != null)
                        this.OnSetDialogOperador(TipoDialogOperador.OK, "Senha incorreta!");

                    this.GetDialogValor();

                    mEntradaLida = false;
                    mRetornarMenu = true;

                    mMenusSelecionados--;
                }
                else
                {
                    // Releases GetEntradaValor, which copies mEntradaValor into the buffer.
                    mEntradaLida = true;
                    mMenusSelecionados++;
                }
            }
        }

        /// <summary>
        /// Called from the UI with the dialog answer. OK writes only 'O', the first byte of "OK";
        /// any other value leaves the buffer zeroed. The worker is then released.
        /// </summary>
        public void SetDialogOperadorResult(TipoRespostaDialogOperador mRespostaOperador)
        {
            SetValorInicialBuffer();

            switch (mRespostaOperador)
            {
                case TipoRespostaDialogOperador.OK:
                    this.mBuffer[0] = System.Text.Encoding.ASCII.GetBytes("OK")[0];
                    break;
                case TipoRespostaDialogOperador.SIM:
                    this.mBuffer[0] = System.Text.Encoding.ASCII.GetBytes("0")[0];
                    break;
                case TipoRespostaDialogOperador.NAO:
                    this.mBuffer[0] = System.Text.Encoding.ASCII.GetBytes("1")[0];
                    break;
            }

            mDialogLido = true;
        }

        /// <summary>
        /// Before Processar starts there is no session to cancel, so the host is told at once that
        /// it failed.
        /// </summary>
        public void CancelarOperacaoUsuaro()
        {
            if (this.mProcessamentoIniciado)
            {
                this.mCancelaOperacao = true;
            }
            else
            {
                if (OnOperacaoFinalizada != null)
                    OnOperacaoFinalizada(false);
            }
        }

        /// <summary>
        /// Ignored while the pinpad is in use. At depth zero a back request becomes a cancel only
        /// when the argument asks for it; otherwise it requests a step back and lowers the depth,
        /// never below zero.
        /// </summary>
        public void VoltarEntradaUsuario(bool cancelarAoFinalizarMenu = false)
        {
            if (!this.mAcessandoPinPad)
            {
                if (this.mMenusSelecionados == 0)
                {
                    if (cancelarAoFinalizarMenu)
                        this.mCancelaOperacao = true;
                }
                else
                {
                    this.mRetornarMenu = true;
                    if (this.mMenusSelecionados > 0)
                        this.mMenusSelecionados--;
                }

            }
        }

        private void SetTituloMenu(string msg)
        {
            if (OnSetTituloMenu != null)
                OnSetTituloMenu(this.TratarTexto(msg));
        }

        private void SetMenu(string msg)
        {
            if (OnSetMenu != null)
                OnSetMenu(this.TratarTexto(msg));
        }

        /// <summary>
        /// Both branches raise the same event; the only difference is that a pending supervisor
        /// prompt is cleared. The worker then polls every 300 ms until input is read, a cancel is
        /// requested, or a back request is made.
        /// </summary>
        private void GetEntradaValor(int tamanhoEntrada, TipoMascaraEntrada mTipoMascara)
        {
            if (this.mSolicitacaoSenha)
            {
                if (OnSetEntradaOperador != null)
                    OnSetEntradaOperador(
                        string.Empty,
                        true,
                        tamanhoEntrada,
                        mTipoMascara);

                this.mSolicitacaoSenha = false;
            }
            else
            {
                if (OnSetEntradaOperador != null)
                    OnSetEntradaOperador(
                        string.Empty,
                        true,
                        tamanhoEntrada,
                        mTipoMascara);
            }


            while (!this.mEntradaLida)
            {
                System.Threading.Thread.Sleep(300);

                if (this.mCancelaOperacao)
                {
                    break;
                }

                if (this.mRetornarMenu)
                {
                    break;
                }
            }

            this.mEntradaLida = false;

            // Closes the input field whatever ended the wait.
            if (OnSetEntradaOperador != null)
                OnSetEntradaOperador(
                    string.Empty,
                    false,
                    0,
                    TipoMascaraEntrada.NUMERO);
        }

        /// <summary>
        /// Polls every 300 ms and calls Application.DoEvents so it can run on the UI thread, as in
        /// SetEntradaUsuario. It stops on an answer, a cancel or a back request, and resets the
        /// answer flag for the next dialog.
        /// </summary>
        private void GetDialogValor()
        {
            while (!this.mDialogLido)
            {
                System.Threading.Thread.Sleep(300);
                Application.DoEvents();

                if (this.mCancelaOperacao)
                {
                    break;
                }

                if (this.mRetornarMenu)
                {
                    break;
                }
            }

            this.mDialogLido = false;
        }

        /// <summary>
        /// Runs the action directly when already on the sync object's thread; otherwise it marshals
        /// it there and waits for it with Invoke.
        /// </summary>
        private void InvokeAction(ISynchronizeInvoke sync, Action action)
        {
            if (!sync.InvokeRequired)
            {
                action();
            }
            else
            {
                sync.Invoke(action, null);
            }
        }

        /// <summary>
        /// Raises the input event with the field closed, a size of 255 and the given mask.
        /// </summary>
        private void SetMascaraEntrada(TipoMascaraEntrada mTipoMascara)
        {
            if (OnSetEntradaOperador != null)
                OnSetEntradaOperador(
                    string.Empty,
                    false,
                    255,
                    mTipoMascara);
        }

        private void SetMensagemCliente(string msg)
        {
        }

        /// <summary>
        /// Call after Inicializar. Processar runs on a pool thread, and RunWorkerCompleted is
        /// raised on the calling thread when that thread has a Windows Forms synchronization
        /// context.
        /// </summary>
        public void IniciarTread()
        {
            BackgroundWorker bw = new BackgroundWorker();
            bw.WorkerSupportsCancellation = true;
            bw.WorkerReportsProgress = true;
            bw.DoWork += new DoWorkEventHandler(bw_DoWork);
            bw.RunWorkerCompleted += new RunWorkerCompletedEventHandler(bw_RunWorkerCompleted);
            bw.RunWorkerAsync();
        }

        /// <summary>
        /// Runs once the SiTef loop has ended with a final code. It raises OnOperacaoFinalizada
        /// once on every path except an exception caught here, which only unlocks functions.
        /// </summary>
        private void FinalizarTransacao()
        {
            bool status = true;

            try
            {
                // Any final code other than 0 is treated as a failed or cancelled session.
                if (!this.ProcessarRetorno())
                {
                    this.DesbloquearFuncao();

                    this.mTransacao.Status = "CANCELAMENTO_SELF";

                    if (this.OnOperacaoFinalizada != null)
                        this.OnOperacaoFinalizada(false);

                    return;
                }

                this.mTransacao.Valor = this.mValorOperacao;

                this.mTransacao.Status = "0";

                // SiTef may return 0 even though a "Cancel" question was answered automatically;
                // such a session is still reported as failed.
                if (this.mCanceladoPeloUsuarioSelf)
                {
                    if (this.mTransacao != null)
                    {
                        this.mTransacao.Status = "CANCELAMENTO_SELF";
                        this.DesbloquearFuncao();
                        this.mCanceladoPeloUsuarioSelf = false;
                        status = false;
                    }
                }

                if ((this.mTipoOperacao == TipoOperacaoSitef.Transacao) || (this.mTipoOperacao == TipoOperacaoSitef.Debito) || (this.mTipoOperacao == TipoOperacaoSitef.Credito))
                {
                    bool mException = false;

                    string mRedeCatalogo = this.mTransacao.Rede;

                    try
                    {
                        if (mException == false)
                        {
                            // Bandeira
                            Bandeiras mBandeira;
                            // A numeric brand is converted by number, for example "2" becomes the
                            // Bandeiras member with value 2. Other text is looked up by the enum
                            // description, and the result is stored back as the description.
                            if (int.TryParse(this.mTransacao.Bandeira, out int result))
                            {
                                mBandeira = (Bandeiras)Enum.Parse(typeof(Bandeiras), Convert.ToInt32(this.mTransacao.Bandeira).ToString());
                            }
                            else
                            {
                                mBandeira = EnunUtil.GetEnumValueFromDescription<Bandeiras>(this.mTransacao.Bandeira);
                            }

                            this.mTransacao.Bandeira = EnunUtil.GetEnumDescription(mBandeira);

                            // Rede
                            Redes mRede = (Redes)Enum.Parse(typeof(Redes), Convert.ToInt32(this.mTransacao.Rede).ToString());
                            // The network code must be numeric. If any conversion throws, the
                            // exception is swallowed and the fields keep their values from that
                            // point on.
                            this.mTransacao.Rede = EnunUtil.GetEnumDescription(mRede);
                        }
                    }
                    catch (Exception)
                    {
                    }
                }

                // The installment count defaults to "1" unless an installments prompt was
                // answered.
                this.mTransacao.QuantidadeParcelas = mQuantidadeParcelas.ToString();
                this.mTransacao.NumeroCupomFiscal = mDocumentoFiscal;

                if (OnSetBloqueioFuncoes != null)
                    OnSetBloqueioFuncoes(false);

                if (OnOperacaoFinalizada != null)
                    OnOperacaoFinalizada(status);
            }
            catch (Exception)
            {
                this.DesbloquearFuncao();
            }
        }

        private void DesbloquearFuncao()
        {
            if (OnSetBloqueioFuncoes != null)
                OnSetBloqueioFuncoes(false);
        }

        /// <summary>
        /// One-shot check: it applies only after a field of type 500 was requested, clears that
        /// request, and compares the input exactly with the configured password. Otherwise it
        /// returns true.
        /// </summary>
        public bool ValidarSenhaOperador()
        {
            if (this.mDigitacaoOperador)
            {
                this.mDigitacaoOperador = false;

                if (this.mEntradaValor != this.mConfiguracao.SenhaOperador)
                {
                    return false;
                }
                else
                {
                    return true;
                }
            }
            else
            {
                return true;
            }
        }

        /// <summary>
        /// Returns the Transacao filled during Processar; it is replaced by each Inicializar.
        /// </summary>
        public Transacao Transacao()
        {
            return this.mTransacao;
        }

        public string DataOperacao()
        {
            return mDataOperacao;
        }

        public string HorarioOperacao()
        {
            return mHorarioOperacao;
        }

        public TipoExecucao GetTipoEcecucao()
        {
            return this.mTipoExecucao;
        }

        private void bw_DoWork(object sender, DoWorkEventArgs e)
        {
            Processar();
        }

        /// <summary>
        /// An exception thrown in Processar arrives here as e.Error and is reported as a user
        /// cancellation. In every case the session is marked as no longer running at the end.
        /// </summary>
        private void bw_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                this.DesbloquearFuncao();
                this.mTransacao.Status = "CANCELAMENTO_SELF";
                if (this.OnOperacaoFinalizada != null)
                    this.OnOperacaoFinalizada(false);
            }
            else
                FinalizarTransacao();
            this.mProcessamentoIniciado = false;
        }

        /// <summary>
        /// Returns the text before the first NUL, because Split always yields at least one part.
        /// For example, "ABC\0\0" gives "ABC", and null or empty gives an empty string.
        /// </summary>
        private string TratarTexto(string mtexto)
        {
            if (String.IsNullOrEmpty(mtexto))
                return string.Empty;
            else if (mtexto.Split(new char[] { '\0' }).Count() > 0)
            {
                return mtexto.Split(new char[] { '\0' })[0];
            }
            else
            {
                return mtexto;
            }
        }
    }
}
