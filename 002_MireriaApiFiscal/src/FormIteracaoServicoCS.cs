/*
 * Sends one NFC-e for an order and then prints it, all inside a borderless waiting form. When the
 * form loads, the send starts on a pool thread. It checks connectivity and the certificate, builds
 * and schema-validates the XML, and sends it. When a receipt number comes back, it queries that
 * receipt, and it falls back to contingency emission (type 9) when the tax authority does not
 * answer in time. Authorization or contingency advance the note number, save the XML, optionally
 * print and close the form with OK. A rejection widens the form to show the message and re-enables
 * Enviar and Voltar, unless OcultarRejeicao makes it just close. Worker code reaches controls
 * through NaThreadUI, Invoke or BeginInvoke, and flags such as flagHumanizada let a UI timer pick
 * up state left by that thread.
 */
namespace Mireria.ApiFiscal {
    using System;
    using System.Diagnostics;
    using System.IO;
    using System.Linq;
    using System.Threading;
    using System.Text.RegularExpressions;
    using System.Collections.Generic;
    using System.Windows.Forms;
    using System.Xml;
    using Mireria.Configuracao;
    using System.Xml.Linq;
    using System.Globalization;
    using MensagensAjuda;
    using GalbeVan;
    using System.Reflection;
    using System.Threading.Tasks;
    using Mireria.ApiFiscal.DocumentCreator;
    using Mireria.Configuracao.Enuns;
    using PrintManager.PrintManager.Interface;
    using PrintManager;
    using NFeManager.API.v1.Controllers;
    
    public partial class FormIteracaoServico : Form
    {
        #region Members
        /// <summary>
        /// Supplies the help forms shown for a status code and the item index read from a rejection
        /// message.
        /// </summary>
        private MensagensAjuda.Tasks mensagemAjuda;
        /// <summary>
        /// Started just before NFCe_Enviar and stopped on authorization; its elapsed milliseconds
        /// feed the timing event. It is not started in contingency mode.
        /// </summary>
        private Stopwatch swTempoDecorrido;

        /// <summary>
        /// Seconds shown in lbDecorrido. IniciarTaskEnvio resets it to zero and each timerEnvio
        /// tick (1000 ms interval) adds one.
        /// </summary>
        private int segundosEnvio;
        /// <summary>
        /// True only while RotinaSemConexaoServidor's contingency question is open, so a second
        /// call during that time returns at once.
        /// </summary>
        private bool flagConexaoServidor = false;
        /// <summary>
        /// Set by AdicionarMensagem when a message shows no access to the server; the same call
        /// clears it before running RotinaSemConexaoServidor.
        /// </summary>
        private bool callRotinaConexaoServidor = false;
        
        Mireria.DataManager.Modelo.Pedido _pedido;
        /// <summary>
        /// The order being emitted. The send flow writes key, protocol, status and error text back
        /// into it, and callers read it afterwards through this property or GetPedido.
        /// </summary>
        public Mireria.DataManager.Modelo.Pedido Pedido
        {
            get { return _pedido; }
            set { _pedido = value; }
        }

        /// <summary>
        /// Created lazily by the Get* accessors below, once per form, and then reused.
        /// </summary>
        Mireria.DataManager.Controle.ControleCliente mControleCliente;
        Mireria.DataManager.Controle.ControleMercadoria mControleMercadoria;
        Mireria.DataManager.Controle.ControleEmpresa mControleEmpresa;
        Mireria.DataManager.Controle.ControleFormaPagamento mControleFormaPagamento;
        Mireria.DataManager.Controle.ControleCartao mControleCredito;
        Mireria.DataManager.Controle.ControleVendedor mControleVendedor;

        /// <summary>
        /// Issuer data whose CNPJ, phone, IM and IE the constructor reduces to digits;
        /// AtualizarInformacoes can replace it with a fresh copy from the database.
        /// </summary>
        Mireria.DataManager.Modelo.Empresa empresa;
        /// <summary>
        /// Holds the last printer created in the APIDLLv2 print mode.
        /// </summary>
        Printer prt;

        /// <summary>
        /// Set by the send thread on a rejection; timerHumanizada_Tick clears it and shows the help
        /// form for mCStatAtual and mXMotivoAtual on the UI thread.
        /// </summary>
        bool flagHumanizada = false;
        string mCStatAtual;
        string mXMotivoAtual;
        /// <summary>
        /// Set before each close triggered inside ProcessarEnvio or RotinaSemConexaoServidor;
        /// FormIteracaoServico_Load closes at once when it is already true.
        /// </summary>
        bool fecharFormAposErro = false;
        /// <summary>
        /// Se false usa evento do usuario fechando form, true usa btnVoltar_Click .
        /// </summary>
        private bool buttonClose = false;
        /// <summary>
        /// When true, rejections and schema errors close the form with OK instead of showing the
        /// message, and the help timer shows nothing.
        /// </summary>
        public bool OcultarRejeicao { get; set; }
        /// <summary>
        /// Session id stamped on every telemetry event built by InsightsGetModel and on the
        /// rejection event.
        /// </summary>
        public string InsightsSessionId { get; set; }
        /// <summary>
        /// When true, both print flows close the form right after saving, as if DANFE printing were
        /// configured off.
        /// </summary>
        public bool NaoImprimir { get; set; }
        #endregion

        #region Constructor
        /// <summary>
        /// Stores the order and company, strips non-digits from the company identifiers and fills
        /// card network CNPJs on POS payments. The send itself starts only when the form loads.
        /// </summary>
        public FormIteracaoServico(Mireria.DataManager.Modelo.Pedido pedido, Mireria.DataManager.Modelo.Empresa empresa, Tasks mensagemAjuda, string insightsSessionId)
        {
            InitializeComponent();
            this.Pedido = pedido;
            this.empresa = empresa;
            // The company object is changed in place, so the caller's instance also ends up with
            // digits only.
            this.empresa.CNPJ = TratarValores(this.empresa.CNPJ);
            this.empresa.Fone = TratarValores(this.empresa.Fone);
            this.empresa.IM = TratarValores(this.empresa.IM);
            this.empresa.IE = TratarValores(this.empresa.IE);
            this.mensagemAjuda = mensagemAjuda;
            // The send runs on a pool thread; its writes to labels, timers and the form are passed to the UI thread.
            // This setting stops WinForms from throwing on its other cross-thread calls.
            CheckForIllegalCrossThreadCalls = false;
            // ComplementarInformacoesPedido edits the payments of this same order object, so
            // Pedido sees the change even though only the parameter is reassigned.
            pedido = ComplementarInformacoesPedido(pedido);

            this.InsightsSessionId = insightsSessionId;
        }
        #endregion

        #region Instrumentacao

        /// <summary>
        /// Sends one telemetry event per schema error, each with a fresh model and property set, so
        /// three errors produce three events.
        /// </summary>
        private void InsightsEnviarErrosXSD(List<string> listamensagemErro)
        {
            foreach (string msgErro in listamensagemErro)
            {
                var model = InsightsGetModel();
                model.Categoria = "EventosDeEnvioNFCe";
                model.NomeEvento = "ErroEmissao: Validacao";
                model.MensagemCapturada = msgErro;

                model.PropriedadesAdicionais = InsightsGetAdicionalProperties();

                Insights.RegistrarEvento(model);
            }
        }

