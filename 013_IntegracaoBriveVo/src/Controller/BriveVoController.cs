/*
 * Wraps a remote REST API: each public method fills a RequisicaoModel with the HTTP method,
 * endpoint, form fields or JSON body and headers, sends it through WebController.REQUISICAO with
 * the ConfigModel given to the constructor, and maps the returned RespostaModel into a typed
 * result. Reads share one shape: a non-200 status yields an invalid result with "Erro <status> -
 * <mensagem>" texts; otherwise the body is first read as a RespostaGeneric envelope, and only code
 * 1 fills the typed model. Most creates and updates go through AddGeneric/EditGeneric for one item
 * and AddGenericLista/EditGenericLista for batches, which send the entity as JSON inside one form
 * field; code 8 replies are flattened into a field-by-field message. Paged sales and fiscal-note
 * listings follow meta.page.next recursively and merge all pages. Token state lives in
 * WebController and is reached through the static members.
 */
using IntegracaoBriveVo.API;
using IntegracaoBriveVo.API.Models;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.API;
using IntegracaoBriveVo.Models.BriveVo.Authentication;
using IntegracaoBriveVo.Models.BriveVo.Device;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Linq;
using System.Reflection;
using System.Text;

namespace IntegracaoBriveVo.Controller
{
    /// <summary>
    /// One instance serves one configuration; every request reuses the same Configuracoes object,
    /// so any change made to it by one call is seen by the calls that follow.
    /// </summary>
    public class BriveVoController
    {
        /// <summary>
        /// Handed to every WebController.REQUISICAO call; AddDevice rewrites its StoreUrl in place.
        /// </summary>
        private ConfigModel Configuracoes { get; set; }
        public BriveVoController(ConfigModel config)
        {
            Configuracoes = config;
        }

