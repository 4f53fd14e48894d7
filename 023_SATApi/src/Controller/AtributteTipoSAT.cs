using System;

namespace SAT.Api.Controller
{
    /// <summary>
    /// Marks each Enum_SAT_Fabricantes member with the device type (SAT_SP or MFE_CE) it reports.
    /// </summary>
    [AttributeUsage(AttributeTargets.Field)]
    public sealed class AtributteTipoSATAttribute : Attribute
    {
        public Enum_SAT_TipoSAT TipoSAT { get; }

        public AtributteTipoSATAttribute(Enum_SAT_TipoSAT TipoSAT)
        {
            this.TipoSAT = TipoSAT;
        }
    }
}
