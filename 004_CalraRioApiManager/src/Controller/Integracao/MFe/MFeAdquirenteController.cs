using System.Collections.Generic;
using System.Linq;
using IntegracaoBriveVo.API.Controller;
using Mireria.DataManager.Modelo;

namespace CalraRio.ApiManager.Controller.Integracao.MFe
{
    /// <summary>
    /// Downloads the store's MF-e acquirers (request keys); the acquirer list fills the name and
    /// CNPJ the service leaves out.
    /// </summary>
    public class MFeAdquirenteController : ControllerBase
    {
        public static List<IntegrarLojasMFeAdquirente> GetAll(Mireria.DataManager.Modelo.Empresa empresa, List<CartaoAdministradora> administradoras)
        {
            var list = new List<IntegrarLojasMFeAdquirente>();
            foreach (var data in new ControllerMfeAquirente(GetConfig()).GetAll().data)
            {
                var administradora = administradoras?.FirstOrDefault(a => a.ID == data.credenciadora_id);
                list.Add(new IntegrarLojasMFeAdquirente
                {
                    ID = data.Id,
                    idLoja = empresa.ID,
                    idAdquirente = data.credenciadora_id,
                    AdquirenteDescricao = string.IsNullOrEmpty(data.adquirente_descricao) ? administradora?.Administradora : data.adquirente_descricao,
                    CNPJAdquirente = string.IsNullOrEmpty(data.cnpj_adquirente) ? administradora?.CNPJ : data.cnpj_adquirente,
                    ChaveRequisicao = data.chave_requisicao
                });
            }
            return list;
        }
    }
}
