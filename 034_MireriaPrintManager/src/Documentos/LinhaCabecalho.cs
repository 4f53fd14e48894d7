/*
 * Describes one header line by its text, alignment and formatting. The constructor creates an
 * empty formatting object, so Formatacao starts non-null.
 */
using System;
using Mireria.PrintManager.Enums;
using Mireria.PrintManager.Documentos;

namespace Mireria.PrintManager.Documentos
{
    public class LinhaCabecalho
    {
        public LinhaCabecalho()
        {
            this.Formatacao = new FormatacaoLinhaImpressao();
        }

        public String Texto { get; set; }

        public FormatacaoLinhaImpressao Formatacao { get; set; }

        public TipoAlinhamento Alinhamento { get; set; }
    }
}
