/*
 * Gives callers one ITEF object whose backend is fixed by the constructor overload used: a SITEF,
 * an NTK PGWeb or a Paygoweb configuration. Every operation and every event subscription is
 * forwarded unchanged to that single backend, except Confirmar, which answers true without calling
 * it. The instance holds no state of its own beyond the backend reference, so ordering rules and
 * results come entirely from the chosen implementation.
 */
using Mireria.Api.TEF.Modelo;
using Mireria.Api.TEF.TEFs;
using Mireria.Api.TEF.TEFs.SITEF;
using Mireria.Api.TEF.TEFs.NTKPGWeb;
using Mireria.Api.TEF.TEFs.Paygoweb;
using Mireria.Api.TEF.Util;
using System;
using System.Collections.Generic;
using Mireria.Api.TEF.Interface;

namespace Mireria.Api.TEF
{
    public class TEFApi : Mireria.Api.TEF.Interface.ITEF
    {
        #region CONSTRUTOR
        /// <summary>
        /// Each constructor creates its backend from the configuration given. The backend cannot be
        /// changed afterwards, so a different provider needs a new TEFApi.
        /// </summary>
        public TEFApi(SITEFConfig Configuracao)
        {
            mAPI = new SITEFApi(Configuracao);
        }
        public TEFApi(NTKPGWebConfig Configuracao)
        {
            mAPI = new NTKPGWebTEFApi(Configuracao);
        }
        public TEFApi(PaygowebConfig config)
        {
            mAPI = new PaygowebApi(config);
        }
        #endregion

        /// <summary>
        /// Assigned only in the constructors and read by every member below.
        /// </summary>
        private ITEF mAPI;

        #region EVENTOS

        /// <summary>
        /// Custom add and remove accessors attach the caller's delegate directly to the backend's
        /// event, so the backend raises it itself. A handler removed through this wrapper is
        /// detached from the backend as well.
        /// </summary>
        public event OperacaoFinalizadaEventHandler OnOperacaoFinalizada
        {
            add
            {
                mAPI.OnOperacaoFinalizada += value;
            }
            remove
            {
                mAPI.OnOperacaoFinalizada -= value;
            }
        }

        public event RespostaClienteEventHandler OnRespostaCliente
        {
            add
            {
                mAPI.OnRespostaCliente += value;
            }
            remove
            {
                mAPI.OnRespostaCliente -= value;
            }
        }

        public event SetMenuEventHandler OnSetMenu
        {
            add
            {
                mAPI.OnSetMenu += value;
            }
            remove
            {
                mAPI.OnSetMenu -= value;
            }
        }

        public event SetMensagemOperadorEventHandler OnSetMensagemOperador
        {
            add
            {
                mAPI.OnSetMensagemOperador += value;
            }
            remove
            {
                mAPI.OnSetMensagemOperador -= value;
            }
        }

        public event SetTituloMenuEventHandler OnSetTituloMenu
        {
            add
            {
                mAPI.OnSetTituloMenu += value;
            }
            remove
            {
                mAPI.OnSetTituloMenu -= value;
            }
        }

        public event SetEntradaOperadorEventHandler OnSetEntradaOperador
        {
            add
            {
                mAPI.OnSetEntradaOperador += value;
            }
            remove
            {
                mAPI.OnSetEntradaOperador -= value;
            }
        }

        public event SetBloqueioFuncoesEventHandler OnSetBloqueioFuncoes
        {
            add
            {
                mAPI.OnSetBloqueioFuncoes += value;
            }
            remove
            {
                mAPI.OnSetBloqueioFuncoes -= value;
            }
        }

        public event SetDialogOperadorEventHandler OnSetDialogOperador
        {
            add
            {
                mAPI.OnSetDialogOperador += value;
            }
            remove
            {
                mAPI.OnSetDialogOperador -= value;
            }
        }

        #endregion

        public Transacao Administrativo()
        {
            return mAPI.Administrativo();
        }

