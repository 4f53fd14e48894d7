/*
 * A price entry pairing a description with a decimal price.
 */
namespace CalraRio.ApiManager.Model
{
    public class TabelaPreco
    {
        public string descricao { get; set; }
        public decimal preco { get; set; }
    }
}
