/*
 * Builds a local client group from an API client type. The id text is parsed once for ID and again
 * for GRP_COD, so both always hold the same number, and nome goes to GRP_DESCRI.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Mireria.DataManager;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;

namespace CalraRio.ApiManager.Conversion
{
    public class ClienteTipoToClienteTipoDataManager
    {
        public static ClienteTipo DoConversion(ClientesTiposData modeloBriveVo)
        {
            ClienteTipo modeloDataManagerTipo = new ClienteTipo();
            modeloDataManagerTipo.ID = StringUtils.ToIntSafe(modeloBriveVo.id);
            modeloDataManagerTipo.GRP_COD = StringUtils.ToIntSafe(modeloBriveVo.id);
            modeloDataManagerTipo.GRP_DESCRI = modeloBriveVo.nome;
            return modeloDataManagerTipo;
        }
    }
}
