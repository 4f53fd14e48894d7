/*
 * Service hours for one weekday string, given as a list of start and end time periods.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class ServiceAvailabilityModel
    {
        public string day_of_week { get; set; }
        public List<TimePeriodModel> time_periods { get; set; }
    }
}
