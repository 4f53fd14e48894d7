/*
 * Builds the text blocks of a printed fiscal coupon by handing each request to one of two layouts,
 * chosen from MireriaConfig.NFCe_DanfeReduzido the first time any block is requested. Every
 * forwarding method goes through GetInstancia, which reinitialises the chosen layout with the
 * current pedido and empresa before delegating, so those fields should be set before the first
 * call. Only the consumer block is built here: it writes identification, name, address and city
 * lines for an identified customer, wrapped to the given width, or one line for an unidentified
 * consumer.
 */
using Mireria.Configuracao;
using Mireria.DataManager.Modelo;
using PrintManager.Util;
using Mireria.ApiFiscal.Impressao;
using System;
using System.Collections.Generic;
using System.Text;
using Mireria.ApiFiscal.Documents;

namespace Mireria.ApiFiscal
{
    public class BaseDocument
    {
        protected int tColunaCodigo = 7;
        protected int tColunaBarra = 14;
        protected int tColunaReferencia = 14;
        protected int tColunaDescricao = 44;
        protected int tColunaQtde = 3;
        protected int tColunaUn = 3;
        protected int tColunaVlrUnit = 3;
        protected int tColunaST = 3;
        protected int tColunaVlrTotal = 3;
        protected int ax = 0;


        protected Pedido pedido;
        protected Empresa empresa;

        /// <summary>
        /// Layout object created lazily by GetInstancia and then reused; the configuration flag is
        /// read only when it is created, so a later change to NFCe_DanfeReduzido does not switch
        /// the layout of this instance.
        /// </summary>
        IBaseDocument mDocument;
        IBaseDocument GetInstancia()
        {
            if (this.mDocument == null)
            {
                if (MireriaConfig.NFCe_DanfeReduzido)
                {
                    mDocument = new BaseDocumentSimplificado();
                }
                else
                {
                    mDocument = new BaseDocumentPadrao();
                }
            }

            // Runs on every call, not only after creation, so each block is produced from whatever
            // pedido and empresa hold at that moment.
            mDocument.Inicializar(pedido, empresa);
            return mDocument;
        }

        public void SetQuantidadeCaracteresImprimiveis(int quantidadeCaracteresImprimiveis)
        {
            GetInstancia().SetQuantidadeCaracteresImprimiveis(quantidadeCaracteresImprimiveis);
        }

        /// <summary>
        /// Each Get method from here down to GetBloco6DadosProtocolo only forwards its arguments to
        /// the selected layout and returns its result unchanged.
        /// </summary>
        public StringBuilder GetBloco1()
        {
            return GetInstancia().GetBloco1();
        }

        public StringBuilder GetBlocoMeio(int quantidadePontos)
        {
            return GetInstancia().GetBlocoMeio(quantidadePontos);
        }

        public StringBuilder GetBloco2(bool blocoSat)
        {
            return GetInstancia().GetBloco2(blocoSat);
        }

        public string GetBloco3Colunas()
        {
            return GetInstancia().GetBloco3Colunas();
        }

        public StringBuilder GetBloco3Itens(List<PedidoItem> listaImpressao, int espacoPadrao)
        {
            return GetInstancia().GetBloco3Itens(listaImpressao, espacoPadrao);
        }

        public StringBuilder GetBloco3ItemSpooler(PedidoItem item, int espacoPadrao)
        {
            return GetInstancia().GetBloco3ItemSpooler(item, espacoPadrao);
        }

        public StringBuilder GetBlocoDesconto(List<PedidoItem> PedidoItem)
        {
            return GetInstancia().GetBlocoDesconto(PedidoItem);
        }

        public string GetTotalQuantidade(int espacoPadrao)
        {
            return GetInstancia().GetTotalQuantidade(espacoPadrao);
        }

        public string GetTotalValorSubTotal(int espacoPadrao)
        {
            return GetInstancia().GetTotalValorSubTotal(espacoPadrao);
        }

        public string GetTotalAcrescimo(int espacoPadrao)
        {
            return GetInstancia().GetTotalAcrescimo(espacoPadrao);
        }

        public string GetTotalDesconto(int espacoPadrao)
        {
            return GetInstancia().GetTotalDesconto(espacoPadrao);
        }

        public string GetTotalTotal(int espacoPadrao)
        {
            return GetInstancia().GetTotalTotal(espacoPadrao);
        }

        public string GetTotalColunasForma()
        {
            return GetInstancia().GetTotalColunasForma();
        }

        public string GetTotalForma()
        {
            return GetInstancia().GetTotalForma();
        }

        public string GetTotalTroco()
        {
            return GetInstancia().GetTotalTroco();
        }

