/*
 * Refit client that fetches the company configuration keys in a single parameterless GET, sending
 * only the version header.
 */
using Refit;
using DorvoTia.Lib.Models;
using System.Threading.Tasks;

namespace DorvoTia.Lib.ApiClients;

[Headers("Api-Version: v2")]
public interface IEmpresaConfiguracaoChaveApi
{
    [Get("/softauth/api/v2/empresa/configuracao-chaves")]
    Task<ApiResponse<ResponseModel<EmpresaConfiguracaoChaveModel>>> GetEmpresaConfiguracaoChaves();
}
