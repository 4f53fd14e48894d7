/*
 * Holds one event record: a message, its date and time, and a completion flag.
 */
namespace SAT.Api.Controller
{
    public sealed class EventosSAT
    {
        public string MensagemEvento { get; set; }
        public System.DateTime DataHoraEvento { get; set; }
        public bool Concluido { get; set; }
    }
}
