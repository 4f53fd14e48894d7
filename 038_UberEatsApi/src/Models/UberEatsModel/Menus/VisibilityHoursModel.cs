/*
 * A visibility window: start and end dates as strings, plus one weekly hours entry.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class VisibilityHoursModel
    {
        public string start_date { get; set; }
        public string end_date { get; set; }
        public HoursOfWeekModel hours_of_week { get; set; }
    }
}
