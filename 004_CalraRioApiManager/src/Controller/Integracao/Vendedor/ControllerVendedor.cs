/*
 * Fetches salespeople from the BriveVo provider, loads indicators and splits salespeople into one
 * entry per profile, all as static helpers. GetVendedores reads a stored sync timestamp, lets the
 * provider change it and saves it back, so the value the provider returns becomes the starting
 * value for the next call.
 */
namespace CalraRio.ApiManager.Controller.Integracao.Vendedor {
    using IntegracaoBriveVo.API.Controller;
    using IntegracaoBriveVo.API.Models.BriveVo.API;
    using Newtonsoft.Json;
    using Mireria.Configuracao;
    using Mireria.DataManager.Modelo;
    using System.Collections.Generic;
    using System.Linq;
    using static ApiManagerController;
    using Indicador = Mireria.DataManager.Modelo.Indicador;

    public class ControllerVendedor : ControllerBase {

        public static event AtualizacaoStatusEventHandler AtualizacaoStatusEvent;

        public static List<Vendedor> GetVendedores() {

            List<Vendedor> vendedores = new List<Vendedor>();

            var manager = DorvoTia.Lib.Core.ApiManager.Create();

            var provider = manager.UseProvider<DorvoTia.Lib.Core.ApiProviders.BriveVoProvider>(MireriaConfig.BRIVEVO_Config,
                                                                                                                  MireriaConfig.BrivevoTimeout);
            string timestamp = MireriaConfig.BRIVEVO_FuncionariosTimeStamp;
            // The timestamp is passed by ref, and the value the provider leaves in it is written
            // back to configuration on the next line. If GetEmployees throws, the stored timestamp
            // stays unchanged.
            vendedores = provider.Employees.GetEmployees(ref timestamp);
            MireriaConfig.BRIVEVO_FuncionariosTimeStamp = timestamp;
            return vendedores;
        }

        public static List<Indicador> Getindicadores() {
            ControllerIndicador ctrl = new ControllerIndicador(GetConfig());
            var Indicadores = ctrl.GetAll();
            List<Indicador> lista = new List<Indicador>();
            // A null response and a response with no data both yield an empty list rather than
            // null.
            if (Indicadores == null) return lista;
            else if (Indicadores.data.Count() == 0) return lista;
            else {

                Indicadores.data.ForEach(indicador => lista.Add(Conversion.ShIndicadorToIndicador.DoConversion(indicador)));
                return lista;
            }
        }


        /// <summary>
        /// Expands each salesperson into one entry per profile in BriveVoPerfil, a JSON array
        /// of profiles; users without profiles are kept as they are.
        /// </summary>
        public static List<Vendedor> BriveVoCarregarPerfilUsuarios(List<Vendedor> lista) {
            List<Vendedor> retorno = new List<Vendedor>();

            foreach (Vendedor user in lista) {
                // Turno is set on the input object itself, before cloning, so kept users and every
                // clone carry an empty string instead of null.
                user.Turno = user.Turno ?? string.Empty;
                if (!string.IsNullOrEmpty(user.BriveVoPerfil)) {
                    List<UsuarioPerfil> lstPerfil = JsonConvert.DeserializeObject<List<UsuarioPerfil>>(user.BriveVoPerfil);
                    // A profile string holding an empty JSON array adds nothing, so that user is
                    // absent from the result.
                    foreach (UsuarioPerfil pf in lstPerfil) {
                        Vendedor cp = (Vendedor)user.Clone();
                        // Profile names are upper-cased and joined to the name with a backslash:
                        // profile garcom and Nome JOAO give GARCOM\JOAO.
                        cp.Nome = $"{pf.nome.ToUpper()}\\{cp.Nome}";
                        cp.BriveVoTipoPerfilSelecionado = pf.nome.ToUpper();
                        retorno.Add(cp);
                    }
                } else retorno.Add(user);
            }

            return retorno;
        }
    }
}
