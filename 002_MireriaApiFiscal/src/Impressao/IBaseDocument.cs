/*
 * Declares the set of block builders a receipt layout must supply, from the header through items,
 * discount, totals, payment and tax to the emission, NFC-e and protocol data. Implementations are
 * expected to receive Inicializar, and optionally the printable width, before any block method is
 * called.
 */
using Mireria.DataManager.Modelo;
using System;
using System.Collections.Generic;
using System.Text;

namespace Mireria.ApiFiscal.Impressao
{
    public interface IBaseDocument
    {
        void SetQuantidadeCaracteresImprimiveis(int quantidadeCaracteresImprimiveis);

        void Inicializar(Pedido pedido, Empresa empresa);

        StringBuilder GetBloco1();

        StringBuilder GetBlocoMeio(int quantidadePontos);

        StringBuilder GetBloco2(bool blocoSat);

        string GetBloco3Colunas();

        StringBuilder GetBloco3Itens(List<PedidoItem> listaImpressao, int espacoPadrao);

        StringBuilder GetBloco3ItemSpooler(PedidoItem item, int espacoPadrao);

        /// <summary>
        /// An implementation may return null here when there is nothing to list, so callers must
        /// check.
        /// </summary>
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

        StringBuilder GetBloco6DadosNFCe(Pedido pedido);

        StringBuilder GetBloco6DadosProtocolo(DateTime dataProtocolo);
    }
}
