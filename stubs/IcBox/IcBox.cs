// Stand-in for the IcBox device library (IcBoxClassLibrary.IcBox) and for the caller-ID/dialer box
// it talks to over a serial port; neither can be had here. Only the members BinaForAccess calls are
// here. The box is simulated in memory: a test (or a tool) installs one on a port name with
// IcBox.InstalarAparelho, then rings it (Aparelho.Tocar), lifts the handset (NoGancho), cuts the
// line tone (LinhaComTom) or unplugs it (Desinstalar), and reads what was dialed (NumerosDiscados).
// An incoming call is reported by getEvent as the caller's number followed by "EI" (E = entrada,
// I = identificada) and CR LF. Nothing to start: it is a plain assembly.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

namespace IcBoxClassLibrary
{
    public class IcBox
    {
        private static readonly Dictionary<string, Aparelho> aparelhos = new Dictionary<string, Aparelho>(StringComparer.OrdinalIgnoreCase);

        private string configuracao;
        private Aparelho aberto;

        /// <summary>Plugs a simulated box into the serial port named porta and returns it.</summary>
        public static Aparelho InstalarAparelho(string porta)
        {
            lock (aparelhos)
            {
                Aparelho aparelho = new Aparelho(porta);
                aparelhos[porta] = aparelho;
                return aparelho;
            }
        }

        internal static void Remover(Aparelho aparelho)
        {
            lock (aparelhos)
            {
                Aparelho atual;
                if (aparelhos.TryGetValue(aparelho.Porta, out atual) && atual == aparelho)
                {
                    aparelhos.Remove(aparelho.Porta);
                }
            }
        }

        public void initialize(string configuracao)
        {
            this.configuracao = configuracao;
        }

        public bool openCom(string porta)
        {
            lock (aparelhos)
            {
                if (aberto != null && string.Equals(aberto.Porta, porta, StringComparison.OrdinalIgnoreCase))
                {
                    return true;
                }
                Aparelho aparelho;
                if (!aparelhos.TryGetValue(porta, out aparelho))
                {
                    throw new Exception("Erro: nenhum IcBox encontrado na porta " + porta);
                }
                if (aparelho.Dono != null && aparelho.Dono != this)
                {
                    throw new Exception("Aviso: a porta " + porta + " já está em uso");
                }
                closeCom();
                aparelho.Dono = this;
                aberto = aparelho;
                return true;
            }
        }

        public bool isConnected()
        {
            return aberto != null;
        }

        public void closeCom()
        {
            lock (aparelhos)
            {
                if (aberto != null)
                {
                    aberto.Dono = null;
                    aberto = null;
                }
            }
        }

        /// <summary>True while the box answers on the open port (it may have been unplugged since).</summary>
        public bool checkConnectionStatus()
        {
            Aparelho aparelho = aberto;
            return aparelho != null && aparelho.Instalado;
        }

        public bool getOnHook()
        {
            return Respondendo().NoGancho;
        }

        /// <summary>Dials numero on the line; false when the line has no tone or numero is not all digits.</summary>
        public bool dialNumber(string numero)
        {
            Aparelho aparelho = Respondendo();
            if (!aparelho.LinhaComTom || string.IsNullOrEmpty(numero) || !numero.All(char.IsDigit))
            {
                return false;
            }
            lock (aparelho.Trava)
            {
                aparelho.discados.Add(numero);
            }
            return true;
        }

        /// <summary>Waits up to timeout ms for the box's next event; empty when none came (or no port is open).</summary>
        public string getEvent(int timeout)
        {
            Aparelho aparelho = aberto;
            if (aparelho == null)
            {
                return string.Empty;
            }
            return aparelho.ProximoEvento(timeout);
        }

        private Aparelho Respondendo()
        {
            Aparelho aparelho = aberto;
            if (aparelho == null)
            {
                throw new InvalidOperationException("Erro: a porta do IcBox não está aberta");
            }
            if (!aparelho.Instalado)
            {
                throw new InvalidOperationException("Erro: o IcBox na porta " + aparelho.Porta + " não responde");
            }
            return aparelho;
        }
    }

    /// <summary>The simulated box on one serial port, with its phone line and handset.</summary>
    public class Aparelho
    {
        internal readonly object Trava = new object();
        internal readonly List<string> discados = new List<string>();
        private readonly Queue<string> eventos = new Queue<string>();
        internal IcBox Dono;

        internal Aparelho(string porta)
        {
            Porta = porta;
            Instalado = true;
            NoGancho = true;
            LinhaComTom = true;
        }

        public string Porta { get; private set; }
        public bool Instalado { get; private set; }
        public bool NoGancho { get; set; }
        public bool LinhaComTom { get; set; }
        public bool PortaAberta { get { return Dono != null; } }

        public IList<string> NumerosDiscados
        {
            get { lock (Trava) { return discados.ToList(); } }
        }

        /// <summary>An incoming call from numero, with caller ID.</summary>
        public void Tocar(string numero)
        {
            lock (Trava)
            {
                eventos.Enqueue(numero + "EI\r\n");
                Monitor.PulseAll(Trava);
            }
        }

        /// <summary>Incoming calls from each number, reported together by the box's next event.</summary>
        public void TocarJuntas(params string[] numeros)
        {
            lock (Trava)
            {
                eventos.Enqueue(string.Concat(numeros.Select(n => n + "EI\r\n")));
                Monitor.PulseAll(Trava);
            }
        }

        public void Desinstalar()
        {
            Instalado = false;
            IcBox.Remover(this);
        }

        internal string ProximoEvento(int timeout)
        {
            lock (Trava)
            {
                if (eventos.Count == 0)
                {
                    Monitor.Wait(Trava, timeout);
                }
                return eventos.Count > 0 ? eventos.Dequeue() : string.Empty;
            }
        }
    }
}
