/*
 * Holds the parameters of a table payment-save command, including an optional card block with its
 * authorization data. It converts them to and from the API's ComandoParametro. The public Convert
 * copies the flat fields and then passes the card to two private Convert overloads, which build
 * MesaSalvarPagamentoCartao and its MesaSalvarPagamentoCartaoAutorizacao and each stop on null.
 * ToApiParametros walks the same structure in reverse, creating the API card and authorization
 * objects only when the local ones exist.
 */
using System;

namespace CalraRio.ApiManager.Model.ComandoParametros
{
    /// <summary>
    /// Comando de Mesa Salvar Pagamento.
    /// </summary>
    public class MesaSalvarPagamento : IComandoParamentro
    {
        public string operador_id { get; set; }
        public string operador { get; set; }
        public string mesa { get; set; }

        public string pagamento_codigo { get; set; }

        public string pagamento_descricao { get; set; }

        public decimal valor { get; set; }

        public string codigo_atendente { get; set; }

        /// <summary>
        /// Tipo de origem do comando, podendo ser: Mesa, Totem, Delivery, PDV, AppVendas e IntegracaoAPI
        /// </summary>
        public string tipo_origem { get; set; }

        /// <summary>
        /// Null when the incoming command had no card; both conversion directions check it before
        /// touching nested data.
        /// </summary>
        public MesaSalvarPagamentoCartao cartao { get; set; }

        public void Convert(IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData comando)
        {
            operador_id = comando.parametros.operador_id;
            operador = comando.parametros.operador;
            mesa = comando.parametros.mesa;
            pagamento_codigo = comando.parametros.pagamento_codigo;
            pagamento_descricao = comando.parametros.pagamento_descricao;
            valor = comando.parametros.valor;
            codigo_atendente = comando.parametros.codigo_atendente;
            tipo_origem = comando.parametros.comando_origem;
            // Hands the nested card to the private overload. With a null card, this.cartao is not
            // assigned and keeps its previous value, which is null on a fresh instance.
            Convert(comando.parametros.cartao);
        }

        private void Convert(IntegracaoBriveVo.API.Models.BriveVo.API.ComandoCartao cartao)
        {
            // Returning early leaves cartao and its autorizacao untouched.
            if (cartao == null) return;
            // Every non-null conversion replaces any earlier card object with a new one.
            this.cartao = new MesaSalvarPagamentoCartao();
            this.cartao.operacao_tipo = cartao.operacao_tipo;
            this.cartao.parcelas = cartao.parcelas;
            this.cartao.nao_imprimir_comprovante_cartao = cartao.nao_imprimir_comprovante_cartao;
            // Must run after this.cartao is assigned above, because the autorizacao overload
            // writes into cartao.autorizacao and would throw on a null cartao.
            Convert(cartao.autorizacao);
        }

        private void Convert(IntegracaoBriveVo.API.Models.BriveVo.API.ComandoCartaoAutorizacao autorizacao)
        {
            // A card without authorization keeps autorizacao null, which ToApiParametros checks
            // before copying.
            if (autorizacao == null) return;
            cartao.autorizacao = new MesaSalvarPagamentoCartaoAutorizacao();
            // All seventeen authorization fields are copied one to one as strings.
            cartao.autorizacao.auto = autorizacao.auto;
            cartao.autorizacao.bandeira = autorizacao.bandeira;
            cartao.autorizacao.bandeira_tipo = autorizacao.bandeira_tipo;
            cartao.autorizacao.bandeira_codigo = autorizacao.bandeira_codigo;
            cartao.autorizacao.instituicao_codigo = autorizacao.instituicao_codigo;
            cartao.autorizacao.bin = autorizacao.bin;
            cartao.autorizacao.cartao_titular = autorizacao.cartao_titular;
            cartao.autorizacao.cartao_validade = autorizacao.cartao_validade;
            cartao.autorizacao.credenciadora_cnpj = autorizacao.credenciadora_cnpj;
            cartao.autorizacao.autorizacao_codigo = autorizacao.autorizacao_codigo;
            cartao.autorizacao.comprovante_cliente = autorizacao.comprovante_cliente;
            cartao.autorizacao.comprovante_estabelecimento = autorizacao.comprovante_estabelecimento;
            cartao.autorizacao.comprovante_tipo = autorizacao.comprovante_tipo;
            cartao.autorizacao.forma_pagamento = autorizacao.forma_pagamento;
            cartao.autorizacao.host = autorizacao.host;
            cartao.autorizacao.nsu = autorizacao.nsu;
            cartao.autorizacao.numero_terminal = autorizacao.numero_terminal;
        }

