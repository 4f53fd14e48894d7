/*
 * Groups three nested enums: a receipt's delivery action (or none), the sending channel, and the
 * fiscal document type.
 */
namespace Alrarel.ComprovanteMultichannel.Enums
{
    public class Enumeradores
    {
        public enum Comprovante_AcaoRealizadaOuARealizar
        {
            EmailEnviado,
            WhatsappEnviado,
            Imprimir,
            None,
        }

        public enum tipoEnvio
        {
            Email,
            Whatsapp
        }

        public enum Tipo_Documento
        {
            NFCe,
            SAT,
            MEI,
        }
    }
}
