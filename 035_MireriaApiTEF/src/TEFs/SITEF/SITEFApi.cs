using Mireria.Api.TEF.Interface;
using Mireria.Api.TEF.Modelo;
using Mireria.Api.TEF.TEFs.SITEF.Visao;
using Mireria.Api.TEF.Util;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;

namespace Mireria.Api.TEF.TEFs.SITEF
{
    /// <summary>
    /// SiTef through its client library (CliSiTef.dll). The library is configured with the
    /// address, store and terminal when the API is built; each operation then runs as an
    /// interactive session (Interacao) on a worker thread, which talks to the caller only through
    /// the events and the Set/Voltar/Cancelar answers, so the operations here are the Gerenciavel
    /// ones. The result is read with GetTransacao once OnOperacaoFinalizada is raised, and is
    /// confirmed or undone with Finalizar / NaoConfirmar.
    /// </summary>
    public class SITEFApi : ITEF
    {
        /// <summary>
        /// Function codes of IniciaFuncaoSiTefInterativo.
        /// </summary>
        public enum Operacoes
        {
            Transacao = 0,
            Debito = 2,
            Credito = 3,
            Administrativo = 110,
            ReImpressao = 112,
            Cancelamento = 200,
            CorrespondenteBancario = 310,
            Recarga = 314
        }

        private const string Biblioteca = "CliSiTef.dll";

        [DllImport(Biblioteca, EntryPoint = "ConfiguraIntSiTefInterativoEx", CharSet = CharSet.Ansi)]
        private static extern int ConfiguraIntSiTefInterativoEx(string pEnderecoIP, string pCodigoLoja, string pNumeroTerminal, short ConfiguraResultado, string pParametrosAdicionais);

        [DllImport(Biblioteca, EntryPoint = "IniciaFuncaoSiTefInterativo")]
        private static extern int IniciaFuncaoSiTefInterativoDLL(int Funcao, byte[] pValor, byte[] pCuponFiscal, byte[] pDataFiscal, byte[] pHorario, byte[] pOperador, byte[] pRestricoes);

        [DllImport(Biblioteca, EntryPoint = "ContinuaFuncaoSiTefInterativo")]
        private static extern int ContinuaFuncaoSiTefInterativoDLL(ref int pProximoComando, ref int pTipoCampo, ref short pTamanhoMinimo, ref short pTamanhoMaximo, byte[] pBuffer, int TamMaxBuffer, int ContinuaNavegacao);

        [DllImport(Biblioteca, EntryPoint = "FinalizaFuncaoSiTefInterativo", CharSet = CharSet.Ansi)]
        private static extern void FinalizaFuncaoSiTefInterativo(short pConfirma, string pCupomFiscal, string pDataFiscal, string pHorario, string pParamAdic);

        [DllImport(Biblioteca, EntryPoint = "VerificaPresencaPinPad")]
        private static extern int VerificaPresencaPinPad();

        private static readonly Encoding Texto = Encoding.GetEncoding("ISO-8859-1");

        private readonly SITEFConfig mConfiguracao;
        private Interacao mInteracao;

        public event RespostaClienteEventHandler OnRespostaCliente;
        public event SetMenuEventHandler OnSetMenu;
        public event SetMensagemOperadorEventHandler OnSetMensagemOperador;
        public event SetTituloMenuEventHandler OnSetTituloMenu;
        public event SetEntradaOperadorEventHandler OnSetEntradaOperador;
        public event SetBloqueioFuncoesEventHandler OnSetBloqueioFuncoes;
        public event OperacaoFinalizadaEventHandler OnOperacaoFinalizada;
        public event SetDialogOperadorEventHandler OnSetDialogOperador;

        /// <summary>
        /// Configures the library; a code other than 0 throws, so no instance is built.
        /// </summary>
        public SITEFApi(SITEFConfig Configuracao)
        {
            mConfiguracao = Configuracao;
            int retorno = ConfiguraIntSiTefInterativoEx(Configuracao.Endereco, Configuracao.Loja, Configuracao.Terminal, 0, Configuracao.ParametrosAdicionais ?? string.Empty);
            if (retorno != 0)
                throw new Exception(string.Format("Erro {0} ao configurar o SiTef: {1}", retorno, MensagemConfiguracao(retorno)));
        }