        /// <summary>
        /// Builds a fresh ComandoParametro on each call; the flat fields are always sent, with
        /// tipo_origem going to comando_origem.
        /// </summary>
        public IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro ToApiParametros()
        {
            IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro parametro = new IntegracaoBriveVo.API.Models.BriveVo.API.ComandoParametro();
            parametro.operador_id = operador_id;
            parametro.operador = operador;
            parametro.mesa = mesa;
            parametro.pagamento_codigo = pagamento_codigo;
            parametro.pagamento_descricao = pagamento_descricao;
            parametro.valor = valor;
            parametro.codigo_atendente = codigo_atendente;
            parametro.comando_origem = tipo_origem;

            // Without a local card, no API cartao object is created, so parametro.cartao stays as
            // the ComandoParametro constructor leaves it.
            if (cartao != null)
            {
                parametro.cartao = new IntegracaoBriveVo.API.Models.BriveVo.API.ComandoCartao();
                parametro.cartao.operacao_tipo = cartao.operacao_tipo;
                parametro.cartao.parcelas = cartao.parcelas;
                // The receipt flag is written to the top-level parametro, the same place
                // MesaSolicitarPagamento sends it.
                parametro.nao_imprimir_comprovante_cartao = cartao.nao_imprimir_comprovante_cartao;
                // The API authorization object is created only when one exists locally.
                if (cartao.autorizacao != null)
                {
                    parametro.cartao.autorizacao = new IntegracaoBriveVo.API.Models.BriveVo.API.ComandoCartaoAutorizacao();
                    parametro.cartao.autorizacao.auto = cartao.autorizacao.auto;
                    parametro.cartao.autorizacao.bandeira = cartao.autorizacao.bandeira;
                    parametro.cartao.autorizacao.bandeira_tipo = cartao.autorizacao.bandeira_tipo;
                    parametro.cartao.autorizacao.bandeira_codigo = cartao.autorizacao.bandeira_codigo;
                    parametro.cartao.autorizacao.instituicao_codigo = cartao.autorizacao.instituicao_codigo;
                    parametro.cartao.autorizacao.bandeira_tipo = cartao.autorizacao.bandeira_tipo;
                    parametro.cartao.autorizacao.bin = cartao.autorizacao.bin;
                    parametro.cartao.autorizacao.cartao_titular = cartao.autorizacao.cartao_titular;
                    parametro.cartao.autorizacao.cartao_validade = cartao.autorizacao.cartao_validade;
                    parametro.cartao.autorizacao.credenciadora_cnpj = cartao.autorizacao.credenciadora_cnpj;
                    parametro.cartao.autorizacao.autorizacao_codigo = cartao.autorizacao.autorizacao_codigo;
                    parametro.cartao.autorizacao.comprovante_cliente = cartao.autorizacao.comprovante_cliente;
                    parametro.cartao.autorizacao.comprovante_estabelecimento = cartao.autorizacao.comprovante_estabelecimento;
                    parametro.cartao.autorizacao.comprovante_tipo = cartao.autorizacao.comprovante_tipo;
                    parametro.cartao.autorizacao.forma_pagamento = cartao.autorizacao.forma_pagamento;
                    parametro.cartao.autorizacao.host = cartao.autorizacao.host;
                    parametro.cartao.autorizacao.nsu = cartao.autorizacao.nsu;
                    parametro.cartao.autorizacao.numero_terminal = cartao.autorizacao.numero_terminal;
                }
            }

            return parametro;
        }
    }

    /// <summary>
    /// Card part of a payment: operation type and installment count as ints, the receipt flag and
    /// an optional authorization.
    /// </summary>
    public class MesaSalvarPagamentoCartao
    {
        public int operacao_tipo { get; set; }
        public int parcelas { get; set; }
        public bool nao_imprimir_comprovante_cartao { get; set; }
        public MesaSalvarPagamentoCartaoAutorizacao autorizacao { get; set; }
    }

    /// <summary>
    /// Authorization and receipt data of a card payment, with every field held as a string.
    /// </summary>
    public class MesaSalvarPagamentoCartaoAutorizacao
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
}
