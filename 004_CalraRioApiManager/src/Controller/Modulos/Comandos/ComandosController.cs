/*
 * Reads, sends and edits device commands through the BriveVo command controller, and turns a
 * stored connection configuration into that controller's config model. SetConfig stores the
 * configuration in the static mConfig, and each call that uses getConfig parses it again, so
 * SetConfig must run first; with mConfig null, ParseConfig throws on model.URL. GetComandos maps
 * API records to typed commands with type-specific parameters, while the send and edit methods map
 * the other way and log failures before returning false. TestWebServiceConnection works from a
 * config passed in and leaves mConfig untouched.
 */
namespace CalraRio.ApiManager.Controller.Modulos.Comandos {
    using IntegracaoBriveVo.API.Controller;
    using System;
    using System.Collections.Generic;
    using System.Linq;

    public class ComandosController {
        /// <summary>
        /// Shared by every static method here; null until SetConfig is called.
        /// </summary>
        public static Model.ConfigBriveVo mConfig;

        public static List<Model.Comando> GetComandos() {

            List<Model.Comando> ret = new List<Model.Comando>();
            ControllerComando ctrl = new ControllerComando(getConfig());

            // Not wrapped in try, so any failure here, including a missing configuration, reaches
            // the caller and no partial list is returned.
            foreach (var data in ctrl.GetAll().data) {
                Model.Comando cmd = new Model.Comando();
                cmd.Convert(data);
                // Enum.Parse accepts the numeric string as well as a member name; a string
                // matching neither throws before the switch is reached.
                cmd.tipo = (Model.Tipos.ComandoTipo)Enum.Parse(typeof(Model.Tipos.ComandoTipo),
                                                               data.comando_tipo);

                // The raw string, not the parsed enum, selects the parameter class; 102 and 105
                // share MesaFechamento, and any other code, even one Enum.Parse accepted, throws
                // NotSupportedException and abandons the whole list.
                switch (data.comando_tipo) {
                case "0":
                    Model.ComandoParametros.Mensagem message = new Model.ComandoParametros.Mensagem();
                    message.Convert(data);
                    cmd.parametro = message;
                    break;
                case "1":
                    Model.ComandoParametros.Impressao print = new Model.ComandoParametros.Impressao();
                    print.Convert(data);
                    cmd.parametro = print;
                    break;
                case "100":
                    Model.ComandoParametros.MesaContaParcial contaParcial = new Model.ComandoParametros.MesaContaParcial();
                    contaParcial.Convert(data);
                    cmd.parametro = contaParcial;
                    break;
                case "101":
                    Model.ComandoParametros.MesaAdiantamento adiantamento = new Model.ComandoParametros.MesaAdiantamento();
                    adiantamento.Convert(data);
                    cmd.parametro = adiantamento;
                    break;
                case "102":
                case "105":
                    Model.ComandoParametros.MesaFechamento fechamento = new Model.ComandoParametros.MesaFechamento();
                    fechamento.Convert(data);
                    cmd.parametro = fechamento;
                    break;
                case "103":
                    Model.ComandoParametros.MesaSolicitarPagamento solicitarPagamento = new Model.ComandoParametros.MesaSolicitarPagamento();
                    solicitarPagamento.Convert(data);
                    cmd.parametro = solicitarPagamento;
                    break;
                case "104":
                    Model.ComandoParametros.MesaSalvarPagamento salvarPagamento = new Model.ComandoParametros.MesaSalvarPagamento();
                    salvarPagamento.Convert(data);
                    cmd.parametro = salvarPagamento;
                    break;
                default:
                    throw new NotSupportedException();
                }
                ret.Add(cmd);
            }
            return ret;
        }