        /// <summary>
        /// Base telemetry model shared by the events here: instrumentation key from settings, entry
        /// assembly version, company CNPJ and session id.
        /// </summary>
        private InsightsModel InsightsGetModel()
        {
            InsightsModel Model = new InsightsModel();
            Model.ChaveInstrumentacao = Properties.Settings.Default.Chave_Instrumentacao_Azure_Insighs;
            Model.AppVersion = Assembly.GetEntryAssembly().GetName().Version.ToString();
            Model.CNPJ = empresa.CNPJ;
            Model.IDsessao = InsightsSessionId;
            return Model;
        }

        /// <summary>
        /// Holds the fixed layout version "3.10", a production flag that is true only when
        /// NFCe_TipoAmbiente is 1, and the company UF.
        /// </summary>
        private Dictionary<string, string> InsightsGetAdicionalProperties()
        {
            Dictionary<string, string> PropriedadeAdicionais = new Dictionary<string, string>();
            PropriedadeAdicionais.Add("VersaoNFe", "3.10");
            PropriedadeAdicionais.Add("Producao", (MireriaConfig.NFCe_TipoAmbiente == 1).ToString());
            PropriedadeAdicionais.Add("UF", empresa.UF);
            return PropriedadeAdicionais;
        }

        /// <summary>
        /// Records a success event that carries the elapsed time both as a string property and as a
        /// numeric metric. The second property set, which adds TempoDecorrido, replaces the first
        /// one assigned above.
        /// </summary>
        private void InsightsEnviarTempoDecorridoEmissao(long elapseTimeMiliseconds)
        {
            var model = InsightsGetModel();
            var propAdicional = InsightsGetAdicionalProperties();
            model.PropriedadesAdicionais = propAdicional;

            model.Categoria = "EventosDeEnvioNFCe";
            model.NomeEvento = "EnvioNFCeSucesso";

            var propAdicionalTempo = InsightsGetAdicionalProperties();
            propAdicionalTempo.Add("TempoDecorrido", elapseTimeMiliseconds.ToString());
            model.PropriedadesAdicionais = propAdicionalTempo;

            model.Metricas = new Dictionary<string, double>();
            model.Metricas.Add("TempoDecorrido", elapseTimeMiliseconds);

            Insights.RegistrarEvento(model);
        }

        #endregion

