/*
 * Pulls product data and related catalogues from the remote API and converts them into local
 * Mireria models: products with fiscal links, per-store product data, combos, deleted products,
 * print sectors, promotions and compositions. GetMercadoriasV2 stores its full result in a static
 * cache that GetMercadoriasLojas reads afterwards, so it must run first. Progress goes through the
 * static AtualizacaoStatusEvent, with a text naming the step. The obsolete fetch updates the
 * caller's timestamp from the server sync date so the next call can be incremental.
 */
using System;
using System.Collections.Generic;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion;
using IntegracaoBriveVo.API.Controller;
using IntegracaoBriveVo.API.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.API;
using System.Linq;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using CalraRio.ApiManager.Model;
using IntegracaoBriveVo.API.Util;
using Mireria.Configuracao;
using Mireria.DataManager.Util;
using DorvoTia.Lib.Core;
using DorvoTia.Lib.Models;
using DorvoTia.Lib.Services;
using MercadoriaDeletada = CalraRio.ApiManager.Model.MercadoriaDeletada;

namespace CalraRio.ApiManager.Controller.Integracao.Mercadoria
{
    public class ControllerMercadoria : ControllerBase
    {
        public static event ApiManagerController.AtualizacaoStatusEventHandler AtualizacaoStatusEvent;
        /// <summary>
        /// Static cache shared across calls: replaced on each GetMercadoriasV2 call, null until the
        /// first one, and read by GetMercadoriasLojas.
        /// </summary>
        private static List<Mireria.DataManager.Modelo.Mercadoria> mListaProdutosBriveVo;

        public static List<Mireria.DataManager.Modelo.Mercadoria> GetMercadoriasV2(int regimeTributario, ref string timestamp, List<Mireria.DataManager.Modelo.Grupo> listaGrupos)
        {
            //Configura a timeout da api de acordo com a quantidade de produtos no ERP, onde
            //a quantidade 0 e usado a timeout padrao
            DorvoTiaClient dorvoTiaClient = DorvoTiaClient.Instance;
            // Counts all locally stored products; for example 0 products gives timeout 0, while
            // 1200 products gives MireriaConfig.BrivevoTimeout.
            var qtd = ControleFactory<Mireria.DataManager.Modelo.Mercadoria>.GetLocal().BuscarTodos().Count;
            var timeout = qtd > 0 ? MireriaConfig.BrivevoTimeout : 0; 
            dorvoTiaClient.Initialize(MireriaConfig.BRIVEVO_Config, timeout);


            //Integra todos os vinculos fiscais, para ser usado na criação do produto.
            var vinculosService = DorvoTiaClient.Instance.GetVinculosFiscaisService();
            var vinculosFiscais = vinculosService.GetVinculosFiscais();
            // Only fiscal links whose modelo is "65" are kept and passed on to product creation.
            vinculosFiscais = vinculosFiscais.Where(e => e.modelo == "65").ToList();

            //Integra todos os produtos pertencentes
            var productService = DorvoTiaClient.Instance.GetProductService();
            // The timestamp is passed by ref, so whatever value the service leaves there reaches
            // the caller.
            var listaProdutosResultado = productService.GetProducts(regimeTributario, ref timestamp, listaGrupos: listaGrupos,vinculosFiscais: vinculosFiscais,
                per_page:MireriaConfig.BRIVEVO_PerPageProdutos);

            // The cache keeps every returned product, duplicates included, unlike the deduplicated
            // list this method returns.
            mListaProdutosBriveVo = new List<Mireria.DataManager.Modelo.Mercadoria>();
            mListaProdutosBriveVo.AddRange(listaProdutosResultado);
            
            // Deduplication is keyed on Codigo, yet each kept item is looked up by ID equal to
            // int.Parse(Codigo). For example, codes "7", "7", "9" give two entries: the first
            // product with ID 7 and the first with ID 9. A non-numeric Codigo throws
            // FormatException, and a code with no matching ID adds null.
            var found = listaProdutosResultado.Select(lst => lst.Codigo).Distinct();

            List<Mireria.DataManager.Modelo.Mercadoria> listResut = new List<Mireria.DataManager.Modelo.Mercadoria>();

            foreach (var id in found)
            {
                listResut.Add(listaProdutosResultado.Where(lst => lst.ID == int.Parse(id)).FirstOrDefault());
            }

            return listResut;
        }




