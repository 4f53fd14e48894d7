/*
 * Builds a SAT sale request from the order and signature given to the constructor. ConverterEnvio
 * takes the issuer data as arguments and adds an optional recipient, the subtotal adjustments, the
 * items that are not cancelled (in index order) and the payments above zero. Each item gets ICMS
 * fields if it is goods or service fields if it is a service, and PIS/COFINS fields in both cases.
 * The payment method comes from the code string of the FormaPagamento kept in each payment's Tag.
 * Each call returns a new request object.
 */
using SAT.Api.Controller;
using SAT.Api.Models;
using SAT.Api.TabelasUteis;
using Mireria.DataManager.Modelo;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace SAT.Conversor
{
    public class ConversorPedido
    {

        /// <summary>
        /// Set once in the constructor and copied into every request as AssinaturaAC.
        /// </summary>
        private string Assinatura { get; set; }

        Pedido ped = new Pedido();
        /// <summary>
        /// ConverterEnvio reads the order and its Itens list without a null check, so both must be
        /// set.
        /// </summary>
        public ConversorPedido(Pedido pedido, string AssinaturaAC) {
            ped = pedido;
            Assinatura = AssinaturaAC;
        }

        public SATReqVenda ConverterEnvio(int NumeroCaixa, string CNPJ, string InscricaoEstadual, string InscricaoMunicipal = null)
        {
            SATReqVenda Venda = new SATReqVenda();

            Venda.Emitente_CNPJ = CNPJ;
            Venda.Emitente_InscricaoEstadual = InscricaoEstadual;
            Venda.Emitente_InscricaoMunicipal = InscricaoMunicipal;
            Venda.AssinaturaAC = Assinatura;
            Venda.NumeroDoCaixa = NumeroCaixa;
            Venda.DescontoDoSubTotalAfetaServico = true;
            // The recipient is filled only for a client whose CNPJ is non-empty and does not
            // contain eleven zeros in a row; for example, "00000000000" leaves both recipient
            // fields unset.
            if (ped.Cliente != null && !string.IsNullOrEmpty(ped.Cliente.CNPJ) && !ped.Cliente.CNPJ.Contains("00000000000"))
            {
                Venda.Destinatario_CPF_CNPJ = ped.Cliente.CNPJ.SomenteNumeros();
                // A null name stays null; otherwise NUL characters are removed and the surrounding
                // whitespace is trimmed.
                Venda.Destinatario_Nome = ped.Cliente.NomeFantasia == null? null:ped.Cliente.NomeFantasia.Replace("\0", "").Trim();
            }
            Venda.AcrescimoSubTotal = ped.Acrescimo;
            Venda.DescontoSubTotal = ped.DescontoValor;
            Venda.InformacoesAdicionais = ped.Mensagem;

            Venda.Itens = new List<SATReqVenda_Itens>();
            // Cancelled items are dropped, and the rest are sorted by Indice, so the request
            // follows the order's index rather than the list's storage order.
            foreach (PedidoItem item in ped.Itens.Where(w => w.Cancelado == false).OrderBy(o=>o.Indice))
            {
                SATReqVenda_Itens itemSAT = new SATReqVenda_Itens();
                itemSAT.ProdutoServico_Codigo = item.MercadoriaID.ToString();
                itemSAT.ProdutoServico_Descricao = item.DescricaoItem;
                itemSAT.Produto_EAN = item.CodigoBarras;
                itemSAT.Produto_CEST = item.Mercadoria.CCEST;
                // A null CFOP converts to 0, and a value that cannot be converted throws, which
                // stops the whole conversion.
                itemSAT.ProdutoServico_CFOP = Convert.ToInt32(item.NFCe_CFOPItem);
                itemSAT.ProdutoServico_NCM = item.Mercadoria.NCM;
                itemSAT.ProdutoServico_QuantidadeComercial = item.Quantidade;
                itemSAT.ProdutoServico_UnidadeMedidaComercial = item.Mercadoria.Unidade;
                itemSAT.ProdutoServico_ValorDeOlhoNoImposto = item.ValorTributos;
                // The net price is the default unit value; the branches below may replace it with
                // PrecoBruto.
                itemSAT.ProdutoServico_ValorUnidadeComercial = item.Preco;
                // A positive DescontoItem is sent as a discount on the gross price. For example,
                // PrecoBruto 10 and DescontoItem 1 give a unit value of 10 and a discount of 1.
                if(item.DescontoItem > 0)
                {
                    itemSAT.ProdutoServico_ValorUnidadeComercial = item.PrecoBruto;
                    itemSAT.ProdutoServico_Desconto = item.DescontoItem;
                }
                else {
                    // A zero or negative DescontoItem is sent as an addition of its magnitude, so
                    // -2 becomes an addition of 2 and 0 becomes 0.
                    itemSAT.ProdutoServico_Acrescimo = Math.Abs(item.DescontoItem);
                    // The gross price replaces the net price only for an item with no table
                    // (IDMesa 0) on an order with no pre-sale number. Otherwise Preco stays, and
                    // the addition is still set.
                    if (item.IDMesa == 0 && ped.PreVendaNumero == 0)
                    {
                        itemSAT.ProdutoServico_ValorUnidadeComercial = item.PrecoBruto;
                    }
                }
                if (item.Mercadoria.IsServico == false)
                {
                    // Cast through int, so the numeric values of the two origin enums must match.
                    itemSAT.Produto_ICMS_Origem = (Enum_SAT_Origem_ICMS)(int)item.Mercadoria.Origem;
                    // NFCe_CST is converted to Int64, mapped by CST_ICMS.getCST, and then cast by
                    // its integer value into the SAT enum.
                    itemSAT.Produto_ICMS_CST_CSON = (Enum_SAT_CST_CSOSN_ICMS)Convert.ToInt32(CST_ICMS.getCST(Convert.ToInt64(item.NFCe_CST)));
                    itemSAT.Produto_ICMS_Aliquota = item.NFCe_AliquotaItem;
                }
                else
                {
                    // CST_NULL (-1) is written into the ICMS CST field for services, in place of a
                    // real CST value.
                    itemSAT.Produto_ICMS_CST_CSON = Enum_SAT_CST_CSOSN_ICMS.CST_NULL;
                    itemSAT.Servico_CodigoListaServico = item.Mercadoria.ItemListaServico;
                    itemSAT.Servico_Aliquota = item.Mercadoria.NFCe_Aliquota;
                    itemSAT.Servico_NaturezaOperacao = Enum_SAT_ServicoNaturezaOperacao.TRIBUTACAO_MUNICPIO;
                }
                // PIS and COFINS share the same base, NFCe_ValorBasePisCofins, and take their CSTs
                // from the goods' TipoPIS and TipoCOFINS.
                itemSAT.ProdutoServico_PIS_CST = (Enum_SAT_CST_PIS_COFINS)Convert.ToInt32(CST_PIS_COFINS.getCST(item.Mercadoria.TipoPIS));
                itemSAT.ProdutoServico_PIS_Base = item.NFCe_ValorBasePisCofins;
                itemSAT.ProdutoServico_PIS_Aliquota = item.Mercadoria.PISAliq;

                itemSAT.ProdutoServico_COFINS_CST = (Enum_SAT_CST_PIS_COFINS)Convert.ToInt32(CST_PIS_COFINS.getCST(item.Mercadoria.TipoCOFINS));
                itemSAT.ProdutoServico_COFINS_Base = item.NFCe_ValorBasePisCofins;
                itemSAT.ProdutoServico_COFINS_Aliquota = item.Mercadoria.COFINSAliq;

                itemSAT.ProdutoServico_ValorDeOlhoNoImposto = (item.ValorTributos);

                itemSAT.Produto_InformacoesAdicionais = item.NFCe_infAdprod;
                Venda.Itens.Add(itemSAT);
                itemSAT = new SATReqVenda_Itens();
            }
            Venda.Pagamentos = new List<SATReqVenda_Pagamentos>();
            // With no payment list, the request still carries an empty list, not null.
            if (ped.Pagamentos != null)
            {
                // Payments with ValorPago of zero or less are left out of the request.
                foreach (Pagamento pag in ped.Pagamentos.Where(w => w.ValorPago > 0))
                {
                    SATReqVenda_Pagamentos pagamentoSAT = new SATReqVenda_Pagamentos();
                    // ValorDigitado is used when it is positive. For example, typed 50 and paid 30
                    // send 50; typed 0 sends the 30 paid.
                    if (pag.ValorDigitado > 0)
                    {
                        pagamentoSAT.ValorPagamento = pag.ValorDigitado;
                    }
                    else
                    {
                        pagamentoSAT.ValorPagamento = pag.ValorPago;
                    }
                    // The method is chosen only when Descricao is non-empty. Tag must then hold a
                    // FormaPagamento: any other type fails the cast, and a null Tag fails when the
                    // code is read.
                    if (!String.IsNullOrEmpty(pag.Descricao))
                    {
                        FormaPagamento FormaPag = (FormaPagamento)pag.Tag;
                        if (FormaPag.NFCe_tPag == "01")
                        {
                            pagamentoSAT.MeioDePagamento = Enum_SAT_MeioPagamento.DINHEIRO;
                        }
                        else if (FormaPag.NFCe_tPag == "02")
                        {
                            pagamentoSAT.MeioDePagamento = Enum_SAT_MeioPagamento.CHEQUE;
                        }
                        else if (FormaPag.NFCe_tPag == "03" || FormaPag.NFCe_tPag == "04")
                        {
                            // Codes "03" and "04" are cast by their numeric value, so "04" becomes
                            // enum value 4. The card network code is also looked up from the
                            // payment's authorizing CNPJ.
                            pagamentoSAT.MeioDePagamento = (Enum_SAT_MeioPagamento)Convert.ToInt32(FormaPag.NFCe_tPag);
                            pagamentoSAT.CodigoCredenciadoraCartao = Convert.ToInt32(SATCredenciadoraCartao.getCodigoCredenciadora(pag.CNPJRedeAutorizadoraCartao));
                        }
                        else if (FormaPag.NFCe_tPag == "05")
                        {
                            pagamentoSAT.MeioDePagamento = Enum_SAT_MeioPagamento.CREDITO_LOJA;
                        }
                        else if (FormaPag.NFCe_tPag == "10")
                        {
                            pagamentoSAT.MeioDePagamento = Enum_SAT_MeioPagamento.VALE_ALIMENTACAO;
                        }
                        else if (FormaPag.NFCe_tPag == "11")
                        {
                            pagamentoSAT.MeioDePagamento = Enum_SAT_MeioPagamento.VALE_REFEICAO;
                        }

                        else if (FormaPag.NFCe_tPag == "12")
                        {
                            pagamentoSAT.MeioDePagamento = Enum_SAT_MeioPagamento.VALE_PRESENTE;
                        }
                        else if (FormaPag.NFCe_tPag == "13")
                        {
                            pagamentoSAT.MeioDePagamento = Enum_SAT_MeioPagamento.VALE_COMBUSTIVEL;
                        }
                        else if (FormaPag.NFCe_tPag == "17")
                        {
                            pagamentoSAT.MeioDePagamento = Enum_SAT_MeioPagamento.PIX;
                        }
                        else if (FormaPag.NFCe_tPag == "15")
                        {
                            pagamentoSAT.MeioDePagamento = Enum_SAT_MeioPagamento.DUPLICATA_EM_CARTEIRA;
                        }
                        else if (FormaPag.NFCe_tPag == "16")
                        {
                            pagamentoSAT.MeioDePagamento = Enum_SAT_MeioPagamento.DEPOSITO;
                        }
                        else if (FormaPag.NFCe_tPag == "18")
                        {
                            pagamentoSAT.MeioDePagamento = Enum_SAT_MeioPagamento.CARTEIRA_DIGITAL;
                        }
                        else
                        {
                            // Any code not matched above, including null, is sent as OUTROS.
                            pagamentoSAT.MeioDePagamento = Enum_SAT_MeioPagamento.OUTROS;
                        }
                    }

                    Venda.Pagamentos.Add(pagamentoSAT);
                    pagamentoSAT = new SATReqVenda_Pagamentos();
                }
            }
            return Venda;
        }

    }
}
