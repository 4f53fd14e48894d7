namespace NorteNex.Integracao.API.Models.Enums
{
    /// <summary>
    /// Ambiente da API: Release usa a URL de produção, os demais a de homologação
    /// </summary>
    public enum Environment
    {
        Homologation,
        Release
    }
}
