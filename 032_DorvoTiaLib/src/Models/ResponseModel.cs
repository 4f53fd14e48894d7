/*
 * Generic page envelope holding the rows in data plus page numbers, row range, totals, navigation
 * URLs and a date_sync value, all mapped to snake_case keys with Newtonsoft.
 */
using Newtonsoft.Json;
using System.Collections.Generic;
using System.Linq;

namespace DorvoTia.Lib.Models
{
    public class ResponseModel<T> where T : class
    {
        [JsonProperty("current_page")]
        public int CurrentPage { get; set; }

        /// <summary>
        /// Declared as IEnumerable&lt;T&gt;; Newtonsoft fills it with a List&lt;T&gt;, and it stays
        /// null when the key is absent.
        /// </summary>
        [JsonProperty("data")]
        public IEnumerable<T> Data { get; set; }

        [JsonProperty("first_page_url")]
        public string FirstPageUrl { get; set; }

        [JsonProperty("from")]
        public int From { get; set; }

        [JsonProperty("last_page")]
        public int LastPage { get; set; }

        [JsonProperty("last_page_url")]
        public string LastPageUrl { get; set; }

        [JsonProperty("next_page_url")]
        public string NextPageUrl { get; set; }

        [JsonProperty("path")]
        public string Path { get; set; }

        [JsonProperty("per_page")]
        public int PerPage { get; set; }

        [JsonProperty("prev_page_url")]
        public string PrevPageUrl { get; set; }

        [JsonProperty("to")]
        public int To { get; set; }

        [JsonProperty("total")]
        public int Total { get; set; }

        /// <summary>
        /// This is an int, unlike the long date_sync in LegacyResponseModel, so a value beyond the
        /// int range makes deserialization throw.
        /// </summary>
        [JsonProperty("date_sync")]
        public int DateSync { get; set; }
    }
}
