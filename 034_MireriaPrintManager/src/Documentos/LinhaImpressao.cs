/*
 * Describes one document line, which may carry text, an image, a QR code value with a width, a
 * barcode value and an alignment. The constructor gives it an empty formatting object, so
 * Formatacao starts non-null.
 */
using System;
using Mireria.PrintManager.Enums;
using System.Drawing;

namespace Mireria.PrintManager.Documentos
{
    public class LinhaImpressao
    {
        public LinhaImpressao()
        {
            this.Formatacao = new FormatacaoLinhaImpressao();
        }

        public String Texto { get; set; }

        public Image Imagem { get; set; }

        public String QRCode { get; set; }

        public Int32 QrCodeLargura { get; set; }

        public String BarCode { get; set; }

        public FormatacaoLinhaImpressao Formatacao { get; set; }

        public TipoAlinhamento Alinhamento { get; set; }
    }
}
