/*
 * Carries a record id together with the cliente_id it refers to.
 */
namespace CalraRio.ApiManager.Model
{
    public class ClienteDeletado
    {
        public long id { get; set; }
        public long cliente_id { get; set; }
    }

}
