/*
 * Environment codes are 1 for production and 2 for homologation; no zero member is defined.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumTipoAmbientes
    {
        PRODUCAO = 1,
        HOMOLOGACAO = 2
    }
}