        /// <summary>
        /// Runs the whole send on the pool thread started by IniciarTaskEnvio and returns true on
        /// every path. Results reach the user through the form, the order and the saved files, not
        /// through the return value.
        /// </summary>
        private bool ProcessarEnvio()
        {
            try
            {
                #region Definição dos modos de Emissao 1-Normal 9-Contingência

                XmlNode xmlToken;
                // In normal emission (type 1) a network probe runs first; UF MT and AM, in any
                // letter case, skip it.
                if (MireriaConfig.NFCe_TipoEmissao == 1)
                {
                    if (empresa.UF.ToLower() != "mt" && empresa.UF.ToLower() != "am" && !Webservice.PingNetwork(Webservice.GetUrlSefazTeste()))
                    {
                        var resultHml = DialogResult.No;
                        // NaThreadUI blocks this thread until the dialog closes, so resultHml
                        // holds the user's answer when it is read below.
                        NaThreadUI(() =>
                        {
                            timerEnvio.Enabled = false;
                            lbDecorrido.Text = string.Empty;
                            resultHml = MessageBox.Show(this, $"Sem conexão com o servidor da SEFAZ. Emitir em contingência?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
                        });
                        if (resultHml == DialogResult.Yes)
                        {
                            // Switching to type 9 here makes the certificate check below tolerate
                            // an expired certificate and sends the flow into the contingency
                            // branch.
                            MudarParaContingencia();
                        }
                        else
                        {
                            // buttonClose lets FormClosing accept the close; fecharFormAposErro
                            // marks it as coming from an error.
                            fecharFormAposErro = true;
                            buttonClose = true;
                            NaThreadUI(Close);
                            return true;
                        }
                    }
                }

                if (MireriaConfig.NFCe_X509Certificado == null)
                {
                    // A missing certificate ends the send before any XML is built.
                    MessageBox.Show("Não foi possível acessar o certificado, favor verificar se o certificado está selecionado nas configurações!"
                                  , "Aviso"
                                  , MessageBoxButtons.OK
                                  , MessageBoxIcon.Warning);

                    fecharFormAposErro = true;
                    buttonClose = true;
                    NaThreadUI(Close);
                    return true;
                }

                // TimeSpan.Days truncates toward zero, so a certificate that expired 12 hours ago
                // gives Days 0 and passes. Only from a full day past expiry is it refused, and
                // never in contingency mode.
                if (MireriaConfig.NFCe_X509CertificadoValidade.Subtract(DateTime.Now).Days < 0)
                {
                    if (MireriaConfig.NFCe_TipoEmissao != 9)
                    {
                        MessageBox.Show("O certificado selecionado está fora de validade!"
                                      , "Aviso"
                                      , MessageBoxButtons.OK
                                      , MessageBoxIcon.Warning);

                        fecharFormAposErro = true;
                        buttonClose = true;
                        NaThreadUI(Close);
                        return true;
                    }
                }
                // The same XML node is used below for schema validation, sending and the
                // contingency file.
                xmlToken = CriarXml();
                #endregion
                Wrapper wrapper = new Wrapper();

                MireriaConfig.NFCe_UF = MireriaConfig.NFCe_UF;

                var ObjNFe = wrapper.GetControllerApiNFCe();
                // The schema path is resolved under the executable's folder.
                string xsdpath = Path.Combine(Mireria.Configuracao.Informacoes.PastaExecutavel(), @"NFE\schemas\NFe\enviNFe_v3.10.xsd");
                var xsdValidation = XmlController.ValidarXml(xmlToken, xsdpath);


                // Any schema error stops the send before the server is contacted. The errors are
                // joined with a newline and a space, so "A" and "B" show as "A\n B".
                if (xsdValidation.Count > 0)
                {
                    InsightsEnviarErrosXSD(xsdValidation);

                    string strListaValidacao = xsdValidation.Aggregate((x, y) => x + "\n " + y);
                    if (!OcultarRejeicao)
                        NotificarErroUsuario(strListaValidacao);
                    else
                        FecharFormulario();

                    return true;
                }

                // Contingency, whether configured or chosen in the dialog above, skips the web
                // service and goes straight to saving and printing.
                if (MireriaConfig.NFCe_TipoEmissao == 9) //Contingência
                {
                    FluxoContigenciaImpressaoAsync(xmlToken);
                }
                else
                {
                    // The timing covers the send, the waits and the receipt queries, up to
                    // authorization.
                    this.swTempoDecorrido = new Stopwatch();
                    this.swTempoDecorrido.Start();
                    NFeManager.API.v1.Models.NFeRetornoModel ObjRet = ObjNFe.NFCe_Enviar(xmlToken);

                    // A 103 return carries a receipt number instead of the result; the code waits
                    // the average time given in tMed and then queries that receipt.
                    if (ObjRet.cStat == "103")
                    {
                        NFeManager.API.v1.Models.XSD.TRetEnviNFe ret = (NFeManager.API.v1.Models.XSD.TRetEnviNFe)XmlController.CreateObject(ObjRet.respXML.OuterXml, new NFeManager.API.v1.Models.XSD.TRetEnviNFe());
                        NFeManager.API.v1.Models.XSD.TRetEnviNFeInfRec Retorno = (NFeManager.API.v1.Models.XSD.TRetEnviNFeInfRec)ret.Item;
                        string nRecibo = Retorno.nRec;
                        // tMed is in seconds: "3" gives a 3000 ms sleep, while "0" or "1" are
                        // raised to the 1000 ms minimum. A non-numeric value makes int.Parse
                        // throw, which ends in the catch below.
                        int TempoMedio = int.Parse(Retorno.tMed) * 1000;
                        if (TempoMedio <= 1000)
                            TempoMedio = 1000;

                        System.Threading.Thread.Sleep(TempoMedio);

                        // The flag becomes true when the query task starts and is cleared only
                        // after the query returns. A query still running after 15 s, or one that
                        // threw, leaves it true and sends the note into contingency instead.
                        bool emTimeoutSefaz = false;
                        var taskConsultaRecibo = Task.Factory.StartNew(() =>
                        {
                            emTimeoutSefaz = true;
                            try
                            {
                                ObjRet = ObjNFe.NFCe_ConsultarRecibo(nRecibo);
                                emTimeoutSefaz = false;
                            }
                            catch (Exception)
                            {
                            }
                        });
                        // Waiting stops after 15 s even if the query is still in progress.
                        taskConsultaRecibo.Wait(15000);
                        if (emTimeoutSefaz)
                        {
                            MudarParaContingencia();
                            FluxoContigenciaImpressaoAsync(xmlToken);
                            return true;
                        }

                        // Status 105 gets exactly one more query. A second 105 falls through to
                        // the rejection branch below with that status.
                        if (ObjRet.cStat == "105")//EM PROCESSAMENTO
                        {
                            var taskConsultaRecibo2 = Task.Factory.StartNew(() =>
                            {
                                emTimeoutSefaz = true;
                                try
                                {
                                    ObjRet = ObjNFe.NFCe_ConsultarRecibo(nRecibo);

                                    emTimeoutSefaz = false;
                                }
                                catch (Exception)
                                {
                                }
                            });
                            taskConsultaRecibo2.Wait(15000);
                            if (emTimeoutSefaz)
                            {
                                MudarParaContingencia();
                                FluxoContigenciaImpressaoAsync(xmlToken);
                                return true;
                            }
                        }
                    }

                    // For 104, 100 and 150 the processed note is built; the protocol's own cStat
                    // then decides between authorization and rejection in
                    // FluxoNormalImpressaoAsync.
                    if (ObjRet.cStat == "104" || ObjRet.cStat == "100" || ObjRet.cStat == "150")
                    {
                        NFeManager.API.v1.Models.XSD.TNfeProc mProc = new NFeManager.API.v1.Models.XSD.TNfeProc();

                        // The sent XML is parsed back to recover the note itself; only the first
                        // note of the batch is used.
                        NFeManager.API.v1.Models.XSD.TEnviNFe EnvNFe = (NFeManager.API.v1.Models.XSD.TEnviNFe)XmlController.CreateObject(xmlToken.OuterXml, new NFeManager.API.v1.Models.XSD.TEnviNFe());
                        // The protocol sits in a different element depending on which service
                        // answered: the send response, a situation query or a receipt query. For a
                        // receipt query only the first protocol is taken.
                        if (ObjRet.respXML.Name == "retEnviNFe")
                        {
                            NFeManager.API.v1.Models.XSD.TRetEnviNFe Retorno = (NFeManager.API.v1.Models.XSD.TRetEnviNFe)XmlController.CreateObject(ObjRet.respXML.OuterXml, new NFeManager.API.v1.Models.XSD.TRetEnviNFe());
                            mProc.protNFe = (NFeManager.API.v1.Models.XSD.TProtNFe)Retorno.Item;
                        }
                        else if (ObjRet.respXML.Name == "retConsSitNFe")
                        {
                            NFeManager.API.v1.Models.XSD.TRetConsSitNFe Retorno = (NFeManager.API.v1.Models.XSD.TRetConsSitNFe)XmlController.CreateObject(ObjRet.respXML.OuterXml, new NFeManager.API.v1.Models.XSD.TRetConsSitNFe());
                            mProc.protNFe = Retorno.protNFe;
                        }
                        else if (ObjRet.respXML.Name == "retConsReciNFe")
                        {
                            NFeManager.API.v1.Models.XSD.TRetConsReciNFe Retorno = (NFeManager.API.v1.Models.XSD.TRetConsReciNFe)XmlController.CreateObject(ObjRet.respXML.OuterXml, new NFeManager.API.v1.Models.XSD.TRetConsReciNFe());
                            mProc.protNFe = Retorno.protNFe[0];
                        }

                        mProc.NFe = EnvNFe.NFe[0];
                        mProc.versao = EnvNFe.NFe[0].infNFe.versao;
                        // Stopping timerEnvio freezes the seconds label before printing starts.
                        NaThreadUI(() => timerEnvio.Enabled = false);
                        this.swTempoDecorrido.Stop();
                        InsightsEnviarTempoDecorridoEmissao(this.swTempoDecorrido.ElapsedMilliseconds);
                        FluxoNormalImpressaoAsync(mProc.protNFe.infProt.cStat, mProc, mProc.protNFe);
                    }
                    else
                    {
                        // Any other batch status counts as a rejection. Its code and reason are
                        // kept for the help timer and then shown, or the form closes when
                        // OcultarRejeicao is set.
                        flagHumanizada = true;
                        this.mCStatAtual = ObjRet.cStat;
                        this.mXMotivoAtual = ObjRet.xMotivo;
                        if (!OcultarRejeicao)
                            NotificarErroUsuario(ObjRet.xMotivo);
                        else
                            FecharFormulario();
                    }                    
                }                
            }
            catch (Exception e)
            {
                // Exceptions from building, validating, sending or parsing end here and are shown
                // in the log box with both buttons re-enabled.
                NotificarErroUsuario(e.Message);                
            }
            return true;            
        }

        /// <summary>
        /// Resets the counter and shrinks the form to its 350-pixel waiting layout, with the log
        /// box reduced to 1 pixel. It starts the seconds timer and runs ProcessarEnvio on a pool
        /// thread without awaiting it, so it returns at once.
        /// </summary>
        private void IniciarTaskEnvio()
        {
            segundosEnvio = 0;
            txtLogEnvio.Width = 1; 
            this.Width = 350;

            CenterToScreen();
            timerEnvio.Enabled = true;
            var task = Task<Boolean>.Factory.StartNew(() =>
            {
                return ProcessarEnvio();
            });
        }

        /// <summary>
        /// Error layout: widens the form to 719 pixels and the log box to 673 so the message is
        /// readable, and stops the seconds timer.
        /// </summary>
        private void AjustarTamanhoForm()
        {
            this.Width = 719;
            txtLogEnvio.Width = 673;
            CenterToScreen();
            timerEnvio.Enabled = false;
        }

        /// <summary>
        /// Throws with one line per problem the permission test reports for the CNPJ folder, and
        /// returns quietly when it reports none.
        /// </summary>
        private void TestarPermissoes()
        {
            var result = Util.TestePermissaoPasta.TestarPermissao(MireriaConfig.NFCe_PastaCNPJ);
            if (result.Count > 0)
            {
                string strLog = result.Aggregate((x, y) => x + "\n" + y);
                throw new InvalidOperationException(strLog);
            }
        }

        /// <summary>
        /// Finishes a contingency emission. It marks the order with status 999, sets the
        /// contingency time and reason, advances the note number, saves the XML and prints unless
        /// printing is off. It runs on the send thread, so dialogs go through NaThreadUI.
        /// </summary>
        private void FluxoContigenciaImpressaoAsync(XmlNode xmlContingencia)
        {
            Pedido.NFCe_cStat = "999";
            Pedido.NFCe_MsgErro = string.Empty;
            // An empty setting and the blank input mask both mean no time was set, so the current
            // time is used.
            if (string.IsNullOrEmpty(MireriaConfig.NFCe_DataHoraContigencia) || MireriaConfig.NFCe_DataHoraContigencia == @"  /  /    T  :  :")
            {
                Pedido.NFCe_DataHoraContingencia = DateTime.Now;
            }
            else
            {
                CultureInfo provider = CultureInfo.InvariantCulture;
                // This format matches what MudarParaContingencia writes. A string that does not
                // parse falls back to the current time instead of failing the emission.
                string format = "dd/MM/yyyyTHH:mm:ss";
                DateTime contDate;
                try
                {
                    contDate = DateTime.ParseExact(MireriaConfig.NFCe_DataHoraContigencia, format, provider);
                }
                catch
                {
                    contDate = DateTime.Now;
                }
                Pedido.NFCe_DataHoraContingencia = contDate;
            }
            Pedido.NFCe_MotivoContingencia = MireriaConfig.NFCe_MotivoContigencia;

            // The number advances before the file is saved, and a save failure is only logged, so
            // the number stays consumed either way.
            AvancarProximoNumeroNFCe(Pedido);
            SalvarArquivoContigencia(xmlContingencia, Pedido.NFCe_Chave);
            try
            {
                bool naoImprimirDanfe = false;
                // SEM_IMPRESSAO in the settings, or NaoImprimir on the form, closes the form with
                // OK right after saving, without asking.
                if (MireriaConfig.NFCe_TipoEmissaoDANFE == Mireria.Configuracao.Enuns.NFCe_TipoEmissaoDANFE.SEM_IMPRESSAO || NaoImprimir)
                {
                    FecharFormulario();
                    return;
                }
                // In QUESTIONA mode only an explicit No skips the DANFE; on the DLL print path the
                // card slips still print.
                if (MireriaConfig.NFCe_TipoEmissaoDANFE == Mireria.Configuracao.Enuns.NFCe_TipoEmissaoDANFE.QUESTIONA)
                {
                    DialogResult dlgR = DialogResult.Yes;
                    NaThreadUI(() => dlgR = MessageBox.Show(this, @"Confirma a impressão do Danfe?", @"Atenção", MessageBoxButtons.YesNo, MessageBoxIcon.Question));
                    if (dlgR == DialogResult.No)
                    {
                        naoImprimirDanfe = true;
                    }
                }
                NaThreadUI(() => timerEnvio.Enabled = false);
                // The delegate runs ImprimirAsyncTask on a pool thread while this thread blocks on
                // its wait handle. EndInvoke rethrows any print exception into the catch below.
                AsyncMethodCaller caller = new AsyncMethodCaller(ImprimirAsyncTask);
                IAsyncResult resultImp = caller.BeginInvoke(naoImprimirDanfe, null, null);
                resultImp.AsyncWaitHandle.WaitOne();
                caller.EndInvoke(resultImp);
                resultImp.AsyncWaitHandle.Close();
                FecharFormulario();
            }
            catch (Exception e)
            {
                // A print failure does not undo the emission: the note stays saved and the user is
                // told to reprint with F9.
                MessageBox.Show("Houve um problema na impressão da danfe, se necessario faça a reimpressão na opção F9"
                            , "Aviso"
                            , MessageBoxButtons.OK
                            , MessageBoxIcon.Warning);
                Mireria.ApiFiscal.Util.Log.Main(e);
                FecharFormulario();
            }
        }

        /// <summary>
        /// Finishes a normal emission from the protocol. For 100 and 150 it stores key, protocol,
        /// receipt time and status in the order, advances the number, saves the processed XML and
        /// prints. Any other status is sent to telemetry and treated as a rejection.
        /// </summary>
        private void FluxoNormalImpressaoAsync(string cStat, NFeManager.API.v1.Models.XSD.TNfeProc nfeProc, NFeManager.API.v1.Models.XSD.TProtNFe nfeProt)
        {
            if (cStat == "100" || cStat == "150")
            {
                Pedido.NFCe_Chave = nfeProt.infProt.chNFe;
                // The stored protocol gets a fixed suffix, so nProt "123" becomes
                // "123_VERSAO_NFCE_3_10".
                Pedido.NFCe_ProtocoloInterno = nfeProt.infProt.nProt + "_VERSAO_NFCE_3_10";
                Pedido.NFCe_Data = nfeProt.infProt.dhRecbto;
                Pedido.NFCe_cStat = nfeProt.infProt.cStat;
                Pedido.NFCe_MsgErro = string.Empty;

                AvancarProximoNumeroNFCe(Pedido);
                SalvarArquivoXmlProc(nfeProc);
                try
                {
                    NaThreadUI(() => this.timerEnvio.Enabled = false);
                    bool naoImprimir= false;
                    if (MireriaConfig.NFCe_TipoEmissaoDANFE == Mireria.Configuracao.Enuns.NFCe_TipoEmissaoDANFE.SEM_IMPRESSAO || NaoImprimir)
                    {
                        FecharFormulario();
                        return;
                    }
                    if (MireriaConfig.NFCe_TipoEmissaoDANFE == Mireria.Configuracao.Enuns.NFCe_TipoEmissaoDANFE.QUESTIONA)
                    {
                        DialogResult dlgR = DialogResult.Yes;
                        NaThreadUI(() => dlgR = MessageBox.Show(this, @"Confirma a impressão do Danfe?", @"Atenção", MessageBoxButtons.YesNo, MessageBoxIcon.Question));
                        if (dlgR == DialogResult.No)
                        {
                            naoImprimir = true;
                        }
                    }
                    AsyncMethodCaller caller = new AsyncMethodCaller(ImprimirAsyncTask);
                    IAsyncResult resultImp = caller.BeginInvoke(naoImprimir, null, null);
                    resultImp.AsyncWaitHandle.WaitOne();
                    caller.EndInvoke(resultImp);
                    resultImp.AsyncWaitHandle.Close();
                    FecharFormulario();
                }
                catch (Exception e)
                {
                    MessageBox.Show("Houve um problema na impressão da danfe, se necessario faça a reimpressão na opção F9"
                                , "Aviso"
                                , MessageBoxButtons.OK
                                , MessageBoxIcon.Warning);
                    Mireria.ApiFiscal.Util.Log.Main(e);
                    FecharFormulario();
                }
            }
            else
            {
                // This model is built by hand rather than through InsightsGetModel, so the layout
                // version comes from the returned protocol instead of the fixed "3.10".
                GalbeVan.InsightsModel ModelRej = new InsightsModel();
                ModelRej.ChaveInstrumentacao = Properties.Settings.Default.Chave_Instrumentacao_Azure_Insighs;
                ModelRej.AppVersion = Assembly.GetEntryAssembly().GetName().Version.ToString();
                ModelRej.Categoria = "EventosDeEnvioNFCe";
                ModelRej.NomeEvento = "ErroEmissao: " + cStat;
                ModelRej.MensagemCapturada = nfeProt.infProt.xMotivo;
                ModelRej.CNPJ = empresa.CNPJ;
                ModelRej.IDsessao = InsightsSessionId;
                Dictionary<string, string> PropriedadeAdicionaisRej = new Dictionary<string, string>();
                PropriedadeAdicionaisRej.Add("VersaoNFe", nfeProc.protNFe.versao.ToString());
                PropriedadeAdicionaisRej.Add("Producao", (MireriaConfig.NFCe_TipoAmbiente == 1).ToString());
                PropriedadeAdicionaisRej.Add("UF", empresa.UF);
                ModelRej.PropriedadesAdicionais = PropriedadeAdicionaisRej;

                GalbeVan.Insights.RegistrarEvento(ModelRej);

                // The rejection is also written into the order, so the caller can read cStat and
                // the reason after the form closes.
                flagHumanizada = true;
                this.mCStatAtual = cStat;
                this.mXMotivoAtual = nfeProt.infProt.xMotivo;
                Pedido.NFCe_MsgErro = nfeProt.infProt.xMotivo;
                Pedido.NFCe_cStat = cStat;
                if (!OcultarRejeicao)
                    NotificarErroUsuario(nfeProt.infProt.xMotivo);
                else
                    FecharFormulario();
            }
        }

        /// <summary>
        /// Prints through PrintManager in DLL mode. It loads the client if missing, builds the
        /// DANFE lines and header with DocCreator and prints them unless skipped. It then prints
        /// the card slips when the TEF API module is off. A failure in one part is shown and does
        /// not stop the other.
        /// </summary>
        private void ImprimirDLL(bool naoImprimirDanfe)
        {
            if (Pedido.Cliente == null)
                Pedido.Cliente = GetControleCliente().BuscarById(Pedido.ClienteID);

            List<PrintManager.LinhaImpressao> document;
            List<PrintManager.LinhaCabecalho> documentCabecalho;

            // Criar o documento
            var docCreator = new DocCreator(Pedido, empresa);
            docCreator.CreateDocument();

            document = docCreator.document;
            documentCabecalho = docCreator.documentCabecalho;

            PrintManager.PrintManager.Impressao _Printer = new PrintManager.PrintManager.Impressao(TipoImpressao.DLL);
            // ImpressaoFinalizada brings focus back to this form when the printer reports
            // completion.
            _Printer.ImpressaoFinalizada += new IImpressora.ImpressaoFinalizadaEventHandler(GetFormFocus);
            try
            {
                if (!(naoImprimirDanfe))
                    _Printer.Imprimir(document, documentCabecalho);
            }
            catch (Exception ex)
            {
                NaThreadUI(() => MessageBox.Show(this, string.Format("Não foi possível fazer a impressão da DANFE. Erro: {0}", ex.Message), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information));

            }
            // Card slip lines are printed one at a time. foreach keeps enumerating the original
            // list while document is replaced by a one-line list on each pass, so three lines give
            // three print calls.
            document = docCreator.documentCartao;
            if (!MireriaConfig.Modulos_TEFApi)
            {
                try
                {
                    if (document != null)
                    {
                        foreach (PrintManager.LinhaImpressao linha in document)
                        {
                            document = new List<PrintManager.LinhaImpressao>();
                            document.Add(linha);
                            _Printer.Imprimir(document, false);
                        }
                    }
                }
                catch (Exception ex)
                {
                    MessageBox.Show(string.Format("Não foi possível fazer a impressão das vias do cartão. Erro: {0}", ex.Message), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
        }

        /// <summary>
        /// Focus is set through NaThreadUI, so this can be called from print callbacks and worker
        /// threads.
        /// </summary>
        private void GetFormFocus()
        {
            NaThreadUI(() => this.Focus());
        }

        /// <summary>
        /// Writes the authorized nfeProc XML into a year\month\day folder taken from the emission
        /// time, once under the authorized folder and once under the backup folder. Failures are
        /// only logged, so the emission flow continues.
        /// </summary>
        private void SalvarArquivoXmlProc(NFeManager.API.v1.Models.XSD.TNfeProc proc)
        {
            try
            {
                DateTime emissao = DateTime.Parse(proc.NFe.infNFe.ide.dhEmi);
                // Month and day are zero-padded, so month 3 and day 5 give the folder part 03\05.
                string anoMes = Path.Combine(emissao.Year.ToString(), emissao.Month.ToString("00"));
                string pastaCompleta = Path.Combine(anoMes, emissao.Day.ToString("00"));

                var wrapper = new Wrapper();
                // The serializer's own declaration is swapped for one that states UTF-8 encoding.
                string XML = @"<?xml version=""1.0"" encoding=""UTF-8""?>" + XmlController.CreateXML(proc, true).Replace(@"<?xml version=""1.0""?>", string.Empty);
                var xweb = new XmlDocument();
                xweb.LoadXml(XML);
                // The first NFe element gets an explicit xmlns attribute with the fiscal namespace
                // before saving.
                XmlAttribute AttrNFe = xweb.CreateAttribute("xmlns");
                AttrNFe.Value = "http://www.portalfiscal.inf.br/nfe";
                xweb.GetElementsByTagName("NFe")[0].Attributes.Append(AttrNFe);
                XML = xweb.OuterXml;
                // The file name is the infNFe Id without its "NFe" prefix, followed by "-procNFe".
                XmlController.CreateXmlFile(XML, Path.Combine(wrapper.GetPastaAutorizado, pastaCompleta), proc.NFe.infNFe.Id.Replace("NFe", "") + "-procNFe", false);
                XmlController.CreateXmlFile(XML, Path.Combine(MireriaConfig.NFCe_PastaBackup, pastaCompleta), proc.NFe.infNFe.Id.Replace("NFe", "") + "-procNFe", false);
            }
            catch (Exception ex)
            {
                Mireria.ApiFiscal.Util.Log.Main(ex);
            }
        }

        /// <summary>
        /// Saves the contingency note as an nfeProc. It is built from the sent XML's child elements
        /// plus a placeholder protNFe whose only filled fields are the key and status 999. The
        /// folder uses the current date and the name is idNFCe plus "-contNFe"; errors are only
        /// logged.
        /// </summary>
        private void SalvarArquivoContigencia(XmlNode xmlContingencia, string idNFCe)
        {
            try
            {
                string anoMes = Path.Combine(DateTime.Now.Year.ToString(), DateTime.Now.Month.ToString("00"));
                string pastaCompleta = Path.Combine(anoMes, DateTime.Now.Day.ToString("00"));
                XmlReader xmlReader = new XmlNodeReader(xmlContingencia);
                //utilizando LINQ
                XElement root = XElement.Load(xmlReader);
                var children = (from elemento in root.Elements() select elemento);
                //pega o infNFe
                XElement infNFe = root.Descendants().Where(x => x.Name.LocalName == "infNFe").First();
                // The key is the Id attribute of the first infNFe element found; its "NFe" prefix
                // is dropped for chNFe.
                string chaveNFE = infNFe.Attributes()
                                    .Where(x => x.Name.LocalName == "Id").First().Value;
                XElement xmlFilePosDigitado = new XElement("nfeProc", children);
                xmlFilePosDigitado.Add(new XElement("protNFe",
                                                                new XElement("infProt",
                                                                             new XElement("chNFe", chaveNFE.Replace("NFe", string.Empty)),
                                                                             new XElement("dhRecbto", ""),
                                                                             new XElement("digVal", ""),
                                                                             new XElement("nProt", ""),
                                                                             new XElement("cStat", "999"))));

                var wrapper = new Wrapper();
                string XML = @"<?xml version=""1.0"" encoding=""UTF-8""?>" + XmlController.CreateXML(xmlFilePosDigitado, true).Replace(@"<?xml version=""1.0""?>", string.Empty);
                XmlController.CreateXmlFile(XML, Path.Combine(wrapper.GetPastaAutorizado, pastaCompleta), (idNFCe) + "-contNFe", false);
            }
            catch (Exception ex)
            {
                Mireria.ApiFiscal.Util.Log.Main(ex);
            }
        }

        /// <summary>
        /// Turns a raw error into the text shown in the log box and, for connection failures,
        /// starts the contingency question. A null message is ignored.
        /// </summary>
        private void AdicionarMensagem(string mensagem)
        {
            if (mensagem == null) return;
            // A clock-skew rejection is replaced by guidance to set the send time adjustment.
            if (mensagem.Contains(@"Data-Hora de Emissao posterior ao horario de recebimento"))
            {
                mensagem = "A hora do computador está incorreta, acesse as configurações na guia NFe e informe o Tempo de ajuste no envio";
            }

            // Schema messages are cut down to the field name by taking the first quoted value
            // after the namespace text in strIni. A remainder such as " has 'xNome' invalid"
            // becomes "Verificar o campo: xNome".
            if (mensagem.Contains("Ocorreu um erro ao validar o XML"))
            {
                string strIni = @"'http://www.portalfiscal.inf.br/nfe'";
                int index = mensagem.IndexOf(strIni);

                mensagem = mensagem.Substring(index + strIni.Length);
                index = mensagem.IndexOf("'");
                mensagem = mensagem.Substring(index + 1);
                index = mensagem.IndexOf("'");
                mensagem = mensagem.Substring(0, index);
                mensagem = "Verificar o campo: " + mensagem;
            }

            // Only the text between "Message|" and "StackTrace" is kept. If it reports a failed
            // method call, it becomes a no-access notice and the contingency question follows.
            if (mensagem.Contains("Message|"))
            {
                string strIni = @"Message|";
                int index = mensagem.IndexOf(strIni);

                mensagem = mensagem.Substring(index + strIni.Length);
                index = mensagem.IndexOf("StackTrace");
                mensagem = mensagem.Substring(0, index);

                if (mensagem.Contains("Erro ao invocar o método"))
                {
                    mensagem = "Sem acesso a SEFAZ! Verifique a internet, firewall ou aplicativos que bloqueiam acesso a sites da internet (Ex: Antivirus)";
                    callRotinaConexaoServidor = true;
                }
            }

            // Off the UI thread the log box is set asynchronously. Calls coming through
            // NotificarErroUsuario are already on the UI thread and set it directly.
            if (this.InvokeRequired)
            {
                this.BeginInvoke(new MethodInvoker(() =>
                {
                    txtLogEnvio.Text = mensagem;
                }));
            }
            else
            {
                txtLogEnvio.Text = mensagem;
            }
            // The flag is cleared before the call, so the question is asked once per message.
            if (callRotinaConexaoServidor)
            {
                callRotinaConexaoServidor = false;
                RotinaSemConexaoServidor();
            }
        }

        public Mireria.DataManager.Modelo.Pedido GetPedido()
        {
            return Pedido;
        }

        /// <summary>
        /// Sets the next configured number to the order's NFCe_NRO plus one, so 41 gives 42, then
        /// stores the order's number through GerenciadorNroNFCe. It reads the form's Pedido, which
        /// is the object both callers pass. It returns false after logging when storing throws; the
        /// config value has already changed by then.
        /// </summary>
        private bool AvancarProximoNumeroNFCe(Mireria.DataManager.Modelo.Pedido mPedido)
        {
            bool success = false;
            MireriaConfig.NFCe_Numero = Pedido.NFCe_NRO + 1;
            try
            {
                GerenciadorNroNFCe gerenciadorNroNFCe = new GerenciadorNroNFCe();
                gerenciadorNroNFCe.SetProximoNumero(Pedido.NFCe_NRO);
                success = true;
            }
            catch (Exception ex)
            {
                Util.Log.Main(ex);
                success = false;
            }
            return success;
        }

        /// <summary>
        /// FileCreator builds the send XML from the current order and company.
        /// </summary>
        private XmlNode CriarXml()
        {
            var criarXml = new FileCreator();
            XmlNode xmlToken = criarXml.CriarArquivoEnvio(Pedido, empresa);
            return xmlToken;
        }

        /// <summary>
        /// After a connection failure, asks once whether to emit in contingency, only in normal
        /// emission mode. Yes switches to type 9 and restarts the send; No closes the form through
        /// the error path. flagConexaoServidor is reset on both answers.
        /// </summary>
        private void RotinaSemConexaoServidor()
        {
            if (flagConexaoServidor)
                return;
            

            if (MireriaConfig.NFCe_TipoEmissao == 1)
            {
                flagConexaoServidor = true;
                DialogResult result = MessageBox.Show(this, "Sem conexão com o servidor.\nEmitir em contigência?", "Aviso",
                                             MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);

                if (result == DialogResult.Yes)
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
                    Close();
                }
            }
        }

        /// <summary>
        /// Re-enters itself on the UI thread through Invoke. It then clears the timer label,
        /// switches to the wide error layout, re-enables both buttons and shows the message.
        /// </summary>
        private void NotificarErroUsuario(string mensagem)
        {
            if (InvokeRequired)
            {
                Invoke(new MethodInvoker(() => NotificarErroUsuario(mensagem)));
                return;
            }
            lbDecorrido.Text = string.Empty;//falhou 
            AjustarTamanhoForm();
            btnEnviar.Enabled = true;
            btnVoltar.Enabled = true;
            AdicionarMensagem(mensagem);
        }

        /// <summary>
        /// Only status codes with a registered help message open the modal help form; after it
        /// closes, the status-specific follow-up runs.
        /// </summary>
        private void ExibirMensagemHumanizada(string cStat, string xMotivo)
        {
            if (mensagemAjuda.ExistemMensagem(cStat))
            {
                
                Form form = mensagemAjuda.ExibirFormularioMensagem(cStat, GetInformacoesNota(xMotivo));
                form.ShowDialog(this);
                TratarRetornoErroEnvio(cStat);
            }
        }

        /// <summary>
        /// Only 704 has a follow-up here, which closes the form with Cancel; other codes leave it
        /// open.
        /// </summary>
        private void TratarRetornoErroEnvio(string cStat)
        {
            switch (cStat)
            {
                case "704":
                    this.Invoke((MethodInvoker)delegate
                    {
                        GetFormFocus();
                        buttonClose = true;
                        DialogResult = DialogResult.Cancel;
                        Close();
                    });
                    break;
            }
        }



        /// <summary>
        /// Builds the placeholder values for the help text from the order item whose index the help
        /// library reads from the rejection message; a code of 2 takes Pedido.Itens[2]. An empty
        /// key gives an empty $Id$.
        /// </summary>
        Dictionary<string, string> GetInformacoesNota(string mensagem)
        {
            Dictionary<string, string> dictionary = new Dictionary<string, string>();
            long id = mensagemAjuda.GetCodigoItemMensagem(mensagem);
            Mireria.DataManager.Modelo.PedidoItem itemPedido = Pedido.Itens[Convert.ToInt32(id)];
            if (itemPedido != null)
            {
                dictionary.Add("$nNF$", Pedido.NFCe_NRO.ToString());
                dictionary.Add("$Id$", string.IsNullOrEmpty(Pedido.NFCe_Chave) ? string.Empty : Pedido.NFCe_Chave);
                dictionary.Add("$cProd$", itemPedido.MercadoriaID.ToString());
                dictionary.Add("$xProd$", itemPedido.DescricaoItem);
                dictionary.Add("$NCM$", itemPedido.Mercadoria.NCM);
            }
            return dictionary;
        }

        /// <summary>
        /// Switches both the shared MireriaConfig setting and the order to emission type 9. It
        /// records the current time in the format FluxoContigenciaImpressaoAsync parses.
        /// </summary>
        private void MudarParaContingencia()
        {
            MireriaConfig.NFCe_TipoEmissao = 9;
            Pedido.NFCe_TipoEmissao = 9;
            MireriaConfig.NFCe_DataHoraContigencia = DateTime.Now.ToString("dd/MM/yyyyTHH:mm:ss");
        }

        /// <summary>
        /// The client and card controllers use the local connection string; the mercadoria,
        /// empresa, forma de pagamento and vendedor ones use the remote one.
        /// </summary>
        private Mireria.DataManager.Controle.ControleCliente GetControleCliente()
        {
            if (mControleCliente == null)
            {
                string strCon = Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionLocal();
                mControleCliente = new Mireria.DataManager.Controle.ControleCliente(strCon);
            }
            return mControleCliente;
        }

        private Mireria.DataManager.Controle.ControleMercadoria GetControleMercadoria()
        {
            if (mControleMercadoria == null)
            {
                string strCon = Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto();
                mControleMercadoria = new Mireria.DataManager.Controle.ControleMercadoria(strCon);
            }
            return mControleMercadoria;
        }

        private Mireria.DataManager.Controle.ControleEmpresa GetControleEmpresa()
        {
            if (mControleEmpresa == null)
            {
                string strCon = Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto();
                mControleEmpresa = new Mireria.DataManager.Controle.ControleEmpresa(strCon);
            }
            return mControleEmpresa;
        }

        private Mireria.DataManager.Controle.ControleFormaPagamento GetControleFormaPagamento()
        {
            if (mControleFormaPagamento == null)
            {
                string strCon = Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto();
                mControleFormaPagamento = new Mireria.DataManager.Controle.ControleFormaPagamento(strCon);
            }
            return mControleFormaPagamento;
        }

        private Mireria.DataManager.Controle.ControleCartao GetControleCartao()
        {
            if (mControleCredito == null)
            {
                string strCon = Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionLocal();
                mControleCredito = new Mireria.DataManager.Controle.ControleCartao(strCon);
            }
            return mControleCredito;
        }

        private Mireria.DataManager.Controle.ControleVendedor GetControleVendedor()
        {
            if (mControleVendedor == null)
            {
                string strCon = Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto();
                mControleVendedor = new Mireria.DataManager.Controle.ControleVendedor(strCon);
            }
            return mControleVendedor;
        }

        /// <summary>
        /// Refreshes the order from the database only when the system is online. It reloads the
        /// client, each item's tax data, the payment types, the seller and the company, then asks
        /// the user to send again. Any failure is shown instead of thrown.
        /// </summary>
        private void AtualizarInformacoes(Mireria.DataManager.Modelo.Pedido mPedido)
        {
            if (!Mireria.Configuracao.Informacoes.SistemaOFFLINE)
            {
                try
                {
                    if (mPedido == null)
                        return;

                    // The client is reloaded only when one is already loaded.
                    if (mPedido.Cliente != null)
                        mPedido.Cliente = GetControleCliente().BuscarById(mPedido.ClienteID);

                    foreach (Mireria.DataManager.Modelo.PedidoItem itemVenda in mPedido.Itens)
                    {
                        if (itemVenda.Mercadoria != null)
                        {
                            Mireria.DataManager.Modelo.Mercadoria mercadoria = GetControleMercadoria().BuscarById(itemVenda.MercadoriaID);
                            itemVenda.Mercadoria.NCM = mercadoria.NCM;
                            itemVenda.Mercadoria.NFCe_Aliquota = mercadoria.NFCe_Aliquota;
                            itemVenda.Mercadoria.AliquotaCodigo = mercadoria.AliquotaCodigo;
                            itemVenda.NFCe_AliquotaItem = itemVenda.Mercadoria.NFCe_Aliquota;
                            itemVenda.Mercadoria.Comb_cProdANP = mercadoria.Comb_cProdANP;
                        }
                    }

                    foreach (Mireria.DataManager.Modelo.Pagamento itemPagto in mPedido.Pagamentos)
                    {
                        // Payment forms are matched by description; with no match, Tag keeps its
                        // old value.
                        var lst = GetControleFormaPagamento().BuscarByField("Descricao", itemPagto.Descricao);
                        var fPag = lst.FirstOrDefault();
                        if (fPag != null)
                        {
                            itemPagto.Tag = fPag;
                        }
                    }

                    if (mPedido.Vendedor != null)
                        mPedido.Vendedor = GetControleVendedor().BuscarById(mPedido.Vendedor.ID);

                    // Single quotes in the CNPJ are doubled before it goes into the where text.
                    // When no company matches, empresa becomes null.
                    empresa = GetControleEmpresa().BuscarByWhere(string.Format("{0}='{1}'", "cnpj", (empresa.CNPJ ?? string.Empty).Replace("'", "''"))).FirstOrDefault();

                    MessageBox.Show(this, @"Os dados do pedido foram atualizados de acordo com as informações do cadastro. Favor, tentar enviar a nota novamente.", @"Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
                catch (Exception ex)
                {
                    MessageBox.Show(this, @"Não foi possível atualizar as informações do pedido Erro:" + ex.Message, @"Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }
        #region Control Events
        /// <summary>
        /// Clears the log, disables both buttons for the duration of the send and restarts it;
        /// NotificarErroUsuario re-enables them on failure.
        /// </summary>
        private void btnEnviar_Click(object sender, EventArgs e)
        {
            txtLogEnvio.Clear();
            txtLogEnvio.Text = string.Empty;
            btnEnviar.Enabled = false;
            btnVoltar.Enabled = false;            
            IniciarTaskEnvio();
        }

        /// <summary>
        /// Closes with Cancel; setting buttonClose lets FormClosing accept it.
        /// </summary>
        private void btnVoltar_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            buttonClose = true;
            Close();
        }

        /// <summary>
        /// Blocks every close not started by code that first set buttonClose, including system
        /// close requests.
        /// </summary>
        private void FormIteracaoServico_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (!buttonClose) e.Cancel = true;
        }

        /// <summary>
        /// Starts the send as soon as the form loads; a failure while starting is shown, logged and
        /// closes the form.
        /// </summary>
        private void FormIteracaoServico_Load(object sender, EventArgs e)
        {
            if (fecharFormAposErro) Close();
            try
            {
                IniciarTaskEnvio();
            }
            catch (Exception ex)
            {
                MessageBox.Show(this, ex.Message, @"Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error);
                Mireria.ApiFiscal.Util.Log.Main(ex);
                buttonClose = true;
                Close();
            }
        }

        /// <summary>
        /// F6 refreshes the order data only while Enviar is enabled, which happens after a failed
        /// send.
        /// </summary>
        private void FormIteracaoServico_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.F6)
            {
                if (btnEnviar.Enabled)
                {
                    AtualizarInformacoes(GetPedido());
                }
            }
        }

        /// <summary>
        /// Ticks once per second while a send is in progress.
        /// </summary>
        private void timerEnvio_Tick(object sender, EventArgs e)
        {
            segundosEnvio++;
            lbDecorrido.Text = string.Format("Tempo {0} segundo(s)", segundosEnvio);
        }

        /// <summary>
        /// Runs on the UI thread at the timer's default interval and polls flagHumanizada, so the
        /// modal help form opens from the UI thread rather than from the send thread.
        /// </summary>
        private void timerHumanizada_Tick(object sender, EventArgs e)
        {
            if (flagHumanizada && !OcultarRejeicao)
            {
                flagHumanizada = false;
                ExibirMensagemHumanizada(mCStatAtual, mXMotivoAtual);
            }
        }

        #endregion

        #region GambiarraMP1000

        /// <summary>
        /// For each payment whose Tag form is flagged PDV_POS, copies the supplier CNPJ of the card
        /// with the same brand name. Any exception, including a missing match or a null Tag, is
        /// logged and the order is returned as it stands.
        /// </summary>
        private Mireria.DataManager.Modelo.Pedido ComplementarInformacoesPedido(Mireria.DataManager.Modelo.Pedido mPedido)
        {
            try
            {
                List<Mireria.DataManager.Modelo.Cartao> cartoes = GetControleCartao().BuscarTodos();
                foreach (var mPag in mPedido.Pagamentos)
                {
                    if (((Mireria.DataManager.Modelo.FormaPagamento)mPag.Tag).PDV_POS)
                    {
                        mPag.CNPJRedeAutorizadoraCartao = cartoes.Where(f => f.Bandeira == mPag.NomeCartao).FirstOrDefault().CnpjFornecedor;
                    }
                }
            }
            catch (Exception ex)
            {
                Util.Log.Main(ex, ex.Message);
            }
            return mPedido;
        }
        #endregion
        /// <summary>
        /// Closes with OK from any thread: it re-enters through Invoke, restores focus and sets
        /// buttonClose so FormClosing allows the close.
        /// </summary>
        private void FecharFormulario()
        {
            if (InvokeRequired)
            {
                Invoke(new MethodInvoker(FecharFormulario));
                return;
            }
            GetFormFocus();
            buttonClose = true;
            DialogResult = DialogResult.OK;
            Close();
        }

        /// <summary>
        /// Invoke blocks the calling thread until the action finishes, which lets callers read
        /// values that a dialog set inside the lambda.
        /// </summary>
        private void NaThreadUI(MethodInvoker acao)
        {
            if (InvokeRequired)
                Invoke(acao);
            else
                acao();
        }

        /// <summary>
        /// Used with BeginInvoke to run ImprimirAsyncTask off the calling thread.
        /// </summary>
        public delegate void AsyncMethodCaller(bool naoImprimirDanfe);

        /// <summary>
        /// Shows the printing status, then prints through the APIDLLv2 Printer when configured, or
        /// through ImprimirDLL otherwise. In APIDLLv2 mode a skipped DANFE means nothing is
        /// printed.
        /// </summary>
        private void ImprimirAsyncTask(bool naoImprimirDanfe)
        {
            NaThreadUI(() => lbDecorrido.Text = "NFC-e foi emitida, imprimindo...");
            if (MireriaConfig.PMTipoImpressao == Mireria.Configuracao.Enuns.TipoImpressao.APIDLLv2)
            {
                if (Pedido.Cliente == null)
                    Pedido.Cliente = GetControleCliente().BuscarById(Pedido.ClienteID);

                if (!naoImprimirDanfe)
                {
                    prt = new Printer(Pedido, empresa, false);
                    prt.Imprimir();
                }
            }
            else
            {
                ImprimirDLL(naoImprimirDanfe);
            }
        }

        /// <summary>
        /// Removes every non-digit, so "12.34-5/6" becomes "123456". A null value makes
        /// Regex.Replace throw, and the catch returns it unchanged.
        /// </summary>
        public static string TratarValores(string strValor)
        {
            try
            {
                string valorConvertido = Regex.Replace(strValor, "[^\\d]", "");
                return valorConvertido;
            }
            catch
            {
                return strValor;
            }
        }
    }
}
