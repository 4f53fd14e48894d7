using System.Collections.Generic;
using IntegracaoBriveVo.API.Controller;
using Mireria.DataManager.Modelo;

namespace CalraRio.ApiManager.Controller.Integracao.MFe
{
    /// <summary>
    /// Downloads the card acquirers (credenciadoras) as local card administrators.
    /// </summary>
    public class CredenciadoraController : ControllerBase
    {
        public static List<CartaoAdministradora> GetAll()
        {
            var list = new List<CartaoAdministradora>();
            foreach (var data in new ControllerCredenciadora(GetConfig()).GetAll().data)
                list.Add(new CartaoAdministradora { ID = data.id, Administradora = data.nome, CNPJ = data.cnpj });
            return list;
        }
    }
}
