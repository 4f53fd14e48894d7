/*
 * Fetches neighborhoods through the IntegracaoBriveVo client built from GetConfig, forwards that
 * client's progress to this class's static event under the label "Buscando Bairros", and converts
 * each item into the DataManager Bairro model.
 */
using System.Collections.Generic;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using CalraRio.ApiManager.Conversion;
using Mireria.DataManager.Modelo;
using static CalraRio.ApiManager.Controller.ApiManagerController;

namespace CalraRio.ApiManager.Controller.Integracao.Bairro
{
    public class ControllerBairro : ControllerBase
    {
        /// <summary>
        /// Because of "new", this static event hides the base one, so only subscribers of
        /// ControllerBairro.AtualizacaoStatusEvent receive these updates.
        /// </summary>
        new public static event AtualizacaoStatusEventHandler AtualizacaoStatusEvent;

        public static List<Mireria.DataManager.Modelo.Bairro> GetBairros()
        {
            var result = new List<Mireria.DataManager.Modelo.Bairro>();
            var controllerBairro = new IntegracaoBriveVo.API.Controller.ControllerBairro(GetConfig());

            controllerBairro.AtualizacaoStatusEvent += delegate (double atual, long total)
            {
                AtualizacaoStatusEvent?.Invoke("Buscando Bairros", atual, total);
            };

            var data = controllerBairro.Get().data;
            foreach (var detalhes in data)
            {
                // The converter receives the whole fetched list together with each item.
                result.Add(BairroToBairro.DoConversion(detalhes,data));
            }

            return result;
        }
    }
}