        /// <summary>
        /// Registers the configured device by posting client_id and device_id as form fields, then
        /// maps the reply into RespostaDeviceAdd with the same status and envelope checks as the
        /// reads, except that a 500 status gets a fixed message from the settings.
        /// </summary>
        public RespostaDeviceAdd AddDevice()
        {
            RequisicaoModel Req = new RequisicaoModel();
            Req.Metodo = Method.POST;
            Req.EndPoint = "/device/add";
            // This is the only request in this class that sets UtilizaToken, and it sets it to
            // false.
            Req.UtilizaToken = false;
            // Removes every occurrence of "/device/add" from the stored StoreUrl before sending,
            // so a StoreUrl that ends with that endpoint is cut back to its base and the endpoint
            // is not doubled when it is appended. The change stays on the shared configuration for
            // all later calls.
            Configuracoes.StoreUrl = Configuracoes.StoreUrl.Replace(Req.EndPoint, "");
            Req.FORMRequisicao = new System.Collections.Specialized.NameValueCollection();
            Req.FORMRequisicao.Add("client_id", Configuracoes.ClientID);
            Req.FORMRequisicao.Add("device_id", Configuracoes.DeviceID);
            // The second and third arguments are false and true, as in nearly every call here;
            // GetEmpresaConfiguracaoChaves is the one call that passes false as the last argument.
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaDeviceAdd Resp = new RespostaDeviceAdd();
            // Any status other than 200 copies the transport message into both message and human,
            // so for example a 404 with message "Not Found" returns "Not Found" in each field.
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.message = Resposta.Mensagem;
                Resp.human = Resposta.Mensagem;
                // A 500 replaces the transport text with the ErroInternoServidor setting in both
                // fields, so callers see one fixed text for server failures.
                if (Resposta.CodigoHTTP == 500)
                {
                    Resp.message = API.Properties.Settings.Default.ErroInternoServidor;
                    Resp.human = API.Properties.Settings.Default.ErroInternoServidor;
                }
                return Resp;
            }
            RespostaGeneric RespGeral = new RespostaGeneric();
            // The body is read twice: first as the generic envelope to check code, then, only when
            // code is 1, as the full typed reply.
            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);
            if (RespGeral.code == 1)
            {
                // ConverterParaObjeto returns an object that is cast back to the caller's type;
                // the envelope fields message and human come from the body here, and valido is set
                // afterwards because it is not part of the reply.
                Resp = (RespostaDeviceAdd)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
                Resp.valido = true;
                return Resp;
            }
            else
            {
                // Code other than 1 keeps the server's own message and human texts from the
                // envelope.
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                return Resp;
            }
        }

        /// <summary>
        /// An ID of 0 lists all groups; any other value asks for that group, e.g. 7 gives
        /// "/api/produtos/grupos/7". The request keeps the model's default HTTP method.
        /// </summary>
        public ProdutosGrupos GetGrupos(long ID)
        {
            RequisicaoModel Req = new RequisicaoModel();
            if (ID == 0)
                Req.EndPoint = "/api/produtos/grupos";
            else
                Req.EndPoint = "/api/produtos/grupos/" + ID.ToString();
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric RespGeral = new RespostaGeneric();
            ProdutosGrupos Resp = new ProdutosGrupos();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                // Builds texts such as "Erro 404 - Not Found"; message also appends the raw body,
                // and the null-conditional keeps this line working when no body came back.
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                return Resp;
            }
            // From here on the body is assumed present, since a 200 status was seen.
            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);
            if (RespGeral.code == 1)
            {
                // On success the whole reply, including its data list, is mapped onto
                // ProdutosGrupos.
                Resp = (ProdutosGrupos)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
                Resp.valido = true;
                return Resp;
            }
            else
            {
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                return Resp;
            }
        }
        /// <summary>
        /// Shortcut for the full list, same as GetGrupos(0).
        /// </summary>
        public ProdutosGrupos GetGrupos()
        {
            return GetGrupos(0);
        }

        /// <summary>
        /// Adiciona um grupo no ecommerce da Alrarel
        /// </summary>
        /// <returns></returns>
        public RespostaGeneric AddGrupo(ProdutosGruposData Grupo)
        {
            // Posts the group as JSON inside the form field "grupo"; the returned ChaveIDRetorno
            // holds the id the server put in data.
            return AddGeneric(Grupo, "/api/produtos/grupos", "grupo");
        }

        public RespostaGeneric EditGrupo(ProdutosGruposData Grupo)
        {
            // Grupo.id becomes the last URL segment, so an entity whose id is not set targets
            // whatever id the default value produces.
            return EditGeneric(Grupo, Grupo.id, "/api/produtos/grupos", "grupo");
        }

        //API Fabricantes
        public ProdutosFabricantes GetFabricantes(long ID)
        {
            // Same flow as GetGrupos, against the manufacturers endpoint; ID 0 lists all, any
            // other value selects one.
            RequisicaoModel Req = new RequisicaoModel();
            if (ID == 0)
                Req.EndPoint = "/api/produtos/fabricantes";
            else
                Req.EndPoint = "/api/produtos/fabricantes/" + ID.ToString();
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric RespGeral = new RespostaGeneric();
            ProdutosFabricantes Resp = new ProdutosFabricantes();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                return Resp;
            }
            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);
            if (RespGeral.code == 1)
            {
                Resp = (ProdutosFabricantes)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
                Resp.valido = true;
                return Resp;
            }
            else
            {
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                return Resp;
            }
        }
        /// <summary>
        /// Shortcut for the full manufacturer list.
        /// </summary>
        public ProdutosFabricantes GetFabricantes()
        {
            return GetFabricantes(0);
        }
        public RespostaGeneric AddFabricante(ProdutosFabricantesData Fabricante)
        {
            // The entity is sent inside the form field "fabricante".
            return AddGeneric(Fabricante, "/api/produtos/fabricantes", "fabricante");
        }
        public RespostaGeneric EditFabricante(ProdutosFabricantesData Fabricante)
        {
            // Updates through a PUT on "/api/produtos/fabricantes/<id>" using Fabricante.id.
            return EditGeneric(Fabricante, Fabricante.id, "/api/produtos/fabricantes", "fabricante");
        }

        /// <summary>
        /// A single product is asked for through an extra "id" segment, e.g. ID 12 gives
        /// "/api/produtos/produtos/id/12", while ID 0 lists all products.
        /// </summary>
        public ProdutosProdutosGet GetProdutos(long ID)
        {
            RequisicaoModel Req = new RequisicaoModel();
            if (ID == 0)
                Req.EndPoint = "/api/produtos/produtos";
            else
                Req.EndPoint = "/api/produtos/produtos/id/" + ID.ToString();
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric RespGeral = new RespostaGeneric();
            ProdutosProdutosGet Resp = new ProdutosProdutosGet();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                return Resp;
            }
            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);
            if (RespGeral.code == 1)
            {
                Resp = (ProdutosProdutosGet)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
                Resp.valido = true;
                // The raw reply is kept in JSONResposta on both envelope outcomes, but not on a
                // non-200 status.
                Resp.JSONResposta = Resposta.RespJSON.ToString();
                return Resp;
            }
            else
            {
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                Resp.JSONResposta = Resposta.RespJSON.ToString();
                return Resp;
            }
        }
        public ProdutosProdutosGet GetProdutos()
        {
            return GetProdutos(0);
        }
        /// <summary>
        /// Single-item create: the reply's data value is read as the new id.
        /// </summary>
        public RespostaGeneric AddProduto(ProdutosProdutosData Produto)
        {
            return AddGeneric(Produto, "/api/produtos/produtos", "produto");
        }

        /// <summary>
        /// Batch create: the whole list is serialized into one "produto" form field and the reply
        /// is mapped as a batch result rather than a single id.
        /// </summary>
        public RespostaAdicaoEdicaoLote AddProduto(List<ProdutosProdutosData> Produtos)
        {
            return AddGenericLista(Produtos, "/api/produtos/produtos", "produto");
        }

        public RespostaGeneric EditProduto(ProdutosProdutosData Produto)
        {
            return EditGeneric(Produto, Produto.id, "/api/produtos/produtos", "produto");
        }

        /// <summary>
        /// Batch edit is sent as the same POST as a batch create; only the Adicionado and
        /// Atualizado flags differ in the result.
        /// </summary>
        public RespostaAdicaoEdicaoLote EditProduto(List<ProdutosProdutosData> Produtos)
        {
            return EditGenericLista(Produtos, "/api/produtos/produtos", "produto");
        }

        /// <summary>
        /// Lists all fiscal links, same as passing 0.
        /// </summary>
        public ProdutosVinculosFiscais GetVinculosFiscais()
        {
            return GetVinculosFiscais(0);
        }

        /// <summary>
        /// Unlike most reads, this one also keeps the raw body in JSONResposta on the
        /// envelope-error and success paths, and on non-200 when a body exists.
        /// </summary>
        public ProdutosVinculosFiscais GetVinculosFiscais(long id)
        {
            RequisicaoModel Req = new RequisicaoModel();
            if (id == 0)
                Req.EndPoint = "/api/produtos/vinculosfiscais";
            else
                Req.EndPoint = $"/api/produtos/vinculosfiscais/{id.ToString()}";

            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric RespGeral = new RespostaGeneric();
            ProdutosVinculosFiscais Resp = new ProdutosVinculosFiscais();

            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = $"Erro {Resposta.CodigoHTTP.ToString()} - {Resposta.Mensagem}";
                Resp.message = $"Erro {Resposta.CodigoHTTP.ToString()} - {Resposta.Mensagem} - {Resposta.RespJSON?.ToString()}";
                // On this path the raw body, if there is one, is stored even for non-200 responses.
                Resp.JSONResposta = Resposta.RespJSON?.ToString();
                return Resp;
            }

            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);

            if (RespGeral.code == 1)
            {
                Resp = (ProdutosVinculosFiscais)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
                Resp.valido = true;
            }
            else
            {
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
            }
            // Set after both branches, so JSONResposta is filled whether code was 1 or not.
            Resp.JSONResposta = Resposta.RespJSON.ToString();
            return Resp;
        }

        //API Áreas
        public AreasAreas GetArea(long ID)
        {
            // ID 0 lists all areas; any other value is appended, e.g. 3 gives
            // "/api/areas/areas/3".
            RequisicaoModel Req = new RequisicaoModel();
            if (ID == 0)
                Req.EndPoint = "/api/areas/areas";
            else
                Req.EndPoint = $"/api/areas/areas/{ID.ToString()}";

            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric RespGeral = new RespostaGeneric();
            AreasAreas Resp = new AreasAreas();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = $"Erro {Resposta.CodigoHTTP.ToString()} - {Resposta.Mensagem}";
                Resp.message = $"Erro {Resposta.CodigoHTTP.ToString()} - {Resposta.Mensagem} - {Resposta.RespJSON?.ToString()}";
                return Resp;
            }

            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);

            if (RespGeral.code == 1)
            {
                Resp = (AreasAreas)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
                Resp.valido = true;
                return Resp;
            }
            else
            {
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                return Resp;
            }
        }

        public AreasAreas GetArea()
        {
            return GetArea(0);
        }
        public RespostaGeneric AddArea(AreasAreasData Area)
        {
            // Areas use the form field name "areas", plural, unlike the singular names used for
            // the other entities.
            return AddGeneric(Area, "/api/areas/areas", "areas");
        }
        public RespostaGeneric EditArea(AreasAreasData Area)
        {
            // Uses Area.id as the last URL segment of the PUT.
            return EditGeneric(Area, Area.id, "/api/areas/areas", "areas");
        }

        /// <summary>
        /// Picks one endpoint by the inputs: an empty document with ID &gt; 0 looks up by id, an
        /// empty document with ID 0 or below lists all clients, and a non-empty document ignores ID
        /// entirely.
        /// </summary>
        public ClientesClientes GetClientes(string CPF_CNPJ, long ID = 0)
        {
            RequisicaoModel Req = new RequisicaoModel();
            if (String.IsNullOrEmpty(CPF_CNPJ) && ID > 0)
                Req.EndPoint = $"/api/clientes/clientes/id/{ID.ToString()}";
            else if (String.IsNullOrEmpty(CPF_CNPJ))
                Req.EndPoint = $"/api/clientes/clientes";
            else
            {
                // Only the length decides the path: 11 characters go to the cpf route, any other
                // length, such as 14, goes to the cnpj route; the document is placed in the URL as
                // given, so punctuation is not removed.
                if (CPF_CNPJ.Length == 11)
                    Req.EndPoint = $"/api/clientes/clientes/cpf/{CPF_CNPJ}";
                else
                    Req.EndPoint = $"/api/clientes/clientes/cnpj/{CPF_CNPJ}";
            }
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric RespGeral = new RespostaGeneric();
            ClientesClientes Resp = new ClientesClientes();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = $"Erro {Resposta.CodigoHTTP.ToString()} - {Resposta.Mensagem}";
                Resp.message = $"Erro {Resposta.CodigoHTTP.ToString()} - {Resposta.Mensagem} - {Resposta.RespJSON?.ToString()}";
                return Resp;
            }

            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);

            if (RespGeral.code == 1)
            {
                Resp = (ClientesClientes)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
                Resp.valido = true;
                // The raw body is kept in JSONResposta on both envelope outcomes.
                Resp.JSONResposta = Resposta.RespJSON.ToString();
                return Resp;
            }
            else
            {
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                Resp.JSONResposta = Resposta.RespJSON.ToString();
                return Resp;
            }
        }

        public ClientesClientes GetClientes()
        {
            // Null document and ID 0 select the full client list.
            return GetClientes(null);
        }

        public ClientesClientes GetClientes(long ID)
        {
            // Null document with the id selects the id route, provided the id is greater than 0.
            return GetClientes(null, ID);
        }

        public RespostaGeneric AddCliente(ClientesClientesData Cliente)
        {
            // Clients use the "/api/clientes/v2/clientes" route for create and update, while reads
            // use "/api/clientes/clientes".
            return AddGeneric(Cliente, "/api/clientes/v2/clientes", "cliente");
        }

        public RespostaAdicaoEdicaoLote AddCliente(List<ClientesClientesData> Clientes)
        {
            // Batch create of clients in a single "cliente" form field.
            return AddGenericLista(Clientes, "/api/clientes/v2/clientes", "cliente");
        }

        public RespostaGeneric EditCliente(ClientesClientesData Cliente)
        {
            return EditGeneric(Cliente, Cliente.id, "/api/clientes/v2/clientes", "cliente");
        }

        public RespostaAdicaoEdicaoLote EditCliente(List<ClientesClientesData> Clientes)
        {
            // Batch update of clients through the shared batch POST.
            return EditGenericLista(Clientes, "/api/clientes/v2/clientes", "cliente");
        }

        /// <summary>
        /// Asks for the full employee list by passing 0.
        /// </summary>
        public Funcionarios GetFuncionarios()
        {
            return GetFuncionarios(0);
        }

        /// <summary>
        /// id 0 lists all employees; any other value uses the "/id/&lt;n&gt;" route. JSONResposta
        /// is filled on every path, including non-200 when a body exists.
        /// </summary>
        public Funcionarios GetFuncionarios(long id = 0)
        {
            RequisicaoModel Req = new RequisicaoModel();
            if (id == 0)
                Req.EndPoint = "/api/funcionario";
            else
                Req.EndPoint = $"/api/funcionario/id/{id.ToString()}";
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric RespGeral = new RespostaGeneric();
            Funcionarios Resp = new Funcionarios();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                Resp.JSONResposta = Resposta.RespJSON?.ToString();
                return Resp;
            }
            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);
            if (RespGeral.code == 1)
            {
                Resp = (Funcionarios)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
                Resp.valido = true;
            }
            else
            {
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
            }
            Resp.JSONResposta = Resposta.RespJSON.ToString();
            return Resp;
        }

        //API Empresa
        public Empresa GetEmpresas(long id = 0)
        {
            // Same pattern as GetFuncionarios for companies: 0 lists all, any other id uses
            // "/api/empresa/id/<n>", and JSONResposta is kept on every path.
            RequisicaoModel Req = new RequisicaoModel();
            if (id == 0)
                Req.EndPoint = "/api/empresa";
            else
                Req.EndPoint = "/api/empresa/id/" + id.ToString();
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric RespGeral = new RespostaGeneric();
            Empresa Resp = new Empresa();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                Resp.JSONResposta = Resposta.RespJSON?.ToString();
                return Resp;
            }
            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);
            if (RespGeral.code == 1)
            {
                Resp = (Empresa)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
                Resp.valido = true;
            }
            else
            {
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
            }
            Resp.JSONResposta = Resposta.RespJSON.ToString();
            return Resp;
        }

        /// <summary>
        /// Shortcut for the full company list.
        /// </summary>
        public Empresa GetEmpresas()
        {
            return GetEmpresas(0);
        }

        /// <summary>
        /// Lists authorized CNPJ entries when id is 0, or reads one entry by appending the id
        /// directly after "cnpj-autorizado/".
        /// </summary>
        public EmpresaCnpjAutorizado GetEmpresasCnpjAutorizadas(long id = 0)
        {
            RequisicaoModel Req = new RequisicaoModel();
            if (id == 0)
                Req.EndPoint = "/api/empresa/cnpj-autorizado";
            else
                Req.EndPoint = "/api/empresa/cnpj-autorizado/" + id.ToString();
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric RespGeral = new RespostaGeneric();
            EmpresaCnpjAutorizado Resp = new EmpresaCnpjAutorizado();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                Resp.JSONResposta = Resposta.RespJSON?.ToString();
                return Resp;
            }
            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);
            if (RespGeral.code == 1)
            {
                Resp = (EmpresaCnpjAutorizado)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
                Resp.valido = true;
            }
            else
            {
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
            }
            Resp.JSONResposta = Resposta.RespJSON.ToString();
            return Resp;
        }

        /// <summary>
        /// Unlike AddGeneric, the entity travels as a JSON body in JSONRequisicao rather than
        /// inside a form field, and the reply's data is an object whose id is read back.
        /// </summary>
        public RespostaGeneric AddEmpresaCnpjAutorizada(EmpresaCnpjAutorizadoData cnpjsAutorizado)
        {
            RequisicaoModel Req = new RequisicaoModel();
            Req.Metodo = Method.POST;
            Req.EndPoint = "/api/empresa/cnpj-autorizado";
            Req.JSONRequisicao = IntegracaoBriveVo.Controller.JSONController.ConverterParaJSON(cnpjsAutorizado, false);
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            // The envelope is parsed only for a 200 status, so the body of an error status is not
            // read here.
            RespostaGeneric RespGeral = Resposta.CodigoHTTP != 200 ? new RespostaGeneric() : (RespostaGeneric)IntegracaoBriveVo.Controller.JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), new RespostaGeneric());
            RespostaGeneric Resp = new RespostaGeneric();

            if (Resposta.CodigoHTTP != 200)
            {
                Resp.Valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                return Resp;
            }
            else if (RespGeral.code == 1)
            {
                // Converte string em JObject
                JObject jsonO = JObject.Parse(Resposta.RespJSON.ToString());
                // Seleciona o token pelo caminho desejado
                IEnumerable<JToken> jsonR = jsonO.Children().Where(w => w.Path == "data").Values();
                // data is taken as the first value of the top-level "data" property and
                // deserialized into the entity to read its id.
                EmpresaCnpjAutorizadoData retEmpresaCnpjAutorizado = JsonConvert.DeserializeObject<EmpresaCnpjAutorizadoData>(jsonR.FirstOrDefault().ToString());
                // RespJSON holds only the data part of the reply, not the whole body.
                Resp.RespJSON = jsonR.FirstOrDefault().ToString();
                Resp.ChaveIDRetorno = retEmpresaCnpjAutorizado.id;
                Resp.Valido = true;
                Resp.Adicionado = true;
                Resp.human = "Cadastrado com Sucesso";
                return Resp;
            }
            else if (RespGeral.code == 8)
            {
                // Validation failures are formatted by TratarErro8, which builds a new result
                // instead of filling Resp.
                return TratarErro8(RespGeral, Resposta);
            }
            else
            {
                Resp.Valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                return Resp;
            }
        }

        /// <summary>
        /// PUT on "/api/empresa/cnpj-autorizado/&lt;id&gt;" with a JSON body; the success path sets
        /// the same flags and text as the create, including Adicionado and "Cadastrado com
        /// Sucesso".
        /// </summary>
        private RespostaGeneric EditEmpresaCnpjAutorizada(EmpresaCnpjAutorizadoData cnpjsAutorizado)
        {
            RequisicaoModel Req = new RequisicaoModel();
            Req.Metodo = Method.PUT;
            Req.EndPoint = "/api/empresa/cnpj-autorizado/" + cnpjsAutorizado.id.ToString();
            Req.JSONRequisicao = IntegracaoBriveVo.Controller.JSONController.ConverterParaJSON(cnpjsAutorizado, false);
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric RespGeral = Resposta.CodigoHTTP != 200 ? new RespostaGeneric() : (RespostaGeneric)IntegracaoBriveVo.Controller.JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), new RespostaGeneric()); 
            RespostaGeneric Resp = new RespostaGeneric();

            if (Resposta.CodigoHTTP != 200)
            {
                Resp.Valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                return Resp;
            }
            else if (RespGeral.code == 1)
            {
                // Converte string em JObject
                JObject jsonO = JObject.Parse(Resposta.RespJSON.ToString());
                // Seleciona o token pelo caminho desejado
                IEnumerable<JToken> jsonR = jsonO.Children().Where(w => w.Path == "data").Values();
                EmpresaCnpjAutorizadoData retEmpresaCnpjAutorizado = JsonConvert.DeserializeObject<EmpresaCnpjAutorizadoData>(jsonR.FirstOrDefault().ToString());
                Resp.RespJSON = jsonR.FirstOrDefault().ToString();
                Resp.ChaveIDRetorno = retEmpresaCnpjAutorizado.id;
                Resp.Valido = true;
                Resp.Adicionado = true;
                Resp.human = "Cadastrado com Sucesso";
                return Resp;
            }
            else if (RespGeral.code == 8)
            {
                return TratarErro8(RespGeral, Resposta);
            }
            else
            {
                Resp.Valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                return Resp;
            }

        }

        /// <summary>
        /// Reads the company key configuration from the v2 route with an Api-Version header of
        /// "v2".
        /// </summary>
        public EmpresaConfiguracaoChaves GetEmpresaConfiguracaoChaves()
        {
            RequisicaoModel Req = new RequisicaoModel();
            Req.EndPoint = $"/api/v2/empresa/configuracao-chaves";
            Req.CabecalhoHTTP = new NameValueCollection();
            Req.CabecalhoHTTP.Add("Api-Version", "v2");

            // The last argument here is false, where every other call in this class passes true.
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, false);
            RespostaGeneric RespGeral = new RespostaGeneric();
            EmpresaConfiguracaoChaves Resp = new EmpresaConfiguracaoChaves();

            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = $"Erro {Resposta.CodigoHTTP.ToString()} - {Resposta.Mensagem}";
                Resp.message = $"Erro {Resposta.CodigoHTTP.ToString()} - {Resposta.Mensagem} - {Resposta.RespJSON?.ToString()}";
                return Resp;
            }

            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);
            // The whole body is deserialized straight into EmpresaConfiguracaoChaves, and valido
            // becomes true for any 200 reply without looking at the envelope code.
            Resp = JsonConvert.DeserializeObject<EmpresaConfiguracaoChaves>(Resposta.RespJSON.ToString());
            Resp.valido = true;
            Resp.JSONResposta = Resposta.RespJSON.ToString();
            return Resp;
        }

        /// <summary>
        /// Recupera Informações da Venda a partir da sua NF-e
        /// </summary>
        /// <param name="guid"></param>
        /// <returns>Vendas</returns>
        public Vendas GetVendasNotaFiscal(string guid)
        {
            // The guid is placed in the URL as given, with no check that it is non-empty.
            RequisicaoModel Req = new RequisicaoModel();
            Req.EndPoint = $"/api/vendas/vendas/consulta/{guid}";
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric RespGeral = new RespostaGeneric();
            Vendas Resp = new Vendas();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                return Resp;
            }
            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);
            if (RespGeral.code == 1)
            {
                JObject json = JObject.Parse(Resposta.RespJSON.ToString());
                // The "meta" property is removed from the parsed body before mapping, so only the
                // remaining properties reach the Vendas model.
                json.Property("meta").Remove();

                Resp = (Vendas)JSONController.ConverterParaObjeto(json.ToString(), Resp);
                // Validity is taken from data.nota in the reply instead of being set to true, so a
                // code 1 reply can still come back invalid.
                Resp.valido = Resp.data.nota;
                return Resp;
            }
            else
            {
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                return Resp;
            }
        }

        /// <summary>
        /// Fetches one page of sales and then, while the reply names a next page, calls itself for
        /// that page and appends the results, so a caller gets every page from the given one onward
        /// in a single list.
        /// </summary>
        private PedidoVendas GetVendas(DateTime DataInicial, bool TodasAsVendas, int page = 1)
        {
            // Builds a year-month-day text with month and day padded to two digits, e.g. month 3
            // and day 5 become "03" and "05".
            string Datetime = DataInicial.Year.ToString() + "-" + DataInicial.Month.ToString("D2") + "-" + DataInicial.Day.ToString("D2");
            RequisicaoModel Req = new RequisicaoModel();
            // When TodasAsVendas is true the date is not used in the URL at all.
            if (TodasAsVendas)
                Req.EndPoint = "/api/vendas/filtro/page/" + page.ToString();
            else
                Req.EndPoint = "/api/vendas/filtro/data/" + Datetime + "/page/" + page.ToString();
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            PedidoVendas Resp = new PedidoVendas();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                return Resp;
            }
            RespostaGeneric RespGeral = new RespostaGeneric();
            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);
            if (RespGeral.code == 1)
            {
                Resp = (PedidoVendas)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
                Resp.valido = true;

                int? RecordsPages = null;
                // The next page is looked up only when this page has data; an empty page ends the
                // listing even if the meta would name another page.
                if (Resp.data.Count > 0)
                {
                    RespostaGenericPages RespGeralPaginada = new RespostaGenericPages();
                    RespGeralPaginada = (RespostaGenericPages)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeralPaginada);
                    RecordsPages = RespGeralPaginada.meta.page.next;
                }

                List<PedidoVendasData> Vendas = new List<PedidoVendasData>();
                PedidoVendas ObjVendas = new PedidoVendas();
                // The same body is mapped again into a separate object so its data can be copied
                // into the list that collects all pages.
                ObjVendas = (PedidoVendas)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), ObjVendas);
                Vendas.AddRange(ObjVendas.data);


                // A null "next" marks the last page. A page that fails ends the listing with its
                // own invalid result.
                if (RecordsPages != null)
                {
                    // Example: page 1 names next 2, page 2 names next 3, page 3 has next null;
                    // three requests are made and the list holds page 1, then 2, then 3 in that
                    // order. Each page adds one level of recursion.
                    PedidoVendas Proxima = GetVendas(DataInicial, TodasAsVendas, Convert.ToInt32(RecordsPages));
                    if (!Proxima.valido)
                        return Proxima;
                    Vendas.AddRange(Proxima.data);
                }

                Resp.valido = true;
                // The merged list replaces data, so the returned object carries page 1's envelope
                // with every page's records.
                Resp.data = Vendas;
                return Resp;
            }
            else
            {
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                return Resp;
            }
        }
        /// <summary>
        /// Recupera Informações das vendas de acordo com a data de Entrada
        /// </summary>
        /// <param name="DataInicial"></param>
        /// <returns></returns>
        public PedidoVendas GetVendas(DateTime DataInicial)
        {
            // Date-filtered listing starting at page 1.
            return GetVendas(DataInicial, false);
        }
        public PedidoVendas GetVendas()
        {
            // Unfiltered listing; DateTime.Today is passed only to fill the parameter and does not
            // reach the URL.
            return GetVendas(DateTime.Today, true);
        }

        /// <summary>
        /// Pages through NF-e records starting at page, following meta.page.next as GetVendas does;
        /// a failed later page replaces the whole result.
        /// </summary>
        public NF GetNFe(int page = 1)
        {
            RequisicaoModel Req = new RequisicaoModel();
            Req.EndPoint = "/api/nfenfce/nfe/page/" + page.ToString();
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            NF Resp = new NF();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                return Resp;
            }
            // Here the body is mapped straight into NF and its own code is checked, without a
            // separate envelope read.
            Resp = (NF)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
            if (Resp.code == 1)
            {
                int? RecordsPages = null;
                if (Resp.data.Count > 0)
                {
                    RespostaGenericPages RespGeralPaginada = new RespostaGenericPages();
                    RespGeralPaginada = (RespostaGenericPages)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeralPaginada);
                    RecordsPages = RespGeralPaginada.meta.page.next;
                }

                List<NFData> Vendas = new List<NFData>();
                NF ObjVendas = new NF();
                ObjVendas = (NF)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), ObjVendas);
                Vendas.AddRange(ObjVendas.data);
                if (RecordsPages != null)
                {
                    NF Proxima = GetNFe(Convert.ToInt32(RecordsPages));
                    if (!Proxima.valido)
                        return Proxima;
                    Vendas.AddRange(Proxima.data);
                }

                Resp.valido = true;
                Resp.data = Vendas;
                return Resp;
            }
            else
            {
                // On a code other than 1, message and human keep whatever the body mapped into
                // them, since only valido is changed.
                Resp.valido = false;
                return Resp;
            }
        }

        /// <summary>
        /// Funcionalidade ainda está em Implementação
        /// </summary>
        /// <param name="DataInicial"></param>
        /// <returns></returns>
        [Obsolete("Está sendo Desenvolvido")]
        public NF GetNFCe(DateTime DataInicial)
        {
            // Date-filtered NFC-e listing from page 1.
            return GetNFCe(DataInicial, false);
        }

        public NF GetNFCe()
        {
            // Unfiltered NFC-e listing from page 1.
            return GetNFCe(DateTime.Today, true);
        }

        public NF GetNFCe(int page)
        {
            // Unfiltered listing that starts at the given page and still follows every later page.
            return GetNFCe(DateTime.Today, true, page);
        }

        private NF GetNFCe(DateTime DataInicial, bool TodasAsVendas, int page = 1)
        {
            // Same two-digit month and day format as GetVendas.
            string Datetime = DataInicial.Year.ToString() + "-" + DataInicial.Month.ToString("D2") + "-" + DataInicial.Day.ToString("D2");
            RequisicaoModel Req = new RequisicaoModel();
            // The date, when used, is sent as a "data" query parameter after the page number
            // rather than as a path segment.
            if (TodasAsVendas)
                Req.EndPoint = "/api/nfenfce/nfce/page/" + page.ToString();
            else
                Req.EndPoint = "/api/nfenfce/nfce/page/" + page.ToString() + "?data=" + Datetime;
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            NF Resp = new NF();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                return Resp;
            }
            Resp = (NF)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
            if (Resp.code == 1)
            {
                int? RecordsPages = null;
                // Paging stops on an empty page, as in GetNFe.
                if (Resp.data.Count > 0)
                {
                    RespostaGenericPages RespGeralPaginada = new RespostaGenericPages();
                    RespGeralPaginada = (RespostaGenericPages)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeralPaginada);
                    RecordsPages = RespGeralPaginada.meta.page.next;
                }

                List<NFData> Vendas = new List<NFData>();
                NF ObjVendas = new NF();
                ObjVendas = (NF)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), ObjVendas);
                Vendas.AddRange(ObjVendas.data);
                if (RecordsPages != null)
                {
                    // Recursion keeps the same filter settings for every page.
                    NF Proxima = GetNFCe(DataInicial, TodasAsVendas, Convert.ToInt32(RecordsPages));
                    if (!Proxima.valido)
                        return Proxima;
                    Vendas.AddRange(Proxima.data);
                }

                Resp.valido = true;
                Resp.data = Vendas;
                return Resp;
            }
            else
            {
                Resp.valido = false;
                return Resp;
            }
        }

        /// <summary>
        /// Shared single-item create: posts the entity serialized to JSON as the value of one form
        /// field named by parametro_objeto, e.g. "produto", and maps the envelope into a
        /// RespostaGeneric.
        /// </summary>
        private RespostaGeneric AddGeneric(object Classe, string EndPoint, string parametro_objeto)
        {
            RequisicaoModel Req = new RequisicaoModel();
            Req.Metodo = Method.POST;
            // Trailing slashes are removed so the endpoint ends exactly at the collection path.
            Req.EndPoint = EndPoint.TrimEnd('/');
            string FORMRequisicao = JSONController.ConverterParaJSON(Classe);
            Req.FORMRequisicao = new System.Collections.Specialized.NameValueCollection();
            Req.FORMRequisicao.Add(parametro_objeto, FORMRequisicao);
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            // The envelope is parsed only for a 200 status, so the body of an error status is not
            // read here.
            RespostaGeneric RespGeral = Resposta.CodigoHTTP != 200 ? new RespostaGeneric() : (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), new RespostaGeneric()); 
            RespostaGeneric Resp = new RespostaGeneric();

            if (Resposta.CodigoHTTP != 200)
            {
                Resp.Valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                return Resp;
            }
            else if (RespGeral.code == 1)
            {
                // Converte string em JObject
                JObject jsonO = JObject.Parse(Resposta.RespJSON.ToString());
                // Seleciona o token pelo caminho desejado
                IEnumerable<JToken> jsonR = jsonO.Children().Where(w => w.Path == "data").Values();
                // The data value of the reply is read as a number and returned as the new record's
                // id; a reply whose data is not numeric cannot be read this way.
                Resp.ChaveIDRetorno = jsonR.FirstOrDefault().Value<long>();
                Resp.Valido = true;
                Resp.Adicionado = true;
                Resp.human = "Cadastrado com Sucesso";
                return Resp;
            }
            else if (RespGeral.code == 8)
            {
                // Validity is not set in this branch, so it keeps the default of a new
                // RespostaGeneric; human gets ": " appended.
                Resp.code = RespGeral.code;
                Resp.human = RespGeral.human + ": ";
                Resp.message = RespGeral.message;
                List<string> lvlOne = new List<string>();
                JObject jsonO = JObject.Parse(Resposta.RespJSON.ToString());
                // data is expected to be an object whose properties each hold a list of messages
                // for one field.
                IJEnumerable<JToken> jsonR = jsonO.Children().Where(w => w.Path == "data").FirstOrDefault().Values();
                foreach (JProperty item in jsonR)
                {
                    StringBuilder lvlTwo = new StringBuilder();
                    foreach (var nItem in item.Values())
                        lvlTwo.Append(nItem.ToString() + "; ");
                    // For each field, its messages are joined with "; " and the name is prefixed,
                    // e.g. {"a":["x"],"b":["y","z"]} gives "a: x;" and "b: y; z;".
                    lvlOne.Add(item.Name + ": " + lvlTwo.ToString().TrimEnd(';').Trim());
                }
                // Field texts are appended with no separator, so with server message "M" the
                // result is "Ma: x;b: y; z;".
                foreach (var item in lvlOne)
                    Resp.message += item.ToString();
                // Trims the final ";" and any trailing ":", turning the example into "Ma: x;b: y;
                // z".
                Resp.message = Resp.message.Trim().TrimEnd(';').Trim().TrimEnd(':').Trim();
                return Resp;
            }
            else
            {
                Resp.Valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                return Resp;
            }
        }

        /// <summary>
        /// Batch create: the whole collection goes into one form field and, on code 1, the full
        /// reply is mapped into RespostaAdicaoEdicaoLote instead of reading a single id.
        /// </summary>
        private RespostaAdicaoEdicaoLote AddGenericLista(object Classe, string EndPoint, string parametro_objeto)
        {
            RequisicaoModel Req = new RequisicaoModel();
            Req.Metodo = Method.POST;
            Req.EndPoint = EndPoint.TrimEnd('/');
            string FORMRequisicao = JSONController.ConverterParaJSON(Classe);
            Req.FORMRequisicao = new System.Collections.Specialized.NameValueCollection();
            Req.FORMRequisicao.Add(parametro_objeto, FORMRequisicao);
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric RespGeral = Resposta.CodigoHTTP != 200 ? new RespostaGeneric() : (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), new RespostaGeneric()); 
            RespostaAdicaoEdicaoLote Resp = new RespostaAdicaoEdicaoLote();

            if (Resposta.CodigoHTTP != 200)
            {
                Resp.Valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                return Resp;
            }
            else if (RespGeral.code == 1)
            {
                // The mapped object replaces Resp, so Valido and Adicionado must be set after this
                // line.
                Resp = (RespostaAdicaoEdicaoLote)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), new RespostaAdicaoEdicaoLote());

                Resp.Valido = true;
                Resp.Adicionado = true;
                return Resp;
            }
            else
            {
                Resp.Valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                return Resp;
            }
        }

        /// <summary>
        /// Shared single-item update: PUT to the collection path plus the id, with the entity as
        /// JSON in one form field.
        /// </summary>
        private RespostaGeneric EditGeneric(object Classe, int id, string EndPoint, string parametro_objeto)
        {
            RequisicaoModel Req = new RequisicaoModel();
            Req.Metodo = Method.PUT;
            // Example: "/api/produtos/produtos/" with id 42 becomes "/api/produtos/produtos/42".
            Req.EndPoint = EndPoint.TrimEnd('/') + "/" + id.ToString();
            string FORMRequisicao = JSONController.ConverterParaJSON(Classe);
            Req.FORMRequisicao = new System.Collections.Specialized.NameValueCollection();
            Req.FORMRequisicao.Add(parametro_objeto, FORMRequisicao);
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric Resp = new RespostaGeneric();

            if (Resposta.CodigoHTTP != 200)
            {
                Resp.Valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                return Resp;
            }
            // The envelope is parsed only after the 200 check, with the same effect as the
            // conditional parse in AddGeneric.
            RespostaGeneric RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), new RespostaGeneric());
            if (RespGeral.code == 1)
            {
                // Converte string em JObject
                JObject jsonO = JObject.Parse(Resposta.RespJSON.ToString());
                // Seleciona o token pelo caminho desejado
                IEnumerable<JToken> jsonR = jsonO.Children().Where(w => w.Path == "data").Values();
                // The data value of the reply is read as a number and returned as the id.
                Resp.ChaveIDRetorno = jsonR.FirstOrDefault().Value<long>();
                Resp.Valido = true;
                Resp.Atualizado = true;
                Resp.human = "Atualizado com Sucesso";
                return Resp;
            }
            else if (RespGeral.code == 8)
            {
                Resp.code = RespGeral.code;
                Resp.human = RespGeral.human + ": ";
                Resp.message = RespGeral.message;
                List<string> lvlOne = new List<string>();
                JObject jsonO = JObject.Parse(Resposta.RespJSON.ToString());
                IJEnumerable<JToken> jsonR = jsonO.Children().Where(w => w.Path == "data").FirstOrDefault().Values();
                foreach (JProperty item in jsonR)
                {
                    StringBuilder lvlTwo = new StringBuilder();
                    foreach (var nItem in item.Values())
                        lvlTwo.Append(nItem.ToString() + "; ");
                    // Unlike AddGeneric, the joined text is kept as is, so
                    // {"a":["x"],"b":["y","z"]} with message "M" ends as "Ma: x; b: y; z" after
                    // the final trims.
                    lvlOne.Add(item.Name + ": " + lvlTwo.ToString());
                }
                foreach (var item in lvlOne)
                    Resp.message += item.ToString();
                Resp.message = Resp.message.Trim().TrimEnd(';').Trim().TrimEnd(':').Trim();
                return Resp;
            }
            else
            {
                Resp.Valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                return Resp;
            }
        }

        /// <summary>
        /// Batch update reuses the batch create request, so the same POST is sent, and then the
        /// flags are switched. They are switched whatever the outcome, so callers must check Valido
        /// to learn whether the batch worked.
        /// </summary>
        private RespostaAdicaoEdicaoLote EditGenericLista(object Classe, string EndPoint, string parametro_objeto)
        {
            RespostaAdicaoEdicaoLote Resp = AddGenericLista(Classe, EndPoint, parametro_objeto);
            Resp.Adicionado = false;
            Resp.Atualizado = true;
            return Resp;
        }

        /// <summary>
        /// Builds a fresh validation-failure result from a code 8 envelope and the raw reply; the
        /// field texts are joined as in EditGeneric, and Valido is left at its default.
        /// </summary>
        private RespostaGeneric TratarErro8(RespostaGeneric RespGeral, RespostaModel RespWS)
        {
            RespostaGeneric Resp = new RespostaGeneric();
            Resp.code = RespGeral.code;
            Resp.human = RespGeral.human + ": ";
            Resp.message = RespGeral.message;
            List<string> lvlOne = new List<string>();
            JObject jsonO = JObject.Parse(RespWS.RespJSON.ToString());
            // Takes the object under "data", where each property names a field and holds its
            // messages.
            IJEnumerable<JToken> jsonR = jsonO.Children().Where(w => w.Path == "data").FirstOrDefault().Values();
            foreach (JProperty item in jsonR)
            {
                StringBuilder lvlTwo = new StringBuilder();
                foreach (var nItem in item.Values())
                    lvlTwo.Append(nItem.ToString() + "; ");
                lvlOne.Add(item.Name + ": " + lvlTwo.ToString());
            }
            foreach (var item in lvlOne)
                Resp.message += item.ToString();
            // Example: message "M" and data {"a":["x"]} give "Ma: x; ", trimmed to "Ma: x".
            Resp.message = Resp.message.Trim().TrimEnd(';').Trim().TrimEnd(':').Trim();
            return Resp;
        }

        /// <summary>
        /// Requests a token with the client credentials grant, sending client_id and client_secret
        /// from the configuration as form fields, and maps a code 1 reply into RespostaToken.
        /// </summary>
        public RespostaToken GetToken()
        {
            RequisicaoModel Req = new RequisicaoModel();
            Req.Metodo = Method.POST;
            Req.EndPoint = "authentication/token";
            NameValueCollection NVC = new NameValueCollection();
            // The header entry is built in a separate collection and then copied into
            // CabecalhoHTTP through Add(NameValueCollection).
            NVC.Add("ContentType", "application/x-www-form-urlencoded;charset=UTF-8");
            Req.CabecalhoHTTP = new System.Collections.Specialized.NameValueCollection();
            Req.CabecalhoHTTP.Add(NVC);
            Req.FORMRequisicao = new System.Collections.Specialized.NameValueCollection();
            Req.FORMRequisicao.Add("grant_type", "client_credentials");
            Req.FORMRequisicao.Add("client_id", Configuracoes.ClientID);
            Req.FORMRequisicao.Add("client_secret", Configuracoes.ClientSecret);
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaToken Resp = new RespostaToken();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.message = Resposta.Mensagem;
                // human prefixes the server message with a fixed text, while message keeps only
                // the server message.
                Resp.human = "Erro ao Acessar o WebService. Mensagem do Servidor: " + Resposta.Mensagem;
                return Resp;
            }
            RespostaGeneric RespGeral = new RespostaGeneric();
            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);
            if (RespGeral.code == 1)
            {

                Resp = (RespostaToken)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
                Resp.valido = true;
                return Resp;
            }
            else
            {
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                return Resp;
            }
        }

        /// <summary>
        /// Turns an object into name/value pairs by reflection over its public properties, skipping
        /// any property marked with IgnorarNaInsercaoAPI or IgnorarNaAtualizacaoAPI.
        /// </summary>
        private NameValueCollection PreencherParametros(Object source)
        {
            NameValueCollection Parametros = new NameValueCollection();
            Type type = source.GetType();
            if (type == null)
                throw new Exception("Falha ao identificar tipo do objeto!");

            var props = type.GetProperties()
                .Where(w => !Attribute.IsDefined(w, typeof(Attributes.IgnorarNaInsercaoAPI)))
                .Where(w => !Attribute.IsDefined(w, typeof(Attributes.IgnorarNaAtualizacaoAPI)))
                .Select(s => s.Name).ToList();
            foreach (var item in props)
            {
                var propValue = type.GetProperty(item).GetValue(source, null);
                // A null value becomes an empty string and is skipped; values such as 0 or False
                // give non-empty text and are kept.
                string value = (propValue ?? string.Empty).ToString();
                if (!String.IsNullOrEmpty(value))
                    Parametros.Add(item, value);
            }
            return Parametros;
        }

        /// <summary>
        /// Invalida o Token Utilizado na WEB API
        /// </summary>
        public static void InvalidarToken()
        {
            // Token state is held by WebController's static members, so clearing it affects every
            // instance of this class.
            WebController.LimparToken();
        }

        public Bairro GetBairros()
        {
            // Lists neighbourhoods from a single endpoint with no id variant; the raw body is kept
            // in JSONResposta on both envelope outcomes.
            RequisicaoModel Req = new RequisicaoModel();
            Req.EndPoint = "/api/endereco/bairros";
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric RespGeral = new RespostaGeneric();
            Bairro Resp = new Bairro();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                return Resp;
            }

            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);

            if (RespGeral.code == 1)
            {
                Resp = (Bairro)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
                Resp.valido = true;
                Resp.JSONResposta = Resposta.RespJSON.ToString();
                return Resp;
            }
            else
            {
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                Resp.JSONResposta = Resposta.RespJSON.ToString();
                return Resp;
            }
        }

        /// <summary>
        /// Returns the token currently held by WebController.
        /// </summary>
        public static String ReturnToken()
        {
            return WebController.ReturnToken();
        }

        /// <summary>
        /// Stores a token and its expiry in WebController, shared by every instance.
        /// </summary>
        public static void SetToken(String token, DateTime validade)
        {
            WebController.SetToken(token, validade);
        }

        /// <summary>
        /// Returns the expiry stored alongside the token in WebController.
        /// </summary>
        public static DateTime ReturnTokenValidade()
        {
            return WebController.ReturnTokenValidade();
        }

        /// <summary>
        /// ID 0 lists all print sectors; any other value is appended as the last path segment.
        /// </summary>
        public SetorImpressao GetSetorImpressao(long ID)
        {
            RequisicaoModel Req = new RequisicaoModel();
            if (ID == 0)
                Req.EndPoint = "/api/restaurantes/setoresimpressao";
            else
                Req.EndPoint = "/api/restaurantes/setoresimpressao/" + ID.ToString();
            RespostaModel Resposta = WebController.REQUISICAO(Configuracoes, Req, false, true);
            RespostaGeneric RespGeral = new RespostaGeneric();
            SetorImpressao Resp = new SetorImpressao();
            if (Resposta.CodigoHTTP != 200)
            {
                Resp.valido = false;
                Resp.human = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem;
                Resp.message = "Erro " + Resposta.CodigoHTTP.ToString() + " - " + Resposta.Mensagem + " - " + Resposta.RespJSON?.ToString();
                return Resp;
            }
            RespGeral = (RespostaGeneric)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), RespGeral);
            if (RespGeral.code == 1)
            {
                Resp = (SetorImpressao)JSONController.ConverterParaObjeto(Resposta.RespJSON.ToString(), Resp);
                Resp.valido = true;
                return Resp;
            }
            else
            {
                Resp.valido = false;
                Resp.message = RespGeral.message;
                Resp.human = RespGeral.human;
                return Resp;
            }
        }
        /// <summary>
        /// Shortcut for the full print sector list.
        /// </summary>
        public SetorImpressao GetSetoresImpressao()
        {
            return GetSetorImpressao(0);
        }
    }

}
