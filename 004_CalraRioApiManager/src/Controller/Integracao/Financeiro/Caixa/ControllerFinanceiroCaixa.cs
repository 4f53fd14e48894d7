/*
 * Opens, closes, lists and totals cash registers through the remote finance API, converting
 * between the local CaixaRegistro/CaixaLancamento models and the remote shapes. Opening and
 * closing stamp the record with the device ID from the shared _configBrivevo settings. Errors are
 * logged and turned into sentinel results: 0 for the long-returning methods and null for the
 * lists. The exception is ClientException, which AbrirCaixa lets reach the caller.
 */
using IntegracaoBriveVo.API.Controller;
using IntegracaoBriveVo.API.Util;
using IntegracaoBriveVo.Models;
using Newtonsoft.Json.Linq;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion;
using System;
using System.Collections.Generic;
using System.Linq;

namespace CalraRio.ApiManager.Controller.Integracao.Financeiro.Caixa
{
    public class ControllerFinanceiroCaixa : ControllerBase
    {
        public static long AbrirCaixa(CaixaRegistro caixa)
        {


            try
            {

                var gerenciamento_caixa = CaixaRegistroToFinanceiroCaixaFuncoes.DoConversion(caixa, _configBrivevo.DeviceID);

                var ControllerFinanceiroCaixaFuncoes = new ControllerFinanceiroCaixaFuncoes(GetConfig());
                var resultado = ControllerFinanceiroCaixaFuncoes.Abrir(gerenciamento_caixa);
                // A failed open whose message contains "foi aberto" becomes a ClientException
                // naming the shift. Any other failure falls through and returns whatever
                // ChaveIDRetorno holds.
                if (!resultado.Valido)
                {
                    if (resultado.message.Contains("foi aberto"))
                        throw new ClientException("O caixa do turno " + gerenciamento_caixa.turno + " já foi fechado");                    
                }

                return resultado.ChaveIDRetorno;
            }
            catch (ClientException e)
            {
                LogException.Main(e);
                // The exception is rethrown after logging so its message reaches the caller;
                // otherwise the general catch below would swallow it and return 0.
                throw e;
            }
            catch (Exception e)
            {
                LogException.Main(e);
                return 0;
            }
        }

        public static long FecharCaixa(CaixaRegistro caixa)
        {
            try
            {
                var gerenciamento_caixa = CaixaRegistroToFinanceiroCaixaFuncoes.DoConversion(caixa, _configBrivevo.DeviceID);
                var ControllerFinanceiroCaixaFuncoes = new ControllerFinanceiroCaixaFuncoes(GetConfig());
                var resultado = ControllerFinanceiroCaixaFuncoes.Fechar(gerenciamento_caixa);

                // Success echoes back the local IntegracaoId rather than an ID from the response,
                // while 0 signals failure.
                if (resultado.Valido)
                    return caixa.IntegracaoId;
                else
                    return 0;
            }
            catch (Exception e)
            {                
                LogException.Main(e);
                return 0;
            }
        }

        public static List<CaixaRegistro> GetCaixa()
        {
            try
            {
                var ControllerFinanceiroCaixaFuncoes = new ControllerFinanceiroCaixaFuncoes(GetConfig());
                var result = ControllerFinanceiroCaixaFuncoes.Get();

                var listaCaixas = new List<CaixaRegistro>();
                // Each remote register is converted using the currently selected store, read from
                // a fresh GetConfig() call per item.
                result.data.ForEach(e => listaCaixas.Add(FinanceiroCaixaFuncoesToCaixaRegistro.DoConversion(e, GetConfig().LojaSelecionada)));

                return listaCaixas;
            }
            catch (Exception e)
            {                
                LogException.Main(e);
                return null;
            }
        }

        public static List<CaixaLancamento> GetTotalizador(long caixa_id, long usuario, string turno, DateTime? data_inicial, DateTime? data_final)
        {
            try
            {
                var controller = new ControllerTotalizador(GetConfig());
                // The filters are passed unchanged to the remote totalizer, and the whole response
                // data is converted in one batch.
                var result = controller.Get(caixa_id, usuario, turno, data_inicial, data_final);

                var lancamentos = new List<CaixaLancamento>();
                lancamentos.AddRange(TotalizadorToCaixaLancamento.DoConversion(result.data));          

                return lancamentos;
            }
            catch (Exception e)
            {                
                LogException.Main(e);
                return null;
            }
        }

    }

    /// <summary>
    /// Lets AbrirCaixa tell its user-facing error apart from other exceptions, which it logs and
    /// turns into 0.
    /// </summary>
    public class ClientException : Exception
    {
        public ClientException(string message) : base(message) { }
    }
}
