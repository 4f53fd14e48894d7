/*
 * Service contract exposing the company configuration keys as a plain list.
 */
using DorvoTia.Lib.Models;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Interfaces;

public interface IEmpresaConfiguracaoChaveApiService
{
    Task<List<EmpresaConfiguracaoChaveModel>> GetEmpresaConfiguracaoChavesApiAsync();
}
