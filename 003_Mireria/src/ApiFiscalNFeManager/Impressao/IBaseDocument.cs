/*
 * Declares the contract for rendering a receipt as text: a printable-character width setting,
 * initialization from a Pedido and an Empresa, then getters that return StringBuilder or string
 * pieces for blocks, item lines, totals, payment, tributes and emission data.
 */
using Mireria.DataManager.Modelo;
using System;
using System.Collections.Generic;
using System.Text;

namespace ApiFiscalNFeManager.Impressao
{
    public interface IBaseDocument
    {
        void SetQuantidadeCaracteresImprimiveis(int quantidadeCaracteresImprimiveis);
        /// <summary>
        /// This is the only member that receives an Empresa, and GetBloco1 and the payment and
        /// troco getters take no arguments of their own.
        /// </summary>
        void Inicializar(Pedido pedido, Empresa empresa);
        StringBuilder GetBloco1();
        StringBuilder GetBlocoMeio(int quantidadePontos);
        StringBuilder GetBloco2(bool blocoSat);
        string GetBloco3Colunas();
        StringBuilder GetBloco3Itens(List<PedidoItem> listaImpressao, int espacoPadrao);
        StringBuilder GetBloco3ItemSpooler(PedidoItem item, int espacoPadrao);
        StringBuilder GetBlocoDesconto(List<PedidoItem> listaImpressao);
        string GetTotalQuantidade(int espacoPadrao);
        string GetTotalValorSubTotal(int espacoPadrao);
        string GetTotalAcrescimo(int espacoPadrao);
        string GetTotalDesconto(int espacoPadrao);
        string GetTotalTotal(int espacoPadrao);
        string GetTotalColunasForma();
        string GetTotalForma();
        string GetTotalTroco();
        StringBuilder GetTributos(bool blocoSat, int quantidadePontos);
        string GetBloco6TipoEmissao(bool blocoSat);
        /// <summary>
        /// This receives its own Pedido, separate from the one passed to Inicializar.
        /// </summary>
        StringBuilder GetBloco6DadosNFCe(Pedido pedido);
        StringBuilder GetBloco6DadosProtocolo(DateTime dataProtocolo);
    }
}
