/*
 * Maps a product grid record from the remote API to a MercadoriaLoja. Stock, product code and
 * price are parsed with the invariant culture, where unparsable text becomes 0. The barcode is
 * chosen by GetCodigoBarras.
 */
using IntegracaoBriveVo.Models.BriveVo.API;
using Mireria.Configuracao;
using Mireria.Configuracao.Modelos.Tipos;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;

namespace CalraRio.ApiManager.Conversion
{
    public class ProdutoToMercadoriaLoja
    {
        public static MercadoriaLoja DoConversion(ProdutosProdutosDataGet produtosProdutosData)
        {
            var destino = new MercadoriaLoja();
            destino.ID = produtosProdutosData.id;
            destino.CodigoBarras = GetCodigoBarras(produtosProdutosData);
            destino.Estoque = produtosProdutosData.estoque.ToDoubleSafe();
            destino.MercadoriaCodigo = produtosProdutosData.produto_id.ToIntSafe();
            // A dot is the decimal separator here: "10.50" gives 10.50, while in "10,50" the comma
            // is read as a group separator.
            destino.PrecoGrade = produtosProdutosData.preco_venda.ToDecimalSafe();
            destino.BriveVo_Atributos = produtosProdutosData.sku_atributo;
            destino.BriveVo_Descricao_Mercadoria = produtosProdutosData.nome;
            return destino;
        }

        private static string GetCodigoBarras(ProdutosProdutosDataGet produtosProdutosData)
        {
            // A grid barcode wins when present. Otherwise MireriaConfig.Vendas_TipoPesquisa picks
            // produto_id, codigo_barras or codigo_nfe, and the last two fall back to produto_id
            // when empty.
            if (string.IsNullOrEmpty(produtosProdutosData.codigo_barras_grade))
            {
                switch (MireriaConfig.Vendas_TipoPesquisa)
                {
                    case TipoPesquisa.Interno:
                        return produtosProdutosData.produto_id;
                    case TipoPesquisa.CodigoBarras:
                        return string.IsNullOrEmpty(produtosProdutosData.codigo_barras) ? produtosProdutosData.produto_id : produtosProdutosData.codigo_barras;
                    case TipoPesquisa.Referencia:
                        return string.IsNullOrEmpty(produtosProdutosData.codigo_nfe) ? produtosProdutosData.produto_id : produtosProdutosData.codigo_nfe;
                    default:
                        return produtosProdutosData.produto_id;
                }
            }

            return produtosProdutosData.codigo_barras_grade;
        }
    }
}
