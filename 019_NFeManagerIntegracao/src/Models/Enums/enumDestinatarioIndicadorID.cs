/*
 * Recipient identifier kinds; CPF is 0 and therefore the default value.
 */
namespace NFeManager.Integracao.Models.Enums
{
    public enum enumDestinatarioIndicadorID
    {
        CPF = 0,
        CNPJ = 1,
        Estrangeiro = 2,
    }
}
