/*
 * A weekday, kept as a string, with its list of time periods.
 */
using System.Collections.Generic;

namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class HoursOfWeekModel
    {
        public string day_of_week { get; set; }
        public List<TimePeriodModel> time_periods { get; set; }
    }
}
