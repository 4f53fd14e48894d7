/*
 * Defines the contract a printer implementation offers to callers. It covers identity settings
 * (name, maker, port, model), a fixed line width, and four Imprimir overloads that take structured
 * lines with optional headers, a StringBuilder, or a list of strings. It also covers the cash
 * drawer, logo loading and printing, a connection test and saving configuration. SalvarArquivo
 * asks for output to a file, and OnImpressaoFinalizada fires when a job ends.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Mireria.PrintManager.Enums;
using Mireria.PrintManager.Documentos;

namespace Mireria.PrintManager.Impressoras.Interface
{
    [Serializable]
    public delegate void ImpressaoFinalizadaEventHandler();

    public interface IImpressora
    {
        event ImpressaoFinalizadaEventHandler OnImpressaoFinalizada;

        String NomeImpressora { get; set; }

        Enums.Fabricante Fabricante { get; set; }

        String PortaIP { get; set; }

        String Modelo { get; set; }

        int QuantidadeCaracteresImprimiveis { get; }

        void Imprimir(List<LinhaImpressao> Documento, bool ImprimirLogo = false);

        void Imprimir(List<LinhaImpressao> Documento, List<LinhaCabecalho> Cabecalho, bool ImprimirLogo = false);

        void Imprimir(StringBuilder Documento, bool ImprimirLogo = false);

        void Imprimir(List<String> Documento, bool ImprimirLogo = false);

        void AcionarGaveta();

        void ImprimirLogoMarca();

        bool CarregarLogoMarca(String caminhoImagem);

        bool TestarConexao();

        void SalvarConfiguracao();

        Boolean SalvarArquivo { get; set; }
    }
}