        [Obsolete("Agora é usado a api v2 (método acima GetMercadoriasV2)")]
        public static List<Mireria.DataManager.Modelo.Mercadoria> GetMercadorias(int regimeTributario,ref string timestamp,List<Mireria.DataManager.Modelo.Grupo> listaGrupos,bool notificarStatus=true)
        {
            List<Mireria.DataManager.Modelo.Mercadoria> list = new List<Mireria.DataManager.Modelo.Mercadoria>();

            var controller =
                new ControllerProduto(GetConfig());

           

            if (notificarStatus)
            {
                // The inner controller's progress is forwarded under a fixed step label, only when
                // the caller asks for notification.
                controller.AtualizacaoStatusEvent += (atual, total) => AtualizacaoStatusEvent?.Invoke("Buscando Mercadorias", atual, total);
            }
            
            ProdutosProdutosGet produtos;
            // An empty or null timestamp triggers a full download; otherwise only changes since
            // that timestamp are requested.
            if (string.IsNullOrEmpty(timestamp))
            {
                produtos = controller.GetAll();
            }
            else
            {
                produtos = controller.GetAllByTimeStamp(timestamp);
            }
            produtos.data.ForEach(prod => list.Add(ProdutoToMercadoria.DoConversion(prod, regimeTributario, listaGrupos)));
            var found = list.Select(lst => lst.Codigo).Distinct();

            List<Mireria.DataManager.Modelo.Mercadoria> listResut = new List<Mireria.DataManager.Modelo.Mercadoria>();

            foreach (var id in found)
            {
                listResut.Add(list.Where(lst => lst.ID == int.Parse(id)).FirstOrDefault());
            }

           
            // The server's sync date is written back through the ref parameter for the next
            // incremental call.
            timestamp = produtos.date_sync.ToString();


            return listResut;
        }

        public static List<MercadoriaLoja> GetMercadoriasLojas(string empresa)
        {
            List<MercadoriaLoja> list=new List<MercadoriaLoja>();
            // If GetMercadoriasV2 has not run yet, total is 0 and an empty list is returned.
            long total = mListaProdutosBriveVo == null ? 0 : mListaProdutosBriveVo.Count;

            if (total > 0)
            {
                for (var i = 0; i < total; i++)
                {
                    var merc = mListaProdutosBriveVo[i];
                    // The store is set in place on the cached products' MercadoriaLoja objects, so
                    // a later call with another empresa overwrites the value in earlier returned
                    // items.
                    merc.MercadoriaLoja.Loja = empresa;
                    list.Add(merc.MercadoriaLoja);
                    // Progress is reported with the zero-based index, so the last report is total
                    // - 1, not total.
                    AtualizacaoStatusEvent?.Invoke("Buscando Mercadorias Lojas", i, total);
                }
            }

            return list;
        }

        public static List<MercadoriaCombo> GetMercadoriasCombos()
        {
            List<MercadoriaCombo> list = new List<MercadoriaCombo>();
            
            Action<double,long> AtualizacaoStatus = (atual, total) => AtualizacaoStatusEvent?.Invoke("Buscando Combos", atual, total);

            var apiManager = DorvoTia.Lib.Core.ApiManager.Create();
            var api = apiManager.UseProvider<DorvoTia.Lib.Core.ApiProviders.BriveVoProvider>(MireriaConfig.BRIVEVO_Config, MireriaConfig.BrivevoTimeout);
            // Combos come from the provider's restaurant service rather than from a ControllerBase
            // controller.
            list = api.Restaurants.GetCombos();
            
            

            return list;
        }

