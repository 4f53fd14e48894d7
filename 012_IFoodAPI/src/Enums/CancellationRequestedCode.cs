/*
 * Maps cancellation reason codes to explicit numeric values equal to the digits after the C. Each
 * value carries a Portuguese Description attribute holding the reason text. Because the values are
 * set explicitly, casting gives the code itself: (int)C503 is 503.
 */
using System.ComponentModel;

namespace IFood.API.Enums
{
    public enum CancellationRequestedCode
    {
        [Description("Problemas de sistema na loja")]
        C501 = 501,

        [Description("Pedido em duplicidade")]
        C502 = 502,

        [Description("Item indisponível")]
        C503 = 503,

        [Description("Restaurante sem motoboy")]
        C504 = 504,

        [Description("Cardápio desatualizado")]
        C505 = 505,

        [Description("Pedido fora da área de entrega")]
        C506 = 506,

        [Description("Trote")]
        C507 = 507,

        [Description("Fora do horário do delivery")]
        C508 = 508,

        [Description("Dificuldades do restaurante")]
        C509 = 509,

        /// <summary>
        /// The numbering skips 510, so casting 510 gives a value that is not a defined member.
        /// </summary>
        [Description("Área de risco")]
        C511 = 511,

        [Description("Restaurante abrirá mais tarde")]
        C512 = 512,

        [Description("Restaurante fechou mais cedo")]
        C513 = 513,

        /// <summary>
        /// Values jump here from the 500 range to the 800 range.
        /// </summary>
        [Description("Outro")]
        C801 = 801,

        [Description("Menu não disponível")]
        C803 = 803,

        /// <summary>
        /// Has the same Description text as C504, so only the numeric value tells the two apart.
        /// </summary>
        [Description("Restaurante sem motoboy")]
        C805 = 805,

        [Description("Cliente final solicitou o cancelamento do pedido")]
        C817 = 817
    }
}
