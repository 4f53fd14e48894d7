namespace CalraRio.ApiManager.Model.Tipos
{
    /// <summary>
    /// The table commands start at 100, so the numbers stay fixed even if new general types are
    /// added before them.
    /// </summary>
    public enum ComandoTipo
    {
        Mensagem,
        Impressao,
        MesaContaParcial = 100,
        MesaAdiantamento = 101,
        MesaFechamento = 102,
        MesaSolicitarPagamento = 103,
        MesaSalvarPagamento = 104

    }
    
    /// <summary>
    /// Member names are lowercase, so they match if serialized as names.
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
