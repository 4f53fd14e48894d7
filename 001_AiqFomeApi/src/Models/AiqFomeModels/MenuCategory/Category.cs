/*
 * Data shape for one menu category; available_at is nullable, so a category can have no
 * availability time.
 */
using System;

namespace AiqFome.Api.Models.AiqFomeModels.MenuCategory
{
    public class Category
    {
        public int id { get; set; }
        public string name { get; set; }
        public string description { get; set; }
        public DateTime? available_at { get; set; }
        public int status { get; set; }
    }
}
