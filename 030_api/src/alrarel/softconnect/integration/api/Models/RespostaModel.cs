namespace alrarel.softconnect.integration.api.Models
{
    internal class RespostaModel
    {
        public int CodigoHTTP { get; set; }
        public string Mensagem { get; set; }
        public object RespJSON { get; set; }
    }
}
