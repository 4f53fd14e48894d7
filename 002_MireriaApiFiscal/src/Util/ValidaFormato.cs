namespace Mireria.ApiFiscal.Util
{
    /// <summary>The customer's CPF/CNPJ check digits, under the name this part calls: 003's ValidaFormato.</summary>
    public class ValidaFormato : Mireria.ApiFiscalNFeManager.Util.ValidaFormato
    {
    }
}
