/*
 * Fetches the company configuration key list from an API client, with an async method and a
 * blocking wrapper over it. In both methods any exception is logged through Logger.GravarLog and
 * turned into an empty list, so a failed call reaches the caller as an empty result instead of an
 * exception.
 */
using DorvoTia.Lib.ApiClients;
using DorvoTia.Lib.Interfaces;
using DorvoTia.Lib.Log;
using DorvoTia.Lib.Models;
using DorvoTia.Lib.Utils;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.Http;
using System.Threading.Tasks;

namespace DorvoTia.Lib.Services
{
    public class EmpresaConfiguracaoChaveService : IEmpresaConfiguracaoChaveApiService
    {
        private readonly IEmpresaConfiguracaoChaveApi _empresaConfiguracaoChaveApi;
        private long _latestTimestamp;

        public EmpresaConfiguracaoChaveService(IEmpresaConfiguracaoChaveApi empresaConfiguracaoChaveApi)
        {
            _empresaConfiguracaoChaveApi = empresaConfiguracaoChaveApi;
        }

        /// <summary>
        /// Awaits the API call and copies Content.Data into a new list; a null Content or Data
        /// throws inside the try and so yields an empty list.
        /// </summary>
        public async Task<List<EmpresaConfiguracaoChaveModel>> GetEmpresaConfiguracaoChavesApiAsync()
        {
            try
            {
                var allEmpresaConfiguracoesChaves = new List<EmpresaConfiguracaoChaveModel>();
                // ConfigureAwait(false) lets the continuation run without the caller's
                // synchronization context, which matters because the synchronous wrapper blocks on
                // this task.
                var result = await _empresaConfiguracaoChaveApi.GetEmpresaConfiguracaoChaves().ConfigureAwait(false);
                allEmpresaConfiguracoesChaves = result.Content.Data.ToList();

                return allEmpresaConfiguracoesChaves;
            }
            catch (Exception e)
            {
                Logger.GravarLog(e, e.Message, true);
                return new List<EmpresaConfiguracaoChaveModel>();
            }
        }

        /// <summary>
        /// Blocks the calling thread until the async method finishes; since that method already
        /// catches its own exceptions, this catch only sees what escapes it.
        /// </summary>
        public List<EmpresaConfiguracaoChaveModel> GetEmpresaConfiguracaoChavesApis()
        {
            try
            {
                return GetEmpresaConfiguracaoChavesApiAsync().GetAwaiter().GetResult();
            }
            catch (Exception e)
            {
                Logger.GravarLog(e, e.Message, true);
                return new List<EmpresaConfiguracaoChaveModel>();
            }
        }
    }
}
