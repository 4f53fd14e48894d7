/*
 * Order step times: created_at always has a value, while read, cancelled and ready times are
 * nullable.
 */
using System;

namespace AiqFome.Api.Models.AiqFomeModels.OrderManagement
{

    public class Timeline
    {
        public DateTime created_at { get; set; }
        public DateTime? read_at { get; set; }
        public DateTime? cancelled_at { get; set; }
        public DateTime? ready_at { get; set; }
        public string timezone { get; set; }
    }
}
