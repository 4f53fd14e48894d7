/*
 * EventModel holds one event's id plus its order's id and status; @event escapes the keyword.
 * NewOrderModel lists them under events.
 */
using System.Collections.Generic;

namespace PedeAi.Api.Models.PedeAiModels.Events
{
  public class EventModel
  {
    public string id { get; set; }
    public string @event { get; set; }
    public string status { get; set; }
    public string order_status { get; set; }
    public string order_id { get; set; }
  }

  public class NewOrderModel
  {
    public List<EventModel> events { get; set; }
  }
}
