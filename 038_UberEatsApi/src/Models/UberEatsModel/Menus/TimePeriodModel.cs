/*
 * A start time and an end time, both kept as unparsed strings.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class TimePeriodModel
    {
        public string start_time { get; set; }
        public string end_time { get; set; }
    }
}
