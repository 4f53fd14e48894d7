/*
 * Converts a remote combo product into a local MercadoriaCombo. Its numeric fields and each item's
 * ids, price and quantity are read through StringUtils' safe parsers, and habilitar_pizza becomes
 * a boolean. Items are rebuilt one for one, in the order they arrive.
 */
using IntegracaoBriveVo.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;
using System.Collections.Generic;

namespace CalraRio.ApiManager.Conversion
{
    public class ProdutoComboToMercadoriaCombo
    {
        public static MercadoriaCombo DoConversion(ProdutoComboData modeloBriveVo)
        {
            MercadoriaCombo modeloMireria = new MercadoriaCombo();
            modeloMireria.ID = StringUtils.ToIntSafe(modeloBriveVo.id);
            modeloMireria.descricao = modeloBriveVo.descricao;
            modeloMireria.restaurante_tipocalculo = StringUtils.ToIntSafe(modeloBriveVo.tipo_calculo_preco);
            modeloMireria.mercadoria_id = StringUtils.ToIntSafe(modeloBriveVo.produto_id);
            modeloMireria.restaurante_pizza = StringUtils.IntToBooleanSafe(modeloBriveVo.habilitar_pizza);
            modeloMireria.ordem = StringUtils.ToIntSafe(modeloBriveVo.ordem);
            modeloMireria.quantidade_minima = StringUtils.ToIntSafe(modeloBriveVo.quantidade_minima);
            modeloMireria.quantidade_maxima = StringUtils.ToIntSafe(modeloBriveVo.quantidade_maxima);

            // A fresh list is always created, so an empty item list yields an empty combo; a null
            // itens throws in the loop.
            modeloMireria.itens = new List<MercadoriaComboItem>();
            foreach (var itemAlraRel in modeloBriveVo.itens)
            {
                MercadoriaComboItem item = new MercadoriaComboItem();
                item.ID = StringUtils.ToIntSafe(itemAlraRel.id);
                item.mercadoria_combo_id = StringUtils.ToIntSafe(itemAlraRel.produto_combo_id);
                item.mercadoria_id = StringUtils.ToIntSafe(itemAlraRel.produto_id);
                item.preco_venda = StringUtils.ToDecimalSafe(itemAlraRel.preco_venda);
                item.quantidade = StringUtils.ToDecimalSafe(itemAlraRel.quantidade);
                item.codigo_pdv = itemAlraRel.codigo_pdv;
                modeloMireria.itens.Add(item);

            }

            return modeloMireria;
        }
    }
}
