/*
 * Fetches credit cards through the IntegracaoBriveVo client, forwards its progress to this class's
 * static event, and converts each card that has a brand name into the DataManager Cartao model.
 */
using System.Collections.Generic;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using CalraRio.ApiManager.Conversion;
using Mireria.DataManager.Modelo;
using static CalraRio.ApiManager.Controller.ApiManagerController;

namespace CalraRio.ApiManager.Controller.Integracao.CartaoCredito
{
    public class ControllerCartaoCredito : ControllerBase
    {
        new public static event AtualizacaoStatusEventHandler AtualizacaoStatusEvent;

        public static List<Mireria.DataManager.Modelo.Cartao> GetCartoes()
        {
            var result = new List<Mireria.DataManager.Modelo.Cartao>();
            var controllerCartaoCredito = new IntegracaoBriveVo.API.Controller.ControllerCartaoCredito(GetConfig());

            controllerCartaoCredito.AtualizacaoStatusEvent += delegate (double atual, long total)
            {
                AtualizacaoStatusEvent?.Invoke("Buscando Cartões de Credito", atual, total);
            };

            var data = controllerCartaoCredito.Get().data;
            // A null data list triggers exactly one more Get. If that also returns null, the
            // foreach throws NullReferenceException.
            if (data == null) data = controllerCartaoCredito.Get().data;
            foreach (var cartao in data)
            {
                // Cards with a null or empty brand name are dropped rather than converted.
                if (!string.IsNullOrEmpty(cartao.bandeira_nome))
                {
                    result.Add(CartaoCreditoToCartao.DoConversion(cartao));
                }
            }

            return result;
        }
    }
}