        public static bool EnviarComando(Model.Comando comando) {
            try {
                IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData cmd = new IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData();
                cmd.comando_tipo = comando.comando_tipo;
                cmd.descricao = comando.descricao;
                cmd.dispositivo_destino = comando.dispositivo_destino;
                cmd.dispositivo_origem = comando.dispositivo_origem;
                cmd.id = comando.id;
                // parametro must implement IComandoParamentro; otherwise the cast throws, which
                // the catch turns into false.
                cmd.parametros = ((Model.ComandoParametros.IComandoParamentro)comando.parametro).ToApiParametros();

                ControllerComando ctrl = new ControllerComando(getConfig());
                var retorno = ctrl.Add(cmd);
                // Only Valido is consulted; the rest of the response is discarded.
                if (retorno.Valido) {
                    return true;
                }
                return false;
            } catch (Exception ex) {
                IntegracaoBriveVo.API.Util.LogException.Main(ex, "");
                return false;
            }
        }

        public static bool EditarComando(Model.Comando comando) {
            try {
                // Unlike EnviarComando, status is copied and parametros is left unset, so this
                // edit carries no parameter payload.
                IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData cmd = new IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData();
                cmd.comando_tipo = comando.comando_tipo;
                cmd.descricao = comando.descricao;
                cmd.dispositivo_destino = comando.dispositivo_destino;
                cmd.dispositivo_origem = comando.dispositivo_origem;
                cmd.status = comando.status;
                cmd.id = comando.id;

                ControllerComando ctrl = new ControllerComando(getConfig());
                // id is converted to a 64-bit integer for the edit call; a value that cannot be
                // converted throws and yields false.
                var retorno = ctrl.Edit(cmd, Convert.ToInt64(cmd.id));
                if (retorno.Valido) {
                    return true;
                }
                return false;
            } catch (Exception ex) {
                IntegracaoBriveVo.API.Util.LogException.Main(ex, "");
                return false;
            }
        }

        public static bool SalvarComando(IntegracaoBriveVo.API.Models.BriveVo.API.ComandoData modelo) {
            try {

                ControllerComando ctrl = new ControllerComando(getConfig());
                // The record is sent as given, with no field mapping.
                var retorno = ctrl.Edit(modelo, Convert.ToInt64(modelo.id));
                if (retorno.Valido) {
                    return true;
                }
                return false;
            } catch (Exception ex) {
                IntegracaoBriveVo.API.Util.LogException.Main(ex, "");
                return false;
            }
        }

        public static void SetConfig(Model.ConfigBriveVo config) {
            mConfig = config;
        }

        protected static IntegracaoBriveVo.Models.ConfigModel getConfig() {
            return ParseConfig(mConfig);
        }

        protected static IntegracaoBriveVo.Models.ConfigModel ParseConfig(Model.ConfigBriveVo model) {
            IntegracaoBriveVo.Models.ConfigModel cfg = new IntegracaoBriveVo.Models.ConfigModel();
            string storeurl = "";
            // With a URL like a/softauth/device/7, the split on softauth gives two parts, and the
            // result keeps the first part plus softauth: a/softauth. Without softauth, everything
            // before the first device is kept, so a/device/7 gives a/; a URL with neither is used
            // whole.
            string[] storeUrlParse = model.URL.ToString().Split(new string[] { "softauth" },
                                                                 StringSplitOptions.None);
            if (storeUrlParse.Count() > 1) {
                storeurl = storeUrlParse[0];
                storeurl = $"{storeurl}softauth";
            } else {
                storeurl = model.URL.ToString().Split(new string[] { "device" },
                                                      StringSplitOptions.None)[0];
            }
            cfg.StoreUrl = storeurl;

            cfg.ClientID = model.ClientID;
            cfg.DeviceID = model.DeviceID;
            // SecretID of the stored model is carried as ClientSecret.
            cfg.ClientSecret = model.SecretID;
            return cfg;
        }

        public static bool TestWebServiceConnection(Model.ConfigBriveVo config) {
            try {
                // The token is invalidated before the request is made with the config under test.
                IntegracaoBriveVo.Controller.BriveVoController.InvalidarToken();
                ControllerComando ctrl = new ControllerComando(ParseConfig(config));
                // Any Get that returns without throwing counts as success; its result is ignored.
                ctrl.Get();
                return true;
            } catch (Exception ex) {
                IntegracaoBriveVo.API.Util.LogException.Main(ex, "");
                return false;
            }
        }
    }
}
