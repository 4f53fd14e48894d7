/*
 * Rewrites a Mercadoria in place into the local layout. It swaps the identifiers, builds a store
 * record, applies price tables, fuel or medicine data, service and delivery flags and the group
 * name, and finally sets the fiscal link. ConvertModel drives these steps in order, and the
 * helpers read loosely typed JSON fields on the product. ListaGrupos and ListaVinculosFiscais are
 * static shared state that callers fill before converting. The fiscal step is skipped when its
 * list is null or empty, and it runs last so that a service link can overwrite the group.
 */
using Newtonsoft.Json.Linq;
using DorvoTia.Lib.Helpers.Conversions.Util;
using DorvoTia.Lib.Models;
using DorvoTia.Lib.Models.Dtos.BriveVo.Mercadoria;
using Mireria.Configuracao;
using Mireria.DataManager.Modelo;
using System;
using System.Collections.Generic;
using System.Linq;

namespace DorvoTia.Lib.Helpers.Conversions
{
    public class ProductConversion
    {
        #region Properties

        /// <summary>
        /// Fiscal links matched against the product's vinculo_id entries; being static, the list is
        /// shared by every conversion.
        /// </summary>
        public static List<VinculoFiscalApiModel> ListaVinculosFiscais { get; set; }
        /// <summary>
        /// Groups searched by ID for the product's grupo_id; this must be non-null before
        /// ConvertModel, since it is enumerated directly.
        /// </summary>
        public static List<Grupo> ListaGrupos { get; set; }

        #endregion Properties

        #region Methods

        /// <summary>
        /// Returns the same instance it was given. Codigo must parse as an int because it becomes
        /// both the product ID and the store MercadoriaCodigo, while the incoming ID moves to
        /// MercadoriaLoja.ID.
        /// </summary>
        public static Mercadoria ConvertModel(int regimeTributario, Mercadoria product)
        {
            var idMercadoriaMireria = product.ID;
            product.ID = Convert.ToInt32(product.Codigo);
            // The launch and promotion dates are all set ten years before the current time.
            product.Lancamento_DataHora = DateTime.Now.AddYears(-10);
            product.PromocaoHoraInicio = DateTime.Now.AddYears(-10);
            product.PromocaoHoraFim = DateTime.Now.AddYears(-10);
            product.PromocaoValidadeHoraFim = DateTime.Now.AddYears(-10);
            product.PromocaoValidade = DateTime.Now.AddYears(-10);
            product.DtUltimaAlteracao = DateTime.Now;
            product.NaoVender = !product.NaoVender;
            // Sums the three approximate tax percentages: 4.2 + 18 + 0 gives 22.2.
            product.PercentualCustoAproximado = product.PercentualTributosAproxFederal + product.PercentualTributosAproxEstadual + product.PercentualTributosAproxMunicipal;
            product.NaoCobrarTaxaServico = !product.NaoCobrarTaxaServico; // Campo invertido

            product.MercadoriaLoja = new MercadoriaLoja
            {
                ID = idMercadoriaMireria,
                CodigoBarras = GetCodigoBarras(product),
                Estoque = product.Estoque,
                MercadoriaCodigo = Convert.ToInt32(product.Codigo),
                PrecoGrade = product.PrecoVenda,
                BriveVo_Atributos = product.sku_atributo,
                BriveVo_Descricao_Mercadoria = product.Descricao
            };

            SetTabelaPrecos(product);
            SetProdutoEspecifico(product);

            if (product.BriveVoServico)
            {
                product.SPED_TipoItem = 10;
                product.ItemListaServico = product.BriveVoItemListaServico;
            }

            if (product.BriveVoTaxaEntrega)
            {
                product.TaxaEntrega = true;
            }

            // Group IDs are compared as strings with grupo_id; no match leaves Grupo unchanged.
            var grupoService = ListaGrupos.Where(e => e.ID.ToString() == product.grupo_id);

            if (grupoService.Count() > 0)
            {
                product.Grupo = grupoService.FirstOrDefault().Grupo;
            }

            // Inverts controlar_estoque into the local flag with the opposite sense.
            product.NaoControlarEstoque = !product.controlar_estoque;

            PopularVinculoFiscal(product, regimeTributario);
            return product;
        }

        /// <summary>
        /// Acts only when Especifico is a JSON object. Its tipo is compared in lower case, and any
        /// other tipo, or a missing one, leaves the product untouched.
        /// </summary>
        private static void SetProdutoEspecifico(Mercadoria product)
        {
            if (product.Especifico is JObject especifico)
            {
                var tipoEspecifico = especifico["tipo"]?.ToString().ToLowerInvariant();
                switch (tipoEspecifico)
                {
                    case "combustivel":
                        var combustivel = especifico.ToObject<CombustivelDto>();
                        if (combustivel != null)
                        {
                            product.Comb_cProdANP = combustivel.CodigoANP;
                            product.Comb_pGLP = combustivel.PercentualGLP;
                            product.Comb_pGNi = combustivel.PercentualGasNaturalImportado;
                            product.Comb_pGNn = combustivel.PercentualGasNatural;
                            product.Comb_vPart = combustivel.ValorPartida;
                        }

                        break;

                    case "medicamento":
                        var medicamento = especifico.ToObject<MedicamentoDto>();
                        if (medicamento != null)
                        {
                            product.cProdAnvisa = medicamento.CodigoAnvisa;
                            product.xMotivoIsencao = medicamento.MotivoIsencao;
                        }
                        break;
                }
            }
        }

