/*
 * Exposes a COM-visible telephone-line component that wraps one shared IcBox device. Callers set
 * the serial port and an optional outside-line prefix, then dial, check the connection, or start a
 * background thread that polls the device for caller-ID events. The device object and the port are
 * static, so every API instance shares one connection, while each instance has its own events.
 * GetInstancia creates and opens the device on first use and is called before each operation.
 * Failures are reported through StatusRetorno as a dictionary with codigo and descricao keys
 * instead of being thrown.
 */
using Microsoft.VisualBasic;
using System.Collections;
using System.Collections.Generic;
using System;
using System.Runtime.InteropServices;
using System.Threading;
using Microsoft.VisualBasic.CompilerServices;

namespace BinaForAccess
{
    /// <summary>
    /// Dispatch interface that COM clients bind to late; the DispId values fix each member's
    /// dispatch number.
    /// </summary>
    [Guid("c4ce5a96-e920-4b4c-bc5d-8022cc066af1")]
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IBina
    {
        [DispId(1)]
        String Porta { get; set; }
        [DispId(2)]
        String DigitoLinhaExterna { get; set; }
        [DispId(3)]
        Boolean MonitoramentoIniciado { get; }

        [DispId(19)]
        void Desconectar();

        [DispId(20)]
        void Discar(String Numero);
        [DispId(21)]
        void IniciarMonitoramento();
        [DispId(22)]
        void FinalizarMonitoramento();
        [DispId(23)]
        bool ChecarConexao();
    }