        private static string MensagemConfiguracao(int retorno)
        {
            switch (retorno)
            {
                case 1: return "endereço IP inválido ou não resolvido";
                case 2: return "código da loja inválido";
                case 3: return "código do terminal inválido";
                case 6: return "erro na inicialização do TCP/IP";
                case 7: return "falta de memória";
                case 8: return "não encontrou a CliSiTef ou ela está com problemas";
                default: return "erro desconhecido";
            }
        }

        #region Chamadas da biblioteca usadas pela Interacao

        /// <summary>
        /// Starts a session of the given function. The texts come as bytes without terminator;
        /// the terminator is added here. 10000 means the session goes on with ContinuaFuncaoSiTefInterativo.
        /// </summary>
        public static int IniciaFuncaoSiTefInterativo(int Funcao, byte[] Valor, byte[] CupomFiscal, byte[] DataFiscal, byte[] Horario, byte[] Operador, byte[] Restricoes)
        {
            return IniciaFuncaoSiTefInterativoDLL(Funcao, ComTerminador(Valor), ComTerminador(CupomFiscal), ComTerminador(DataFiscal),
                ComTerminador(Horario), ComTerminador(Operador), ComTerminador(Restricoes));
        }

        /// <summary>
        /// One step of the session: the library says what it wants next (command, field type and
        /// size limits) and reads/writes Buffer.
        /// </summary>
        public static int ContinuaFuncaoSiTefInterativo(ref int Comando, ref int TipoCampo, ref int TamanhoMinimo, ref int TamanhoMaximo, byte[] Buffer, int TamanhoBuffer, int Continua)
        {
            short minimo = (short)TamanhoMinimo;
            short maximo = (short)TamanhoMaximo;
            int retorno = ContinuaFuncaoSiTefInterativoDLL(ref Comando, ref TipoCampo, ref minimo, ref maximo, Buffer, TamanhoBuffer, Continua);
            TamanhoMinimo = minimo;
            TamanhoMaximo = maximo;
            return retorno;
        }

        /// <summary>
        /// The text of a result field (command 0) in the buffer.
        /// </summary>
        public static string GetMensagemResultado(int TipoCampo, byte[] Buffer)
        {
            return TextoBuffer(Buffer);
        }

        /// <summary>
        /// The text (prompt, message, menu) of a collection command in the buffer.
        /// </summary>
        public static string GetMensagemColeta(int Comando, byte[] Buffer)
        {
            return TextoBuffer(Buffer);
        }

        /// <summary>
        /// Stores a result field in the transaction by its type: 100 payment mode, 105 host date and
        /// time, 121/122 customer and store receipts (one line per entry), 131 network, 132 brand,
        /// 133 SiTef NSU (kept only for card sales, usarNSU), 134 host NSU, 135 authorization code,
        /// 136 card BIN, 156 institution name. Other fields are ignored.
        /// </summary>
        public static void PopularTransacao(int TipoCampo, string Mensagem, ref Transacao mTransacao, bool usarNSU)
        {
            switch (TipoCampo)
            {
                case 100:
                    mTransacao.ModalidadePagamento = Mensagem;
                    break;
                case 105:
                    mTransacao.TimeStampHost = Mensagem;
                    break;
                case 121:
                    mTransacao.ViaCliente = Linhas(Mensagem);
                    break;
                case 122:
                    mTransacao.ViaEstabelecimento = Linhas(Mensagem);
                    break;
                case 131:
                    mTransacao.Rede = Mensagem;
                    break;
                case 132:
                    mTransacao.Bandeira = Mensagem;
                    break;
                case 133:
                    if (usarNSU)
                        mTransacao.NSU = Mensagem;
                    break;
                case 134:
                    mTransacao.HOST = Mensagem;
                    break;
                case 135:
                    mTransacao.CodigoAutorizacao = Mensagem;
                    break;
                case 136:
                    mTransacao.BIN = Mensagem;
                    mTransacao.PrimeirosSeisDigitos = Mensagem;
                    break;
                case 156:
                    mTransacao.NomeInstituicao = Mensagem;
                    break;
            }
        }

        private static byte[] ComTerminador(byte[] texto)
        {
            byte[] resultado = new byte[(texto == null ? 0 : texto.Length) + 1];
            if (texto != null)
                Array.Copy(texto, resultado, texto.Length);
            return resultado;
        }

        private static string TextoBuffer(byte[] Buffer)
        {
            int fim = Array.IndexOf(Buffer, (byte)0);
            return Texto.GetString(Buffer, 0, fim < 0 ? Buffer.Length : fim);
        }

