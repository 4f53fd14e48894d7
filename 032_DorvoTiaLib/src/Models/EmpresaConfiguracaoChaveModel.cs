/*
 * Holds one company configuration key record; with no JSON attributes, each lowercase property
 * name is the key it is read from and written to.
 */
namespace DorvoTia.Lib.Models
{
    public class EmpresaConfiguracaoChaveModel
    {
        public int id { get; set; }
        public string description { get; set; }
        public string type { get; set; }
        public string client_id { get; set; }
        public string client_secret { get; set; }
        public int ambiente_teste { get; set; }
        public string softconnect_company_id { get; set; }
        public string softconnect_device_id { get; set; }
    }
}
