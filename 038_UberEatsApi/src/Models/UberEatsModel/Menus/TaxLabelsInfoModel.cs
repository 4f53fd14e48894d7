/*
 * A list of tax label strings plus a source string.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class TaxLabelsInfoModel
    {
        public List<string> labels { get; set; }
        public string source { get; set; }
    }
}