        private static List<string> Linhas(string texto)
        {
            return texto.Split('\n').Select(l => l.TrimEnd('\r')).ToList();
        }

        #endregion

        /// <summary>
        /// Starts a session on the worker thread, the API's events raised from the session's.
        /// </summary>
        private void Iniciar(Action<Interacao> inicializar)
        {
            Interacao interacao = new Interacao();
            interacao.OnRespostaCliente += d => OnRespostaCliente?.Invoke(d);
            interacao.OnSetMenu += t => OnSetMenu?.Invoke(t);
            interacao.OnSetMensagemOperador += t => OnSetMensagemOperador?.Invoke(t);
            interacao.OnSetTituloMenu += t => OnSetTituloMenu?.Invoke(t);
            interacao.OnSetEntradaOperador += (t, v, n, m) => OnSetEntradaOperador?.Invoke(t, v, n, m);
            interacao.OnSetBloqueioFuncoes += b => OnSetBloqueioFuncoes?.Invoke(b);
            interacao.OnOperacaoFinalizada += s => OnOperacaoFinalizada?.Invoke(s);
            interacao.OnSetDialogOperador += (t, m) => OnSetDialogOperador?.Invoke(t, m);
            inicializar(interacao);
            mInteracao = interacao;
            interacao.IniciarTread();
        }

        public void AutorizarGerenciavel(TipoOperacao mTipoOperacao, decimal ValorOperacao, string DocumentoFiscalVinculado = "", List<SelecaoMenu> mOpcoesSelecionadas = null)
        {
            Operacoes operacao = Operacoes.Transacao;
            if (mTipoOperacao == TipoOperacao.Credito)
                operacao = Operacoes.Credito;
            if (mTipoOperacao == TipoOperacao.Debito)
                operacao = Operacoes.Debito;
            Iniciar(i => i.Inicializar(operacao, ValorOperacao, Guid.NewGuid().ToString("N"), DocumentoFiscalVinculado ?? string.Empty, mConfiguracao, mOpcoesSelecionadas));
        }

        public void AdministrativoGerenciavel()
        {
            Iniciar(i => i.Inicializar(Operacoes.Administrativo, mConfiguracao));
        }

        public void RecargaCelularGerenciavel()
        {
            Iniciar(i => i.Inicializar(Operacoes.Recarga, mConfiguracao));
        }

        public void CorrespondenteBancarioGerenciavel()
        {
            Iniciar(i => i.Inicializar(Operacoes.CorrespondenteBancario, mConfiguracao));
        }

        public void Estorno()
        {
            Estorno(null);
        }

        public void Estorno(List<SelecaoMenu> mOpcoesSelecionadas)
        {
            Iniciar(i => i.Inicializar(Operacoes.Cancelamento, mConfiguracao, mOpcoesSelecionadas));
        }

        public void ReImpressao()
        {
            ReImpressao(null);
        }

        public void ReImpressao(List<SelecaoMenu> mOpcoesSelecionadas)
        {
            Iniciar(i => i.Inicializar(Operacoes.ReImpressao, mConfiguracao, mOpcoesSelecionadas));
        }

        public void SetEntradaUsuario(string EntradaCedidaPeloUsuario)
        {
            mInteracao?.SetEntradaUsuario(EntradaCedidaPeloUsuario);
        }

        public void VoltarEntradaUsuario(bool cancelarAoFinalizarMenu = false)
        {
            mInteracao?.VoltarEntradaUsuario(cancelarAoFinalizarMenu);
        }

        public void SetDialogOperadorResult(TipoRespostaDialogOperador RespostaOperador)
        {
            mInteracao?.SetDialogOperadorResult(RespostaOperador);
        }

        public void CancelarOperacaoUsuario()
        {
            mInteracao?.CancelarOperacaoUsuaro();
        }

        public Transacao GetTransacao()
        {
            return mInteracao?.Transacao();
        }

        public TipoExecucao GetTipoExecucao()
        {
            return mInteracao == null ? TipoExecucao.Padrao : mInteracao.GetTipoEcecucao();
        }

        /// <summary>
        /// Confirms the last session's transaction and clears the pending list.
        /// </summary>
        public bool Finalizar()
        {
            Transacao transacao = GetTransacao();
            if (transacao != null)
                FinalizaFuncaoSiTefInterativo(1, transacao.NumeroCupomFiscal ?? string.Empty, transacao.Data ?? string.Empty, transacao.Hora ?? string.Empty, string.Empty);
            BackupWrapper.LimparListaOperacoes();
            return true;
        }

