/*
 * Defines the response envelopes the other models plug into. ModeloBase carries a list in data
 * plus paging through meta and last_page, while ModeloBaseSingle carries one T and a list of Meta
 * instead.
 */
using System.Collections.Generic;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class ModeloBase<T>
    {
        public bool valido { get; set; }
        public string JSONResposta { get; set; }
        public int code { get; set; }
        public string message { get; set; }
        public string human { get; set; }
        public Meta meta { get; set; }
        public int last_page { get; set; }
        public List<T> data { get; set; }
        public double date_sync { get; set; }
    }
    public class Meta
    {
        public Page page { get; set; }
    }

    /// <summary>
    /// Page mixes types: prev is a string while current, next and count are long.
    /// </summary>
    public class Page
    {
        public long current { get; set; }
        public string prev { get; set; }
        public long next { get; set; }
        public long count { get; set; }
    }
    public class ModeloBaseSingle<T>
    {
        public bool valido { get; set; }
        public string JSONResposta { get; set; }
        public int code { get; set; }
        public string message { get; set; }
        public string human { get; set; }   
        public List<Meta> meta { get; set; }
        /// <summary>
        /// data is a single T, so a Totalizador reply holds exactly one TotalizadorData.
        /// </summary>
        public T data { get; set; }
        public double date_sync { get; set; }
    }
}
