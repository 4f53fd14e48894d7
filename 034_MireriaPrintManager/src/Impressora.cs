using System;
using System.Collections.Generic;
using Mireria.PrintManager.Documentos;
using Mireria.PrintManager.Impressoras.Interface;
using Mireria.PrintManager.Impressoras.Modelos;
using Mireria.PrintManager.Util;

namespace Mireria.PrintManager
{
    /// <summary>
    /// The printer the receipts (SAT, NFC-e) are printed on: a Windows print queue by name, drawn by
    /// the Spooler.
    /// </summary>
    public class Impressora
    {
        private readonly IImpressora mImpressora;

        public Impressora(String NomeImpressora, String PortaIP, String Modelo)
        {
            mImpressora = new Spooler() { NomeImpressora = NomeImpressora, PortaIP = PortaIP, Modelo = Modelo };
        }

        public int QuantidadeCaracteresImprimiveis
        {
            get { return mImpressora.QuantidadeCaracteresImprimiveis; }
        }

        public void Imprimir(List<LinhaImpressao> Documento, List<LinhaCabecalho> Cabecalho, bool ImprimirLogo = false)
        {
            mImpressora.Imprimir(Documento, Cabecalho, ImprimirLogo);
        }

        /// <summary>
        /// Draws the document into a file instead of the printer and returns the file's path.
        /// </summary>
        public string SalvarArquivoPDF(List<LinhaImpressao> Documento, List<LinhaCabecalho> Cabecalho)
        {
            mImpressora.SalvarArquivo = true;
            try
            {
                mImpressora.Imprimir(Documento, Cabecalho);
            }
            finally
            {
                mImpressora.SalvarArquivo = false;
            }
            return PrintControllerFile.CaminhoArquivo;
        }
    }
}
