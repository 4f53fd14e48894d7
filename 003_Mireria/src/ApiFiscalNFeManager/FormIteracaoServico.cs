/*
 * Drives the emission of one NFC-e for an order inside a small borderless dialog. On load it
 * starts a background task that checks the certificate and connectivity, builds the fiscal
 * document from the order, sends it normally or in offline contingency, and writes the outcome
 * back onto the order. The worker thread and the UI share fields such as _cstatAtual,
 * _xMotivoAtual and flagHumanizada: timerHumanizada polls them to show help dialogs, and
 * timerEnvio counts seconds and gives up at 70. Contingency is a global switch in
 * MireriaConfig.NFCe_TipoEmissao, flipped by MudarParaContingencia and read later by
 * ProcessarEnvio, FluxoImpressao and ExibirBotaoContingencia, so the order of those calls matters.
 * The form refuses to close unless buttonClose was set first.
 */
using Newtonsoft.Json;
using NFeManager.Integracao;
using NFeManager.Integracao.Models;
using NFeManager.Integracao.Models.Enums;
using System;
using Mireria.Configuracao;
using System.Windows.Forms;
using Mireria.DataManager.Modelo;
using Mireria.DataManager.Controle;
using NFeManager.Impressao;
using Mireria.ApiFiscalNFeManager.Util;
using System.Linq;
using System.Collections.Generic;
using Mireria.DataManager.Util;
using System.Threading;
using Mireria.PrintManager;
using Mireria.ApiFiscalNFeManager.Emissao.Modelos;
using Mireria.ApiFiscalNFeManager.Telemetria;
using System.Diagnostics;
using System.Threading.Tasks;
using Mireria.ApiFiscalNFeManager.Emissao;
using MensagensAjuda;
using static Mireria.ApiFiscalNFeManager.Telemetria.Core;
using Telemetria = Mireria.ApiFiscalNFeManager.Telemetria;
using Mireria.Configuracao.Enuns;
using System.Globalization;
using System.Text.RegularExpressions;
using System.Drawing;
using PrintManager.PrintManager;

namespace ApiFiscalNFeManager
{
    public partial class FormIteracaoServico : Form
    {

        #region Controles
        /// <summary>
        /// Lazily creates the customer controller on the local connection and caches it in the
        /// field, so later calls reuse the same instance; the getters below follow the same
        /// pattern.
        /// </summary>
        private ControleCliente GetControleCliente()
        {
            if (mControleCliente == null)
            {
                string strConexao = StringConexaoFactory.GetDefaultStringConnectionLocal();
                mControleCliente = new ControleCliente(strConexao);
            }

            return mControleCliente;
        }
        /// <summary>
        /// Merchandise data comes from the remote connection, unlike customers and cards, which use
        /// the local one.
        /// </summary>
        private ControleMercadoria GetControleMercadoria()
        {
            if (mControleMercadoria == null)
            {
                string strConexao = StringConexaoFactory.GetDefaultStringConnectionRemoto();
                mControleMercadoria = new ControleMercadoria(strConexao);
            }

            return mControleMercadoria;
        }
        private ControleEmpresa GetControleEmpresa()
        {
            if (mControleEmpresa == null)
            {
                string strConexao = StringConexaoFactory.GetDefaultStringConnectionRemoto();
                mControleEmpresa = new ControleEmpresa(strConexao);
            }

            return mControleEmpresa;
        }
        private ControleFormaPagamento GetControleFormaPagamento()
        {
            if (mControleFormaPagamento == null)
            {
                string strConexao = StringConexaoFactory.GetDefaultStringConnectionRemoto();
                mControleFormaPagamento = new ControleFormaPagamento(strConexao);
            }

            return mControleFormaPagamento;
        }
        /// <summary>
        /// Public, unlike the other getters. ComplementarInformacoesPedido uses it to load every
        /// card when the caller passed no card list.
        /// </summary>
        public ControleCartao GetControleCartao()
        {
            if (mControleCredito == null)
            {
                string strConexao = StringConexaoFactory.GetDefaultStringConnectionLocal();
                mControleCredito = new ControleCartao(strConexao);
            }

            return mControleCredito;
        }
        private ControleVendedor GetControleVendedor()
        {
            if (mControleVendedor == null)
            {
                string strConexao = StringConexaoFactory.GetDefaultStringConnectionRemoto();
                mControleVendedor = new ControleVendedor(strConexao);
            }

            return mControleVendedor;
        }
        /// <summary>
        /// Cached controllers, null until their getter is first called.
        /// </summary>
        private ControleCliente mControleCliente;
        private ControleMercadoria mControleMercadoria;
        private ControleEmpresa mControleEmpresa;
        private ControleFormaPagamento mControleFormaPagamento;
        private ControleCartao mControleCredito;
        private ControleVendedor mControleVendedor;
        #endregion

        #region Variáveis de Controle


        /// <summary>
        /// Set by ProcessarRetorno on the worker thread once a return has been handled.
        /// timerHumanizada_Tick clears it before showing the help dialog, so each return produces
        /// at most one dialog.
        /// </summary>
        private bool flagHumanizada = false;
        /// <summary>
        /// When true, a rejection whose cStat is in the automatic contingency list triggers one
        /// resend in contingency. It is cleared before that resend so the nested call cannot start
        /// another one. ReportarTipoEnvioInsights also depends on it.
        /// </summary>
        private bool tratamentoCstatErro = false;
        private MensagensAjuda.Tasks mensagemAjuda;
        /// <summary>
        /// Seconds shown on screen, reset by IniciarTaskEnvio and advanced by timerEnvio_Tick.
        /// </summary>
        private int segundosEnvio = 0;
        /// <summary>
        /// Latest status code. It holds the first error code, empty for "XSD" errors, the success
        /// code, or "IE" set by AdicionarMensagem. The help dialog and the contingency button both
        /// read it.
        /// </summary>
        private string _cstatAtual;
        private string _xMotivoAtual;
        private Pedido _pedido;
        /// <summary>
        /// Created anew in every ProcessarEnvio call. EnviarNormal starts it and ProcessarRetorno
        /// stops it and reports its elapsed milliseconds to telemetry.
        /// </summary>
        private Stopwatch swTempoDecorrido;
        private Empresa Empresa;
        /// <summary>
        /// Set whenever a failure closes the form, so that Load closes it again at once if it is
        /// already set.
        /// </summary>
        private bool fecharFormAposErro = false;
        /// <summary>
        /// Keeps RotinaSemConexaoServidor from opening a second dialog while its question is still
        /// on screen.
        /// </summary>
        private bool flagConexaoServidor = false;
        /// <summary>
        /// When set, the next AdicionarMensagem call clears it and runs RotinaSemConexaoServidor
        /// once.
        /// </summary>
        private bool callRotinaConexaoServidor = false;

        #endregion

