/*
 * Runs a card payment transaction through the native PW_ interop calls and shows its progress in a
 * borderless window. On load the form starts a 1500 ms timer, and the first tick runs Iteracao on
 * the UI thread. Iteracao calls ExecutarTransacao, which loops on PW_iExecTransac and routes each
 * return code to pending confirmation, PIN-pad event polling (LoopPP) or data capture
 * (ShowCorrespondingWindow). ShowCorrespondingWindow opens input, menu, message or QR dialogs and
 * feeds the answers back with PW_iAddParam. Iteracao then reads the result message, which also
 * fills the shared Transacao through GetTransactionResult, confirms with PWCNF_CNF_AUTO and
 * reveals the OK button, which closes the form.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.Threading;
using System.Linq;
using Mireria.TEF.TEFs.Paygoweb.CustomClasses;
using System.Text;
using static Mireria.Api.TEF.TEFs.Paygoweb.Enums;
using Mireria.TEF.Util;
using Mireria.Api.TEF.Modelo;
using Mireria.Api.TEF.Interface;

namespace Mireria.Api.TEF.TEFs.Paygoweb.Visao
{
    public class FrmPaygoweb : Form, IFormOperacao
    {
        /// <summary>
        /// The amount is formatted with the current culture's currency format, so under a pt-BR
        /// culture 12.5 shows as "R$ 12,50". A zero amount is shown as "Adm" and the "Total a
        /// Pagar" caption is cleared.
        /// </summary>
        public FrmPaygoweb(Transacao transacao)
        {
            InitializeComponent();

            _transacao = transacao;

            txtValor.Text = _transacao.Valor.ToString("C");
            if (_transacao.Valor == 0)
            {
                txtValor.Text = "Adm";
                lbTotalPagar.Text = "";
            }
        }
        /// <summary>
        /// These are substrings searched for in the result message by GetTransactionResult.
        /// Approval needs APROV or AUTORIZ and no NAO anywhere in the text.
        /// </summary>
        private const string RET_TRANSACAO_AUTORIZADA = "AUTORIZ";
        private const string RET_TRANSACAO_APROVADA = "APROV";
        private const string RET_NAO = "NAO";

        /// <summary>
        /// Filled in by GetTransactionResult as results are read, and handed back to the caller
        /// through the Transacao property once the form closes.
        /// </summary>
        private Transacao _transacao;
        private BackgroundWorker bgwInteracao;
        private Panel panel1;
        private Label lbResponse;
        private System.Windows.Forms.Timer tmIteracao;
        private Button btnOk;
        internal Label lbTotalPagar;
        private Label txtValor;
        private Label lbAtalhos;
        private IContainer components = null;

        public Transacao Transacao
        {
            get
            {
                return _transacao;
            }

            internal set
            {
                _transacao = value;
            }
        }

        public void DefinirLayout()
        {
        }

        /// <summary>
        /// The transaction does not start here. It starts on the timer's first tick, 1500 ms later,
        /// on the UI thread once the message loop is running, so the window is already on screen.
        /// </summary>
        public void IniciarThread()
        {
            bgwInteracao.RunWorkerAsync();
            tmIteracao.Start();
        }

        private void FrmPaygoweb_Load(object sender, System.EventArgs e)
        {
            DefinirLayout();
            IniciarThread();
        }

        private void bgwInteracao_DoWork(object sender, DoWorkEventArgs e)
        {

        }


        /// <summary>
        /// Runs on the UI thread and blocks it until the transaction ends, so screen changes appear
        /// only through the explicit Update calls in UpdateResponse and LoopPP.
        /// </summary>
        public void Iteracao()
        {
            UpdateResponse("Processando...");


            //Perform transaction
            int result = ExecutarTransacao();
            string response;

            //Verify result
            PW_Parameter msgResult;
            // A cancelled transaction reports its text under the general rejection code, and any
            // other outcome under the result message code. Both lookups call GetTransactionResult,
            // which also copies the results into _transacao.
            if (result == (int)E_PWRET.PWRET_CANCEL)
                msgResult = GetTransactionResult().Find(item => item.parameterCode == (ushort)E_PWINFO.PWINFO_GENERALREJMSG);
            else
                msgResult = GetTransactionResult().Find(item => item.parameterCode == (ushort)E_PWINFO.PWINFO_RESULTMSG);

            // Both paths show the OK button and confirm with PWCNF_CNF_AUTO.
            if (msgResult != null)
            {
                // The chosen message is shown as-is, for example an approval or a decline text.
                response = msgResult.parameterValue;
                UpdateResponse(response);

                //Perform a simple confirmation to finaly the process
                this.ConfirmarTransacao(E_PWCNF.PWCNF_CNF_AUTO);

                ShowHideButton(true);
            }
            else
            {
                // Reached when PW_iGetResult gave no message for the chosen code, so a fixed text
                // is shown instead.
                UpdateResponse("TRANSACAO FINALIZADA");
                
                //Perform a simple confirmation to finaly the process
                this.ConfirmarTransacao(E_PWCNF.PWCNF_CNF_AUTO);

                ShowHideButton(true);
            }
        }

        /// <summary>
        /// Update forces an immediate repaint. Without it, the label change would not show while
        /// the UI thread is still busy in the blocking transaction loop.
        /// </summary>
        private void UpdateResponse(string msg)
        {
            lbResponse.Text = msg;
            this.Update();
        }

        /// <summary>
        /// Focusing the button lets Enter press OK straight away.
        /// </summary>
        private void ShowHideButton(bool flag)
        {
            btnOk.Visible = flag;
            btnOk.Focus();
        }

        /// <summary>
        /// Calls PW_iExecTransac repeatedly until a return code ends the loop: OK, a confirmed
        /// pending transaction, a failed data capture, or any code not listed in the switch. The QR
        /// window is created once and passed by ref to ShowCorrespondingWindow, so successive QR
        /// requests update the same window. It is stopped before every return except the
        /// pending-confirmation path.
        /// </summary>
        public int ExecutarTransacao()
        {
            int retorno = 0;
            FrmDisplayQRcode frmQrCode = new FrmDisplayQRcode();
            PW_GetData[] dadosPinPad;
            Int16 quantidadeItens;

            while (true)
            {
                // A fresh 10-entry array and count are prepared on each pass. The count is passed
                // by ref, so the library can change it, and it has to be reset before the next
                // call.
                dadosPinPad = new PW_GetData[10];
                quantidadeItens = 10;
                retorno = Interop.PW_iExecTransac(dadosPinPad, ref quantidadeItens);

                PendencyWrite(E_PWCNF.PWCNF_REV_PWR_AUT);

                DebugUtils.Print($"PW_iExecTransac={retorno.ToString()}");

                switch (retorno)
                {
                    // A pending transaction from an earlier run is confirmed with
                    // PWCNF_REV_MANU_AUT. On success the loop ends with PW_iPPAbort's return code.
                    // On failure the loop calls PW_iExecTransac again.
                    case (int)E_PWRET.PWRET_NOCNFTRANSACTION:
                        retorno = ConfirmarTransacaoPendente();
                        if (retorno == (int)E_PWRET.PWRET_OK)
                        {
                            return Interop.PW_iPPAbort();
                        }
                        break;
                    // Polls PIN-pad events until they stop. The loop then continues whatever
                    // LoopPP returned, because retorno is reassigned by the next PW_iExecTransac
                    // call.
                    case (int)E_PWRET.PWRET_DISPLAY:
                        retorno = LoopPP();

                        break;

                    //Callback retrieved from loop PinPad's event
                    case (int)E_PWRET.PWRET_NOTHING:
                        break;

                    //Normal transaction
                    case (int)E_PWRET.PWRET_OK:
                        //Stop QR code thread
                        frmQrCode.Stop();
                        return retorno;

                    // The library needs more data. On OK the loop resubmits with PW_iExecTransac.
                    // Any other code, including a user cancel, stops the QR window and ends the
                    // transaction with that code.
                    case (int)E_PWRET.PWRET_MOREDATA:
                        retorno = this.ShowCorrespondingWindow(dadosPinPad, ref frmQrCode);
                        if (retorno != (int)E_PWRET.PWRET_OK)
                        {
                            if ((short)retorno == (int)E_PWRET.PWRET_CANCEL)
                            {
                                this.PendencyWrite(E_PWCNF.PWCNF_REV_ABORT);
                            }
                            //Stop QR code thread
                            frmQrCode.Stop();
                            return retorno;
                        }
                        break;

                    //Callback normal result to retrieve information
                    default:
                        //Stop QR code thread
                        frmQrCode.Stop();
                        return retorno;
                }
            }
        }
        /// <summary>
        /// Queries every E_PWINFO value with PW_iGetResult. Each one that returns OK becomes a
        /// PW_Parameter, and selected codes are copied into _transacao. TransacaoAprovada is only
        /// ever set to true here, never back to false. Receipts are split on CRLF into one list
        /// entry per line.
        /// </summary>
        private List<PW_Parameter> GetTransactionResult()
        {
            // Retrieve all results (Just to see!)
            // Normaly in pos integration, you should take only what you want
            List<PW_Parameter> castedResult = new List<PW_Parameter>();

            foreach (var item in Enum.GetValues(typeof(E_PWINFO)).Cast<E_PWINFO>())
            {
                StringBuilder output = new StringBuilder(10000);
                int _returnCode = Interop.PW_iGetResult((Int16)item, output, 10001);
                if (_returnCode == (int)E_PWRET.PWRET_OK)
                {
                    castedResult.Add(new PW_Parameter(item.ToString(), (ushort)item, output.ToString()));

                    Console.WriteLine(output.ToString().Split(new[] { "\r\n" }, StringSplitOptions.None).ToList());

                    if (item == E_PWINFO.PWINFO_RCPTCHOLDER)
                    {
                        _transacao.ViaCliente = output.ToString().Split(new[] { "\r\n" }, StringSplitOptions.None).ToList();
                    }

                    if (item == E_PWINFO.PWINFO_RCPTMERCH)
                    {
                        _transacao.ViaEstabelecimento = output.ToString().Split(new[] { "\r\n" }, StringSplitOptions.None).ToList();
                    }

                    // The full receipt also fills ViaEstabelecimento. Whichever of RCPTMERCH and
                    // RCPTFULL is read later in the enum's value order is the one kept.
                    if (item == E_PWINFO.PWINFO_RCPTFULL)
                    {
                        _transacao.ViaEstabelecimento = output.ToString().Split(new[] { "\r\n" }, StringSplitOptions.None).ToList();
                    }

                    if (item == E_PWINFO.PWINFO_AUTLOCREF)
                    {
                        _transacao.NSU = output.ToString();
                    }

                    if (item == E_PWINFO.PWINFO_AUTHCODE)
                    {
                        _transacao.CodigoAutorizacao = output.ToString();
                    }

                    if (item == E_PWINFO.PWINFO_CARDTYPE)
                    {
                        // TrimStart and TrimEnd with an empty char array trim white space, so "1 "
                        // becomes "1". A code other than 1, 2 or 4 leaves Tipo unchanged.
                        string tipo = output.ToString().TrimStart(new char[] { }).TrimEnd(new char[] { });
                        if (tipo == "1") // CRÉDITO
                        {
                            _transacao.Tipo = Api.TEF.TEFs.SITEF.Tabelas.TransacaoTipo.CARTAO_CREDITO;
                        }
                        if (tipo == "2") // DÉBITO
                        {
                            _transacao.Tipo = Api.TEF.TEFs.SITEF.Tabelas.TransacaoTipo.CARTAO_DEBITO;
                        }
                        if (tipo == "4") // PRIVATE LABEL
                        {
                            _transacao.Tipo = Api.TEF.TEFs.SITEF.Tabelas.TransacaoTipo.VOUCHER;
                        }
                    }

                    if (item == E_PWINFO.PWINFO_CARDNAME)
                    {
                        _transacao.Bandeira = output.ToString().TrimStart(new char[] { }).TrimEnd(new char[] { });
                        // The trimmed name must match exactly, so "VISA ELECTRO" becomes "VISA
                        // ELECTRON" and "MASTERCARD D" becomes "MAESTRO". Every other name is kept
                        // as returned.
                        if (_transacao.Bandeira == "VISA ELECTRO")
                        {
                            _transacao.Bandeira = "VISA ELECTRON";
                        }
                        if (_transacao.Bandeira == "MASTERCARD D")
                        {
                            _transacao.Bandeira = "MAESTRO";
                        }
                    }

                    if (item == E_PWINFO.PWINFO_INSTALLMENTS)
                    {
                        _transacao.QuantidadeParcelas = output.ToString();
                    }

                    if (item == E_PWINFO.PWINFO_CARDEXPDATE)
                    {
                        _transacao.ValidadeCartao = output.ToString();
                    }

                    if (item == E_PWINFO.PWINFO_CHOLDERNAME)
                    {
                        _transacao.NomeImpresso = output.ToString();
                    }

                    if (item == E_PWINFO.PWINFO_DEFAULTCARDPARCPAN)
                    {
                        _transacao.PrimeirosSeisDigitos = output.ToString();
                    }

                    if (item == E_PWINFO.PWINFO_RESULTMSG)
                    {
                        string resultado = output.ToString();
                        // "TRANSACAO APROVADA" sets the flag through APROV, and "AUTORIZADA"
                        // through AUTORIZ. "TRANSACAO NAO AUTORIZADA" also contains NAO, so the
                        // flag stays as it was.
                        if (resultado.Contains(RET_TRANSACAO_APROVADA) || resultado.Contains(RET_TRANSACAO_AUTORIZADA))
                        {
                            if (!resultado.Contains(RET_NAO))
                            {
                                _transacao.TransacaoAprovada = true;
                            }
                        }
                    }
                    DebugUtils.Print($"PW_iGetResult ({item.ToString()})={output.ToString()}");
                }
            }
            return castedResult;
        }
        private int PendencyWrite(E_PWCNF transactionStatus)
        {
           return 0;
        }

        /// <summary>
        /// Reads five identifiers of the current transaction into fixed-size buffers (capacities
        /// 20, 50, 50, 9 and 20, each passed as the size). It then passes them with the given
        /// status to PaygowebApi.Confirmar and returns that call's code. The PW_iGetResult return
        /// codes are ignored, so a read that writes nothing yields an empty string argument.
        /// </summary>
        private int ConfirmarTransacao(E_PWCNF cnf)
        {
            StringBuilder refNum = new StringBuilder(20);
            Interop.PW_iGetResult((ushort)E_PWINFO.PWINFO_REQNUM, refNum, 20);
            string strRefNum = refNum.ToString();

            StringBuilder authCode = new StringBuilder(50);
            Interop.PW_iGetResult((ushort)E_PWINFO.PWINFO_AUTLOCREF, authCode, 50);
            string strAutoCode = authCode.ToString();

            StringBuilder postingCode = new StringBuilder(50);
            Interop.PW_iGetResult((ushort)E_PWINFO.PWINFO_AUTEXTREF, postingCode, 50);
            string strPostingCode = postingCode.ToString();

            StringBuilder routerAuth = new StringBuilder(9);
            Interop.PW_iGetResult((ushort)E_PWINFO.PWINFO_VIRTMERCH, routerAuth, 9);
            string strRouterAuth = routerAuth.ToString();

            StringBuilder routerRef = new StringBuilder(20);
            Interop.PW_iGetResult((ushort)E_PWINFO.PWINFO_AUTHSYST, routerRef, 20);
            string strRouterRef = routerRef.ToString();

            //C# FEATURES
            PaygowebApi pwApi = new PaygowebApi(null);
            return pwApi.Confirmar(cnf, strRefNum, strAutoCode, strPostingCode, strRouterAuth, strRouterRef);
        }

        /// <summary>
        /// Same pattern as ConfirmarTransacao, but it reads the PND variants that describe the
        /// pending transaction. It always confirms with PWCNF_REV_MANU_AUT.
        /// </summary>
        private int ConfirmarTransacaoPendente()
        {
            StringBuilder refNum = new StringBuilder(20);
            Interop.PW_iGetResult((ushort)E_PWINFO.PWINFO_PNDREQNUM, refNum, 20);
            string strRefNum = refNum.ToString();

            StringBuilder authCode = new StringBuilder(50);
            Interop.PW_iGetResult((ushort)E_PWINFO.PWINFO_PNDAUTLOCREF, authCode, 50);
            string strAutoCode = authCode.ToString();

            StringBuilder postingCode = new StringBuilder(50);
            Interop.PW_iGetResult((ushort)E_PWINFO.PWINFO_PNDAUTEXTREF, postingCode, 50);
            string strPostingCode = postingCode.ToString();

            StringBuilder routerAuth = new StringBuilder(9);
            Interop.PW_iGetResult((ushort)E_PWINFO.PWINFO_PNDVIRTMERCH, routerAuth, 9);
            string strRouterAuth = routerAuth.ToString();

            StringBuilder routerRef = new StringBuilder(20);
            Interop.PW_iGetResult((ushort)E_PWINFO.PWINFO_PNDAUTHSYST, routerRef, 20);
            string strRouterRef = routerRef.ToString();

            //C# FEATURES
            PaygowebApi pwApi = new PaygowebApi(null);
            return pwApi.Confirmar(E_PWCNF.PWCNF_REV_MANU_AUT, strRefNum, strAutoCode, strPostingCode, strRouterAuth, strRouterRef);
        }

        /// <summary>
        /// Polls PW_iPPEventLoop every 200 ms while it returns NOTHING or DISPLAY, copying display
        /// text into lbResponse. The first DISPLAY sets frmFlag, which enables the abort check. An
        /// abort calls PW_iPPAbort and returns PWRET_CANCEL. Otherwise the first code that is
        /// neither NOTHING nor DISPLAY is returned.
        /// </summary>
        private int LoopPP()
        {
            int retorno;
            bool frmFlag = false;

            //Displaying form to show possible icon information
            FrmDisplayMessage frmDisplay = new FrmDisplayMessage();
            do
            {
                // A new 1000-character buffer is made on each pass, and its capacity is passed as
                // the buffer size.
                StringBuilder eventOcurred = new StringBuilder(1000);
                retorno = Interop.PW_iPPEventLoop(eventOcurred, (uint)eventOcurred.Capacity);

                //Display message on system's window
                if (retorno == (short)E_PWRET.PWRET_DISPLAY)
                {
                    if (!frmFlag)
                    {
                        frmFlag = true;
                    }
                    lbResponse.Text = eventOcurred.ToString();
                    this.Update();
                }

                if (frmFlag)
                {
                    if (frmDisplay.isAborted())
                    {
                        Interop.PW_iPPAbort();
                        retorno = (int)E_PWRET.PWRET_CANCEL;
                        break;
                    }
                }

                // Sleeps on the UI thread, which is why the label update above is followed by an
                // explicit Update.
                Thread.Sleep(200);
            }
            while ((short)retorno == (short)E_PWRET.PWRET_NOTHING || (short)retorno == (short)E_PWRET.PWRET_DISPLAY);

            if (frmFlag)
                frmDisplay.Stop();

            // Resets the label so the last PIN-pad text does not stay on screen after polling
            // ends.
            lbResponse.Text = "Processando...";
            this.Update();

            DebugUtils.Print($"PW_iPPEventLoop={retorno.ToString()}");
            return retorno;
        }
        /// <summary>
        /// Each handled data type returns from inside the switch, so the first entry with a
        /// recognised type decides the result. Entries with other types only advance i, which is
        /// the entry's index passed to the PW_iPP calls. For example, with [unknown type,
        /// PWDAT_PPGETPIN] i becomes 1 and PW_iPPGetPIN(1) is called. With no recognised entry the
        /// last retorno, 0, is returned.
        /// </summary>
        private int ShowCorrespondingWindow(PW_GetData[] expectedData, ref FrmDisplayQRcode fdqr)
        {
            int retorno = 0;
            UInt16 i = 0;

            //Loop that retrieves all requests description 
            foreach (var item in expectedData)
            {
                //C# Features - Displays a message to user, right before ask him to enter any piece of data 
                if (item.szMsgPrevia.Length > 0)
                {
                    FrmDisplayMessage frm = new FrmDisplayMessage();
                    frm.ShowDialog(item.szMsgPrevia, 3000);
                    frm.Dispose();
                }

                retorno = 0;
                switch (item.bTipoDeDado)
                {
                    // An unused entry returns 0 at once, which also ends the scan.
                    case (byte)PWDAT_TYPE.PW_NOT_USED:
                        DebugUtils.Print($"ERRO!!! Item com valor zerado.");
                        return retorno;
                    case (byte)PWDAT_TYPE.PWDAT_BARCODE_STRING:
                        retorno = this.GetTypedDataFromUser(item);
                        return retorno;

                    case (byte)PWDAT_TYPE.PWDAT_MENU:
                        retorno = this.GetMenuFromUser(item);
                        return retorno;

                    case (byte)PWDAT_TYPE.PWDAT_USERAUTH_STRING:
                    case (byte)PWDAT_TYPE.PWDAT_USERAUTH_CONFIG:
                        retorno = this.GetTypedDataFromUser(item);
                        return retorno;

                    //Get card from PIN-Pad
                    case (byte)PWDAT_TYPE.PWDAT_CARDFULLPAN:
                        // When the card entry type is 1, the card number is typed instead of read.
                        // The copy's identifier is switched to PWINFO_SERVERREPONSE, so the typed
                        // value is added under that code. Otherwise the PIN-pad reads the card at
                        // index i, and LoopPP waits for it only if that call returned 0.
                        if (item.ulTipoEntradaCartao == 1)
                        {
                            var newItem = item;
                            newItem.wIdentificador = (ushort)E_PWINFO.PWINFO_SERVERREPONSE; //Treating PIN-Pad as a simple input
                            retorno = this.GetTypedDataFromUser(newItem);
                        }
                        else
                        {
                            retorno = Interop.PW_iPPGetCard(i);
                            DebugUtils.Print($"PW_iPPGetCard={retorno.ToString()}");
                            if (retorno == 0)
                                retorno = LoopPP();
                        }

                        return retorno;

                    case (byte)PWDAT_TYPE.PWDAT_PPCOMP_STRING:

                        // Each PIN-pad command below follows the same pattern: start the command
                        // for index i, and only if it returns 0 poll its events with LoopPP until
                        // it finishes. A non-zero start code is returned directly.
                        retorno = Interop.PW_iPPGoOnChip(i);
                        DebugUtils.Print($"PW_iPPGoOnChip={retorno.ToString()}");
                        if (retorno == 0)
                            retorno = LoopPP();
                        return retorno;

                    case (byte)PWDAT_TYPE.PWDAT_PPFINISHCHIP_STRING:
                        retorno = Interop.PW_iPPFinishChip(i);
                        DebugUtils.Print($"PW_iPPFinishChip={retorno.ToString()}");
                        if (retorno == 0)
                            retorno = LoopPP();
                        return retorno;

                    case (byte)PWDAT_TYPE.PWDAT_PPCONF_CODE:
                        retorno = Interop.PW_iPPConfirmData(i);
                        DebugUtils.Print($"PW_iPPConfirmData={retorno.ToString()}");
                        if (retorno == 0)
                            retorno = LoopPP();
                        return retorno;

                    case (byte)PWDAT_TYPE.PWDAT_PPENTRY_STRING:
                        retorno = Interop.PW_iPPPositiveConfirmation(i);
                        DebugUtils.Print($"PW_iPPPositiveConfirmation={retorno.ToString()}");
                        if (retorno == 0)
                            retorno = LoopPP();
                        return retorno;

                    case (byte)PWDAT_TYPE.PWDAT_PPGENCOMMAND:
                        retorno = Interop.PW_iPPGenericCMD(i);
                        DebugUtils.Print($"PW_iPPGenericCMD={retorno.ToString()}");
                        if (retorno == 0)
                            retorno = LoopPP();
                        return retorno;

                    case (byte)PWDAT_TYPE.PWDAT_PPGETPIN:
                        retorno = Interop.PW_iPPGetPIN(i);
                        DebugUtils.Print($"PW_iPPGetPIN={retorno.ToString()}");
                        if (retorno == 0)
                            retorno = LoopPP();
                        return retorno;

                    case (byte)PWDAT_TYPE.PWDAT_PPGETDATA:
                        retorno = Interop.PW_iPPGetData(i);
                        DebugUtils.Print($"PW_iPPGetData={retorno.ToString()}");
                        if (retorno == 0)
                            retorno = LoopPP();
                        return retorno;

                    case (byte)PWDAT_TYPE.PWDAT_PPREMCRD_STRING:

                        retorno = Interop.PW_iPPRemoveCard();
                        DebugUtils.Print($"PW_iPPRemoveCard={retorno.ToString()}");
                        if (retorno == 0)
                            retorno = LoopPP();
                        return retorno;

                    case (byte)PWDAT_TYPE.PWDAT_PROC_MSG:

                        // Shows the processing text for one second and then checks for an abort.
                        // On abort it returns PWRET_CANCEL. Otherwise an empty parameter
                        // acknowledges the message and PWRET_OK is returned, whatever PW_iAddParam
                        // reported.
                        FrmDisplayMessage frmDisplayMessage = new FrmDisplayMessage();
                        frmDisplayMessage.ShowDialog();
                        frmDisplayMessage.ChangeText(item.szPrompt);
                        Thread.Sleep(1000); //Just to give time to user read the message
                        if (frmDisplayMessage.isAborted())
                        {
                            Interop.PW_iPPAbort();
                            retorno = (int)E_PWRET.PWRET_CANCEL;
                        }
                        frmDisplayMessage.Stop();
                        if (retorno != (int)E_PWRET.PWRET_OK)
                            return retorno;

                        retorno = Interop.PW_iAddParam(item.wIdentificador, ""); //Do not match api documentation but just match samples in pdf reference
                        return (int)E_PWRET.PWRET_OK;
                    //Loop just qrcode
                    case (byte)PWDAT_TYPE.PWDAT_QR_STRING:


                        // Reads the QR code text into a 5001-character buffer, and a failed read
                        // cancels the transaction. The shared QR window is started and updated,
                        // and it stays open across later PW_iExecTransac passes until
                        // ExecutarTransacao stops it. An empty parameter acknowledges the request,
                        // and PWRET_OK lets the loop continue.
                        StringBuilder qrcode = new StringBuilder(5000 + 1);

                        //5001
                        if (Interop.PW_iGetResult((ushort)E_PWINFO.PWINFO_DSPQRCODE, qrcode, 5000 + 1) != (int)E_PWRET.PWRET_OK)
                            return (int)E_PWRET.PWRET_CANCEL;

                        fdqr.Start();
                        fdqr.ChangeText(item.szPrompt, qrcode.ToString());

                        if (fdqr.isAborted())
                        {
                            Interop.PW_iPPAbort();
                            fdqr.Stop();
                            return (int)E_PWRET.PWRET_CANCEL;
                        }

                        retorno = Interop.PW_iAddParam(item.wIdentificador, "");

                        // Just wait loop goOnChip from PinPad
                        return (int)E_PWRET.PWRET_OK;
                }
                i++;
            }
            return retorno;
        }

        /// <summary>
        /// The modal dialog returns the cancel flag and the typed text by ref. On cancel,
        /// PWRET_CANCEL is returned and nothing is added. Otherwise the code from PW_iAddParam is
        /// returned.
        /// </summary>
        private int GetTypedDataFromUser(PW_GetData expectedData)
        {
            bool cancelFlag = false;
            string typedData = String.Empty;
            int retorno;

            FrmTypedData frmTypedData = new FrmTypedData(expectedData);
            frmTypedData.ShowDialog(ref cancelFlag, ref typedData);
            frmTypedData.Dispose();
            if (cancelFlag)
                return (int)E_PWRET.PWRET_CANCEL;
            retorno = Interop.PW_iAddParam(expectedData.wIdentificador, typedData);
            DebugUtils.Print($"PW_iAddParam({((E_PWINFO)expectedData.wIdentificador).ToString()},{typedData})={retorno.ToString()}");
            return retorno;
        }

        /// <summary>
        /// A menu with exactly one option and bItemInicial 0 is answered without a dialog. For
        /// example, when bNumOpcoesMenu is 1, vszValorMenu[0].szValorMenu is sent. Any other menu
        /// opens FrmMenu, where cancelling returns PWRET_CANCEL.
        /// </summary>
        private int GetMenuFromUser(PW_GetData expectedData)
        {
            bool cancelFlag = false;
            string typedData = String.Empty;
            int retorno;

            if (expectedData.bNumOpcoesMenu == 1 && expectedData.bItemInicial == 0)
            {
                //Handling very single menu
                typedData = expectedData.vszValorMenu[0].szValorMenu;
            }
            else
            {
                FrmMenu frmMenu = new FrmMenu(expectedData);
                frmMenu.ShowDialog(ref cancelFlag, ref typedData);
                frmMenu.Dispose();
                if (cancelFlag)
                    return (int)E_PWRET.PWRET_CANCEL;
            }
            retorno = Interop.PW_iAddParam(expectedData.wIdentificador, typedData);
            DebugUtils.Print($"PW_iAddParam({((E_PWINFO)expectedData.wIdentificador).ToString()},{typedData})={retorno.ToString()}");
            return retorno;
        }

        /// <summary>
        /// The timer is stopped before the transaction runs. The modal dialogs opened during the
        /// transaction run their own message loop, and a running timer would fire there and start a
        /// second transaction.
        /// </summary>
        private void tmIteracao_Tick(object sender, EventArgs e)
        {
            tmIteracao.Stop();
            this.Iteracao();
        }

        /// <summary>
        /// Sets DialogResult.OK for the caller of ShowDialog, which can then read the filled
        /// Transacao.
        /// </summary>
        private void btnOk_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.OK;
            Close();
        }

        /// <summary>
        /// The timer belongs to components, so it is disposed here along with the form.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout: a white panel holding the amount, the status label and the hidden OK
        /// button. The timer is given a 1500 ms interval and is registered in components. The Load
        /// handler is attached here, and that handler starts the transaction.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new Container();
            this.bgwInteracao = new BackgroundWorker();
            this.panel1 = new Panel();
            this.btnOk = new Button();
            this.lbResponse = new Label();
            this.tmIteracao = new System.Windows.Forms.Timer(this.components);
            this.txtValor = new Label();
            this.lbTotalPagar = new Label();
            this.lbAtalhos = new Label();
            this.panel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // bgwInteracao
            // 
            this.bgwInteracao.DoWork += new DoWorkEventHandler(this.bgwInteracao_DoWork);
            // 
            // panel1
            // 
            this.panel1.BackColor = Color.White;
            this.panel1.BorderStyle = BorderStyle.FixedSingle;
            this.panel1.Controls.Add(this.lbAtalhos);
            this.panel1.Controls.Add(this.lbTotalPagar);
            this.panel1.Controls.Add(this.txtValor);
            this.panel1.Controls.Add(this.btnOk);
            this.panel1.Controls.Add(this.lbResponse);
            this.panel1.Dock = DockStyle.Fill;
            this.panel1.Location = new Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new Size(541, 329);
            this.panel1.TabIndex = 0;
            // 
            // btnOk
            // 
            this.btnOk.BackColor = Color.SeaGreen;
            this.btnOk.FlatStyle = FlatStyle.Flat;
            this.btnOk.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.btnOk.ForeColor = Color.White;
            this.btnOk.Location = new Point(396, 279);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new Size(135, 37);
            this.btnOk.TabIndex = 1;
            this.btnOk.Text = "OK";
            this.btnOk.UseVisualStyleBackColor = false;
            this.btnOk.Visible = false;
            this.btnOk.Click += new EventHandler(this.btnOk_Click);
            // 
            // lbResponse
            // 
            this.lbResponse.Font = new Font("Tahoma", 21.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.lbResponse.Location = new Point(11, 108);
            this.lbResponse.Name = "lbResponse";
            this.lbResponse.Size = new Size(517, 132);
            this.lbResponse.TabIndex = 0;
            this.lbResponse.Text = "Aguarde...";
            this.lbResponse.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // tmIteracao
            // 
            this.tmIteracao.Interval = 1500;
            this.tmIteracao.Tick += new EventHandler(this.tmIteracao_Tick);
            // 
            // txtValor
            // 
            this.txtValor.BackColor = Color.Silver;
            this.txtValor.BorderStyle = BorderStyle.FixedSingle;
            this.txtValor.Font = new Font("Tahoma", 20.25F, FontStyle.Bold);
            this.txtValor.Location = new Point(14, 31);
            this.txtValor.Name = "txtValor";
            this.txtValor.Size = new Size(517, 38);
            this.txtValor.TabIndex = 2;
            this.txtValor.TextAlign = ContentAlignment.TopRight;
            // 
            // lbTotalPagar
            // 
            this.lbTotalPagar.AutoSize = true;
            this.lbTotalPagar.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.lbTotalPagar.Location = new Point(11, 8);
            this.lbTotalPagar.Name = "lbTotalPagar";
            this.lbTotalPagar.Size = new Size(94, 16);
            this.lbTotalPagar.TabIndex = 123;
            this.lbTotalPagar.Text = "Total a Pagar";
            this.lbTotalPagar.TextAlign = ContentAlignment.BottomLeft;
            // 
            // lbAtalhos
            // 
            this.lbAtalhos.AutoSize = true;
            this.lbAtalhos.Font = new Font("Tahoma", 9.75F, FontStyle.Bold);
            this.lbAtalhos.ForeColor = Color.FromArgb(70, 130, 184);
            this.lbAtalhos.Location = new Point(257, 8);
            this.lbAtalhos.Name = "lbAtalhos";
            this.lbAtalhos.Size = new Size(274, 16);
            this.lbAtalhos.TabIndex = 124;
            this.lbAtalhos.Text = "Esc - Voltar/Cancelar | Enter - Confirmar";
            // 
            // FrmPaygoweb
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(541, 329);
            this.Controls.Add(this.panel1);
            this.Font = new Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            this.FormBorderStyle = FormBorderStyle.None;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FrmPaygoweb";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "FrmPaygoweb";
            this.Load += new EventHandler(this.FrmPaygoweb_Load);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.ResumeLayout(false);
        }
    }
}
