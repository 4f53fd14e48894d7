/*
 * Service contract whose parameterless call yields a TokenResponseModel.
 */
using DorvoTia.Lib.Models;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Interfaces;

public interface IAuthService
{
    Task<TokenResponseModel> AuthenticateAsync();
}