        public StringBuilder GetTributos(bool blocoSat, int quantidadePontos)
        {
            return GetInstancia().GetTributos(blocoSat, quantidadePontos);
        }

        public string GetBloco6TipoEmissao(bool blocoSat)
        {
            return GetInstancia().GetBloco6TipoEmissao(blocoSat);
        }

        /// <summary>
        /// The pedido argument goes straight to the layout and is separate from the pedido field
        /// passed to Inicializar.
        /// </summary>
        public StringBuilder GetBloco6DadosNFCe(Pedido pedido)
        {
            return GetInstancia().GetBloco6DadosNFCe(pedido);
        }

        public StringBuilder GetBloco6DadosProtocolo(DateTime dataProtocolo)
        {
            return GetInstancia().GetBloco6DadosProtocolo(dataProtocolo);
        }

        public StringBuilder GetBlocoConsumidor(Pedido pedido, int quantidadePontos)
        {
            StringBuilder sbReturn = new StringBuilder();

            // Starts from the customer's CNPJ field and stays null when the order has no customer.
            string lCpfCnpj = pedido.Cliente != null ? pedido.Cliente.CNPJ : null;

            // A foreign identification replaces the CNPJ value, but the check below still requires
            // a Cliente, so a foreign ID without a customer prints as unidentified.
            if (pedido.NFCe_TemIdEstrangeiro)
            {
                lCpfCnpj = pedido.NFCe_Documento;
            }

            // Strings of 11 or 14 zeros are treated like an empty document, so a customer carrying
            // such a value gets the unidentified line.
            if (pedido.Cliente != null && !string.IsNullOrEmpty(lCpfCnpj) &&
                !lCpfCnpj.Equals("00000000000") && !lCpfCnpj.Equals("00000000000000"))
            {
                string lCpfCnpjIdEstrangeiro = "CPF/CNPJ/Id Estrangeiro";
                sbReturn.AppendLine(string.Format("CONSUMIDOR {0}: {1}", lCpfCnpjIdEstrangeiro, lCpfCnpj));

                // The name is NomeFantasia by default and becomes RazaoSocial only when the
                // configuration asks for it and RazaoSocial is non-empty; if both are empty the
                // line is just "NOME: ".
                string lNome = (!string.IsNullOrEmpty(pedido.Cliente.NomeFantasia)) ? pedido.Cliente.NomeFantasia : string.Empty;

                if (MireriaConfig.Vendas_ImprimirRazaoSocial)
                {
                    if (!string.IsNullOrEmpty(pedido.Cliente.RazaoSocial))
                    {
                        lNome = pedido.Cliente.RazaoSocial;
                    }
                }

                // DividirString breaks the text into pieces for the quantidadePontos width, and
                // each piece is appended as its own line.
                foreach (var item in Tools.DividirString("NOME: " + lNome, quantidadePontos))
                {
                    sbReturn.AppendLine(item);
                }

                // The whole address line is skipped when Endereco is empty, even if number or
                // bairro are set; for example Endereco "Rua A", number "10", bairro "Centro" gives
                // "END: Rua A 10, Centro".
                if (!string.IsNullOrEmpty(pedido.Cliente.Endereco))
                {
                    string lEndereco = "END: " + pedido.Cliente.Endereco;
                    if (!string.IsNullOrEmpty(pedido.Cliente.EnderecoNumero))
                    {
                        lEndereco += " " + pedido.Cliente.EnderecoNumero;
                    }

                    if (!string.IsNullOrEmpty(pedido.Cliente.Bairro))
                    {
                        lEndereco += ", " + pedido.Cliente.Bairro;
                    }

                    foreach (var item in Tools.DividirString(lEndereco, quantidadePontos))
                    {
                        sbReturn.AppendLine(item);
                    }
                }

                // Same pattern for the city: UF and CEP are appended only when present, as in
                // "CIDADE: X, UF:SP, CEP:123"; without Cidade neither is printed.
                if (!string.IsNullOrEmpty(pedido.Cliente.Cidade))
                {
                    string lCidade = "CIDADE: " + pedido.Cliente.Cidade;
                    if (!string.IsNullOrEmpty(pedido.Cliente.UF))
                    {
                        lCidade += ", UF:" + pedido.Cliente.UF;
                    }

                    if (!string.IsNullOrEmpty(pedido.Cliente.CEP))
                    {
                        lCidade += ", CEP:" + pedido.Cliente.CEP;
                    }

                    foreach (var item in Tools.DividirString(lCidade, quantidadePontos))
                    {
                        sbReturn.AppendLine(item);
                    }
                }
            }
            else
            {
                sbReturn.AppendLine("CONSUMIDOR NÃO IDENTIFICADO");
            }

            return sbReturn;
        }
    }
}
