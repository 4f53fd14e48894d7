/*
 * Command types and message kinds. Mensagem and Impressao take the values 0 and 1, and the table
 * commands run from 100 to 105. The snake_case members share those numbers, so Enum.Parse accepts
 * either spelling, while ToString on a value may return either name.
 */
namespace CalraRio.ApiManager.Model.Tipos
{
    public enum ComandoTipo
    {
        Mensagem,
        Impressao,
        MesaContaParcial = 100,
        MesaAdiantamento = 101,
        MesaFechamento = 102,
        MesaSolicitarPagamento = 103,
        MesaSalvarPagamento = 104,
        MesaConta = 105,

        // The names 033's table commands (ContaInterativaWebComandos) give the same types.
        envio_mensagem = Mensagem,
        envio_impressao = Impressao,
        mesa_conta_parcial = MesaContaParcial,
        mesa_conta = MesaConta,
        mesa_fechamento = MesaFechamento,
        mesa_solicitar_pagamento = MesaSolicitarPagamento,
        mesa_salvar_pagamento = MesaSalvarPagamento
    }
    
    /// <summary>
    /// The values run from info as 0 through toast as 4, in the order declared.
    /// </summary>
    public enum ComandoMensagemTipo
    {
        info,
        alerta,
        erro,
        sucesso,
        toast
    }
}
