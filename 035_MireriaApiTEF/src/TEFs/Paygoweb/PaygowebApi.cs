/*
 * Wraps a native payment library behind the ITEF and ITEFPaygo interfaces. Activation, the
 * administrative menu and sales each follow the same steps. First they make sure the library has
 * been initialised once per process, using a static flag. Then they open a new library transaction
 * with PW_iNewTransac and queue its parameters with PW_iAddParam, taken from the PaygowebConfig
 * given to the constructor. Finally they show a FrmPaygoweb dialog modally, and its result decides
 * what is returned. Only these operations and the enum-based Confirmar call the library; the other
 * interface members throw NotSupportedException or return a fixed value.
 */
using Mireria.Api.TEF.Interface;
using Mireria.Api.TEF.Modelo;
using Mireria.Api.TEF.TEFs.Paygoweb.Visao;
using System;
using System.Collections.Generic;
using System.IO;

namespace Mireria.Api.TEF.TEFs.Paygoweb
{
    public class PaygowebApi : ITEF, ITEFPaygo
    {
        /// <summary>
        /// Static, so every instance shares it: once PW_iInit succeeds, later instances and calls
        /// skip initialisation for the rest of the process.
        /// </summary>
        static bool _isLibInit;
        /// <summary>
        /// Set once by the constructor; it supplies the authorizer id, credentials and automation
        /// identity sent with each transaction.
        /// </summary>
        PaygowebConfig _config;
        /// <summary>
        /// Sent as PWINFO_PROMPTGENMSG by Administrativo and Autorizar.
        /// </summary>
        public const string MsgProcessamento = "Processando...";
        private const string MsgConclusao = "Transacao concluida";

        public event RespostaClienteEventHandler OnRespostaCliente;

        public event SetMenuEventHandler OnSetMenu;

        public event SetMensagemOperadorEventHandler OnSetMensagemOperador;

        public event SetTituloMenuEventHandler OnSetTituloMenu;

        public event SetEntradaOperadorEventHandler OnSetEntradaOperador;

        public event SetBloqueioFuncoesEventHandler OnSetBloqueioFuncoes;

        public event OperacaoFinalizadaEventHandler OnOperacaoFinalizada;

        public event SetDialogOperadorEventHandler OnSetDialogOperador;

        /// <summary>
        /// The library is initialised before the config is stored, so a failing PW_iInit throws out
        /// of the constructor and no instance is produced.
        /// </summary>
        public PaygowebApi(PaygowebConfig config)
        {
            InitPwLib();
            _config = config;
        }

