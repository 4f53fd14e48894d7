/*
 * Wraps the gateway's REST endpoints for companies, devices, QR codes and messages behind one
 * object built from a ConfigModel. Every call goes through WebController.REQUISICAO with the token
 * flag set. Typed replies are filled by JSONController.ConverterParaObjeto from the reply's JSON
 * text, while delete and add read the data field dynamically. Constructing the controller already
 * queries the device list, so it performs a network request and fills Device with the first
 * registered device. Each status check repeats that query and refreshes Device.
 */
using Newtonsoft.Json;
using RestSharp;
using alrarel.softconnect.integration.api.Controller;
using alrarel.softconnect.integration.api.Models;
using alrarel.softconnect.integration.api.Utils;
using System;
using System.Linq;

namespace alrarel.softconnect.integration.api.Controllers
{
    public class APIController
    {
        #region Propriedades

        /// <summary>
        /// Connection settings passed to every request; set once by the constructor.
        /// </summary>
        private ConfigModel _config;
        /// <summary>
        /// First device from the most recent device list query; stays null while no device has ever
        /// been returned.
        /// </summary>
        public DeviceModel Device { get; private set; }

        #endregion

        #region Construtor

        public APIController(ConfigModel config)
        {
            _config = config;
            // Loads the device list so Device is filled right after construction; the returned
            // status is discarded here.
            GetDeviceStatus();
        }

        #endregion

        #region Company

        public RespostaCompaniesAll GetCompanies()
        {
            var resposta = WebController.REQUISICAO(_config, new RequisicaoModel { EndPoint = "/companies", UtilizaToken = true });
            
            // Any reply message other than OK, compared without case, becomes an exception
            // carrying that message.
            if(resposta.Mensagem.ToUpper() != "OK")
            {
                throw new Exception(resposta.Mensagem);
            }

            var acessoModel = new RespostaCompaniesAll();
            // The converter receives an empty instance and returns the filled object, which is
            // cast back to the concrete response type.
            acessoModel = (RespostaCompaniesAll)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), acessoModel);
            