        public static List<MercadoriaDeletada> GetMercadoriasDeletadas(string timestamp)
        {

            var controller =
                new ControllerProdutoDeletado(GetConfig());
            var readData = controller.GetAllByTimeStamp(timestamp);

            List<MercadoriaDeletada> lista = new List<MercadoriaDeletada>();

            // Each deleted-product record is mapped with ToLongSafe on both its id and produto_id.
            readData.data.ForEach(prod => lista.Add(new MercadoriaDeletada
            {
                id = Conversion.Util.StringUtils.ToLongSafe(prod.id),
                produto_id = Conversion.Util.StringUtils.ToLongSafe(prod.produto_id),
            }));

            return lista;
        }

        public static void GetVinculosFiscais()
        {

            try
            {
                var controller =
                        new ControllerVinculoFiscal(GetConfig());
                controller.AtualizacaoStatusEvent += (atual, total) => AtualizacaoStatusEvent?.Invoke("Buscando Vinculos Fiscais", atual, total);
                // The full fiscal-link list is stored in a static field on ProdutoToMercadoria,
                // then narrowed to modelo "65".
                ProdutoToMercadoria.ListaVinculosFiscais = controller.GetAll().data;
                ProdutoToMercadoria.ListaVinculosFiscais = ProdutoToMercadoria.ListaVinculosFiscais.Where(e => e.modelo == "65").ToList();
            }
            catch (Exception ex)
            {
                // The exception is logged and then rethrown, so the caller still sees the failure.
                LogException.Main(ex,"");
                throw ex;
            }
            
        }

        public static List<RestauranteSetor> GetSetoresImpressao()
        {
            var controller =
                        new ControllerSetoresImpressao(GetConfig());

            var read = controller.GetAll();
            var lista = new List<RestauranteSetor>();

            // Each sector is converted with the currently selected store from the configuration.
            read.data.ForEach((combo) =>lista.Add(SetorImpressaoDataToSetorImpressao.DoConversion(combo,GetConfig().LojaSelecionada)));

            return lista;
        }

        public static bool SetSetorImpressao(RestauranteSetor setorImpressao)
        {

           var controller =
                        new ControllerSetoresImpressao(GetConfig());
            
            // The payload takes the selected store's id, while the remote record edited is chosen
            // by setorImpressao.ID.
            var data = SetorImpressaoToSetorImpressaoData.DoConversion(setorImpressao,GetConfig().IdLojaSelecionada);
            var object_base = new SetorImpressao();
            object_base.data = new List<SetorImpressaoData>() { data};

            // A null kds_painel is replaced by an empty string before the edit is sent.
            if (data.kds_painel == null)
                data.kds_painel = "";
            var result = controller.Edit(data, setorImpressao.ID);
            // Only the Valido flag of the edit result is passed on; any other detail in the result
            // is dropped.
            if (result.Valido)
            {
             

                return true;
            }
            else
            {
                return false;
            }
        }

        public static List<MercadoriaSetorImpressao> GetMercadoriaSetoresImpressao()
        {
            var controller =
                        new ControllerProdutoSetorImpressao(GetConfig());

            var read = controller.GetAll();
            var lista = new List<MercadoriaSetorImpressao>();

            // Like the sectors, every product-to-sector record is tagged with the currently
            // selected store.
            read.data.ForEach((combo) => lista.Add(ProdutoSetorImpressaoDataToMercadoriaSetorImpressao.DoConversion(combo, GetConfig().LojaSelecionada)));

            return lista;
        }

        public static List<MercadoriaPromocao> GetMercadoriasPromocao()
        {
            var controller =
                      new ControllerProdutoPromocao(GetConfig());

            var read = controller.Get();
            var lista = new List<MercadoriaPromocao>();

            // AddRange is used because one promotion record can convert into several
            // MercadoriaPromocao items.
            read.data.ForEach((combo) => lista.AddRange(ProdutoPromocaoDataTMercadoriaPromocao.DoConversion(combo)));

            return lista;
        }

        public static List<MercadoriaComposicao> GetMercadoriasComposicao()
        {
            var controller =
                     new ControllerProdutoComposicao(GetConfig());

            var read = controller.GetAll();
            var lista = new List<MercadoriaComposicao>();

            // Each composition record maps to exactly one MercadoriaComposicao.
            read.data.ForEach((combo) => lista.Add(ProdutoComposicaoDataToMercadoriaComposicao.DoConversion(combo)));

            return lista;
        }
    }
}
