namespace Mireria.ApiFiscalNFeManager.Emissao.Modelos
{
    /// <summary>
    /// One receipt number (nRec) of an asynchronous send, as FormIteracaoServico keeps the last seven in
    /// Pedido.NFCe_Recibo (JSON).
    /// </summary>
    public class ReciboEnvioModel
    {
        public string nRec { get; set; }
    }
}
