/*
 * Holds the parameters of a table partial-bill command, adding divisao_conta to the operator,
 * table, attendant and origin fields. Convert copies them from comando.parametros, reading
 * tipo_origem from comando_origem. ToApiParametros writes them into a new ComandoParametro,
 * mapping tipo_origem back to comando_origem. Both directions carry the same six fields.
 */
using Newtonsoft.Json;
using System;

namespace CalraRio.ApiManager.Model.ComandoParametros
{
    /// <summary>
    /// Comando de Mesa Conta Parcial.
    /// </summary>
    public class MesaContaParcial : IComandoParamentro
    {
        public string operador_id { get; set; }
        public string operador { get; set; }
        public string mesa { get; set; }
        public string divisao_conta { get; set; }
        public string codigo_atendente { get; set; }
        /// <summary>
        /// Tipo de origem do comando, podendo ser: Mesa, Totem, Delivery, PDV, AppVendas e IntegracaoAPI
        /// </summary>
        public string tipo_origem { get; set; }

        /// <summary>
        /// Requires comando.parametros to be non-null; divisao_conta is copied as a string with no
        /// checking.
        /// </summary>
        public void Convert(IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData comando)
        {
            operador_id = comando.parametros.operador_id;
            operador = comando.parametros.operador;
            mesa = comando.parametros.mesa;
            codigo_atendente = comando.parametros.codigo_atendente;
            divisao_conta = comando.parametros.divisao_conta;
            tipo_origem = comando.parametros.comando_origem;
        }

        public IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro ToApiParametros()
        {
            IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro parametro = new IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro();
            parametro.operador_id = operador_id;
            parametro.operador = operador;
            parametro.codigo_atendente = codigo_atendente;
            parametro.mesa = mesa;
            parametro.divisao_conta = divisao_conta;
            parametro.comando_origem = tipo_origem;
            return parametro;
        }
    }
}
