/*
 * Builds a new Mercadoria from one product record. Most text fields are copied as they are, and
 * numeric and flag fields go through the Safe conversion helpers. The group name is looked up in
 * the supplied group list. Prices A, B and C can be replaced by entries from a dynamic price
 * table. Fiscal fields are then filled from the static ListaVinculosFiscais, which must be
 * assigned before DoConversion for them to be set. Because the assignments run in sequence, a
 * later step wins over an earlier one, and the fiscal step can overwrite the group.
 */
using IntegracaoBriveVo.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using System;
using System.Collections.Generic;
using System.Linq;
using CalraRio.ApiManager.Conversion.Util;
using IntegracaoBriveVo.Models.Especifico;

namespace CalraRio.ApiManager.Conversion
{
    public class ProdutoToMercadoria
    {
        /// <summary>
        /// Shared by every call. When it is null, PopularVinculoFiscal leaves all fiscal fields
        /// untouched. Its entries are matched by id against the vinculo_id values in each product.
        /// </summary>
        public static List<ProdutosProdutosDataVinculoFiscal> ListaVinculosFiscais { get; set; }

        public static Mercadoria DoConversion(ProdutosProdutosDataGet prodData, int regimeTributario, List<Grupo> listaGrupos)
        {
            Mercadoria mercadoria = new Mercadoria();

            mercadoria.ID = prodData.produto_id.ToIntSafe();
            mercadoria.Codigo = prodData.produto_id.ToString();
            mercadoria.Descricao = prodData.nome;

            // The match compares the string form of ID with grupo_id, so an ID of 7 matches "7"
            // but not "07". If nothing matches, Grupo stays unset.
            IEnumerable<Grupo> grupos = listaGrupos.Where(e => e.ID.ToString() == prodData.grupo_id);
            if (grupos.Count() > 0)
            {
                mercadoria.Grupo = grupos.FirstOrDefault().Grupo;
            }

            // This replaces the value taken from nome above, so Descricao ends up holding
            // nome_original.
            mercadoria.Descricao = prodData.nome_original;
            mercadoria.Fabricante = prodData.fabricante;
            mercadoria.DescricaoIngles = prodData.nome_original;
            mercadoria.CodigoBarra = prodData.codigo_barras;
            mercadoria.Referencia = prodData.codigo_nfe;
            mercadoria.Estoque = prodData.estoque.ToDoubleSafe(0);
            mercadoria.Unidade = prodData.unidade_medida;
            mercadoria.ComissaoMercadoria = prodData.percentual_comissao_produto.ToDecimalSafe(0);
            mercadoria.PrecoVenda = prodData.preco_venda.ToDecimalSafe(0);
            mercadoria.PercentualTributosAproxEstadual = prodData.tributos_estaduais.ToDecimalSafe(0);
            mercadoria.PercentualTributosAproxFederal = prodData.tributos_federais.ToDecimalSafe(0);
            mercadoria.PercentualTributosAproxMunicipal = prodData.tributos_municipais.ToDecimalSafe(0);
            mercadoria.PrecoCompra = prodData.preco_compra.ToDecimalSafe(0);
            mercadoria.NCM = prodData.ncm;
            mercadoria.CCEST = prodData.cest;
            mercadoria.ComissaoMercadoria = prodData.percentual_comissao_produto.ToDecimalSafe(0);
            mercadoria.PrecoA = prodData.preco_a.ToDecimalSafe(0);
            mercadoria.PrecoB = prodData.preco_b.ToDecimalSafe(0);
            mercadoria.PrecoC = prodData.preco_c.ToDecimalSafe(0);
            mercadoria.PromocaoPreco = prodData.promocao_preco.ToDecimalSafe(0);
            mercadoria.CodigoBeneficio = prodData.codigo_beneficio_fiscal;
            // This converted value does not last, because PromocaoValidade is set again further
            // down to a time ten years back.
            mercadoria.PromocaoValidade = prodData.promocao_validade.ToDateTimeSafe(new DateTime());
            mercadoria.PromocaoQuantidadeBonificada = prodData.promocao_quantidade.ToIntSafe(0);
            mercadoria.Origem = prodData.origem.ToUShortSafe(0);

            // Each of these fields reads DateTime.Now separately, so the values can differ by a
            // few ticks. Each one lands ten years before the moment of conversion.
            mercadoria.Lancamento_DataHora = DateTime.Now.AddYears(-10);
            mercadoria.PromocaoHoraInicio = DateTime.Now.AddYears(-10);
            mercadoria.PromocaoHoraFim = DateTime.Now.AddYears(-10);
            mercadoria.PromocaoValidadeHoraFim = DateTime.Now.AddYears(-10);
            mercadoria.PromocaoValidade = DateTime.Now.AddYears(-10);

            // This is the conversion time, not a value from the product record.
            mercadoria.DtUltimaAlteracao = DateTime.Now;
            // The source flag is inverted: vender true gives NaoVender false.
            mercadoria.NaoVender = !prodData.vender;

            // These assign the same values as above; the sum below relies on them being set. For
            // example, federal 4.2 + state 12.5 + municipal 0 gives a PercentualCustoAproximado of
            // 16.7.
            mercadoria.PercentualTributosAproxFederal = prodData.tributos_federais.ToDecimalSafe(0);
            mercadoria.PercentualTributosAproxEstadual = prodData.tributos_estaduais.ToDecimalSafe(0);
            mercadoria.PercentualTributosAproxMunicipal = prodData.tributos_municipais.ToDecimalSafe(0);
            mercadoria.PercentualCustoAproximado = mercadoria.PercentualTributosAproxFederal + mercadoria.PercentualTributosAproxEstadual + mercadoria.PercentualTributosAproxMunicipal;
            mercadoria.PerguntarAdicional = prodData.perguntar_adicionais.IntToBooleanSafe(false);
            mercadoria.ConverterEmKg = prodData.self_service.IntToBooleanSafe(false);
            mercadoria.Delivery_TaxaAdicional = prodData.taxa_adicional_delivery.IntToBooleanSafe(false);
            mercadoria.TaxaEntrega = prodData.cobrar_taxa_entrega.IntToBooleanSafe(false);
            mercadoria.SM_NaoEnviarPalm = prodData.nao_enviar_comanda.IntToBooleanSafe(false);
            // The flag is inverted here as well, so a cobrar_taxa_servico of 1 gives
            // NaoCobrarTaxaServico false.
            mercadoria.NaoCobrarTaxaServico = !prodData.cobrar_taxa_servico.IntToBooleanSafe(false);
            mercadoria.AgruparImpressaoItemCombo = prodData.agrupar_impressao_item_combo.IntToBooleanSafe(false);
            mercadoria.tipo_combo = prodData.tipo_combo.ToIntSafe(0);
            mercadoria.preco_a_partir_de = prodData.preco_a_partir_de.ToDecimalSafe(0);

            mercadoria.tipo_faturamento = prodData.tipo_faturamento.ToIntSafe(0);
            mercadoria.TemAcompanhamento = prodData.habilitar_acompanhamento.IntToBooleanSafe(false);

            // Each entry is read dynamically through its "descricao" and "preco" keys. For each
            // letter, the first entry with that descricao replaces the preco_a/b/c value set
            // above. For example, a table holding only {descricao "B", preco 9.5} sets PrecoB to
            // 9.5 and leaves PrecoA and PrecoC as they were.
            if((object[])prodData.tabela_precos != null && ((IEnumerable<object>)(object[])prodData.tabela_precos).Any())
            {
                if (((IEnumerable<dynamic>)(object[])prodData.tabela_precos).Where(entry => entry["descricao"].Value == "A").Any())
                {
                    mercadoria.PrecoA = ((IEnumerable<dynamic>)(object[])prodData.tabela_precos).Where(entry => entry["descricao"].Value == "A").First()["preco"];
                }

                if (((IEnumerable<dynamic>)(object[])prodData.tabela_precos).Where(entry => entry["descricao"].Value == "B").Any())
                {
                    mercadoria.PrecoB = ((IEnumerable<dynamic>)(object[])prodData.tabela_precos).Where(entry => entry["descricao"].Value == "B").First()["preco"];
                }

                if (((IEnumerable<dynamic>)(object[])prodData.tabela_precos).Where(entry => entry["descricao"].Value == "C").Any())
                {
                    mercadoria.PrecoC = ((IEnumerable<dynamic>)(object[])prodData.tabela_precos).Where(entry => entry["descricao"].Value == "C").First()["preco"];
                }
            }

            // Only the exact string "1" marks a service, which sets SPED_TipoItem to 10 and copies
            // the service list item.
            if (prodData.servico == "1")
            {
                mercadoria.SPED_TipoItem = 10;
                mercadoria.ItemListaServico = prodData.item_lista_servico;
            }

            // This runs after the group and price steps, so its "SERVICOS" group and its cleared
            // AliquotaCodigo replace any earlier values.
            PopularVinculoFiscal(mercadoria, prodData, regimeTributario);
            
            // The fuel fields are copied only when the specific data block is present. Otherwise
            // they keep their defaults.
            if((object)prodData.especifico != null) //Gravacao dos fields de dados especificos do produto.
            {
                mercadoria.Comb_cProdANP = prodData.especifico.codigo_anp;
                mercadoria.Comb_pGLP = prodData.especifico.percentual_glp.ToDecimalSafe(0);
                mercadoria.Comb_pGNi = prodData.especifico.percentual_gas_natural_importado.ToDecimalSafe(0);
                mercadoria.Comb_pGNn = prodData.especifico.percentual_gas_natural.ToDecimalSafe(0);
                mercadoria.Comb_vPart = prodData.especifico.valor_partida.ToDecimalSafe(0);
            }

            // This can only turn TaxaEntrega on, overriding a false from cobrar_taxa_entrega. It
            // never sets it back to false.
            if(prodData.taxa_entrega == 1)
            {
                mercadoria.TaxaEntrega = true;
            }

            mercadoria.balanca_tara = prodData.balanca_tara;
            mercadoria.kds_tempo_preparo = prodData.kds_tempo_preparo;
            
            return mercadoria;
        }

