/*
 * Describes one catalog by its id, its status and a list of context strings.
 */
using System.Collections.Generic;

namespace IFood.API.IFoodModels
{
    public class CatalogModel
    {
        public string catalogId { get; set; }
        public string status { get; set; }
        public List<string> context { get; set; }
    }
}
