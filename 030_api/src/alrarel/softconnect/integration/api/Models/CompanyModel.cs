namespace alrarel.softconnect.integration.api.Models
{
    public class CompanyModel
    {
        public string Id { get; set; }
        public string Name { get; set; }
    }
}
