/*
 * Holds the parameters of a message command: type, title, text, operator, display time and origin.
 * It converts them to and from the API's ComandoParametro, where the enum tipo travels as a string
 * and tipo_origem travels as comando_origem.
 */
using CalraRio.ApiManager.Model.Tipos;
using System;

namespace CalraRio.ApiManager.Model.ComandoParametros
{
    public class Mensagem : IComandoParamentro
    {
        public ComandoMensagemTipo tipo { get; set; }
        public string titulo { get; set; }
        public string mensagem { get; set; }
        public string operador_id { get; set; }
        public int tempo_exibicao { get; set; }
        /// <summary>
        /// Tipo de origem do comando, podendo ser: Mesa, Totem, Delivery, PDV, AppVendas e IntegracaoAPI
        /// </summary>
        public string tipo_origem { get; set; }

        public void Convert(IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData comando)
        {
            // Enum.Parse accepts a member name or a numeric string and is case-sensitive. A null
            // or unknown value throws here, so none of the later fields are set.
            tipo = (ComandoMensagemTipo)Enum.Parse(typeof(ComandoMensagemTipo), comando.parametros.tipo);
            titulo = comando.parametros.titulo;
            mensagem = comando.parametros.mensagem;
            operador_id = comando.parametros.operador_id;
            tempo_exibicao = comando.parametros.tempo_exibicao;
            tipo_origem = comando.parametros.comando_origem;
        }

        public IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro ToApiParametros()
        {
            IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro parametro = new IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro();
            // Sends the member name, so a tipo parsed from a name round-trips to the same text.
            parametro.tipo = tipo.ToString();
            parametro.titulo = titulo;
            parametro.mensagem = mensagem;
            parametro.operador_id = operador_id;
            parametro.tempo_exibicao = tempo_exibicao;
            parametro.comando_origem = tipo_origem;
            return parametro;
        }
    }
}
