/*
 * Per its labels, 0 means vICMSDeson is not deducted from the item value or the note total, and 1
 * means it is.
 */
using NFeManager.Integracao.Models.Attributes;

namespace NFeManager.Integracao.Models.Enums
{
    public enum enumImpostosICMSIndDeduzDeson
    {
        [DescricaoEnumNF("Valor do ICMS desonerado (vICMSDeson) não deduz do valor do item (vProd) / total da NF-e")]
        IndDeduzDeson0 = 0,

        [DescricaoEnumNF("Valor do ICMS desonerado (vICMSDeson) deduz do valor do item (vProd) / total da NF-e")]
        IndDeduzDeson1 = 1
    }
}
