/*
 * Data object for one audit record. It holds who performed an action and who authorized it, when,
 * on which screen and shift, from which application to which, and the justification. Every field
 * is text except additional, which is typed object so it can hold any extra payload.
 */
namespace CalraRio.ApiManager.Integracao.Auditoria.Model
{
    public class Audit
    {
        public string id { get; set; }
        public string company_identification { get; set; }
        public string operation_date { get; set; }
        public string source_application { get; set; }
        public string target_application { get; set; }
        public string origin_launch { get; set; }
        public string origin_launch_id { get; set; }
        public string user_id { get; set; }
        public string user_name { get; set; }
        public string user_authorization_id { get; set; }
        public string user_authorization_name { get; set; }
        public string action_description { get; set; }
        public string justification { get; set; }
        public string screen { get; set; }
        public string shift { get; set; }
        public object additional { get; set; }
        public string control_id { get; set; }
        public string created_at { get; set; }
    }
}
