// Stand-in for a scale on a serial (COM) port, as 033 reads it (Fiscal.ECF.GetPesoBalanca): to each
// ENQ (05) the program sends, it answers the weight placed on it, in grams, then ETX (03). The port
// is stubs/SerialPortStandIn's pseudo-terminal under the port's name (the program's process needs
// that project's libptymodem.so preloaded). The weight is Gramas, which a test sets; started by hand
// (mono Balanca.exe PORTA), each number of grams typed on a line of its input is placed on the scale.
using System;
using System.Text;
using SerialPortStandIn;

namespace Balanca
{
    public sealed class BalancaStandIn : IDisposable
    {
        const byte ENQ = 5;
        readonly PortaSerialStandIn porta;

        /// <summary>The weight on the scale, in grams (0: empty).</summary>
        public int Gramas { get; set; }

        public BalancaStandIn(string nomePorta)
        {
            porta = new PortaSerialStandIn(nomePorta)
            {
                Resposta = b => b == ENQ ? Encoding.ASCII.GetBytes(Gramas + "\u0003") : null
            };
        }

        public void Dispose() => porta.Dispose();

        public static void Main(string[] args)
        {
            using (var balanca = new BalancaStandIn(args.Length > 0 ? args[0] : "COM1"))
            {
                Console.WriteLine("Balança em " + balanca.porta.NomePorta + " (" + balanca.porta.Dispositivo + "): digite o peso em gramas");
                string linha;
                while ((linha = Console.ReadLine()) != null)
                    if (int.TryParse(linha.Trim(), out var gramas)) balanca.Gramas = gramas;
            }
        }
    }
}
