/*
 * Single event version, v1_00, stored as 0 rather than 100.
 */
namespace NFeManager.Integracao.Models.Enums
{
    public enum enumVersaoEvento
    {
        /// <summary>
        /// 1.00
        /// </summary>
        v1_00 = 0
    }
}
