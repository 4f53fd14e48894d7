using System.Collections.Generic;

namespace CalraRio.ApiManager.Model
{
    /// <summary>
    /// The tax IDs (CNPJ) authorized for the company, as ControllerEmpresa reads and writes them.
    /// </summary>
    public class CnpjAutorizadosDto
    {
        public List<string> Itens { get; set; } = new List<string>();
    }
}
