/*
 * Holds a single message text, named for name-matched JSON payloads.
 */
namespace PedeAi.Api.Models.PedeAiModels
{
  public class DefaultModel
  {
    public string message { get; set; }
  }
}