    /// <summary>
    /// Event source interface; through ComSourceInterfaces on API, COM clients receive the API
    /// events whose names match these methods.
    /// </summary>
    [ComVisible(true)]
    [Guid("8ce6b18d-1b5f-46e4-b5fd-c08ef1e97474")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IBinaEvents
    {
        [DispId(1)]
        [ComVisible(true)]
        void LigacaoRecebida(IDictionary retorno);

        [DispId(2)]
        [ComVisible(true)]
        void StatusRetorno(IDictionary retorno);

        [DispId(3)]
        [ComVisible(true)]
        void LogBufferIdetificadorChamadas(string Buffer);
        
    }


    /// <summary>
    /// ClassInterfaceType.None means COM clients see only IBina for calls and IBinaEvents for
    /// callbacks.
    /// </summary>
    [Guid("e3b71639-a1c6-4479-918e-cf837552bf28")]
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(IBinaEvents))]
    public class API : IBina
    {
        /// <summary>
        /// Static, so the first instance to connect sets up the device for all instances until
        /// Desconectar clears it.
        /// </summary>
        private static IcBoxClassLibrary.IcBox icBox;
        /// <summary>
        /// Used only when the device is first created; changing Porta after that has no effect
        /// until Desconectar clears icBox.
        /// </summary>
        private static string _Porta = "COM8";
        private static string _DigitoLinhaExterna;


        //Variaveis Controle Ligação
        private bool _MonitoramentoIniciado = false;
        /// <summary>
        /// Loop condition for ProcessarEventos; set to true before the thread starts and to false
        /// by ThAbort.
        /// </summary>
        private Boolean Monitorar { get; set; }
        private Thread theadEventos = null;

        //Declarando Classe de Retorno
        public delegate void LigacaoRecebidaEventHandler(IDictionary MyDict);
        public event LigacaoRecebidaEventHandler LigacaoRecebida;

        public delegate void StatusRetornoEventHandler(IDictionary MyDict);
        public event StatusRetornoEventHandler StatusRetorno;

        public delegate void LogBufferIdetificadorChamadasEventHandler(string Buffer);
        public event LogBufferIdetificadorChamadasEventHandler LogBufferIdetificadorChamadas;


        //Variavies Ligacao
        private string strNumeroTelefoneRecebimento;
        private DateTime momentoAtendimento;

        //Variaveis Log
        private Exception exceptionThread;
        private string stringAntes;


        /// <summary>
        /// Returns the shared device, creating it, initializing it and opening Porta on the first
        /// call. On an exception it raises StatusRetorno, stops any monitoring and returns null, so
        /// every caller must check for null.
        /// </summary>
        private IcBoxClassLibrary.IcBox GetInstancia()
        {
            try
            {

                if (icBox == null)
                {
                    icBox = new IcBoxClassLibrary.IcBox();
                    icBox.initialize("");
                    icBox.openCom(Porta);
                }

                return icBox;
            }
            catch (Exception ex)
            {
                Dictionary<string, string> retorno = new Dictionary<string, string>();

                // A message containing "Aviso" is reported as codigo 2 and any other message as
                // codigo 1; both are still treated as failures and return null.
                if (Strings.InStr(ex.Message.ToString(), "Aviso", CompareMethod.Binary) > 0)
                {
                    retorno.Add("codigo", Conversions.ToString(2));
                }
                else
                {
                    retorno.Add("codigo", Conversions.ToString(1));
                }

                retorno.Add("descricao", ex.Message);

                if (StatusRetorno != null)
                {
                    StatusRetorno(retorno);
                }
                ThAbort();
                return null;
            }
        }

        /// <summary>
        /// Opens _Porta on the existing static device and turns a false result from openCom into an
        /// exception.
        /// </summary>
        private static void Conectar()
        {
            if (!icBox.openCom(_Porta))
            {
                throw new Exception("Erro, não foi possível conectar ao icbox");
            }
        }
        /// <summary>
        /// Closes the port only if it is connected, then clears the shared device so the next call
        /// rebuilds and reopens it; any exception is swallowed.
        /// </summary>
        public void Desconectar()
        {
            try
            {
                if (icBox.isConnected())
                {
                    icBox.closeCom();
                }
                icBox = null;
            }
            catch (Exception ex)
            {
            }
        }
        /// <summary>
        /// Dials through the device and reports problems through StatusRetorno: codigo 2 if the
        /// handset is on the hook, 3 if dialNumber returns false, and 1 for exceptions.
        /// </summary>
        public void Discar(string Numero)
        {
            Dictionary<string, string> retorno = new Dictionary<string, string>();
            
            try
            {
                if (GetInstancia() == null)
                {
                    return;
                }

                // Numbers shorter than 8 characters are ignored without any event.
                if (Numero.Length >= 8)
                {
                    // If the handset is off the hook, the prefix and the number are joined and
                    // trimmed before dialing; with prefix "0" and number "33334444" the device
                    // dials "033334444". A null prefix joins as empty.
                    if (GetInstancia().getOnHook() == true)
                    {
                        retorno.Add("codigo", Conversions.ToString(2));
                        retorno.Add("descricao", "O telefone está no gancho, favor retirar o telefone do gancho e tentar novamente");
                        if (StatusRetorno != null)
                        {
                            StatusRetorno(retorno);
                        }
                    }
                    else if (GetInstancia().dialNumber(Strings.Trim(_DigitoLinhaExterna + Numero)) == false)
                    {
                        retorno.Add("codigo", Conversions.ToString(3));
                        retorno.Add("descricao", "Não foi possível realizar a ligação, favor verifique a linha");
                        if (StatusRetorno != null)
                        {
                            StatusRetorno(retorno);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                retorno.Add("codigo", Conversions.ToString(1));
                retorno.Add("descricao", ex.Message);
                if (StatusRetorno != null)
                {
                    StatusRetorno(retorno);
                }
            }
        }

        /// <summary>
        /// Runs on the monitoring thread and raises LigacaoRecebida once for each qualifying line
        /// in each device event buffer.
        /// </summary>
        private void ProcessarEventos()
        {
            string eventBuffer;
            string stringAuxiliar;
            
            if (LogBufferIdetificadorChamadas != null)
            {
                LogBufferIdetificadorChamadas("loop de verificação");
            }

            try
            {

                int incrementador = 0;
                while (Monitorar == true)
                {

                    if (LogBufferIdetificadorChamadas != null)
                    {
                        LogBufferIdetificadorChamadas("loop de verificação");
                    }
                    // Each pass sleeps 100 ms and adds 10, so the counter reaches 100 on the tenth
                    // pass and the device is polled about once a second.
                    incrementador += 10;
                    if (incrementador == 100)
                    {
                        // Waits up to 500 on the device for an event; a buffer that reduces to "0"
                        // once CRLFs are removed and the text is trimmed is treated as having no
                        // event.
                        eventBuffer = GetInstancia().getEvent(500);

                        if (eventBuffer.Length > 0)
                        {
                            if (LogBufferIdetificadorChamadas != null)
                            {
                                LogBufferIdetificadorChamadas(eventBuffer);
                            }

                            if (Strings.Trim(Strings.Replace(eventBuffer, "\r\n", string.Empty, 1, -1, CompareMethod.Binary)) != "0")
                            {
                                // These replacements turn CRLF, lone CR and LF into single CRs and
                                // remove spaces, so the split below yields one entry per line.
                                eventBuffer = Strings.Replace(eventBuffer, "\r\n", "\n", 1, -1, CompareMethod.Binary);
                                eventBuffer = Strings.Replace(eventBuffer, "\r", "\n", 1, -1, CompareMethod.Binary);
                                eventBuffer = Strings.Replace(eventBuffer, "\n", "\r", 1, -1, CompareMethod.Binary);
                                eventBuffer = Strings.Replace(eventBuffer, " ", string.Empty, 1, -1, CompareMethod.Binary);

                                foreach (string eventStr in eventBuffer.Split('\r'))
                                {
                                    //Preencher com 0 até 34 caracteres
                                    stringAuxiliar = eventStr.PadLeft(34, '0');

                                    if (stringAuxiliar != string.Empty)
                                    {
                                        stringAuxiliar = Strings.Trim(stringAuxiliar);

                                        // In C#, & binds tighter than |, so a line qualifies when
                                        // it contains "I" together with either "E" or "S".
                                        if (stringAuxiliar.Contains("E") & stringAuxiliar.Contains("I") | stringAuxiliar.Contains("S") & stringAuxiliar.Contains("I"))
                                        {
                                            // Finds the first non-digit; the digits before it
                                            // become stringAntes and only that first match is
                                            // used, because of the break.
                                            for (int i = 0; i <= stringAuxiliar.Length; i++)
                                            {
                                                if (!Versioned.IsNumeric(stringAuxiliar.Substring(i, 1)))
                                                {
                                                    stringAntes = string.Empty;
                                                    
                                                    stringAntes = stringAuxiliar.Substring(0, i);
                                                    string telefone = string.Empty;
                                                    string ddd = string.Empty;

                                                    Dictionary<string, string> retornoEvento = new Dictionary<string, string>();

                                                    // Example: line "11987654321EI" is padded with 21
                                                    // zeros, so stringAntes is those zeros plus
                                                    // "11987654321". Because it is longer than 8, ddd
                                                    // becomes "11" and telefone becomes "987654321".
                                                    if (Strings.Len(stringAntes) > 8)
                                                    {
                                                        ddd = GetDDDValido(stringAntes);
                                                        telefone = GetTelefoneValido(stringAntes);
                                                    
                                                    }
                                                    else
                                                    {
                                                        ddd = string.Empty;
                                                        telefone = stringAntes;
                                                    }
                                                    retornoEvento.Add("telefoneCompleto", stringAntes);
                                                    retornoEvento.Add("telefone", telefone);
                                                    retornoEvento.Add("ddd", ddd);
                                                    if (LigacaoRecebida != null)
                                                    {
                                                        LigacaoRecebida(retornoEvento);
                                                    }
                                                    break;
                                                }
                                            }
                                        }
                                    }
                                };
                            }
                        }

                        incrementador = 0;
                    }

                    Thread.Sleep(100);
                } // fim loop principal

            }
            catch (ThreadAbortException exc)
            {
                ThAbort();
            }
        }

        /// <summary>
        /// Makes sure the device exists, stops any earlier monitoring thread and starts a new
        /// background thread, so an open thread does not keep the host process alive.
        /// </summary>
        public void IniciarMonitoramento()
        {
            if (LogBufferIdetificadorChamadas != null)
            {
                LogBufferIdetificadorChamadas("iniciando monitoramento");
            }

            try
            {
                if (GetInstancia() == null)
                {
                    return;
                }
                ThAbort();
                theadEventos = new Thread(new ThreadStart(ProcessarEventos));
                theadEventos.IsBackground = true;
                // Set before Start so the loop condition already holds when the thread first
                // checks it.
                Monitorar = true;
                theadEventos.Start();
                // If exceptionThread is set, it is reported as codigo 1, cleared and monitoring is
                // stopped.
                if (exceptionThread != null)
                {

                    Dictionary<string, string> retorno = new Dictionary<string, string>();
                    retorno.Add("codigo", Conversions.ToString(1));
                    retorno.Add("descricao", exceptionThread.Message);
                    exceptionThread = null;
                    ThAbort();
                    if (StatusRetorno != null)
                    {
                        StatusRetorno(retorno);
                    }
                }
              
            }
            catch (Exception ex)
            {
                
                Dictionary<string, string> retorno = new Dictionary<string, string>();
                retorno.Add("codigo", Conversions.ToString(1));
                retorno.Add("descricao", ex.Message);
                ThAbort();
                if (StatusRetorno != null)
                {
                    StatusRetorno(retorno);
                }
            }
        }
        public void FinalizarMonitoramento()
        {
            ThAbort();
        }
        /// <summary>
        /// Clears Monitorar and aborts the thread. Exceptions are swallowed, including the one
        /// raised when no thread has been created yet.
        /// </summary>
        private void ThAbort()
        {
            try
            {

                Monitorar = false;
                theadEventos.Abort();
                exceptionThread = null;
            }
            catch (Exception ex)
            {
            }
        }


        /// <summary>
        /// Returns false when the device cannot be created or an exception occurs; otherwise it
        /// returns the device's own status check.
        /// </summary>
        public bool ChecarConexao()
        {
            try
            {
                if (GetInstancia() == null)
                {
                    return false;
                }
                return GetInstancia().checkConnectionStatus();
            }
            catch (Exception ex)
            {
                return false;
            }
        }
        /// <summary>
        /// For more than 8 digits, takes the last 9 if they start with "9" (mobile form), otherwise
        /// the last 8; shorter input is returned unchanged.
        /// </summary>
        private string GetTelefoneValido(string strBuffer)
        {
            if (Strings.Len(strBuffer) > 8)
            {
                if (Strings.Right(strBuffer, 9).Substring(0, 1) == "9")
                {
                    return Strings.Right(strBuffer, 9);
                }
                else
                {
                    return Strings.Right(strBuffer, 8);
                }
            }
            else
            {
                return strBuffer;
            }
        }
        /// <summary>
        /// Takes the two digits just before the number chosen by GetTelefoneValido: from
        /// "1133334444", the last 9 start with "1", so the last 10 give "11".
        /// </summary>
        private string GetDDDValido(string strBuffer)
        {
            if (Strings.Len(strBuffer) > 8)
            {
                if (Strings.Right(strBuffer, 9).Substring(0, 1) == "9")
                {
                    return Strings.Right(strBuffer, 11).Substring(0, 2);
                }
                else
                {
                    return Strings.Right(strBuffer, 10).Substring(0, 2);
                }
            }
            else
            {
                return strBuffer;
            }
        }

        /// <summary>
        /// A numeric value such as "3" is stored as "COM3"; any other text is stored as given. The
        /// value is static and shared.
        /// </summary>
        public string Porta
        {
            set
            {
                if (Versioned.IsNumeric(value))
                {
                    _Porta = "COM" + value;
                }
                else
                {
                    _Porta = value;
                }
            }
            get
            {
                return _Porta;
            }
        }

        public string DigitoLinhaExterna
        {
            set
            {
                _DigitoLinhaExterna = value;
            }
            get
            {
                return _DigitoLinhaExterna;
            }
        }

        /// <summary>
        /// True only while the monitoring thread exists and is still running.
        /// </summary>
        public bool MonitoramentoIniciado
        {
            get
            {
                if (theadEventos == null)
                {
                    return false;
                }
                else if (theadEventos.IsAlive == true)
                {
                    return true;
                }
                else
                    return false;

            }
        }
    }
}