        /// <summary>
        /// Returns early, doing nothing, when the shared list is null or the product has no
        /// vinculo_fiscal entries. Otherwise it copies CFOP, ICMS, PIS and COFINS data from the
        /// first compatible entry. If no entry matches, the Mercadoria keeps its fiscal defaults.
        /// </summary>
        private static void PopularVinculoFiscal(Mercadoria mercadoria, ProdutosProdutosDataGet produtoBriveVo, int regimeTributario)
        {
            if (ListaVinculosFiscais != null)
            {
                if (produtoBriveVo.vinculo_fiscal == null) return;
                if (produtoBriveVo.vinculo_fiscal.Count == 0) return;

                ProdutosProdutosDataVinculoFiscal vinculo = BuscarVinculoCompativel(produtoBriveVo);

                if (vinculo != null)
                {
                    mercadoria.NFCe_CFOP = (short)vinculo.cfop_nfce_saida;
                    mercadoria.AliquotaCodigo = Util.CST_ICMS.getAliquotaCodigo(vinculo.cst_csosn);
                    mercadoria.CST = GetCST(vinculo.cst_csosn);
                    // The incoming modality is shifted up by one before the cast, so 0 becomes 1.
                    mercadoria.BriveVoSetModalidadeBaseICMS = (ushort)(vinculo.icms_modalidade_base+1);

                    // Non-service items take the ICMS rate, with the regime-based default applied.
                    // Service items take the ISS rate instead.
                    if (!mercadoria.IsServico) mercadoria.NFCe_Aliquota = GetAliquotaIcms(vinculo, regimeTributario);
                    else mercadoria.NFCe_Aliquota = vinculo.servico_iss_saida.ToDecimalSafe(0);

                    mercadoria.PercentualReducaoBaseICMS = vinculo.icms_reducao.ToDecimalSafe(0);
                    mercadoria.TipoPIS = CST_PIS_COFINS.getCodigo(vinculo.pis_saida);
                    mercadoria.PISAliq = vinculo.pis_saida_aliquota.ToDecimalSafe(0);
                    mercadoria.TipoCOFINS = CST_PIS_COFINS.getCodigo(vinculo.cofins_saida);
                    mercadoria.COFINSAliq = vinculo.cofins_saida_aliquota.ToDecimalSafe(0);
                    // The comparison goes through ToLower, so "Servico" and "SERVICO" both match.
                    // In that case the group found from listaGrupos is overwritten.
                    if (!string.IsNullOrEmpty(vinculo.tipo_vinculo)) if (vinculo.tipo_vinculo.ToLower() == "servico")
                        {
                            mercadoria.AliquotaCodigo = string.Empty;
                            mercadoria.Grupo = "SERVICOS";
                        }
                }
            }
        }

        

