/*
 * Lists the kinds of printable item: text, barcode, QR code and image.
 */
namespace Mireria.PrintManager.Enums
{
    public enum ConteudoImpressaoTipo
    {
        Texto = 0,
        Codigo = 1,
        QRCode = 2,
        Imagem = 3
    }
}
