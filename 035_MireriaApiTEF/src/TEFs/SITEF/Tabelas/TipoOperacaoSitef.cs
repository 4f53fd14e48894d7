/*
 * Maps SiTef operation types to codes 0 to 7, declared out of numeric order (Debito is 2).
 */
namespace Mireria.Api.TEF.TEFs.SITEF.Tabelas
{
    /// <summary>
    /// Tabela 9 do Manual SiTef
    /// </summary>
    public enum TipoOperacaoSitef
    {
        Administrativo = 0,
        Transacao = 1,
        Recarga = 5,
        CorrespondenteBancario = 4,
        Credito = 3,
        Debito = 2,
        ReImpressao = 6,
        Estorno = 7,
    }
}
