/*
 * Wraps the remote company API for the rest of the program: it reads the company record, adds and
 * lists authorized CNPJs, and reads the configured API keys. Every method is static. Each one
 * calls BriveVoController.InvalidarToken first and then builds a fresh client from GetConfig(), so
 * no client or response is kept between calls. Remote replies are copied into local model types.
 * The list-reading methods return null rather than an empty result when the server sends no data.
 */
using IntegracaoBriveVo.API.Controller;
using Mireria.DataManager.Modelo;
using Newtonsoft.Json;
using CalraRio.ApiManager.Conversion;
using System.Collections.Generic;
using System.Linq;
using IntegracaoBriveVo.Controller;
using CalraRio.ApiManager.Model;
using IntegracaoBriveVo.API.Models.BriveVo.API;

namespace CalraRio.ApiManager.Controller.Integracao.Empresa
{
    public class ControllerEmpresa : ControllerBase
    {
        /// <summary>
        /// Returns a list that always holds exactly one element, the company converted from the
        /// data of GetAll(). Exceptions from the remote call are not caught here and reach the
        /// caller.
        /// </summary>
        public static List<Mireria.DataManager.Modelo.Empresa> GetEmpresas()
        {
            var lstRetorno = new List<Mireria.DataManager.Modelo.Empresa>();

            BriveVoController.InvalidarToken();

            var controller = new IntegracaoBriveVo.API.Controller.ControllerEmpresa(GetConfig());
            lstRetorno.Add(EmpresaToEmpresa.DoConversion(controller.GetAll().data));        

            return lstRetorno;
        }

        public static void AddCnpjAutorizados(string json)
        {
            var model = Newtonsoft.Json.JsonConvert.DeserializeObject<CnpjAutorizadosDto>(json);
            // An empty Itens list returns before any token reset or remote call is made.
            if (!model.Itens.Any())
                return;

            var cnpjs = new List<EmpresaCnpjAutorizadoData>();
            // Each CNPJ string from the JSON is wrapped in its own request object, keeping the
            // input order and any duplicates.
            model.Itens.ForEach(e => cnpjs.Add(new EmpresaCnpjAutorizadoData()
            {
                cnpj = e
            }));

            BriveVoController.InvalidarToken();

            IntegracaoBriveVo.Controller.BriveVoController controller = new IntegracaoBriveVo.Controller.BriveVoController(GetConfig());
            // One request is sent per CNPJ, one at a time, in list order.
            foreach (var cnpj in cnpjs)
            {
                var result = controller.AddEmpresaCnpjAutorizada(cnpj);
            }
        }

        public static CnpjAutorizadosDto GetCnpjAutorizados()
        {
            BriveVoController.InvalidarToken();

            IntegracaoBriveVo.Controller.BriveVoController controller = new IntegracaoBriveVo.Controller.BriveVoController(GetConfig());
            var retorno = controller.GetEmpresasCnpjAutorizadas(0);
            // When there are no authorized CNPJs the result is null instead of an empty DTO, so
            // callers must check for null.
            if (retorno.data.Any())
            {
                CnpjAutorizadosDto dto = new CnpjAutorizadosDto();
                foreach (var d in retorno.data)
                {
                    dto.Itens.Add(d.cnpj);
                }
                return dto;
            }
            else
                return null;
        }

        /// <summary>
        /// Lista as chaves configuradas no servidor
        /// </summary>
        public static List<EmpresaConfiguracaoChaveAPI> GetEmpresaConfiguracaoChaves()
        {
            BriveVoController.InvalidarToken();

            IntegracaoBriveVo.Controller.BriveVoController controller = new IntegracaoBriveVo.Controller.BriveVoController(GetConfig());
            var retorno = controller.GetEmpresaConfiguracaoChaves();

            // Keys are copied field by field from the server shape into
            // EmpresaConfiguracaoChaveAPI. When the server returns no key at all, the method
            // returns null rather than this empty list.
            List<EmpresaConfiguracaoChaveAPI> chaves = new List<EmpresaConfiguracaoChaveAPI>();

            if (retorno.data.Any())
            {
                foreach (var result in retorno.data)
                {
                    chaves.Add(new EmpresaConfiguracaoChaveAPI()
                    {
                        ClientId = result.client_id,
                        ClientSecret = result.client_secret,
                        Description = result.description,
                        Id = result.id,
                        SoftConnectCompanyId = result.softconnect_company_id,
                        SoftConnectDeviceId = result.softconnect_device_id,
                        TestEnvironment = result.ambiente_teste,
                        Type = result.type
                    });
                }

                return chaves;
            }
            else
                return null;
        }

        /// <summary>
        /// Retorna as configuracoes pelo tipo da chave
        /// </summary>
        public static EmpresaConfiguracaoChaveAPI GetEmpresaConfiguracaoChaveByType(string type)
        {
            BriveVoController.InvalidarToken();

            IntegracaoBriveVo.Controller.BriveVoController controller = new IntegracaoBriveVo.Controller.BriveVoController(GetConfig());
            var retorno = controller.GetEmpresaConfiguracaoChaves();
            if (retorno.data.Any())
            {
                // The match ignores case and takes the first key in server order, so "abc" finds a
                // key typed "ABC". Both no match and no keys at all yield null.
                var result = retorno.data.FirstOrDefault(c => c.type.Equals(type, System.StringComparison.OrdinalIgnoreCase));
                if (result == null)
                    return null;

                EmpresaConfiguracaoChaveAPI chave = new EmpresaConfiguracaoChaveAPI();
                chave.ClientId = result.client_id;
                chave.ClientSecret = result.client_secret;
                chave.Description = result.description;
                chave.Id = result.id;
                chave.SoftConnectCompanyId = result.softconnect_company_id;
                chave.SoftConnectDeviceId = result.softconnect_device_id;
                chave.TestEnvironment = result.ambiente_teste;
                chave.Type = result.type;

                return chave;
            }
            else
                return null;
        }

    }
}
