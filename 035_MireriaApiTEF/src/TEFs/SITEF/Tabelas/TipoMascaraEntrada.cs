namespace Mireria.Api.TEF.TEFs.SITEF.Tabelas
{
    /// <summary>
    /// Tabela 15 do Manual SiTef
    /// </summary>
    public enum TipoMascaraEntrada
    {
        /// <summary>
        /// Values start at 1, so default(TipoMascaraEntrada), which is zero, matches no member.
        /// </summary>
        DATA = 1,
        NUMERO = 2,
        SENHA = 3,
        MOEDA = 4,
    }
}