        /// <summary>
        /// Safe to call repeatedly: it does real work only while the static flag is false, and each
        /// public operation calls it before opening a transaction.
        /// </summary>
        private void InitPwLib()
        {
            if (!_isLibInit)
            {
                // The folder must exist before its path is handed to PW_iInit; CreateDirectory
                // does nothing if it already exists. The same folder path is built again below for
                // PW_iInit.
                Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\\PGWebLib\\");
                int initPw;
                const string dadosConfiguracao = @"PGWebLib\";
                initPw = Interop.PW_iInit(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\\" + dadosConfiguracao);
                // Any nonzero code counts as failure. The flag stays false, so the next call tries
                // again, and the code goes into the message, for example "Erro 5 ao executar
                // PW_iInit".
                if (initPw != 0)
                {
                    _isLibInit = false;
                    throw new Exception(string.Format("Erro {0} ao executar PW_iInit", initPw.ToString()));
                }
                _isLibInit = true;
            }
        }

        /// <summary>
        /// Activation returns nothing and ignores the dialog result, so a caller cannot tell from
        /// this method whether activation succeeded; only a failing PW_iInit or PW_iNewTransac
        /// surfaces, as an exception.
        /// </summary>
        public void InstallPdc()
        {
            InitPwLib();

            // PW_iNewTransac must succeed before any PW_iAddParam call; a nonzero code aborts
            // here, before any parameter is queued or the dialog is shown.
            var result = Interop.PW_iNewTransac((int)Enums.E_PWOPER.PWOPER_ACTIVATE);

            if (result != 0)
            {
                throw new Exception(string.Format("Erro {0} ao executar PW_iNewTransac", result));
            }

            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AUTHORIZERID, _config.Pdc);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_SERVERIP, _config.IpDestino);
            // Only activation sends the tax id, so CnpjLogista must be set before calling
            // InstallPdc.
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_CNPJ, _config.CnpjLogista);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_USERAUTHENTICATION, _config.AutenticacaoUsuario);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_USINGPINPAD, _config.UsarPinPad);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_PPCOMMPORT, "0");
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AUTNAME, _config.AutomacaoNome);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AUTVERSION, _config.AutomacaoVersao);

            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AUTDESENVOLVEDOR, _config.AutomacaoDesenvolvimento);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AUTCAPABILITIES, _config.AutomacaoCapacidades);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_PDC_MODEL, "2");

            // The dialog gets an empty Transacao, and both the dialog's result and its Transacao
            // are discarded.
            FrmPaygoweb frmProcessamento = new FrmPaygoweb(new Transacao());
            frmProcessamento.ShowDialog();
        }

        /// <summary>
        /// A Transacao "Administrativo" do TEF Gerenciador Padrão tem uma opção que é um submenu com as opções de:
        /// - Confirmação Manual
        /// - Repetir última impressão
        /// - Cancelar transação / Pré-autorização
        /// - Obter dados da última TEF
        /// - Captura SAC
        /// - Configuração
        /// - Ativar PinPad
        /// - Enviar arquivos de log
        /// A PinPad só precisa ser ativada uma vez e deve seguir as instruções do fabricante para ativação
        /// </summary>
        public Transacao Administrativo()
        {
            // Unlike Autorizar, this method returns null whenever the dialog ends with anything
            // other than OK, so callers must check for null.
            InitPwLib();

            //Código da transação
            var result = Interop.PW_iNewTransac((int)Enums.E_PWOPER.PWOPER_MENUADM);
            if (result != 0)
            {
                throw new Exception(string.Format("Erro {0} ao executar PW_iNewTransac", result));
            }

            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AUTHORIZERID, _config.Pdc);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_USERAUTHENTICATION, _config.AutenticacaoUsuario);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_USINGPINPAD, _config.UsarPinPad);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_PPCOMMPORT, "0");

            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_DATETIME_TRANSACTION, "1");
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_HEADERLEN, "0");
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_PROMPTGENMSG, MsgProcessamento);

            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AUTNAME, _config.AutomacaoNome);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AUTVERSION, _config.AutomacaoVersao);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AUTDESENVOLVEDOR, _config.AutomacaoDesenvolvimento);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AUTCAPABILITIES, _config.AutomacaoCapacidades);
            FrmPaygoweb f = new FrmPaygoweb(new Transacao());

            if (f.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                // The object returned is the dialog's Transacao, not necessarily the empty one
                // passed to its constructor.
                return f.Transacao;
            }
            else
                return null;
        }

        /// <summary>
        /// Throws NotSupportedException, like most of the interface members below; callers must not
        /// rely on them with this implementation.
        /// </summary>
        public void AdministrativoGerenciavel()
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Never returns null: on success it returns the dialog's Transacao, and otherwise it
        /// returns a local one marked as not approved.
        /// </summary>
        public Transacao Autorizar(decimal valorOperacao, string docVinculado = "", int tipoOperacao = 1)
        {
            InitPwLib();

            // Converts to hundredths by multiplying by 100 and truncating toward zero. For
            // example, 12.34 becomes 1234 and 12.345 also becomes 1234. An amount outside int
            // range makes the decimal-to-int cast throw OverflowException before the transaction
            // is opened.
            int valorEmCentavos = (int)(valorOperacao * 100);

            var result = Interop.PW_iNewTransac((int)Enums.E_PWOPER.PWOPER_SALE);
            if (result != 0)
            {
                throw new Exception(string.Format("Erro {0} ao executar PW_iNewTransac", result));
            }

            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AUTNAME, _config.AutomacaoNome);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AUTVERSION, _config.AutomacaoVersao);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AUTDESENVOLVEDOR, _config.AutomacaoDesenvolvimento);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AUTCAPABILITIES, _config.AutomacaoCapacidades);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_USINGPINPAD, _config.UsarPinPad);
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_DATETIME_TRANSACTION, "1");
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_HEADERLEN, "0");
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_CURRENCY, "986");
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_TYPEOF_TRANSACTION, "2");
            // The amount is sent as a plain integer string with no separator, for example "1234".
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_AMOUNT, valorEmCentavos.ToString());
            Interop.PW_iAddParam((int)Enums.E_PWINFO.PWINFO_PROMPTGENMSG, MsgProcessamento);

            Transacao transacao = new Transacao();
            // Keeps the untruncated amount, so 12.345 is stored here even though 1234 was sent.
            transacao.Valor = valorOperacao;
            FrmPaygoweb frmProcessamento = new FrmPaygoweb(transacao);
            
            if (frmProcessamento.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                // On OK the dialog's Transacao replaces the local one entirely, so the fields of
                // the result are whatever the dialog holds.
                transacao = frmProcessamento.Transacao;
                return transacao;
            }
            else
            {
                // Any other dialog result, such as a cancel or a closed window, returns the local
                // object with its Valor set and TransacaoAprovada false.
                transacao.TransacaoAprovada = false;
                return transacao;
            }
        }

        public Transacao Autorizar(TipoOperacao tipoOperacao, decimal ValorOperacao, string documentoFiscalVinculado = "", List<SelecaoMenu> opcoesSelecionadas = null)
        {
            throw new NotSupportedException();
        }

        public void AutorizarGerenciavel(TipoOperacao mTipoOperacao, decimal ValorOperacao, string DocumentoFiscalVinculado = "", List<SelecaoMenu> mOpcoesSelecionadas = null)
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

        public void CancelarOperacaoUsuario()
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Passes the status and identifiers straight to PW_iConfirmation, casting the enum to
        /// uint. It returns the raw code without checking it and without calling InitPwLib first.
        /// </summary>
        public int Confirmar(Enums.E_PWCNF cnf, string reqNum, string locRef, string extRef, string virtMerch, string authSyst)
        {
            return Interop.PW_iConfirmation((uint)cnf, reqNum, locRef, extRef, virtMerch, authSyst);

        }

        public Transacao CorrespondenteBancario()
        {
            throw new NotSupportedException();
        }

        public void CorrespondenteBancarioGerenciavel()
        {
            throw new NotSupportedException();
        }

        public bool DesconectarDispositivo(TerminalInfo mDispositivoSelecionado)
        {
            throw new NotSupportedException();
        }

        public void Estorno()
        {
            throw new NotSupportedException();
        }

        public void Estorno(List<SelecaoMenu> mOpcoesSelecionadas)
        {
            throw new NotSupportedException();
        }

        public void Estorno(TerminalInfo mDispositivoSelecionado, decimal ValorAEstornar, string NumeroNSUOriginal, DateTime DataTransacaoOriginal)
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Always reports no pending transactions; the library is not queried.
        /// </summary>
        public bool ExistemTransacoesPendentes()
        {
            return false;
        }

        /// <summary>
        /// Always reports success without contacting the library.
        /// </summary>
        public bool Finalizar()
        {
            return true;
        }

        public bool Finalizar(List<Transacao> mOperacoes)
        {
            throw new NotSupportedException();
        }

        public List<TerminalInfo> GetListaTerminais()
        {
            throw new NotSupportedException();
        }

        public bool GetTEFAtivo()
        {
            throw new NotSupportedException();
        }

        public TipoExecucao GetTipoExecucao()
        {
            throw new NotSupportedException();
        }

        public Transacao GetTransacao()
        {
            throw new NotSupportedException();
        }

        public List<Transacao> GetTransacoesPendentes()
        {
            throw new NotSupportedException();
        }

        public bool ImpressaoAvancarPapel(TerminalInfo mDispositivoSelecionado)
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

        public bool MostrarMensagemDisplay(TerminalInfo mDispositivoSelecionado, string mMensagemDisplay)
        {
            throw new NotSupportedException();
        }

        public bool NaoConfirmar(Transacao mTransacaoNaoConfirmar)
        {
            throw new NotSupportedException();
        }

        public Transacao RecargaCelular()
        {
            throw new NotSupportedException();
        }

        public void RecargaCelularGerenciavel()
        {
            throw new NotSupportedException();
        }

        public void ReImpressao()
        {
            throw new NotSupportedException();
        }

        public void ReImpressao(List<SelecaoMenu> mOpcoesSelecionadas)
        {
            throw new NotSupportedException();
        }

        public void SetDialogOperadorResult(TipoRespostaDialogOperador RespostaOperador)
        {
            throw new NotSupportedException();
        }

        public void SetEntradaUsuario(string EntradaCedidaPeloUsuario)
        {
            throw new NotSupportedException();
        }

        public bool SolicitarCampoPinpad(string MensagemColeta, string MensagemConfirmacao, int TamanhoMinimo, int TamanhoMaximo, ref string Retorno)
        {
            throw new NotSupportedException();
        }

        public bool SolicitarMenu(TerminalInfo mDispositivoSelecionado, string mMensagemMenu, List<SelecaoMenu> mMenu, ref short mOpcaoSelecionada)
        {
            throw new NotSupportedException();
        }

        public bool SolicitarTeclaDisplay(TerminalInfo mDispositivoSelecionado, string mMensagem, ref short mTecla, short mTimeoutSegundos)
        {
            throw new NotSupportedException();
        }

        public void VoltarEntradaUsuario(bool cancelarAoFinalizarMenu = false)
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Returns true without contacting the library; only the enum-based overload above calls
        /// PW_iConfirmation.
        /// </summary>
        public bool Confirmar(object transacao)
        {
            return true;
        }
    }
}