        /// <summary>
        /// Maps a CST or CSOSN code string to a sequential number from 1 to 21. Any unknown code,
        /// including null, falls through to 1, the same result as "00". For example, "102" gives
        /// 13.
        /// </summary>
        private static ushort GetCST(string cst)
        {
            switch (cst)
            {
                case "00":
                    return 1;
                case "10":
                    return 2;
                case "40":
                    return 3;
                case "20":
                    return 4;
                case "41":
                    return 5;
                case "50":
                    return 6;
                case "52":
                    return 7;
                case "60":
                    return 8;
                case "70":
                    return 9;
                case "90":
                    return 10;
                case "30":
                    return 11;
                case "101":
                    return 12;
                case "102":
                    return 13;
                case "103":
                    return 14;
                case "300":
                    return 15;
                case "400":
                    return 16;
                case "201":
                    return 17;
                case "202":
                    return 18;
                case "203":
                    return 19;
                case "500":
                    return 20;
                case "900":
                    return 21;
            }
            return 1;
        }

        /// <summary>
        /// Only a rate that converts to 0 is open to substitution. Under regime 1 it becomes 18,
        /// while regimes 2 and 3, and any other value, keep the 0. For example, rate "0" with
        /// regime 1 gives 18, and rate "12" gives 12 under any regime.
        /// </summary>
        private static decimal GetAliquotaIcms(ProdutosProdutosDataVinculoFiscal vinculo_fiscal, int regimeTributario)
        {
            if (vinculo_fiscal.icms_normal_aliquota.ToDecimalSafe(0) == decimal.Parse("0"))
            {
                switch (regimeTributario)
                {
                    case 1:
                        return (decimal)18;
                    case 2:
                        return vinculo_fiscal.icms_normal_aliquota.ToDecimalSafe(0);
                    case 3:
                        return vinculo_fiscal.icms_normal_aliquota.ToDecimalSafe(0);
                }
            }
            return vinculo_fiscal.icms_normal_aliquota.ToDecimalSafe(0);
        }

        /// <summary>
        /// Walks the product's entries in their order and returns the first shared-list entry whose
        /// id equals that entry's vinculo_id. The product's ordering therefore decides priority.
        /// For example, with product entries 5 then 3 and only id 3 in the list, the id 3 entry is
        /// returned. It returns null when nothing matches, and it is only called after the list was
        /// checked for null.
        /// </summary>
        private static ProdutosProdutosDataVinculoFiscal BuscarVinculoCompativel(ProdutosProdutosDataGet produtoBriveVo)
        {
            foreach (ProdutosProdutosDataVinculoFiscalGet vinculo in produtoBriveVo.vinculo_fiscal)
            {
                var listaVinculosCompativeis = ListaVinculosFiscais.Where(e => e.id == vinculo.vinculo_id);

                if (listaVinculosCompativeis.Count() > 0)
                {
                    return listaVinculosCompativeis.FirstOrDefault();
                }
            }
            return null;
        }
    }
}