        /// <summary>
        /// The optional values declared here are the ones applied when the call is made through a
        /// TEFApi reference. When the call is made through an ITEF reference, C# takes the defaults
        /// declared on the interface instead.
        /// </summary>
        public Transacao Autorizar(TipoOperacao mTipoOperacao, decimal ValorOperacao, string DocumentoFiscalVinculado = "",
            List<SelecaoMenu> mOpcoesSelecionadas = null)
        {
            return mAPI.Autorizar(mTipoOperacao, ValorOperacao, DocumentoFiscalVinculado, mOpcoesSelecionadas);
        }

        public Transacao Cancelar(Transacao mTransacaoCancelar)
        {
            return mAPI.Cancelar(mTransacaoCancelar);
        }

        /// <summary>
        /// Answers true without touching the backend, so calling it has no effect on any
        /// transaction.
        /// </summary>
        public bool Confirmar(Transacao transacao)
        {
            /* CHAMADO DEPRECIADO */
            return true;
        }

        public Transacao CorrespondenteBancario()
        {
            return mAPI.CorrespondenteBancario();
        }

        public bool ExistemTransacoesPendentes()
        {
            return mAPI.ExistemTransacoesPendentes();
        }

        public bool Finalizar()
        {
            return mAPI.Finalizar();
        }

        public bool Finalizar(List<Transacao> mOperacoes)
        {
            return mAPI.Finalizar(mOperacoes);
        }

        public bool GetTEFAtivo()
        {
            return mAPI.GetTEFAtivo();
        }

        public List<Transacao> GetTransacoesPendentes()
        {
            return mAPI.GetTransacoesPendentes();
        }

        public bool NaoConfirmar(Transacao mTransacaoConfirmar)
        {
            return mAPI.NaoConfirmar(mTransacaoConfirmar);
        }

        public Transacao RecargaCelular()
        {
            return mAPI.RecargaCelular();
        }

        /// <summary>
        /// Retorno is passed on by ref, so whatever the backend writes to it lands directly in the
        /// caller's variable.
        /// </summary>
        public bool SolicitarCampoPinpad(string MensagemColeta, string MensagemConfirmacao, int TamanhoMinimo, int TamanhoMaximo, ref string Retorno)
        {
            return mAPI.SolicitarCampoPinpad(MensagemColeta, MensagemConfirmacao, TamanhoMinimo, TamanhoMaximo, ref Retorno);
        }

        /// <summary>
        /// Unlike Autorizar, this returns nothing. The caller gets no Transacao from this call
        /// itself.
        /// </summary>
        public void AutorizarGerenciavel(TipoOperacao mTipoOperacao, decimal ValorOperacao, string DocumentoFiscalVinculado = "",
            List<SelecaoMenu> mOpcoesSelecionadas = null)
        {
            mAPI.AutorizarGerenciavel(mTipoOperacao, ValorOperacao, DocumentoFiscalVinculado, mOpcoesSelecionadas);
        }

        public void AdministrativoGerenciavel()
        {
            mAPI.AdministrativoGerenciavel();
        }

        public Transacao AutorizarTransacao(TerminalInfo mDispositivoSelecionado, string DocumentoFiscalVinculado, decimal ValorOperacao)
        {
            return mAPI.AutorizarTransacao(mDispositivoSelecionado, DocumentoFiscalVinculado, ValorOperacao);
        }

        public void RecargaCelularGerenciavel()
        {
            mAPI.RecargaCelularGerenciavel();
        }

        public void CorrespondenteBancarioGerenciavel()
        {
            mAPI.CorrespondenteBancarioGerenciavel();
        }

        /// <summary>
        /// Passes the operator's typed input on to the backend as it is, without any validation
        /// here.
        /// </summary>
        public void SetEntradaUsuario(string EntradaCedidaPeloUsuario)
        {
            mAPI.SetEntradaUsuario(EntradaCedidaPeloUsuario);
        }

        public void SetDialogOperadorResult(TipoRespostaDialogOperador RespostaOperador)
        {
            mAPI.SetDialogOperadorResult(RespostaOperador);
        }

        public void CancelarOperacaoUsuario()
        {
            mAPI.CancelarOperacaoUsuario();
        }

