/*
 * Sends and reads finance entries on the remote API: receivables per client, installment status
 * per order, cash withdrawals and deposits, and payment receipts. Each method builds its own
 * remote client from GetConfig() and converts between local models and remote shapes through the
 * Conversion classes. Apart from the two read methods, failures are logged and reported as false.
 * EnviarFinanceiroRecebimento also hands the server message and the parsed reply back through its
 * ref parameters.
 */
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.API.Controller;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.API.Util;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using Newtonsoft.Json.Linq;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion;
using System;
using System.Collections.Generic;

namespace CalraRio.ApiManager.Controller.Integracao.Financeiro
{
    public class ControllerFinanceiro : ControllerBase
    {

        /// <summary>
        /// Busca Financeiro Recebimentos
        /// </summary>

    public static List<ContasReceber> GetFinanceiroRecebimentos(int client_id, string forma_pagamento_id, DateTime data_inicial, DateTime data_final)
        {
            var lista_Recebimentos = new List<ContasReceber>();
            var controller = new ControllerFinanceiroRecebimento(GetConfig());
            var response = controller.Get(client_id, forma_pagamento_id, data_inicial, data_final);
            // Unlike the sending methods, an invalid response throws here instead of returning an
            // empty list.
            if (!response.valido)
                throw new Exception("Não foi possível retornar os débitos do cliente.");
            foreach (var rec in response.data)
                lista_Recebimentos.Add(FinanceiroRecebimentoToContasReceber.DoConversion(rec));

            return lista_Recebimentos;
        }

        /// <summary>
        /// Verifica se já existem débitos baixados        
        /// </summary>

        public static bool GetFinanceiroParcelaStatus(int idPedido, string status)
        {
            var conf = GetConfig();
            // The client for this query gets a store URL with every "/softauth" segment removed,
            // so a URL of the form "x/softauth/y" becomes "x/y".
            conf.StoreUrl = conf.StoreUrl.Replace("/softauth", "");
            var controller = new ControllerFinanceiroRecebimento(conf);
            var response = controller.Get(idPedido, status);
            var result = JObject.Parse(response.JSONResposta);

            // The receipt rows sit under data.data in the raw JSON. The result is true only when
            // that node is a non-empty array; a missing or non-array node gives false.
            var lista = result["data"]?["data"] as JArray;
            return (lista != null && lista.Count > 0);
        }

        public static bool EnviarFinanceiroSangria(CaixaLancamento lancamentoMireria)
        {
            try
            {

                // Sangria and suprimento follow the same path: convert, post, and map Valido to
                // the result. Any exception is logged and turned into false.
                FinanceiroLancamentoData lancamento = CaixaLancamentoToFinanceiroLancamento.DoConversion(lancamentoMireria);
                ControllerFinanceiroSangria controllerSangria = new ControllerFinanceiroSangria(GetConfig());
                RespostaGeneric resultado = controllerSangria.Add(lancamento);
                if (resultado.Valido)
                {
                    return true;
                }

                return false;
            }
            catch (Exception e)
            {
                LogException.Main(e);
                return false;
            }
        }

        public static bool EnviarFinanceiroSuprimento(CaixaLancamento lancamentoMireria)
        {
            try
            {
                FinanceiroLancamentoData lancamento = CaixaLancamentoToFinanceiroLancamento.DoConversion(lancamentoMireria);
                ControllerFinanceiroSuprimento controllerSuprimento = new ControllerFinanceiroSuprimento(GetConfig());
                RespostaGeneric resultado = controllerSuprimento.Add(lancamento);
                if (resultado.Valido)
                {
                    return true;
                }
                return false;
            }
            catch (Exception e)
            {
                LogException.Main(e);
                return false;
            }
        }

        public static bool EnviarFinanceiroRecebimento(Model.Recebimento recebimento, ref string mensagem, ref Model.RecebimentoRetorno retorno)
        {
            try
            {
                FinanceiroRecebimentoAdd lancamento = RecebimentoToLancamentoRecebimentoAdd.DoConversion(recebimento);
                ControllerFinanceiroRecebimento controllerRecebimento = new ControllerFinanceiroRecebimento(GetConfig());
                RespostaGeneric resultado = controllerRecebimento.Add(lancamento);
                // Both ref values are set before Valido is checked, so the caller gets the server
                // message and parsed reply even when the receipt is rejected. If an exception
                // occurs first, they keep the values the caller passed in.
                retorno = FinanceiroGetDebitosBaixados(resultado.RespJSON);
                mensagem = resultado.message;
                if (resultado.Valido)
                {
                    return true;
                }
                return false;
            }
            catch (Exception e)
            {
                LogException.Main(e);
                return false;
            }
        }

        private static Model.RecebimentoRetorno FinanceiroGetDebitosBaixados(string respostaWebService)
        {
            Model.RecebimentoRetorno result = new Model.RecebimentoRetorno();

            // Null or empty reply text gives an empty RecebimentoRetorno instead of failing.
            if (string.IsNullOrEmpty(respostaWebService))
                return result;

            try
            {
                JObject jobject = JObject.Parse(respostaWebService);

                // Only the "data" node is converted. A reply without that node, or one that fails
                // to parse or convert, is logged, and the empty result created above is returned.
                string resposta = jobject.GetValue("data").ToString();
                result = (Model.RecebimentoRetorno)JSONController.ConverterParaObjeto(resposta, result);
            }
            catch (Exception e)
            {
                LogException.Main(e);
            }

            return result;
        }

    }
}
