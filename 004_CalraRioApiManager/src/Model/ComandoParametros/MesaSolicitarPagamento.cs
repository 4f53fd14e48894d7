/*
 * Holds the parameters of a table payment-request command: operator, attendant, table, the
 * decimals valor and total, origin and a receipt flag. Convert copies each of them from
 * comando.parametros, with tipo_origem read from comando_origem. ToApiParametros writes the same
 * fields into a new ComandoParametro, so the round trip preserves all eight values.
 */
using System;

namespace CalraRio.ApiManager.Model.ComandoParametros
{
    /// <summary>
    /// Comando de Mesa Solicitar Pagamento.
    /// </summary>
    public class MesaSolicitarPagamento : IComandoParamentro
    {
        public string operador_id { get; set; }
        public string operador { get; set; }
        public string codigo_atendente { get; set; }
        public string mesa { get; set; }
        public decimal valor { get; set; }
        public decimal total { get; set; }
        /// <summary>
        /// Tipo de origem do comando, podendo ser: Mesa, Totem, Delivery, PDV, AppVendas e IntegracaoAPI
        /// </summary>
        public string tipo_origem { get; set; }
        /// <summary>
        /// Read from and written to the top level of parametros; this command has no cartao object.
        /// </summary>
        public bool nao_imprimir_comprovante_cartao { get; set; }

        /// <summary>
        /// comando.parametros must be non-null; valor and total are copied as given, with no check
        /// that one fits within the other.
        /// </summary>
        public void Convert(IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData comando)
        {
            operador_id = comando.parametros.operador_id;
            operador = comando.parametros.operador;
            mesa = comando.parametros.mesa;
            valor = comando.parametros.valor;
            total = comando.parametros.total;
            codigo_atendente = comando.parametros.codigo_atendente;
            tipo_origem = comando.parametros.comando_origem;
            nao_imprimir_comprovante_cartao = comando.parametros.nao_imprimir_comprovante_cartao;
        }

        /// <summary>
        /// A new ComandoParametro is created per call, and tipo_origem is sent back as
        /// comando_origem.
        /// </summary>
        public IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro ToApiParametros()
        {
            IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro parametro = new IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro();
            parametro.operador_id = operador_id;
            parametro.operador = operador;
            parametro.codigo_atendente = codigo_atendente;
            parametro.mesa = mesa;
            parametro.valor = valor;
            parametro.total = total;
            parametro.nao_imprimir_comprovante_cartao = nao_imprimir_comprovante_cartao;
            parametro.comando_origem = tipo_origem;
            return parametro;
        }
    }}
