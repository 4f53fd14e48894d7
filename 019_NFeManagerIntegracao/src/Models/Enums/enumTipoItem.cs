/*
 * Marks an item as a product (0) or a service (1).
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumTipoItem
    {
        Produto = 0,
        Servico = 1
    }
}
