namespace PedeAi.Api.Models.PedeAiModels.Menu
{
  /// <summary>
  /// One option choice; max_amount is nullable, so a missing limit stays null.
  /// </summary>
  public class SubItemModel
  {
    public double price { get; set; }
    public int sequence { get; set; }
    public double? max_amount { get; set; }
    public int id { get; set; }
    public string name { get; set; }
  }
}
