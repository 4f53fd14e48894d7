/*
 * Describes one product inside an audit. Its lowercase property names are used as-is for the JSON
 * keys, and the price is kept as text.
 */
namespace CalraRio.ApiManager.Controller.Integracao.Auditoria.Model
{
    public class AuditAdditionalProduto
    {        
        public string origem_id { get; set; }
        public string id { get; set; }
        public string nome { get; set; }
        public double quantidade { get; set; }
        public string preco { get; set; }
    }
}