            return acessoModel;

        }

        #endregion

        #region Device
        public RespostaDevicesAll GetDevices()
        {
            var resposta = WebController.REQUISICAO(_config, new RequisicaoModel { EndPoint = "/devices", UtilizaToken = true });
            var acessoModel = new RespostaDevicesAll();
            acessoModel = (RespostaDevicesAll)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), acessoModel);
            return acessoModel;
        }

        public DeviceModel GetDevice(string deviceId)
        {
            // The id is appended to the path as given, so for id abc the endpoint becomes
            // /device/abc.
            var resposta = WebController.REQUISICAO(_config, new RequisicaoModel { EndPoint = "/device/" + deviceId, UtilizaToken = true });
            var acessoModel = new RespostaDevice();
            acessoModel = (RespostaDevice)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), acessoModel);
            return acessoModel.Device;
        }

        public bool DeleteDevice(string deviceId)
        {
            var resposta = WebController.REQUISICAO(_config, new RequisicaoModel { EndPoint = "/device/" + deviceId, UtilizaToken = true, Metodo = Method.DELETE });
            // The reply is parsed as a dynamic JSON object and its data field is returned as the
            // deletion result.
            dynamic resp = JsonConvert.DeserializeObject(resposta.RespJSON.ToString());

            return resp.data;
        }

        public string AddDeviceGetId(RequisicaoDeviceAdd requisicaoDeviceAdd)
        {
            // The serialized device is posted as the body with isAddDevice set, and the new id is
            // read from data.id of the reply.
            var resposta = WebController.REQUISICAO(_config, new RequisicaoModel { EndPoint = "/device/add", UtilizaToken = true, JSONRequisicao = JSONController.ConverterParaJSON(requisicaoDeviceAdd), Metodo = Method.POST }, isAddDevice: true);
            dynamic resp = JsonConvert.DeserializeObject(resposta.RespJSON.ToString());

            return resp.data.id;
        }
        #endregion

        #region QrCode

        public DadosQrCode GetQRCode(string deviceId)
        {
            var resposta = WebController.REQUISICAO(_config, new RequisicaoModel { EndPoint = "/device/qrcode/" + deviceId, UtilizaToken = true }, false, true);
            var respostaQrCode = new RespostaQrCode();
            respostaQrCode = (RespostaQrCode)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), respostaQrCode);


            // A missing payload is reported as an error carrying the gateway's answer.
            if (respostaQrCode.dadosQrCode == null)
                throw new Exception(resposta.Mensagem + " " + resposta.RespJSON);

            if (respostaQrCode.dadosQrCode != null && respostaQrCode.dadosQrCode.Authenticated)
                return respostaQrCode.dadosQrCode;

            // Unauthenticated with no code yet means the code is still being generated, so the
            // request is repeated after a second.
            if (respostaQrCode.dadosQrCode.QRCode == null)
            {
                // Each retry is a new recursive call, so while the code stays missing the calls
                // keep nesting one second apart.
                System.Threading.Thread.Sleep(1000);
                return GetQRCode(deviceId);
            }

            // Unauthenticated with a code present, so the caller gets the code to display.
            return respostaQrCode.dadosQrCode;
        }

        #endregion

        #region Message
        public string SendMessage(RequisicaoMessage requisicaoMessage)
        {
            // Returns the raw reply JSON rather than a parsed object.
            var resposta = WebController.REQUISICAO(_config, new RequisicaoModel { EndPoint = "/message", UtilizaToken=true, JSONRequisicao=JSONController.ConverterParaJSON(requisicaoMessage), Metodo=Method.POST}, false, true);
            return resposta.RespJSON.ToString();
        }

        public string SendMessage(RequisicaoMessageLot requisicaoMessageLot)
        {
            // A null lot sends nothing and yields an empty string.
            if (requisicaoMessageLot == null)
                return "";
            // A lot of exactly one message is sent as a single message request, copying company,
            // device and additional fields, and Type stays unset.
            if(requisicaoMessageLot.Messages.Count == 1)
            {
                return SendMessage(new RequisicaoMessage { Additional = requisicaoMessageLot.Additional, CompanyId = requisicaoMessageLot.CompanyId, DeviceId = requisicaoMessageLot.DeviceId, Message = requisicaoMessageLot.Messages[0] });
            }

            // Two or more messages, or none, are posted together as the serialized lot.
            var resposta = WebController.REQUISICAO(_config, new RequisicaoModel { EndPoint = "/message", UtilizaToken = true, JSONRequisicao = JSONController.ConverterParaJSON(requisicaoMessageLot), Metodo = Method.POST }, false, true);
            return resposta.RespJSON.ToString();
        }

        public string GetMessage(string messageId)
        {
            var resposta = WebController.REQUISICAO(_config, new RequisicaoModel { EndPoint = "/message/" + messageId, UtilizaToken = true });
            return resposta.RespJSON.ToString();
        }

        #endregion

        #region Funções Auxiliares

        public bool GetServidorAcessivel()
        {
            // Reachable means the first device resolves to ONLINE, which itself costs a fresh
            // device list request.
            return GetDeviceStatus() == Enums.Device_Status.ONLINE;
        }

        public Enums.Device_Status GetDeviceStatus()
        {
            // The string is either a status description or a device id, and this method maps it
            // back to a status.
            var deviceId = GetDeviceId();

            if(deviceId == Enums.GetEnumDescription(Enums.Device_Status.WAITING))
            {
                return Enums.Device_Status.WAITING;
            }
            else if (deviceId == Enums.GetEnumDescription(Enums.Device_Status.OFFLINE) || string.IsNullOrEmpty(deviceId))
            {
                // An empty id, from no devices or an unmatched state, also counts as OFFLINE.
                return Enums.Device_Status.OFFLINE;
            }
            else
            {
                // Anything else is a device id, e.g. a READY device returns its Id and maps to
                // ONLINE.
                return Enums.Device_Status.ONLINE;
            }
        }

        private string GetDeviceId()
        {
            var devicesAll = GetDevices();

            // With no devices the empty string reaches GetDeviceStatus as OFFLINE, and Device
            // keeps its earlier value.
            if(devicesAll.Devices.Count() == 0)
            {
                Console.WriteLine("Nenhum Dispositivo Cadastrado!");
                return "";
            }

            var device = devicesAll.Devices.FirstOrDefault();
            // Only the first device is considered, so later devices never affect the status.
            Device = device;

            // WAITING is checked first, so a waiting device is reported as waiting even if its
            // Online flag is nonzero.
            if (device.Situation == Enums.GetEnumDescription(Enums.Device_Status.WAITING))
            {
                return Enums.GetEnumDescription(Enums.Device_Status.WAITING);
            }
            else if (device.Situation == Enums.GetEnumDescription(Enums.Device_Status.READY) || device.Online != 0)
            {
                // READY or any nonzero Online value yields the id, so a device with Online 1 and
                // Situation OFFLINE still counts as online.
                return device.Id;
            }
            else if (device.Situation == Enums.GetEnumDescription(Enums.Device_Status.OFFLINE) || device.Online == 0)
            {
                // Reached only when the device is neither waiting nor ready and Online is 0.
                return Enums.GetEnumDescription(Enums.Device_Status.OFFLINE);
            }
            else
            {
                return "";
            }
        }
        #endregion
    }
}
