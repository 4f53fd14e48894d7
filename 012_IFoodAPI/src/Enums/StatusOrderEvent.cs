/*
 * Lists 53 order event codes as three- or four-letter abbreviations, numbered from 0 in
 * declaration order. They have no Description attributes, so ToString returns the abbreviation
 * itself.
 */
namespace IFood.API.Enums
{
    // Respeitando a Nomenclatura do IFood
    public enum StatusOrderEvent
    {
        /// <summary>
        /// Inserting a member anywhere but the end shifts the number of every later member.
        /// </summary>
        PLC,
        CFM,
        CAN,
        DSP,
        CON,
        RTD,
        CAR,
        RTP,
        RDA,
        RDS,
        RDF,
        GTO,
        ADR,
        AAO,
        CLT,
        AAD,
        PRQ,
        PRQC,
        PCO,
        PCOF,
        RPS,
        PRS,
        CPR,
        CPT,
        BOA,
        CARF,
        CCR,
        CCA,
        CCD,
        RDR,
        DGA,
        DGD,
        OPA,
        DPH,
        DRH,
        DRGO,
        DRDO,
        DCR,
        DDCR,
        DDCS,
        DAR,
        DAU,
        DAA,
        DAD,
        DRCR,
        HSD,
        HSS,
        DCRA,
        DCRR,
        RTS,
        DHE,
        DPCR,
        DPCS
    }
}