        public Transacao GetTransacao()
        {
            return mAPI.GetTransacao();
        }

        /// <summary>
        /// The default of false for cancelarAoFinalizarMenu is the value forwarded when the
        /// argument is omitted.
        /// </summary>
        public void VoltarEntradaUsuario(bool cancelarAoFinalizarMenu = false)
        {
            mAPI.VoltarEntradaUsuario(cancelarAoFinalizarMenu);
        }

        public TipoExecucao GetTipoExecucao()
        {
            return mAPI.GetTipoExecucao();
        }

        /// <summary>
        /// Three Estorno overloads exist: one without arguments, one with menu selections, and one
        /// carrying the original terminal, amount, NSU and date. Each goes to the backend overload
        /// with the same parameters.
        /// </summary>
        public void Estorno()
        {
            mAPI.Estorno();
        }

        public void ReImpressao()
        {
            mAPI.ReImpressao();
        }

        public void Estorno(List<SelecaoMenu> mOpcoesSelecionadas)
        {
            mAPI.Estorno(mOpcoesSelecionadas);
        }

        public void Estorno(TerminalInfo mDispositivoSelecionado, decimal ValorAEstornar, string NumeroNSUOriginal, DateTime DataTransacaoOriginal)
        {
            mAPI.Estorno(mDispositivoSelecionado, ValorAEstornar, NumeroNSUOriginal, DataTransacaoOriginal);
        }

        public void ReImpressao(List<SelecaoMenu> mOpcoesSelecionadas)
        {
            mAPI.ReImpressao(mOpcoesSelecionadas);
        }

        public List<TerminalInfo> GetListaTerminais()
        {
            return mAPI.GetListaTerminais();
        }

        /// <summary>
        /// mOpcaoSelecionada is passed on by ref, so the backend's choice is written straight into
        /// the caller's variable.
        /// </summary>
        public bool SolicitarMenu(TerminalInfo mDispositivoSelecionado, string mMensagemMenu, List<SelecaoMenu> mMenu, ref short mOpcaoSelecionada)
        {
            return mAPI.SolicitarMenu(mDispositivoSelecionado, mMensagemMenu, mMenu, ref mOpcaoSelecionada);
        }

        public bool MostrarMensagemDisplay(TerminalInfo mDispositivoSelecionado, string mMensagemDisplay)
        {
            return mAPI.MostrarMensagemDisplay(mDispositivoSelecionado, mMensagemDisplay);
        }

        /// <summary>
        /// mTecla is passed on by ref in the same way. The timeout in seconds is forwarded as it
        /// is.
        /// </summary>
        public bool SolicitarTeclaDisplay(TerminalInfo mDispositivoSelecionado, string mMensagem, ref short mTecla, short mTimeoutSegundos)
        {
            return mAPI.SolicitarTeclaDisplay(mDispositivoSelecionado, mMensagem, ref mTecla, mTimeoutSegundos);
        }

        /// <summary>
        /// A CaracteresPorLinha of 0 is forwarded unchanged, and how the backend reads it is not
        /// decided here.
        /// </summary>
        public bool ImprimirDocumento(TerminalInfo mDispositivoSelecionado, List<string> mTexto, short CaracteresPorLinha = 0)
        {
            return mAPI.ImprimirDocumento(mDispositivoSelecionado, mTexto, CaracteresPorLinha);
        }

        public bool ImprimirSimboloDeCodigo(TerminalInfo mDispositivoSelecionado, string mTexto, ImpressaoTipoCodigo mTipoCodigo)
        {
            return mAPI.ImprimirSimboloDeCodigo(mDispositivoSelecionado, mTexto, mTipoCodigo);
        }

        public bool DesconectarDispositivo(TerminalInfo mDispositivoSelecionado)
        {
            return mAPI.DesconectarDispositivo(mDispositivoSelecionado);
        }

        public bool ImpressaoAvancarPapel(TerminalInfo mDispositivoSelecionado)
        {
            return mAPI.ImpressaoAvancarPapel(mDispositivoSelecionado);
        }
    }
}
