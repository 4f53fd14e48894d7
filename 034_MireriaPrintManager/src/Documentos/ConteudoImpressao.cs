/*
 * Holds one printable item (text, barcode, QR code or image) with its alignment stored as an
 * integer.
 */
using System;
using Mireria.PrintManager.Enums;
using System.Drawing;

namespace Mireria.PrintManager.Documentos
{
    public class ConteudoImpressao
    {
        public String Texto;
        public ConteudoImpressaoTipo Tipo;
        public Int32 Alinhamento;
        public Image Imagem;
    }
}
