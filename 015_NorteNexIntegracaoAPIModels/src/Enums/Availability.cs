namespace NorteNex.Integracao.API.Models.Enums
{
    /// <summary>
    /// Disponibilidade da loja, categoria ou produto. O nome vai no caminho das requisições.
    /// </summary>
    public enum Availability
    {
        AVAILABLE,
        UNAVAILABLE
    }
}
