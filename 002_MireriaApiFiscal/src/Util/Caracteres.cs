namespace Mireria.ApiFiscal.Util
{
    /// <summary>Text for the NFC-e fields without accents, under the name this part calls: 003's Caracteres.</summary>
    public class Caracteres : global::Util.Caracteres
    {
    }
}
