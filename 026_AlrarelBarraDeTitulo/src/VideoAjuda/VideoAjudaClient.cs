using System;
using System.Collections.Generic;
using System.Linq;
using Alrarel.VideoAjuda.API.Models;

namespace Alrarel.VideoAjuda.API
{
    /// <summary>
    /// The help video and text of one screen.
    /// </summary>
    public class VideoAjudaInfo
    {
        public string VideoURL { get; set; }
        public string TituloDoVideo { get; set; }
        public string ToolTipMensagem { get; set; }
    }

    /// <summary>
    /// Looks a screen up in the list that the program got from the web service (VideoAjudaHandler.Buscar)
    /// or from its saved copy, and put in DadosDeTelas.
    /// </summary>
    public static class VideoAjudaClient
    {
        public static List<DadosWSRetorno> DadosDeTelas { get; set; }

        /// <summary>
        /// Returns null for a screen with no entry, or while no list has been loaded.
        /// </summary>
        public static VideoAjudaInfo Capturar(string NomeFormulario)
        {
            return DadosDeTelas?.FirstOrDefault(d => string.Equals(d.NomeFormulario, NomeFormulario, StringComparison.OrdinalIgnoreCase));
        }
    }
}