        /// <summary>
        /// Confirms each transaction of the list and clears the pending list.
        /// </summary>
        public bool Finalizar(List<Transacao> mOperacoes)
        {
            foreach (Transacao transacao in mOperacoes)
                FinalizaFuncaoSiTefInterativo(1, transacao.NumeroCupomFiscal ?? string.Empty, transacao.Data ?? string.Empty, transacao.Hora ?? string.Empty, string.Empty);
            BackupWrapper.LimparListaOperacoes();
            return true;
        }

        /// <summary>
        /// Undoes the transaction (not confirmed) and drops it from the pending list.
        /// </summary>
        public bool NaoConfirmar(Transacao mTransacaoNaoConfirmar)
        {
            if (mTransacaoNaoConfirmar == null)
                return true;
            FinalizaFuncaoSiTefInterativo(0, mTransacaoNaoConfirmar.NumeroCupomFiscal ?? string.Empty, mTransacaoNaoConfirmar.Data ?? string.Empty, mTransacaoNaoConfirmar.Hora ?? string.Empty, string.Empty);
            BackupWrapper.ExcluirOperacao(mTransacaoNaoConfirmar);
            return true;
        }

        public bool ExistemTransacoesPendentes()
        {
            return BackupWrapper.ExistemTransasoesPentendes();
        }

        public List<Transacao> GetTransacoesPendentes()
        {
            return BackupWrapper.GetOperacoes().Cast<Transacao>().ToList();
        }

        /// <summary>
        /// Whether the PIN-pad answers.
        /// </summary>
        public bool GetTEFAtivo()
        {
            return VerificaPresencaPinPad() == 1;
        }

        public Transacao Autorizar(TipoOperacao mTipoOperacao, decimal ValorOperacao, string DocumentoFiscalVinculado = "", List<SelecaoMenu> mOpcoesSelecionadas = null)
        {
            throw new NotSupportedException();
        }

        public Transacao AutorizarTransacao(TerminalInfo mDispositivoSelecionado, string DocumentoFiscalVinculado, decimal ValorOperacao)
        {
            throw new NotSupportedException();
        }

        public Transacao Cancelar(Transacao mTransacaoCancelar)
        {
            throw new NotSupportedException();
        }

        public Transacao Administrativo()
        {
            throw new NotSupportedException();
        }

        public Transacao RecargaCelular()
        {
            throw new NotSupportedException();
        }

        public Transacao CorrespondenteBancario()
        {
            throw new NotSupportedException();
        }

        public bool SolicitarCampoPinpad(string MensagemColeta, string MensagemConfirmacao, int TamanhoMinimo, int TamanhoMaximo, ref string Retorno)
        {
            throw new NotSupportedException();
        }

        public void Estorno(TerminalInfo mDispositivoSelecionado, decimal ValorAEstornar, string NumeroNSUOriginal, DateTime DataTransacaoOriginal)
        {
            throw new NotSupportedException();
        }

        public List<TerminalInfo> GetListaTerminais()
        {
            throw new NotSupportedException();
        }

        public bool SolicitarMenu(TerminalInfo mDispositivoSelecionado, string mMensagemMenu, List<SelecaoMenu> mMenu, ref short mOpcaoSelecionada)
        {
            throw new NotSupportedException();
        }

        public bool MostrarMensagemDisplay(TerminalInfo mDispositivoSelecionado, string mMensagemDisplay)
        {
            throw new NotSupportedException();
        }

        public bool SolicitarTeclaDisplay(TerminalInfo mDispositivoSelecionado, string mMensagem, ref short mTecla, short mTimeoutSegundos)
        {
            throw new NotSupportedException();
        }

        public bool ImprimirDocumento(TerminalInfo mDispositivoSelecionado, List<string> mTexto, short CaracteresPorLinha = 0)
        {
            throw new NotSupportedException();
        }

        public bool ImprimirSimboloDeCodigo(TerminalInfo mDispositivoSelecionado, string mTexto, ImpressaoTipoCodigo mTipoCodigo)
        {
            throw new NotSupportedException();
        }

        public bool DesconectarDispositivo(TerminalInfo mDispositivoSelecionado)
        {
            throw new NotSupportedException();
        }

        public bool ImpressaoAvancarPapel(TerminalInfo mDispositivoSelecionado)
        {
            throw new NotSupportedException();
        }
    }
}
