/*
 * Implementations load themselves from a ComandoData through Convert and produce the API's
 * ComandoParametro through ToApiParametros.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Mireria.DataManager;

namespace CalraRio.ApiManager.Model.ComandoParametros
{
    public interface IComandoParamentro
    {
        void Convert(ComandoData comando);

        ComandoParametro ToApiParametros();
    }
}
