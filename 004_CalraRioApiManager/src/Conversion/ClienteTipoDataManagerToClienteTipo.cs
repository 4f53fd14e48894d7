/*
 * Builds the API client-type record from a local client group, sending GRP_COD as text for id and
 * GRP_DESCRI as the name.
 */
using Mireria.DataManager;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using CalraRio.ApiManager.Conversion.Util;
using Mireria.DataManager.Modelo;

namespace CalraRio.ApiManager.Conversion
{
    public class ClienteTipoDataManagerToClienteTipo
    {
        public static ClientesTiposData DoConversion(ClienteTipo modeloMireRia)
        {
            ClientesTiposData modeloBriveVo = new ClientesTiposData();
            modeloBriveVo.id = modeloMireRia.GRP_COD.ToString();
            modeloBriveVo.nome = modeloMireRia.GRP_DESCRI;

            return modeloBriveVo;
        }
    }
}
