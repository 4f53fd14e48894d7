/*
 * Fetches all payment methods from the remote finance API and converts each one to the local
 * BriveVoFormaPagamento model. The remote client's progress is relayed to listeners through a
 * static event.
 */
using IntegracaoBriveVo.API.Controller;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Newtonsoft.Json.Linq;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion;
using System.Collections.Generic;

namespace CalraRio.ApiManager.Controller.Integracao.FormaPagamento
{
    public class ControllerFormaPagamento : ControllerBase
    {
        public static event ApiManagerController.AtualizacaoStatusEventHandler AtualizacaoStatusEvent;

        public static List<BriveVoFormaPagamento> GetBriveVoFormasPagamentos()
        {
            var lista = new List<BriveVoFormaPagamento>();

            var controllerBase = new ControllerFinanceiroFormaPagamento(GetConfig());
            // Each progress tick (atual, total) is re-raised on the static event under the label
            // "Buscando Formas de Pagamento" and is dropped when there are no subscribers. The
            // handler is attached only to this call's client, so nothing builds up between calls.
            controllerBase.AtualizacaoStatusEvent += (atual, total) =>
            {
                if (AtualizacaoStatusEvent != null)
                {
                    AtualizacaoStatusEvent("Buscando Formas de Pagamento", atual, total);
                }
            };
            var response = controllerBase.GetAll();
            foreach (var formasPagamento in response.data)
            {
                lista.Add(FinanceiroFormaPagamentoToBriveVoFormaPagamento.DoConversion(formasPagamento));
            }
            return lista;
        }
    }
}