        /// <summary>
        /// Each entry whose descricao is exactly A, B or C (case-sensitive) sets that price. Other
        /// labels are ignored, a later duplicate overwrites an earlier one, and a missing preco
        /// gives 0.
        /// </summary>
        private static void SetTabelaPrecos(Mercadoria product)
        {
            if (product.TabelaPrecos is JToken tabelaPrecos && tabelaPrecos.Count() > 0)
            {
                foreach (var item in tabelaPrecos)
                {
                    var descricao = item["descricao"]?.ToString();
                    var preco = Convert.ToDecimal(item["preco"]);
                    if (descricao == "A")
                    {
                        product.PrecoA = preco;
                    }
                    else if (descricao == "B")
                    {
                        product.PrecoB = preco;
                    }
                    else if (descricao == "C")
                    {
                        product.PrecoC = preco;
                    }
                }
            }
        }

        /// <summary>
        /// Copies CFOP, CST, PIS and COFINS codes and rates from the first compatible fiscal link.
        /// The ICMS base modality is shifted by one, so 0 becomes 1. Services take the ISS rate,
        /// and other products take the ICMS rate for the tax regime.
        /// </summary>
        private static void PopularVinculoFiscal(Mercadoria mercadoria, int regimeTributario)
        {
            if (ListaVinculosFiscais == null || ListaVinculosFiscais.Count == 0) return;

            var vinculoFiscalApiModel = BuscarVinculoCompativel(mercadoria);
            if (vinculoFiscalApiModel != null)
            {
                mercadoria.NFCe_CFOP = (short)vinculoFiscalApiModel.cfop_nfce_saida;
                mercadoria.AliquotaCodigo = CST_ICMS.getAliquotaCodigo(vinculoFiscalApiModel.cst_csosn);
                mercadoria.CST = CST_ICMS.GetCST(vinculoFiscalApiModel.cst_csosn);
                mercadoria.BriveVoSetModalidadeBaseICMS = (ushort)(vinculoFiscalApiModel.icms_modalidade_base + 1);
                if (!mercadoria.IsServico)
                {
                    mercadoria.NFCe_Aliquota = CST_ICMS.GetAliquotaIcms(vinculoFiscalApiModel, regimeTributario);
                }
                else
                {
                    mercadoria.NFCe_Aliquota = vinculoFiscalApiModel.servico_iss_saida.ToDecimalSafe();
                }
                mercadoria.PercentualReducaoBaseICMS = vinculoFiscalApiModel.icms_reducao.ToDecimalSafe();
                mercadoria.TipoPIS = CST_PIS_COFINS.getCodigo(vinculoFiscalApiModel.pis_saida);
                mercadoria.PISAliq = vinculoFiscalApiModel.pis_saida_aliquota.ToDecimalSafe();
                mercadoria.TipoCOFINS = CST_PIS_COFINS.getCodigo(vinculoFiscalApiModel.cofins_saida);
                mercadoria.COFINSAliq = vinculoFiscalApiModel.cofins_saida_aliquota.ToDecimalSafe();

                // A link of type servico clears the rate code and forces the group to SERVICOS,
                // overriding the group found in ConvertModel.
                if (!string.IsNullOrEmpty(vinculoFiscalApiModel.tipo_vinculo) && vinculoFiscalApiModel.tipo_vinculo.ToLower() == "servico")
                {
                    mercadoria.AliquotaCodigo = string.Empty;
                    mercadoria.Grupo = "SERVICOS";
                }
            }
        }

        /// <summary>
        /// Walks the product's own vinculo list in order and returns the first entry whose
        /// vinculo_id equals a known id, so the product's order decides which link wins. Returns
        /// null when nothing matches.
        /// </summary>
        private static VinculoFiscalApiModel BuscarVinculoCompativel(Mercadoria mercadoria)
        {
            if (mercadoria.VinculoFiscal is JToken vinculoFiscais && vinculoFiscais.Count() > 0)
            {
                foreach (var vinculo in vinculoFiscais)
                {
                    var vinculoService = ListaVinculosFiscais.Where(e => e.id.ToString() == vinculo["vinculo_id"]?.ToString());
                    if (vinculoService.Count() > 0)
                    {
                        return vinculoService.FirstOrDefault();
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// A non-blank grid barcode always wins. Otherwise the configured sales search type
        /// decides: Codigo, or CodigoBarra or Referencia when present, each falling back to Codigo.
        /// </summary>
        private static string GetCodigoBarras(Mercadoria product)
        {
            if (string.IsNullOrWhiteSpace(product.codigo_barras_grade))
            {
                switch (MireriaConfig.Vendas_TipoPesquisa)
                {
                    case Mireria.Configuracao.Modelos.Tipos.TipoPesquisa.Codigo:
                        return product.Codigo;

                    case Mireria.Configuracao.Modelos.Tipos.TipoPesquisa.CodigoBarra:
                        return !string.IsNullOrEmpty(product.CodigoBarra) ? product.CodigoBarra : product.Codigo;

                    case Mireria.Configuracao.Modelos.Tipos.TipoPesquisa.Referencia:
                        return !string.IsNullOrEmpty(product.Referencia) ? product.Referencia : product.Codigo;

                    default:
                        return product.Codigo;
                }
            }
            return product.codigo_barras_grade;
        }

        #endregion Methods
    }
}