        #region Eventos 
        /// <summary>
        /// Lets the host replace the refresh of order data with its own handler. The form passes
        /// itself, so a handler can reach the order through GetPedido.
        /// </summary>
        public delegate void AtualizarCadastrosEventHandler(FormIteracaoServico me);
        public event AtualizarCadastrosEventHandler AtualizarCadastros;
        /// <summary>
        /// Raises AtualizarCadastros only when a handler is attached.
        /// </summary>
        private void BriveVoAtualizarInformacoes()
        {
            if (AtualizarCadastros != null)
                AtualizarCadastros(this);
        }
        public void InvocarAtualizacaoInformacoes()
        {
            // For BriveVo, the refresh is left to subscribers of AtualizarCadastros. With
            // none attached, nothing is refreshed.
            switch (MireriaConfig.ServidorTipo)
            {
                case TipoServidor.BriveVo:
                    BriveVoAtualizarInformacoes();
                    break;
                default:
                    AtualizarInformacoes();
                    break;
            }
        }
        /// <summary>
        /// Refreshes the order currently held by the form.
        /// </summary>
        public void AtualizarInformacoes()
        {
            AtualizarInformacoes(GetPedido());
        }
        /// <summary>
        /// Reloads registration data onto the order in place. It refreshes the customer, the fiscal
        /// fields of items, the payment forms, the seller and the company, then asks the user to
        /// resend. Every step is skipped while the system is offline.
        /// </summary>
        private void AtualizarInformacoes(Pedido mPedido)
        {                        
            // Runs before the offline check, so the contingency code list used by
            // EntrarEmContingencia stays current even when the order itself is not refreshed.
            ContingenciaAutomatica.AtualizarListaCodigosContingencia();
            if (!Informacoes.SistemaOFFLINE)
            {
                try
                {                    
                    // A null order ends the refresh with no message shown.
                    if (mPedido == null) return;
                    if (mPedido.Cliente != null)
                    {
                        // The customer is replaced only when one is already attached, and the
                        // lookup uses ClienteID rather than the attached object.
                        var cliente = GetControleCliente().BuscarById(mPedido.ClienteID);                        
                        mPedido.Cliente = cliente;
                    }

                    foreach (PedidoItem pedidoItem in mPedido.Itens)
                    {
                        if (pedidoItem.Mercadoria != null)
                        {
                            // Only NCM, tax rate, rate code, ANP product code and CEST are copied
                            // into the attached Mercadoria, which keeps its other data. The item's
                            // own rate is then taken from the refreshed value.
                            var mercadoria = GetControleMercadoria().BuscarById(pedidoItem.MercadoriaID);
                            pedidoItem.Mercadoria.NCM = mercadoria.NCM;
                            pedidoItem.Mercadoria.NFCe_Aliquota = mercadoria.NFCe_Aliquota;
                            pedidoItem.Mercadoria.AliquotaCodigo = mercadoria.AliquotaCodigo;
                            pedidoItem.NFCe_AliquotaItem = pedidoItem.Mercadoria.NFCe_Aliquota;
                            pedidoItem.Mercadoria.Comb_cProdANP = mercadoria.Comb_cProdANP;
                            pedidoItem.Mercadoria.CCEST = mercadoria.CCEST;
                        }
                    }

                    foreach (Pagamento pagamento in mPedido.Pagamentos)
                    {
                        FormaPagamento forma = null;
                        // First() throws when no payment form has this description. The catch
                        // below then reports the error, and the seller and company steps do not
                        // run.
                        forma = GetControleFormaPagamento().BuscarByField("Descricao", pagamento.Descricao).First() as FormaPagamento;
                        if (forma != null)
                        {
                            // ComplementarInformacoesPedido casts Tag to FormaPagamento to read
                            // PDV_POS, so Tag must hold the matched form.
                            pagamento.Tag = forma;
                        }
                    }

                    if (mPedido.Vendedor != null)
                    {
                        var vendedor = GetControleVendedor().BuscarById(mPedido.Vendedor.ID);
                        mPedido.Vendedor = vendedor;                        
                    }
                    // Single quotes in the CNPJ are doubled so the value stays inside the SQL
                    // string literal. The constructor has already reduced the CNPJ to digits.
                    this.Empresa = GetControleEmpresa().BuscarByWhere($"cnpj='{this.Empresa.CNPJ?.Replace("'", "''")}'").FirstOrDefault();

                    // The refresh never resends by itself. The user must press Enviar again, which
                    // F6 allows only while that button is enabled.
                    MessageBox.Show(this,
                        "Os dados do pedido foram atualizados de acordo com as informações do cadastro. Favor, tentar enviar a nota novamente.",
                        "Aviso",
                        MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                }
                catch (Exception ex)
                {
                    MessageBox.Show(this,
                       "Não foi possível atualizar as informações do pedido Erro:" + ex.Message,
                       "Aviso",
                       MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }
        /// <summary>
        /// Fills in the acquirer CNPJ on card payments whose payment form is flagged PDV_POS, by
        /// looking up the card brand in the card list.
        /// </summary>
        private Pedido ComplementarInformacoesPedido(Pedido mPedido, List<Cartao> mListaCartao)
        {
            try
            {
                // Without a list from the caller, every registered card is loaded.
                if (mListaCartao == null) mListaCartao = GetControleCartao().BuscarTodos();

                //busca no pagamento do pedido o formas meio pagamento PDV_POS e obtem o cnpj e fornecedor 
                foreach (var mPag in mPedido.Pagamentos)
                {
                    if (((FormaPagamento)mPag.Tag).PDV_POS)
                    {
                        // The card is matched by Bandeira equal to the payment's NomeCartao. When
                        // nothing matches, the CNPJ is set to null.
                        var cnpj = mListaCartao.Where(f => f.Bandeira == mPag.NomeCartao)?.FirstOrDefault()?.CnpjFornecedor;
                        mPag.CNPJRedeAutorizadoraCartao = cnpj;
                    }
                }
            }
            catch (Exception ex)
            {
                // Any failure is only logged. Payments handled before the failure keep their CNPJ,
                // and the same order object is returned.
                Log.Main(ex, ex.Message);
            }
            return mPedido;
        }
        #endregion

        /// <summary>
        /// Normalizes the company's document fields, fills card data on the order and stores the
        /// session and CSTAT-handling options. It does not send anything; the send starts in Load.
        /// </summary>
        public FormIteracaoServico(Pedido pedido, Empresa empresa, MensagensAjuda.Tasks mensagemAjuda, string insightsSessionId, bool tratamentoCSTATErro, List<Cartao> mListaCartao = null)
        {
            InitializeComponent();
            this.Pedido = pedido;
            this.Empresa = empresa;                                   
            // Shares the company with the static emission core whose methods are called during the
            // send.
            ApiFiscalNFeManager.Emissao.Core.Empresa = empresa;

            // Reduces CNPJ, phone, IM and IE to digits on the object passed in, so the caller sees
            // the cleaned values too.
            empresa.CNPJ = TratarValores(empresa.CNPJ);
            empresa.Fone = TratarValores(empresa.Fone);
            empresa.IM = TratarValores(empresa.IM);
            empresa.IE = TratarValores(empresa.IE);

            this.mensagemAjuda = mensagemAjuda;
            // Turns off WinForms' cross-thread check. ProcessarEnvio runs on a pool thread and
            // changes controls and shows dialogs directly.
            Control.CheckForIllegalCrossThreadCalls = false;

            this.ComplementarInformacoesPedido(pedido, mListaCartao);

            this.InsightsSessionId = insightsSessionId;
            this.tratamentoCstatErro = tratamentoCSTATErro;
        }

        public Pedido Pedido { get => _pedido; set => _pedido = value; }
        /// <summary>
        /// When true, rejections close the form without showing the error, the denial warning is
        /// skipped, and timerHumanizada shows no help dialog.
        /// </summary>
        public bool OcultarRejeicao { get; set; } = false;
        public string InsightsSessionId { get; set; }
        /// <summary>
        /// Sends printing through the TEF-only branch of FluxoImpressao, which closes the form
        /// before printing the TEF document.
        /// </summary>
        public bool NaoImprimir { get; set; } = false;

       
        #region Envio da NFC-e

        /// <summary>
        /// Normal send. Either a null return, meaning the wait timed out, or a return flagged as
        /// timeout or HTTP error leads into RotinaNeverStop, which replaces nota and retornoEnvio
        /// with an offline contingency emission. Digest and receipt are captured from whichever
        /// return is current at that point.
        /// </summary>
        private void EnviarNormal(ref ReqNotaFiscal nota, ref Pedido pedido, ref NFeManager.Integracao.Models.RetEventos retornoEnvio)
        {
            // swTempoDecorrido must already exist, which ProcessarEnvio guarantees before it calls
            // here.
            swTempoDecorrido.Start();

            retornoEnvio = EmitirNotaSincrona(nota);
            // After this call retornoEnvio is the contingency return, so the captures and the flag
            // check below read its values rather than null.
            if (retornoEnvio == null) RotinaNeverStop(ref pedido, ref nota, ref retornoEnvio);

            CapturarDigestValue(ref pedido, retornoEnvio);
            CapturarRecibo(ref pedido, retornoEnvio);

            if (retornoEnvio.TimeOut || retornoEnvio.ErroHttp)
            {
                RotinaNeverStop(ref pedido, ref nota, ref retornoEnvio);
            }
        }

        /// <summary>
        /// Runs EnviarNF on a pool task and waits up to NFCe_TimeoutProcessamento seconds; with a
        /// setting of 20 the wait is 20000 ms. If the wait expires, the captured variable is still
        /// null and null is returned, while the task is not cancelled.
        /// </summary>
        private static RetEventos EmitirNotaSincrona(NFeManager.Integracao.Models.ReqNotaFiscal nota)
        {
            ReqNotaFiscal reqTemp = nota;

            RetEventos retornoEnvioTemp = null;
            var task = System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                retornoEnvioTemp = ApiFiscalNFeManager.Emissao.Core.GetEmissor().EnviarNF(nota, true);
            });
            // Only a finished task is disposed, because disposing a task that is still running
            // throws.
            if (task.Wait(MireriaConfig.NFCe_TimeoutProcessamento * 1000))
                task.Dispose();
            return retornoEnvioTemp;
        }
        /// <summary>
        /// Prepares the note for offline contingency (type 9 with justification and entry time) and
        /// emits it. Digest capture and telemetry then run on the return.
        /// </summary>
        private void EnviarContingencia(ref ReqNotaFiscal nota, ref Pedido pedido, ref RetEventos retornoEnvio)
        {
            nota.ContingenciaJustificativa = MireriaConfig.NFCe_MotivoContigencia;
            nota.TipoEmissao = enumTipoEmissao.Emissao9;
            // An empty setting or the all-blank pattern uses the current time. Otherwise the
            // setting must match "dd/MM/yyyyTHH:mm:ss" under the invariant culture, and any text
            // that does not parse also falls back to now.
            if (string.IsNullOrEmpty(MireriaConfig.NFCe_DataHoraContigencia) || MireriaConfig.NFCe_DataHoraContigencia == "  /  /    T  :  :")
            {
                Pedido.NFCe_DataHoraContingencia = DateTime.Now;
            }
            else
            {
                CultureInfo provider = CultureInfo.InvariantCulture;
                string format = "dd/MM/yyyyTHH:mm:ss";

                DateTime dateContigencia;
                try
                {
                    dateContigencia = DateTime.ParseExact(MireriaConfig.NFCe_DataHoraContigencia, format, provider);
                }
                catch
                {
                    dateContigencia = DateTime.Now;
                }

                Pedido.NFCe_DataHoraContingencia = dateContigencia;
            }
            // The note's entry time and the order's contingency time are set to the same value.
            nota.ContingenciaDataEntrada = Pedido.NFCe_DataHoraContingencia;
            // The order is marked type 9, so RotinaNeverStop and later logic treat it as
            // contingency rather than normal.
            pedido.NFCe_TipoEmissao = 9;
            retornoEnvio = ApiFiscalNFeManager.Emissao.Core.GetEmissor().EnviarNFContingenciaOffLine(nota);
            CapturarDigestValue(ref pedido, retornoEnvio);
            ReportarTipoEnvioInsights(retornoEnvio);
        }
        /// <summary>
        /// Polls the receipt until SEFAZ stops reporting it as in processing. The poll runs on a
        /// task bounded by GetTimeoutProcessamento, and the results come back through the ref
        /// parameters. timeout ends true only when no poll finished before the wait ended or before
        /// an exception.
        /// </summary>
        private void ConsultarRecibo(ref bool timeout, ref ReqNotaFiscal nota, ref RetEventos retornoEnvio)
        {
            // Consultar recibo
            var emTimeoutSefaz = false;

            ReqNotaFiscal notaTemp = nota;
            RetEventos retornoEnvioTemp = retornoEnvio;

            var taskConsultaRecibo = System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                emTimeoutSefaz = true;
                try
                {
                    var execConsulta = true;
                    while (execConsulta)
                    {
                        // Waits before every poll, including the first, for the time SEFAZ
                        // suggested plus the per-UF extra.
                        ConsultaReciboEsperarProcessamento(retornoEnvioTemp.TempoConsultaAssincrono, notaTemp.emitente.UF);
                        retornoEnvioTemp = ApiFiscalNFeManager.Emissao.Core.GetEmissor().ConsultarRecibo(notaTemp, retornoEnvioTemp.NumeroRecibo);
                        execConsulta = retornoEnvioTemp.ReciboEmProcessamento;

                        emTimeoutSefaz = false;
                    }
                }
                catch (Exception ex)
                {
                    // A failing poll ends the loop. The exception goes to telemetry and is not
                    // rethrown, and the last stored return is kept.
                    Telemetria.Core.InsightsEnviarExcecao(ex, InsightsSessionId, Empresa);
                }
            });

            // Waits at most 35 s for GO and 15 s for other UFs. If the wait expires the task keeps
            // running, and the values copied below are whatever it held at that moment.
            taskConsultaRecibo.Wait(GetTimeoutProcessamento(nota.emitente.UF));

            retornoEnvio = retornoEnvioTemp;
            nota = notaTemp;
            timeout = emTimeoutSefaz;
        }
        /// <summary>
        /// Converts the suggested wait to milliseconds with a floor of one second. For example, 2 s
        /// in GO gives (2+3)*1000 = 5000 ms, and 0 s elsewhere gives 0, which is raised to 1000 ms.
        /// </summary>
        private void ConsultaReciboEsperarProcessamento(int tempoConsulta, NFeManager.Integracao.Models.Enums.enumCodigoUFs uf)
        {
            int segundosConsulta = (tempoConsulta + GetDiferencaTimeoutRecibo(uf)) * 1000;
            if (segundosConsulta <= 1000) segundosConsulta = 1000;
            Thread.Sleep(segundosConsulta);
        }
        /// <summary>
        /// Returns milliseconds: 35000 for GO and 15000 for every other UF.
        /// </summary>
        private int GetTimeoutProcessamento(enumCodigoUFs uF)
        {
            switch (uF)
            {
                case enumCodigoUFs.GO:
                    return 35 * 1000;
                default:
                    return 15 * 1000;
            }
        }
        /// <summary>
        /// Extra seconds added to each receipt wait: 3 for GO and 0 elsewhere.
        /// </summary>
        private int GetDiferencaTimeoutRecibo(enumCodigoUFs uF)
        {
            if (uF == enumCodigoUFs.GO) return 3; else return 0;
        }

        /// <summary>
        /// The question defaults to No. Yes switches the global mode to contingency and returns
        /// true. No marks the form closed after an error and closes it.
        /// </summary>
        private bool SolcitarContingenciaUsuarioSemConexaoServidor()
        {
            DialogResult dialogContingencia = MessageBox.Show(this,
                "Sem conexão com o servidor da SEFAZ. Emitir em contingência?",
                "Aviso",
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);

            if (dialogContingencia == DialogResult.Yes)
            {
                MudarParaContingencia();
                return true;
            }
            else
            {
                fecharFormAposErro = true;
                buttonClose = true;
                this.Close();
                return false;
            }
        }

        /// <summary>
        /// Applies a SEFAZ return to the order. A denial stores the note and closes the form. A
        /// rejection may trigger one automatic contingency resend, or it throws the joined error
        /// text. An authorization stores key, protocol, XML and dates, advances the number and
        /// prints. Every path that does not throw returns true.
        /// </summary>
        private bool ProcessarRetorno(ref ReqNotaFiscal nota, ref Pedido pedido, ref RetEventos retornoEnvio, bool persistirMensagemErro)
        {
            if (((NFeManager.Integracao.Models.RetBase)retornoEnvio).Autorizado)
            {
                ReportarTipoEnvioInsights(retornoEnvio);
            }

            timerEnvio.Enabled = false;
            swTempoDecorrido.Stop();

            // Joins every error description, each followed by a newline.
            string mensagemErro = "";
            ((NFeManager.Integracao.Models.RetBase)retornoEnvio).ListaErros.ForEach(e =>
            {
                mensagemErro += e.Descricao + "\n";
            });

            if (((NFeManager.Integracao.Models.RetBase)retornoEnvio).ListaErros.Count > 0)
            {
                // The first error code becomes the status, except schema errors ("XSD"), which
                // give an empty status. An empty status hides the contingency button and matches
                // no help text.
                _cstatAtual = ((NFeManager.Integracao.Models.RetBase)retornoEnvio).ListaErros.FirstOrDefault().Codigo == "XSD" ? string.Empty : ((NFeManager.Integracao.Models.RetBase)retornoEnvio).ListaErros.FirstOrDefault().Codigo;
            }
            else
            {
                // When persistirMensagemErro is set (the manual contingency button) and there are
                // no errors, the earlier rejection code is kept instead of the success code.
                if (!persistirMensagemErro)
                {
                    _cstatAtual = ((NFeManager.Integracao.Models.RetBase)retornoEnvio).CodigoSucesso;
                }
            }
            _xMotivoAtual = mensagemErro;

            pedido.NFCe_MsgErro = TratarMensagemErro(mensagemErro, _cstatAtual);
            pedido.NFCe_cStat = _cstatAtual;
            pedido.NFCe_XML_Autorizado = ((NFeManager.Integracao.Models.RetBase)retornoEnvio)?.XMLRetornoSucesso?.InnerXml?.ToString();


            // Lets timerHumanizada show the help dialog on the UI thread instead of this worker
            // thread.
            flagHumanizada = true;

            // The denial check comes before the authorization checks. A denied note is stored like
            // an authorized one but is not printed, and the form closes with OK.
            if (retornoEnvio.Denegada)
            {
                pedido.NFCe_Denegada = true;

                Telemetria.Core.TelemetriaEnvioNFCe(InsightsSessionId, Empresa, swTempoDecorrido.ElapsedMilliseconds);
                pedido.NFCe_Chave = retornoEnvio.ChaveAcesso;
                pedido.NFCe_Protocolo = retornoEnvio.ProtocoloRetorno;
                pedido.NFCe_XML = ((NFeManager.Integracao.Models.RetBase)retornoEnvio).XMLRetornoSucesso.InnerXml.ToString();
                // The internal protocol is the returned protocol with "_VERSAO_NFCE_4_00"
                // appended, so "X" becomes "X_VERSAO_NFCE_4_00". A missing protocol leaves just
                // the suffix.
                if (retornoEnvio.ProtocoloRetorno == null)
                {
                    pedido.NFCe_ProtocoloInterno = "_VERSAO_NFCE_4_00";
                }
                if (retornoEnvio.ProtocoloRetorno != null)
                {
                    pedido.NFCe_ProtocoloInterno = retornoEnvio.ProtocoloRetorno + "_VERSAO_NFCE_4_00";
                }
                pedido.NFCe_vNF = nota.Total.ICMSTotal.ValorTotalNFe;
                pedido.NFCeData = ((NFeManager.Integracao.Models.RetBase)retornoEnvio).DataHoraEmissao;
                // Stored as text with date, time and UTC offset, or null when SEFAZ gave no return
                // time.
                pedido.NFCe_Data = ((NFeManager.Integracao.Models.RetBase)retornoEnvio).DataHoraRetornoSucesso != null ? ((NFeManager.Integracao.Models.RetBase)retornoEnvio).DataHoraRetornoSucesso.Value.ToString("yyyy-MM-ddTHH:mm:sszzz") : null;

                if (!persistirMensagemErro)
                {
                    pedido.NFCe_cStat = ((NFeManager.Integracao.Models.RetBase)retornoEnvio).CodigoSucesso;
                    pedido.NFCe_MsgErro = string.Empty;
                }

                // A denied note still consumes its number, so the next note gets a new one.
                AvancarProximoNumeroNFCe(pedido);
                if (!this.OcultarRejeicao)
                {
                    MessageBox.Show(this, "NFC-e Denegada. Essa venda não gerar contas a receber, se houve pagamentos com cartão realize o estorno no Menu Administrativo", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
                FecharFormulario();
                return true;
            }
            else if (!((NFeManager.Integracao.Models.RetBase)retornoEnvio).Autorizado)
            {
                Telemetria.Core.TelemetriaErroEnvioNFCe(InsightsSessionId, Empresa, retornoEnvio);
                if (((NFeManager.Integracao.Models.RetBase)retornoEnvio).XmlRequisicao != null) {
                    // The request XML is kept on the rejected order when the return carries one.
                    pedido.NFCe_XML = ((NFeManager.Integracao.Models.RetBase)retornoEnvio).XmlRequisicao.InnerXml.ToString();
                }
                if (tratamentoCstatErro)
                {
                    // The resend happens inside this call. ProcessarEnvio(false) builds and sends
                    // again in contingency, and on authorization it prints. The form is then
                    // closed, and the global mode is put back to normal only after the nested call
                    // finishes.
                    if (ContingenciaAutomatica.EntrarEmContingencia(_cstatAtual))
                    {
                        tratamentoCstatErro = false;
                        MudarParaContingencia();
                        ProcessarEnvio(false);
                        FecharFormulario();
                        MudarParaEnvioNormal();
                        Telemetria.Core.TelemetriaTipoEmissao(InsightsSessionId, Empresa, EnumTelemetriaTipoEmissao.CONTINGENCIA_ERRO);
                        return true;
                    }
                }
                if (!this.OcultarRejeicao)
                {
                    // Caught by ProcessarEnvio, which logs it, widens the form to show the text,
                    // re-enables Enviar and Voltar, and decides whether to show the contingency
                    // button.
                    throw new Exception(mensagemErro);
                }
                // With rejections hidden, the form closes with OK, just as it does after a
                // success.
                FecharFormulario();
                return true;
            }
            else if (((NFeManager.Integracao.Models.RetBase)retornoEnvio).Autorizado)
            {
                Telemetria.Core.TelemetriaEnvioNFCe(InsightsSessionId, Empresa, swTempoDecorrido.ElapsedMilliseconds);
                pedido.NFCe_Chave = retornoEnvio.ChaveAcesso;
                pedido.NFCe_Protocolo = retornoEnvio.ProtocoloRetorno;
                pedido.NFCe_XML = ((NFeManager.Integracao.Models.RetBase)retornoEnvio).XMLRetornoSucesso.InnerXml.ToString();
                if (retornoEnvio.ProtocoloRetorno == null)
                {
                    pedido.NFCe_ProtocoloInterno = "_VERSAO_NFCE_4_00";
                }
                if (retornoEnvio.ProtocoloRetorno != null)
                {
                    pedido.NFCe_ProtocoloInterno = retornoEnvio.ProtocoloRetorno + "_VERSAO_NFCE_4_00";
                }
                pedido.NFCe_vNF = nota.Total.ICMSTotal.ValorTotalNFe;
                pedido.NFCeData = ((NFeManager.Integracao.Models.RetBase)retornoEnvio).DataHoraEmissao;
                pedido.NFCe_Data = ((NFeManager.Integracao.Models.RetBase)retornoEnvio).DataHoraRetornoSucesso != null ? ((NFeManager.Integracao.Models.RetBase)retornoEnvio).DataHoraRetornoSucesso.Value.ToString("yyyy-MM-ddTHH:mm:sszzz") : null;

                if (!persistirMensagemErro)
                {
                    pedido.NFCe_cStat = ((NFeManager.Integracao.Models.RetBase)retornoEnvio).CodigoSucesso;
                    pedido.NFCe_MsgErro = string.Empty;
                }

                if (retornoEnvio.Contingencia)
                {
                    // A contingency authorization also gets cStat 999 (unless persisting the
                    // error), the contingency time and the reason.
                    PopularInformacoesContingencia(ref pedido, persistirMensagemErro);
                }

                AvancarProximoNumeroNFCe(pedido);
                // FluxoImpressao closes the form in its finally, whether or not printing works.
                FluxoImpressao(nota, retornoEnvio);
                return true;
            }

            return true;
        }

        /// <summary>
        /// Joins the error lines into one by removing newlines. The cStat is returned only when the
        /// resulting text is null or empty.
        /// </summary>
        private string TratarMensagemErro(string mMensagemErro, string mCStatAtual)
        {
            mMensagemErro = mMensagemErro.PadLeft(1);
            mMensagemErro = mMensagemErro.Replace("\n", "");
            if (String.IsNullOrEmpty(mMensagemErro)) return mCStatAtual;
            return mMensagemErro;
        }

        /// <summary>
        /// Runs one full emission in this order: new stopwatch, certificate check, connectivity
        /// check (which may switch to contingency), document generation, send by the current global
        /// mode, storage of request and return on the order, then ProcessarRetorno. Every path
        /// returns true, so results reach the caller only through the order and the form.
        /// </summary>
        private bool ProcessarEnvio(bool persistirMensagemErro = false)
        {
            RetEventos retornoEnvio = new RetEventos();
            swTempoDecorrido = new Stopwatch();
            try
            {
                if (!ValidarCertificado())
                {
                    // A certificate failure has already shown its message and closed the form.
                    return true;
                }

                if (!ValidarConexaoInternet())
                {
                    return true;
                }

                // pedido is the same object as the Pedido property, passed by ref so that
                // GerarDocumentoFiscal and RotinaNeverStop can update it.
                var pedido = Pedido;

                // Inicializar Objeto de Envio
                ReqNotaFiscal nota = ApiFiscalNFeManager.Emissao.Core.GerarDocumentoFiscal(ref pedido);

                // Emissão em contingência
                if (MireriaConfig.NFCe_TipoEmissao == (int)enumTipoEmissao.Emissao9)
                {
                    EnviarContingencia(ref nota, ref pedido, ref retornoEnvio);
                }
                else
                {
                    EnviarNormal(ref nota, ref pedido, ref retornoEnvio);
                }

                // The raw request and return are kept on the order alongside the fields filled by
                // ProcessarRetorno.
                pedido.NFCe_RetEventos = retornoEnvio;
                pedido.NFCe_ReqNotaFiscal = nota;

                return ProcessarRetorno(ref nota, ref pedido, ref retornoEnvio, persistirMensagemErro);

            }
            catch (Exception ex)
            {
                // This also receives the rejection thrown by ProcessarRetorno, which is shown in
                // the log box rather than a message box.
                Log.Main(ex, "");
                NotificarErroUsuario(ex.Message);
                Telemetria.Core.InsightsEnviarExcecao(ex, InsightsSessionId, Empresa);
                return true;
            }
        }

        /// <summary>
        /// Keeps a JSON pair of digests on the order. A contingency return always overwrites the
        /// contingency digest, while a normal return fills the normal digest only while it is
        /// empty, so the first one is kept. Failures are logged and leave the stored JSON
        /// unchanged.
        /// </summary>
        private void CapturarDigestValue(ref Pedido pedido, RetEventos retornoEnvio)
        {
            if (retornoEnvio == null) return;
            try
            {
                var digests = ApiFiscalNFeManager.Emissao.Core.DeserializeDigetValueModel(pedido.NFCe_DigestValue);

                if (retornoEnvio.Contingencia)
                {
                    digests.Contingencia = retornoEnvio.DigestValueRequisicao;
                }

                if (!retornoEnvio.Contingencia)
                {
                    digests.Normal = string.IsNullOrEmpty(digests.Normal) ? retornoEnvio.DigestValueRetorno : digests.Normal;
                }

                pedido.NFCe_DigestValue = JsonConvert.SerializeObject(digests);

            }
            catch (Exception ex)
            {
                Log.Main(ex, "");
            }
        }

        /// <summary>
        /// Appends the receipt number of a receipt-type return to the JSON list on the order.
        /// Non-receipt and null returns are ignored.
        /// </summary>
        private void CapturarRecibo(ref Pedido pedido, RetEventos retornoEnvio)
        {
            if (retornoEnvio == null) return;
            if (!retornoEnvio.EhRecibo) return;
            try
            {
                List<ReciboEnvioModel> recibos;
                //deserealiza
                try
                {
                    recibos = JsonConvert.DeserializeObject<List<ReciboEnvioModel>>(pedido.NFCe_Recibo);
                }
                catch
                {
                    recibos = new List<ReciboEnvioModel>();
                }

                //valida quantidade de recibos, se for acima de 6, limpa mais antigo
                if (recibos.Count >= 7)
                    recibos.Remove(recibos.FirstOrDefault());

                //adiciona recibo
                recibos.Add(new ReciboEnvioModel { nRec = retornoEnvio.NumeroRecibo });

                //serializa e salva
                pedido.NFCe_Recibo = JsonConvert.SerializeObject(recibos);
            }
            catch (Exception ex)
            {
                Log.Main(ex, "");
            }
        }

        /// <summary>
        /// Switches a stalled normal send to offline contingency. When NeverStop applies, it first
        /// keeps a cancelled copy of the order under the old number and moves the order to the next
        /// number. It then regenerates the document and emits it in contingency.
        /// </summary>
        private void RotinaNeverStop(ref Pedido pedido, ref ReqNotaFiscal nota, ref NFeManager.Integracao.Models.RetEventos retornoEnvio)
        {
            Telemetria.Core.TelemetriaEntradaNeverStop(InsightsSessionId, this.Empresa);
            //Ativacao de rotina NeverSTOP
            if (pedido.NFCe_TipoEmissao == 1 && MireriaConfig.NFCe_AtivarNeverstop)
            {
                if (string.IsNullOrEmpty(pedido.Chave))
                {
                    // The copy is linked to this Chave, so the order gets a GUID if it has none.
                    pedido.Chave = Guid.NewGuid().ToString();
                }

                // The clone is turned into a cancelled record with cStat 998 under the current
                // number and is attached to the order.
                var pedidoCopia = (Pedido)pedido.Clone();
                AtualizarPedidoContingencia(ref pedidoCopia, pedido.Chave);
                pedido.PedidoContingencia = pedidoCopia;

                //Incrementa numero
                pedido.NFCe_NRO += 1;
                pedido.NumeroCupomFiscal = Pedido.NFCe_NRO.ToString();
                pedido.NumeroCCF = Pedido.NFCe_NRO.ToString();
            }

            // The global mode and the stored next number are updated before the document is
            // regenerated, so the new note carries type 9 and the new number.
            MudarParaContingencia();
            AvancarProximoNumeroNFCe(pedido);
            nota = ApiFiscalNFeManager.Emissao.Core.GerarDocumentoFiscal(ref pedido);
            retornoEnvio = EmitirContingencia(nota);
        }

        /// <summary>
        /// Prints according to the receipt-generation setting. TEF-only modes skip the DANFE. The
        /// 58 mm roll prints directly, and other printers render a full or reduced DANFE through
        /// the document creator. Under contingency with more than one configured copy, the DANFE is
        /// printed twice. The form always closes at the end.
        /// </summary>
        private void FluxoImpressao(ReqNotaFiscal reqNota, RetEventos retEventos)
        {
            //configura quantidade de caracteres para a impressora da NFCe
            var _cpp = new PrintManager.PrintManager.Impressao(TipoImpressao.NFCe).QuantidadeCaracteresImprimiveis;

            try
            {

                using (DocumentCreator.DocCreator doccreator = new DocumentCreator.DocCreator(Pedido, this.Empresa, _cpp))
                {

                    // A 58 mm roll always uses 36 characters per line; other printers use the
                    // count reported for the NFC-e printer.
                    ImpressaoNFCe impressao = new ImpressaoNFCe(Printer.GetImpressora(), MireriaConfig.NFCe_Imprimir_Bobina_58mm ? 36 : _cpp);

                    // The form is closed before anything prints, and only the TEF document is
                    // printed.
                    if (MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao == Impressoes_ComprovanteVendaTipoGeracao.GerenciadorTEF || NaoImprimir == true)
                    {
                        FecharFormulario();
                        ApiFiscalNFeManager.Emissao.Core.PrintTEF(doccreator);
                    }
                    else if (MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao == Impressoes_ComprovanteVendaTipoGeracao.TransacoesCartaoCredito)
                    {
                        ApiFiscalNFeManager.Emissao.Core.PrintTEF(doccreator);

                    }
                    else if (MireriaConfig.NFCe_Imprimir_Bobina_58mm)
                    {
                        impressao.ImprimirDanfe(reqNota, retEventos, MireriaConfig.NFCe_TipoAmbiente, null, null, true, null);

                        // The second copy is made only in contingency (type 9) with more than one
                        // copy configured. It repeats the call with the flag passed as true the
                        // first time now set to false.
                        if (MireriaConfig.NFCe_TipoEmissao == 9)
                        {
                            if (MireriaConfig.NFCe_ContingenciaQuantidadeViasImpressao > 1)
                            {
                                impressao.ImprimirDanfe(reqNota, retEventos, MireriaConfig.NFCe_TipoAmbiente, null, null, false, null);
                            }
                        }
                        ApiFiscalNFeManager.Emissao.Core.PrintTEF(doccreator);
                    }
                    else
                    {
                        // The DANFE text is generated into doccreator.DadosImpressao, reduced or
                        // full according to NFCe_DanfeReduzido, and then printed through the
                        // document creator.
                        ImpressaoNFCe printConfig = new ImpressaoNFCe(MireriaConfig.NFCe_Impressora, string.Empty, string.Empty, _cpp);

                        if (MireriaConfig.NFCe_DanfeReduzido)
                        {
                            doccreator.DadosImpressao = printConfig.GerarImpressaoDanfeReduzida(reqNota, retEventos, MireriaConfig.NFCe_TipoAmbiente, ApiFiscalNFeManager.Emissao.Core.getObservacaoAdicional(Pedido), null, true, null);
                        }

                        if (!MireriaConfig.NFCe_DanfeReduzido)
                        {
                            doccreator.DadosImpressao = printConfig.GerarImpressaoDanfe(reqNota, retEventos, MireriaConfig.NFCe_TipoAmbiente, ApiFiscalNFeManager.Emissao.Core.getObservacaoAdicional(Pedido), null, true, null);
                        }

                        ApiFiscalNFeManager.Emissao.Core.PrintDocument(doccreator);
                        if (MireriaConfig.NFCe_TipoEmissao == 9)
                        {
                            if (MireriaConfig.NFCe_ContingenciaQuantidadeViasImpressao > 1)
                            {
                                if (MireriaConfig.NFCe_DanfeReduzido)
                                    doccreator.DadosImpressao = printConfig.GerarImpressaoDanfeReduzida(reqNota, retEventos, MireriaConfig.NFCe_TipoAmbiente, ApiFiscalNFeManager.Emissao.Core.getObservacaoAdicional(Pedido), null, false, null);
                                if (!MireriaConfig.NFCe_DanfeReduzido)
                                    doccreator.DadosImpressao = printConfig.GerarImpressaoDanfe(reqNota, retEventos, MireriaConfig.NFCe_TipoAmbiente, ApiFiscalNFeManager.Emissao.Core.getObservacaoAdicional(Pedido), null, false, null);
                                ApiFiscalNFeManager.Emissao.Core.PrintDocument(doccreator);
                            }
                        }
                        ApiFiscalNFeManager.Emissao.Core.PrintTEF(doccreator);
                    }
                }
            }
            catch (Exception ex)
            {
                Log.Main(ex, "");

                // A printing failure does not undo the authorization already stored on the order;
                // the user is pointed to reprinting.
                MessageBox.Show(this,
                       "Houve um problema na impressão da DANFE, se necessário faça a reimpressão na opção F9",
                       "Aviso",
                       MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            finally
            {
                FecharFormulario();
            }
        }
        /// <summary>
        /// Marks the order as issued in contingency: cStat 999 and an empty message unless
        /// persistirMensagemErro is set, plus the contingency time and reason. The time follows the
        /// same parse-or-now rule as EnviarContingencia.
        /// </summary>
        private void PopularInformacoesContingencia(ref Pedido pedido, bool persistirMensagemErro = false)
        {
            if (!persistirMensagemErro) pedido.NFCe_cStat = "999";
            if (!persistirMensagemErro) pedido.NFCe_MsgErro = string.Empty;

            if (string.IsNullOrEmpty(MireriaConfig.NFCe_DataHoraContigencia) || MireriaConfig.NFCe_DataHoraContigencia == "  /  /    T  :  :")
            {
                pedido.NFCe_DataHoraContingencia = DateTime.Now;
            }
            else
            {
                CultureInfo provider = CultureInfo.InvariantCulture;
                string format = "dd/MM/yyyyTHH:mm:ss";

                DateTime dateContigencia;
                try
                {
                    dateContigencia = DateTime.ParseExact(MireriaConfig.NFCe_DataHoraContigencia, format, provider);
                }
                catch
                {
                    dateContigencia = DateTime.Now;
                }

                pedido.NFCe_DataHoraContingencia = dateContigencia;
            }

            pedido.NFCe_MotivoContingencia = MireriaConfig.NFCe_MotivoContigencia;
        }
        /// <summary>
        /// DataVenda gets today's date at midnight by formatting and reparsing the short date in
        /// the current culture. HoraVenda keeps the full current time.
        /// </summary>
        private void AtualizarInformacoesEnvio()
        {
            Pedido.DataVenda = DateTime.Parse(DateTime.Now.ToShortDateString());
            Pedido.HoraVenda = DateTime.Now;
        }
        /// <summary>
        /// Shrinks the form to its 350-pixel waiting view with the log box collapsed, starts the
        /// seconds timer and runs ProcessarEnvio on a pool task. Its result is not awaited, and
        /// errors are handled inside ProcessarEnvio.
        /// </summary>
        private void IniciarTaskEnvio()
        {
            segundosEnvio = 0;
            
            txtLogEnvio.Width = 1;
            this.Width = 350;
            CenterToScreen();
            timerEnvio.Enabled = true;

            var result = System.Threading.Tasks.Task<bool>.Factory.StartNew(() =>
            {
                return ProcessarEnvio();
            });
        }
        /// <summary>
        /// Widens the form to 719 pixels so the 673-pixel log box shows the error text, and stops
        /// the seconds timer.
        /// </summary>
        private void AjustarTamanhoForm()
        {
            this.Width = 719;
            txtLogEnvio.Width = 673;
            CenterToScreen();
            timerEnvio.Enabled = false;
        }
        /// <summary>
        /// Blocks the send when no certificate is configured or when it has expired outside
        /// contingency. In both cases it shows a warning, marks the form for closing, closes it and
        /// returns false.
        /// </summary>
        private bool ValidarCertificado()
        {
            if (MireriaConfig.NFCe_X509Certificado == null)
            {
                MessageBox.Show("Não foi possível acessar o certificado, favor verificar se o certificado está selecionado nas configurações!",
                    "Aviso",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning);

                fecharFormAposErro = true;
                this.buttonClose = true;
                Close();
                return false;
            }
            else
            {
                // Days is truncated toward zero, so a certificate that expired less than a day ago
                // gives 0 and still passes. In contingency (type 9) an expired certificate is
                // accepted.
                if (MireriaConfig.NFCe_X509CertificadoValidade.Subtract(DateTime.Now).Days < 0)
                {
                    if (!(MireriaConfig.NFCe_TipoEmissao == 9))
                    {
                        MessageBox.Show("O certificado selecionado está fora de validade!",
                            "Aviso",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning);
                        fecharFormAposErro = true;
                        this.buttonClose = true;
                        Close();
                        return false;
                    }
                }
            }
            return true;
        }
        /// <summary>
        /// Decides whether normal emission can reach SEFAZ and switches to contingency when it
        /// cannot. It always returns true, so a failure only changes the mode.
        /// </summary>
        private bool ValidarConexaoInternet()
        {
            // Valida acesso a Internet
            if (Informacoes.SefazOFFLINE == false && (Empresa.UF == "MS")) return true;
            // MS with SEFAZ online has already returned above. Only normal emission is checked, so
            // an order already in contingency goes on unchanged.
            if (MireriaConfig.NFCe_TipoEmissao == (int)enumTipoEmissao.Emissao1)
            {
                // && binds tighter than ||. There is no internet if SEFAZ is flagged offline for
                // MS, or if the ping fails for any UF other than MT and AM, which are never
                // pinged.
                bool no_internet = Informacoes.SefazOFFLINE == true && (Empresa.UF == "MS") || Empresa.UF.ToLower() != "mt" && Empresa.UF.ToLower() != "am" && Webservice.PingNetwork(Webservice.GetUrlSefazTeste(), Empresa, InsightsSessionId) == false;
                if (no_internet)
                {
                    // The notification stays up for 7000 ms.
                    MudarParaContingencia();
                    Util_Notification.SetNotification("Contingência habilitada",
                              "Não conseguimos comunicação com a Sefaz.",
                              ToolTipIcon.Warning,
                              7000);
                }
            }
            return true;
        }
        /// <summary>
        /// Sends the emission type to telemetry only while CSTAT error handling is on. Authorized
        /// normal returns report NORMAL, and contingency returns report CONTINGENCIA, or
        /// CONTINGENCIA_ERRO when asked to.
        /// </summary>
        private void ReportarTipoEnvioInsights(RetEventos retornoEnvio, bool contingenciaErro = false)
        {
            if (tratamentoCstatErro == false) return;
            if (!retornoEnvio.Contingencia)
            {
                if (retornoEnvio.Autorizado)
                {
                    if (tratamentoCstatErro) TelemetriaTipoEmissao(InsightsSessionId, Empresa, EnumTelemetriaTipoEmissao.NORMAL);
                }
            }

            if (retornoEnvio.Contingencia)
            {
                if (!contingenciaErro) TelemetriaTipoEmissao(InsightsSessionId, Empresa, EnumTelemetriaTipoEmissao.CONTINGENCIA);
                if (contingenciaErro) TelemetriaTipoEmissao(InsightsSessionId, Empresa, EnumTelemetriaTipoEmissao.CONTINGENCIA_ERRO);
            }
        }
        private void GetFormFocus()
        {
            this.Focus();
        }
        /// <summary>
        /// Shows a message in the log box, replacing its text. A known clock-skew rejection is
        /// reworded into a hint about the time-adjust setting, and an invalid IE element sets the
        /// status to "IE".
        /// </summary>
        private void AdicionarMensagem(string mensagem)
        {
            if (mensagem == null) return;
            if (mensagem.Contains("Data-Hora de Emissao posterior ao horario de recebimento"))
            {
                mensagem = "A hora do computador está incorreta, acesse as configurações na guia NFe e informe o Tempo de ajuste no envio";
            }

            if (mensagem.Contains("O elemento 'IE' é inválido"))
                this._cstatAtual = "IE";

            // Off the UI thread the text is posted with BeginInvoke, so this call does not wait
            // for the box to update.
            if (this.InvokeRequired)
            {
                this.BeginInvoke(new Action(() =>
                {
                    txtLogEnvio.Text = mensagem;
                }));
            }
            else
            {
                txtLogEnvio.Text = mensagem;
            }

            if (callRotinaConexaoServidor)
            {
                callRotinaConexaoServidor = false;
                RotinaSemConexaoServidor();
            }
        }
        public Pedido GetPedido()
        {
            return this.Pedido;
        }
        /// <summary>
        /// Turns a cloned order into a cancelled NeverStop record. It gets cStat 998, a new Chave
        /// linked to the parent through ChaveSMobile, an access key for model 65 with emission type
        /// 1 under its current number, and a standalone XML.
        /// </summary>
        private void AtualizarPedidoContingencia(ref Pedido pedido, string parentGuid)
        {
            pedido.NFCe_ProtocoloInterno = "_VERSAO_NFCE_4_00";
            pedido.NFCe_cStat = "998";
            pedido.Chave = Guid.NewGuid().ToString();
            pedido.ChaveSMobile = parentGuid;
            // The UF code passed to the key is the first two digits of the company city code.
            string UF = Empresa.CodigoCidade.ToString().Substring(0, 2);
            pedido.NFCe_Chave = ApiFiscalNFeManager.Emissao.Core.GetChaveAcesso(UF, pedido.DataVenda.ToString("yyyy-MM-ddTHH:mm:ss"), Empresa.CNPJ, "65", pedido.NFCe_Serie, pedido.NFCe_NRO, 1);
            pedido.cancelado = true;
            pedido.CancelamentoDataHora = DateTime.Now;
            pedido.CancelamentoUsuario = "NEVERSTOP";
            pedido.NFCe_TipoEmissao = 1;
            pedido.NFCe_XML = ApiFiscalNFeManager.Emissao.Core.GerarXmlAvulso(pedido);
        }
        /// <summary>
        /// Keeps the configured next number ahead of the order's number and saves it through
        /// GerenciadorNroNFCe. It returns false only when that save throws.
        /// </summary>
        private bool AvancarProximoNumeroNFCe(Pedido mPedido)
        {
            bool retorno = false;

            // An order from another series changes nothing and still reports true.
            if (Convert.ToInt32(mPedido.NFCe_Serie) != MireriaConfig.NFCe_Serie)
            {
                retorno = true;
                return retorno;
            }

            // With the configured number at 100 and the order at 120, the config becomes 121. With
            // the config at 130, it stays 130.
            if (MireriaConfig.NFCe_Numero < (Pedido.NFCe_NRO + 1))
            {
                MireriaConfig.NFCe_Numero = (Pedido.NFCe_NRO + 1);
            }

            try
            {
                //Atualiza o numero direto do arquivo de configuracao de NFCe
                new Mireria.ApiFiscalNFeManager.GerenciadorNroNFCe().SetProximoNumero(Pedido.NFCe_NRO, Convert.ToInt32(Pedido.NFCe_Serie));
                retorno = true;
            }
            catch (Exception ex)
            {
                Log.Main(ex, "");
                retorno = false;
            }

            return retorno;
        }
        /// <summary>
        /// Same contingency preparation as EnviarContingencia but without marking the order type or
        /// capturing the digest. EnviarNormal captures the digest on the return.
        /// </summary>
        private NFeManager.Integracao.Models.RetEventos EmitirContingencia(ReqNotaFiscal nota)
        {
            nota.ContingenciaJustificativa = MireriaConfig.NFCe_MotivoContigencia;
            nota.TipoEmissao = enumTipoEmissao.Emissao9;
            if (string.IsNullOrEmpty(MireriaConfig.NFCe_DataHoraContigencia) || MireriaConfig.NFCe_DataHoraContigencia == "  /  /    T  :  :")
            {
                Pedido.NFCe_DataHoraContingencia = DateTime.Now;
            }
            else
            {
                CultureInfo provider = CultureInfo.InvariantCulture;
                string format = "dd/MM/yyyyTHH:mm:ss";

                DateTime dateContigencia;
                try
                {
                    dateContigencia = DateTime.ParseExact(MireriaConfig.NFCe_DataHoraContigencia, format, provider);
                }
                catch
                {
                    dateContigencia = DateTime.Now;
                }

                Pedido.NFCe_DataHoraContingencia = dateContigencia;
            }
            nota.ContingenciaDataEntrada = Pedido.NFCe_DataHoraContingencia;

            return ApiFiscalNFeManager.Emissao.Core.GetEmissor().EnviarNFContingenciaOffLine(nota);
        }
        /// <summary>
        /// Asks, in normal mode only, whether to switch to contingency when the server is
        /// unreachable. Yes switches and restarts the send; No closes the form after an error.
        /// flagConexaoServidor is reset on both answers.
        /// </summary>
        private void RotinaSemConexaoServidor()
        {
            if (flagConexaoServidor == true) return;
            //Servidor Local
            if (MireriaConfig.NFCe_TipoEmissao == (int)enumTipoEmissao.Emissao1)
            {
                flagConexaoServidor = true;
                DialogResult dialogContigencia = MessageBox.Show(this,
                "Sem conexão com o servidor.\nEmitir em contigência?",
                "Aviso",
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);

                if (dialogContigencia == DialogResult.Yes)
                {
                    flagConexaoServidor = false;
                    MudarParaContingencia();
                    IniciarTaskEnvio();
                }
                else
                {
                    flagConexaoServidor = false;
                    fecharFormAposErro = true;
                    buttonClose = true;
                    this.Close();
                }

            }
        }
        /// <summary>
        /// Returns the form to its idle error state: it clears the timer label, stops the timer,
        /// widens the form, re-enables Enviar and Voltar, shows the message and updates the
        /// contingency button.
        /// </summary>
        private void NotificarErroUsuario(string mensagem)
        {
            lbDecorrido.Text = string.Empty;
            timerEnvio.Enabled = false;
            AjustarTamanhoForm();
            btnEnviar.Enabled = true;
            btnVoltar.Enabled = true;
            AdicionarMensagem(mensagem);
            ExibirBotaoContingencia(_cstatAtual);
        }
        /// <summary>
        /// In contingency mode the button is always hidden. Otherwise the last if/else decides
        /// alone: any non-empty cStat, 539 and 204 included, shows the button, and an empty cStat
        /// hides it.
        /// </summary>
        private void ExibirBotaoContingencia(string cstat)
        {
            if (MireriaConfig.NFCe_TipoEmissao == 9)
            {
                btnMudarContingencia.Visible = false;
                btnMudarContingencia.Enabled = false;
                return;
            }

            if (cstat == "539" || cstat == "204")
            {
                btnMudarContingencia.Visible = true;
                btnMudarContingencia.Enabled = true;
            }

            if (String.IsNullOrEmpty(cstat))
            {
                btnMudarContingencia.Visible = false;
                btnMudarContingencia.Enabled = false;
            }
            else
            {
                btnMudarContingencia.Visible = true;
                btnMudarContingencia.Enabled = true;
            }
        }
        /// <summary>
        /// Codes that trigger automatic contingency get no help dialog. For other codes with
        /// registered help text, the dialog is shown modally with values from the note, and the
        /// code is then handled.
        /// </summary>
        private void ExibirMensagemHumanizada(string cStat, string xMotivo)
        {
            if (ContingenciaAutomatica.EntrarEmContingencia(cStat)) return;

            if (mensagemAjuda.ExistemMensagem(cStat))
            {
                var form = mensagemAjuda.ExibirFormularioMensagem(cStat, GetInformacoesNota(xMotivo));
                form.ShowDialog(this);
                TratarRetornoErroEnvio(cStat);
            }
        }
        private void TratarRetornoErroEnvio(string cStat)
        {

            // Only code 704 has follow-up handling: the form is closed with Cancel on the UI
            // thread.
            switch (cStat)
            {
                case "704":
                    this.Invoke(new MethodInvoker(delegate
                    {
                        this.GetFormFocus();
                        buttonClose = true;
                        this.DialogResult = DialogResult.Cancel;
                        this.Close();
                    }));
                    break;
            }
        }
        /// <summary>
        /// Fills the help text placeholders from the order and the item named in the error.
        /// Convert.ToInt32 turns a null item code into 0, which picks the first item.
        /// </summary>
        private Dictionary<string, string> GetInformacoesNota(string mensagem)
        {
            var ret = new Dictionary<string, string>();
            var ItemID = mensagemAjuda.GetCodigoItemMensagem(mensagem);
            var item = this.Pedido.Itens[Convert.ToInt32(ItemID)];
            if (item != null)
            {
                ret.Add("$nNF$", this.Pedido.NFCe_NRO.ToString());
                ret.Add("$Id$", string.IsNullOrEmpty(this.Pedido.NFCe_Chave) ? string.Empty : this.Pedido.NFCe_Chave);
                ret.Add("$cProd$", item.MercadoriaID.ToString());
                ret.Add("$xProd$", item.DescricaoItem);
                ret.Add("$NCM$", item.Mercadoria.NCM);
                ret.Add("$ERRO$", mensagem);
            }
            return ret;
        }
        /// <summary>
        /// Changes the global setting, not just this order. The contingency time is saved in the
        /// same "dd/MM/yyyyTHH:mm:ss" format that the contingency code parses back.
        /// </summary>
        private void MudarParaContingencia()
        {
            MireriaConfig.NFCe_TipoEmissao = (int)enumTipoEmissao.Emissao9;
            this.Pedido.NFCe_TipoEmissao = 9;
            MireriaConfig.NFCe_DataHoraContigencia = DateTime.Now.ToString("dd/MM/yyyyTHH:mm:ss");
        }
        /// <summary>
        /// Only the global mode is reset; the order keeps type 9 if it was set.
        /// </summary>
        private void MudarParaEnvioNormal()
        {
            MireriaConfig.NFCe_TipoEmissao = (int)enumTipoEmissao.Emissao1;
        }
        /// <summary>
        /// Runs every 1000 ms while a send is in progress. After 30 s it warns of a slow SEFAZ, and
        /// after NFCe_TimeoutProcessamento + 30 s it reports contingency; with a timeout of 20 that
        /// happens at 51 s. At 70 s the send is shown as failed.
        /// </summary>
        private void timerEnvio_Tick(object sender, EventArgs e)
        {
            segundosEnvio += 1;
            lbDecorrido.Text = string.Format("Tempo {0} segundo(s)", segundosEnvio);

            if (segundosEnvio > 30)
                lblAvisoDemora.Text = "A conexão com a SEFAZ está demorando mais do que o normal.";

            if (segundosEnvio > MireriaConfig.NFCe_TimeoutProcessamento + 30)
                lblAvisoDemora.Text = "Contigência habilitada, aguarde...";

            try
            {
                if (segundosEnvio >= 70)
                {
                    lblAvisoDemora.Text = string.Empty;
                    // Thrown only so the shared catch logs it and puts the form into its error
                    // state; the background task is not stopped.
                    throw new Exception("Não conseguimos emitir a NFCe, tente novamente.");
                }
            }
            catch (Exception ex)
            {
                Log.Main(ex, "");
                NotificarErroUsuario(ex.Message);
            }
        }
        /// <summary>
        /// Runs on the UI thread at the default 100 ms interval and turns the worker's
        /// flagHumanizada into at most one help dialog per return.
        /// </summary>
        private void timerHumanizada_Tick(object sender, EventArgs e)
        {
            if (flagHumanizada == true && OcultarRejeicao == false)
            {
                flagHumanizada = false;
                ExibirMensagemHumanizada(_cstatAtual, _xMotivoAtual);
            }
        }

        #endregion

        #region Eventos Controle

        /// <summary>
        /// Clears the log, locks both buttons until NotificarErroUsuario re-enables them, stamps
        /// the sale date and time, and starts a new send.
        /// </summary>
        private void btnEnviar_Click(object sender, EventArgs e)
        {
            txtLogEnvio.Clear();
            txtLogEnvio.Text = string.Empty;
            btnEnviar.Enabled = false;
            btnVoltar.Enabled = false;
            AtualizarInformacoesEnvio();
            IniciarTaskEnvio();
        }

        /// <summary>
        /// FormClosing cancels every close until this is set, so every path that closes the form
        /// sets it first.
        /// </summary>
        private bool buttonClose = false;
        private void btnVoltar_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            buttonClose = true;
            Close();
        }
        private void FormIteracaoServico_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (buttonClose == false)
                e.Cancel = true;
        }

        /// <summary>
        /// The send starts as soon as the form loads, without waiting for a click.
        /// </summary>
        private void FormIteracaoServico_Load(object sender, EventArgs e)
        {
            if (fecharFormAposErro == true)
                Close();

            try
            {
                IniciarTaskEnvio();
            }
            catch (Exception ex)
            {
                MessageBox.Show(this, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error);
                Log.Main(ex, "");
                buttonClose = true;
                this.Close();
            }
        }

        private void FormIteracaoServico_KeyUp(object sender, KeyEventArgs e)
        {
            // F6 refreshes the order only while Enviar is enabled, which means no send is running.
            if (e.KeyCode == Keys.F6)
            {
                if (btnEnviar.Enabled)
                {
                    InvocarAtualizacaoInformacoes();
                }
            }
        }

        /// <summary>
        /// Manual contingency resend. It runs synchronously on the UI thread rather than on a task,
        /// keeps the earlier rejection code when the return has no errors, and then puts the global
        /// mode back to normal.
        /// </summary>
        private void btnMudarContingencia_Click(object sender, EventArgs e)
        {
            MudarParaContingencia();
            ProcessarEnvio(true);
            MudarParaEnvioNormal();
        }
        #endregion

        /// <summary>
        /// Turns each pixel gray by averaging R, G and B; for example 90, 120 and 30 give 240 / 3 =
        /// 80. The bitmap passed in is changed in place and the same instance is returned in either
        /// case.
        /// </summary>
        public Bitmap ToBlackAndWhite(Bitmap bmp)
        {
            Bitmap bmpReturn = bmp;

            try
            {
                for (int y = 0; y <= bmp.Width - 1; y++)
                {
                    for (int x = 0; x <= bmp.Height - 1; x++)
                    {
                        int pixel = (Convert.ToInt32(bmp.GetPixel(y, x).R) + bmp.GetPixel(y, x).G + bmp.GetPixel(y, x).B) / 3;
                        bmp.SetPixel(y, x, Color.FromArgb(pixel, pixel, pixel));
                    }
                }

                return bmp;
            }
            catch (Exception)
            {
            }
            return bmpReturn;
        }

        /// <summary>
        /// Shared close for finished sends. It focuses the form, allows the close and returns OK to
        /// the caller.
        /// </summary>
        private void FecharFormulario()
        {
            GetFormFocus();
            buttonClose = true;
            DialogResult = DialogResult.OK;
            Close();
        }

        /// <summary>
        /// Keeps only digits, so "(11) 2345-6789" becomes "1123456789". A null input makes
        /// Regex.Replace throw, and the catch then returns null unchanged.
        /// </summary>
        public static string TratarValores(string strValor)
        {
            try
            {
                string retorno = Regex.Replace(strValor, "[^\\d]", "");
                return retorno;
            }
            catch
            {
                return strValor;
            }

        }
    }
}
