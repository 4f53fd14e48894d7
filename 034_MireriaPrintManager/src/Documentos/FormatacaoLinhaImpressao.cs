/*
 * Pairs a font with a style for formatting a printed line.
 */
using System.Drawing;

namespace Mireria.PrintManager.Documentos
{
    public class FormatacaoLinhaImpressao
    {
        public Font Fonte;
        public FontStyle Estilo;
    }
}
