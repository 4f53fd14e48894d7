using CalraRio.ApiManager.Model.Tipos;
using System;

namespace CalraRio.ApiManager.Model
{
    /// <summary>
    /// One command as exchanged with the API. comando_tipo holds the numeric type as text and tipo
    /// is the typed view of it.
    /// </summary>
    public class Comando
    {
        /// <summary>
        /// Id do comando.
        /// </summary>
        public string id { get; set; }
        /// <summary>
        /// Status do comando, podendo variar entre: pendente, processado e finalizado
        /// </summary>
        public string status { get; set; }
        /// <summary>
        /// Id do comando.
        /// 1: Mensagem
        /// 2: Impressao
        /// 3: Mesa operador adiantamento.
        /// 4: Mesa operador conta parcial.
        /// 5: Mesa operador fechamento
        /// 6: Mesa observador adiantamento.
        /// 7: Mesa observador conta parcial.
        /// 8: Mesa observador fechamento
        /// 9: Mesa salvar pagamento
        /// 10: Mesa solicitar pagamento
        /// 11: Impressoras do Operador (Client)
        /// 12: Impressoras do Observador (Client)
        /// 13: Impressao direta (Client)
        /// 14: Mesa Descartar pagamentos (Server)
        /// 15: Comanda operador adiantamento.
        /// 16: Comanda operador conta parcial.
        /// 17: Comanda operador fechamento.
        /// 18: Comanda observador adiantamento.
        /// 19: Comanda observador conta parcial.
        /// 20: Comanda observador fechamento.
        /// 21: Alterar Senha da via Impressão.
        /// 22: Suprimento.
        /// 23: Sangria.
        /// 24: Fechar estação.
        /// </summary>
        public string comando_tipo { get; set; }
        /// <summary>
        /// Id do comando em Enum.
        /// 1: Mensagem
        /// 2: Impressao
        /// 3: Mesa operador adiantamento.
        /// 4: Mesa operador conta parcial.
        /// 5: Mesa operador fechamento.
        /// 6: Mesa observador adiantamento.
        /// 7: Mesa observador conta parcial.
        /// 8: Mesa observador fechamento.
        /// 9: Mesa salvar pagamento
        /// 10: Mesa solicitar pagamento
        /// 11: Impressoras do Operador (Client)
        /// 12: Impressoras do Observador (Client)
        /// 13: Impressao direta (Client)
        /// 14: Mesa Descartar Pagamentos (Server)
        /// 15: Comanda operador adiantamento.
        /// 16: Comanda operador conta parcial.
        /// 17: Comanda operador fechamento.
        /// 18: Comanda observador adiantamento.
        /// 19: Comanda observador conta parcial.
        /// 20: Comanda observador fechamento.
        /// 21: Alterar Senha da via Impressão.
        /// 22: Suprimento.
        /// 23: Sangria.
        /// 24: Fechar estação.
        /// </summary>
        private ComandoTipo _tipo;
        /// <summary>
        /// Setting tipo also rewrites comando_tipo with the enum's number, e.g. 2 becomes "2".
        /// Setting comando_tipo directly does not update tipo.
        /// </summary>
        public ComandoTipo tipo { get => _tipo; set { _tipo = value; comando_tipo = ((int)_tipo).ToString(); } }
        /// <summary>
        /// Descrição do comando.
        /// </summary>
        public string descricao { get; set; }
        /// <summary>
        /// Dispositivo de origem do comando.
        /// </summary>
        public string dispositivo_origem { get; set; }
        /// <summary>
        /// Dispositivo de destino do comando.
        /// </summary>
        public string dispositivo_destino { get; set; }
        /// <summary>
        /// Data de criação do comando.
        /// </summary>
        public string created_at { get; set; }
        /// <summary>
        /// Data da atualização do comando.
        /// </summary>
        public string update_at { get; set; }

        /// <summary>
        /// Parametros geral do comando.
        /// </summary>
        public object parametro { get; set; }

        /// <summary>
        /// Copies only the header fields. tipo and parametro are left untouched, so tipo can
        /// disagree with the copied comando_tipo until it is set.
        /// </summary>
        public void Convert(IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData comando)
        {
            id = comando.id;
            status = comando.status;
            comando_tipo = comando.comando_tipo;
            descricao = comando.descricao;
            dispositivo_origem = comando.dispositivo_origem;
            dispositivo_destino = comando.dispositivo_destino;
            created_at = comando.created_at;
            update_at = comando.update_at;
        }
    }
}
