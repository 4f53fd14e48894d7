/*
 * Fetches the product group list from the remote API through a provider configured with the stored
 * connection settings and timeout, and returns it unchanged; the progress lambda is built but not
 * passed to the provider, so no status event is raised here.
 */
using IntegracaoBriveVo.API.Controller;
using IntegracaoBriveVo.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using Mireria.DataManager.Util;
using CalraRio.ApiManager.Conversion;
using System;
using System.Collections.Generic;
using Mireria.Configuracao;
using DorvoTia.Lib.Services;
using DorvoTia.Lib.Models;
using System.Windows.Forms;
using DorvoTia.Lib.Core;

namespace CalraRio.ApiManager.Controller.Integracao.Grupo
{
    public class ControllerGrupo : ControllerBase
    {
        public static event ApiManagerController.AtualizacaoStatusEventHandler AtualizacaoStatusEvent;

        public static List<Mireria.DataManager.Modelo.Grupo> GetGrupos()
        {
            List<Mireria.DataManager.Modelo.Grupo> list = new List<Mireria.DataManager.Modelo.Grupo>();

            Action<double,long> AtualizacaoStatus = (atual, total) => AtualizacaoStatusEvent?.Invoke("Buscando Grupos", atual, total);

            var apiManager = DorvoTia.Lib.Core.ApiManager.Create();
            var api = apiManager.UseProvider<DorvoTia.Lib.Core.ApiProviders.BriveVoProvider>(MireriaConfig.BRIVEVO_Config, MireriaConfig.BrivevoTimeout);
            // The provider's group service builds the list of Mireria Grupo models, and its result
            // replaces the empty list created above.
            list = api.Groups.GetGroups();
            return list;
        }
    }
}
