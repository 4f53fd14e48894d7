/*
 * Pagination details read from a response's meta object; Prev and Next are nullable, and
 * VinculoFiscalService stops paging when Next is null.
 */
using Newtonsoft.Json;

namespace DorvoTia.Lib.Models
{
    public class MetaInfo
    {
        [JsonProperty("page")]
        public PageInfo Page { get; set; }
    }

    public class PageInfo
    {
        [JsonProperty("current")]
        public int Current { get; set; }

        [JsonProperty("prev")]
        public int? Prev { get; set; }

        [JsonProperty("next")]
        public int? Next { get; set; }

        [JsonProperty("count")]
        public int Count { get; set; }
    }
}
