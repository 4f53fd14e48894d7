/*
 * Describes a command passed between devices. ComandoData carries the command's identity, status,
 * type code, origin and destination devices and timestamps, and nests a ComandoParametro with the
 * values for that command. ComandoParametro can in turn nest a ComandoCartao, which nests a
 * ComandoCartaoAutorizacao with terminal, brand and receipt fields. ComandoEdit carries only id
 * and status. Apart from amounts, counts and flags, every value is a string, so no format is
 * checked when these objects are filled.
 */
using Newtonsoft.Json;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class Comando : ModeloBase<ComandoData> { }
    public class ComandoData
    {
        public string id { get; set; }
        public string status { get; set; }

        // TIPOS DE COMANDO
        // 1 = Mensagem
        // 2 = Abrir Gaveta
        // 3 = Registrar Pagamento
        // 4 = Cancelar Pagamento
        // 5 = Cancelar Todos os Pagamentos
        // 6 = Solicitar Fechamento
        // 7 = Cancelar Venda
        public string comando_tipo { get; set; }

        public string descricao { get; set; }
        public string dispositivo_origem { get; set; }
        public string dispositivo_destino { get; set; }
        public string created_at { get; set; }
        public string update_at { get; set; }

        /// <summary>
        /// Holds the arguments for this command. Newtonsoft leaves it null when the payload has no
        /// parametros, so check it before use.
        /// </summary>
        public ComandoParametro parametros { get; set; }
    }

    public class ComandoParametro
    {
        // ENVIO MIRERIA PRA IMPRESSORA
        public string comando_origem { get; set; }
        public string tipo { get; set; }
        public string titulo { get; set; }
        public string mensagem { get; set; }
        public string impressao { get; set; }
        public string operador_id { get; set; }

        // COMANDOS
        public string comando_tipo { get; set; }
        public string operador { get; set; }
        public string mesa { get; set; }
        public string divisao_conta { get; set; }
        public string codigo_atendente { get; set; }
        /// <summary>
        /// Decimal, unlike most fields around it, and it stays 0 when the key is missing. The total
        /// below behaves the same way.
        /// </summary>
        public decimal valor { get; set; }
        public string pagamento_codigo { get; set; }
        public string pagamento_descricao { get; set; }
        /// <summary>
        /// ComandoCartao also has this flag. They are two independent properties, and nothing here
        /// keeps them in agreement.
        /// </summary>
        public bool nao_imprimir_comprovante_cartao { get; set; }
        /// <summary>
        /// Integer that defaults to 0 when absent.
        /// </summary>
        public int tempo_exibicao { get; set; }
        public decimal total { get; set; }


        // CARTÃO
        public ComandoCartao cartao { get; set; }
    }

    /// <summary>
    /// Card data for a command. The operation type and instalment count are integers, and an
    /// optional authorization object is nested in it.
    /// </summary>
    public class ComandoCartao
    {
        public int operacao_tipo { get; set; }
        public int parcelas { get; set; }

        public bool nao_imprimir_comprovante_cartao { get; set; }
        public ComandoCartaoAutorizacao autorizacao { get; set; }
    }

    /// <summary>
    /// Authorization and receipt details of a card transaction. Every field is a string, including
    /// codes such as nsu and bin, so any leading zeros in the JSON text are kept.
    /// </summary>
    public class ComandoCartaoAutorizacao
    {
        public string numero_terminal { get; set; }
        public string forma_pagamento { get; set; }
        public string comprovante_tipo { get; set; }
        public string comprovante_cliente { get; set; }
        public string comprovante_estabelecimento { get; set; }
        public string nsu { get; set; }
        public string host { get; set; }
        public string auto { get; set; }
        public string bin { get; set; }
        public string bandeira { get; set; }
        public string bandeira_tipo { get; set; }
        public string bandeira_codigo { get; set; }
        public string instituicao_codigo { get; set; }
        public string credenciadora_cnpj { get; set; }
        public string autorizacao_codigo { get; set; }
        public string cartao_validade { get; set; }
        public string cartao_titular { get; set; }

    }

    /// <summary>
    /// Minimal shape that holds only id and status, separate from ComandoData.
    /// </summary>
    public class ComandoEdit
    {
        public string id { get; set; }
        public string status { get; set; }
    }
}
