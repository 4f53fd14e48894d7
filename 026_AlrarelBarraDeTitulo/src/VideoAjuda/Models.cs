using System.Collections.Generic;

namespace Alrarel.VideoAjuda.API.Models
{
    /// <summary>
    /// What the program sends to the web service: its version.
    /// </summary>
    public class DadosWS
    {
        public int AppVersaoMajor { get; set; }
        public int AppVersaoMinor { get; set; }
        public int AppVersaoBuild { get; set; }
        public int AppVersaoRevision { get; set; }
    }

    /// <summary>
    /// The web service's answer: one entry per screen.
    /// </summary>
    public class RetornoWSBusca
    {
        public List<DadosWSRetorno> Dados { get; set; } = new List<DadosWSRetorno>();
    }

    /// <summary>
    /// The help of the screen (form Name) NomeFormulario.
    /// </summary>
    public class DadosWSRetorno : VideoAjudaInfo
    {
        public string NomeFormulario { get; set; }
    }
}
