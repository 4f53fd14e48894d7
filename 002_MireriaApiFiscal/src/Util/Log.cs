namespace Mireria.ApiFiscal.Util
{
    /// <summary>The error log of the NFC-e files, under the name this part calls: 003's Log.</summary>
    public class Log : Mireria.ApiFiscalNFeManager.Util.Log
    {
    }
}
