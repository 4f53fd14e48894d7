/*
 * Holds the parameters of a table advance command: operator, table, attendant code, origin and a
 * decimal amount. Convert copies each field from comando.parametros, reading tipo_origem from
 * comando_origem. ToApiParametros copies the same fields back into a new ComandoParametro. It
 * writes tipo_origem to comando_origem again, so the two methods mirror each other field for
 * field.
 */
using Newtonsoft.Json;
using System;

namespace CalraRio.ApiManager.Model.ComandoParametros
{
    /// <summary>
    /// Comando de Mesa Adiantamento.
    /// </summary>
    public class MesaAdiantamento : IComandoParamentro
    {
        public string operador_id { get; set; }
        public string operador { get; set; }
        public string mesa { get; set; }
        public string codigo_atendente { get; set; }
        /// <summary>
        /// Origem do comando, podendo ser: Mesa, Totem, Delivery, PDV, AppVendas e IntegracaoAPI
        /// </summary>
        public string tipo_origem { get; set; }
        /// <summary>
        /// Valor de desconto ou acrecimo.
        /// </summary>
        public decimal valor { get; set; }

        /// <summary>
        /// comando.parametros must not be null, or the first assignment throws a
        /// NullReferenceException before any field is set.
        /// </summary>
        public void Convert(IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData comando)
        {
            operador_id = comando.parametros.operador_id;
            operador = comando.parametros.operador;
            mesa = comando.parametros.mesa;
            valor = comando.parametros.valor;
            codigo_atendente = comando.parametros.codigo_atendente;
            tipo_origem = comando.parametros.comando_origem;
        }

        /// <summary>
        /// Builds a fresh ComandoParametro on each call; fields it does not set stay at that type's
        /// defaults.
        /// </summary>
        public IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro ToApiParametros()
        {
            IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro parametro = new IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro();
            parametro.operador_id = operador_id;
            parametro.operador = operador;
            parametro.mesa = mesa;
            parametro.valor = valor;
            parametro.codigo_atendente = codigo_atendente;
            parametro.comando_origem = tipo_origem;
            return parametro;
        }
    }
}
