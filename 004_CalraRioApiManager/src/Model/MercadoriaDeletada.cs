/*
 * Carries a record id together with the produto_id it refers to.
 */
namespace CalraRio.ApiManager.Model
{
    public class MercadoriaDeletada
    {
        public long id { get; set; }
        public long produto_id { get; set; }
    }
}
