using System;
using System.Collections.Generic;

using SAT.Api.Controller;

namespace SAT.Api.Models
{
    /// <summary>
    /// Sale request. Pagamentos starts as an empty list. Itens stays null until assigned.
    /// </summary>
    public class SATReqVenda
    {
        public SATReqVenda()
        {
            // Payments can be added at once without a null check. Itens gets no such starting
            // value.
            Pagamentos = new List<SATReqVenda_Pagamentos>();
        }
        
        /// <summary>
        /// Assinatura do AC fornecida pela fabricante do SAT ou leia atributo SAT.ASSINATURA_AC_SAT na configuração do SAT, 
        /// ou no caso do MFe sem intermediador, é a chave de acesso ao validador
        /// </summary>
        public string AssinaturaAC { get; set; }

        /// <summary>
        /// Número do caixa
        /// </summary>
        public int NumeroDoCaixa { get; set; }

        /// <summary>
        /// Em caso do desconto de subtotal afetar o cálculo do total do serviço (ISSQN), informe verdadeiro
        /// </summary>
        public bool DescontoDoSubTotalAfetaServico { get; set; }
        
        /// <summary>
        /// CNPJ do Emitente
        /// </summary>
        public string Emitente_CNPJ { get; set; }

        /// <summary>
        /// IE do Emitente
        /// </summary>
        public string Emitente_InscricaoEstadual { get; set; }

        /// <summary>
        /// Inscrição Municipal do Prestador
        /// </summary>
        public string Emitente_InscricaoMunicipal { get; set; }

        private string _Destinatario_CPF_CNPJ { get; set; }
        /// <summary>
        /// CNPJ/CPF do Destinatario
        /// </summary>
        public string Destinatario_CPF_CNPJ
        {
            get
            {
                // The raw value is what is stored. Every read passes it through SomenteNumeros, so
                // the value read back can differ from the value set.
                return _Destinatario_CPF_CNPJ.SomenteNumeros();
            }
            set
            {
                _Destinatario_CPF_CNPJ = value;
            }
        }

        /// <summary>
        /// Nome do Destinatario
        /// </summary>
        public string Destinatario_Nome { get; set; }

        /// <summary>
        /// Endereco do Destinatario
        /// Informado quando existe local de entrega diferente do destinatario
        /// </summary>
        public SATReqVenda_LocalEntrega Destinatario_LocalEntrega { get; set; }

        /// <summary>
        /// Lista com os itens da venda
        /// </summary>
        public List<SATReqVenda_Itens> Itens { get; set; }

        /// <summary>
        /// Lista com os metodos de pagamento
        /// </summary>
        public List<SATReqVenda_Pagamentos> Pagamentos { get; set; }

        /// <summary>
        /// Desconto do SubTotal
        /// </summary>
        public decimal DescontoSubTotal { get; set; }

        /// <summary>
        /// Acrescimo do SubTotal
        /// </summary>
        public decimal AcrescimoSubTotal { get; set; }

        public string InformacoesAdicionais { get; set; }
    }

    /// <summary>
    /// Optional. Destinatario_LocalEntrega is meant to be set only when delivery is at a place
    /// other than the recipient's.
    /// </summary>
    public class SATReqVenda_LocalEntrega
    {
        /// <summary>
        /// Logradouro do Cliente
        /// </summary>
        public string Entrega_Logradouro { get; set; }

        /// <summary>
        /// Número do Cliente
        /// </summary>
        public string Entrega_Numero { get; set; }

        /// <summary>
        /// Complemento do Cliente
        /// </summary>
        public string Entrega_Complemento { get; set; }

        /// <summary>
        /// Bairro do destinatario
        /// </summary>
        public string Entrega_Bairro { get; set; }

        /// <summary>
        /// Cidade do destinatario
        /// </summary>
        public string Entrega_CidadeNome { get; set; }

        /// <summary>
        /// Estado do destinatario
        /// </summary>
        public string Entrega_UF { get; set; }
    } //End SATReqVenda_LocalEntrega

    public class SATReqVenda_Itens
    {
        /// <summary>
        /// Codigo interno do produto
        /// </summary>
        public string ProdutoServico_Codigo { get; set; }

        private string _ProdutoServico_Descricao;
        /// <summary>
        /// Descrição do Item
        /// </summary>
        public string ProdutoServico_Descricao
        {
            get
            {
                // Reading returns null until a description is set. Text longer
                // than 60 characters is cut to 60 and trailing spaces are trimmed. For example, a
                // 65-character text whose 60th character is a space comes back with 59 characters
                // or fewer.
                if (_ProdutoServico_Descricao?.Length > 60)
                    return _ProdutoServico_Descricao.Substring(0, 60).TrimEnd();
                else
                    return _ProdutoServico_Descricao;
            }
            // The setter keeps the full text. Truncation happens only on read.
            set { _ProdutoServico_Descricao = value; }
        }

        /// <summary>
        /// Codigo de barras do item
        /// </summary>
        public string Produto_EAN { get; set; }

        /// <summary>
        /// Codigo do CEST
        /// https://sped.rfb.gov.br/tabela/show/8653
        /// </summary>
        public string Produto_CEST { get; set; }

        /// <summary>
        /// Codigo NCM
        /// </summary>
        public string ProdutoServico_NCM { get; set; }

        /// <summary>
        /// CFOP do item
        /// </summary>
        public int ProdutoServico_CFOP { get; set; }

        /// <summary>
        /// Unidade de medida de venda
        /// https://www1.caixa.gov.br/atendimento_siplen/siplenweb/documentos/unidadedemedida.doc
        /// </summary>
        public string ProdutoServico_UnidadeMedidaComercial { get; set; }

        /// <summary>
        /// Quantidade
        /// 3 casas decimais
        /// </summary>
        public decimal ProdutoServico_QuantidadeComercial { get; set; }

        /// <summary>
        /// Valor unitario de venda
        /// 2 casas decimais
        /// </summary>
        public decimal ProdutoServico_ValorUnidadeComercial { get; set; }

        /// <summary>
        /// Desconto
        /// 2 casas decimais
        /// </summary>
        public decimal ProdutoServico_Desconto { get; set; }
        
        /// <summary>
        /// Acrescimo
        /// 2 casas decimais
        /// </summary>
        public decimal ProdutoServico_Acrescimo { get; set; }

        /// <summary>
        /// Valor aproximado de cálculo dos impostos federais, estaduais e/ou municipais
        /// 2 casas decimais
        /// </summary>
        public decimal ProdutoServico_ValorDeOlhoNoImposto { get; set; }

        /// <summary>
        /// CST/CSON do ICMS do Item
        /// </summary>
        public Enum_SAT_CST_CSOSN_ICMS Produto_ICMS_CST_CSON { get; set; }

        /// <summary>
        /// Origem da mercadoria
        /// </summary>
        public Enum_SAT_Origem_ICMS Produto_ICMS_Origem { get; set; }
        
        /// <summary>
        /// Aliquota do ICMS a ser calculada
        /// Valores válidos: de 0.00 até 99.99
        /// </summary>
        public decimal Produto_ICMS_Aliquota { get; set; }

        /// <summary>
        /// Define forma de arredondamento ou truncamento no ultimo campo decimal
        /// </summary>
        public Enum_SAT_ArredondaOuTrunca Produto_ArredondarOuTruncar { get; set; } = Enum_SAT_ArredondaOuTrunca.ARREDONDA;

        /// <summary>
        /// CST de PIS do Item
        /// </summary>
        public Enum_SAT_CST_PIS_COFINS ProdutoServico_PIS_CST { get; set; }

        /// <summary>
        /// Base de cálculo do PIS do Item
        /// </summary>
        public decimal ProdutoServico_PIS_Base { get; set; }

        /// <summary>
        /// Aliquota do PIS do item
        /// </summary>
        public decimal ProdutoServico_PIS_Aliquota { get; set; }

        /// <summary>
        /// CST de COFINS do Item
        /// </summary>
        public Enum_SAT_CST_PIS_COFINS ProdutoServico_COFINS_CST { get; set; }

        /// <summary>
        /// Base de cálculo do PIS do Item
        /// </summary>
        public decimal ProdutoServico_COFINS_Base { get; set; }

        /// <summary>
        /// Aliquota do COFINS do item
        /// </summary>
        public decimal ProdutoServico_COFINS_Aliquota { get; set; }

        /// <summary>
        /// Informações Adicionais do produto
        /// </summary>
        public string Produto_InformacoesAdicionais { get; set; }

        /// <summary>
        /// Valor da dedução da base de cálculo
        /// Não utilizar na v0.07
        /// </summary>
        public decimal Servico_ValorDeducao { get; set; }

        /// <summary>
        /// Aliquota aplicada do ISSQN
        /// Não utilizar na v0.07
        /// </summary>
        public decimal Servico_Aliquota { get; set; }

        /// <summary>
        /// Código do IBGE do município do fato gerador do ISS
        /// 2927408
        /// </summary>
        public string Servico_CodigoMunicipioFatoGerador { get; set; }

        /// <summary>
        /// Item da Lista da Legislação Federal. 
        /// Por exemplo: 14.01
        /// Não utilizar na v0.07
        /// </summary>
        public string Servico_CodigoListaServico { get; set; }

        /// <summary>
        /// Código de Tributação de Serviços do Município Referente
        /// Não utilizar na v0.07
        /// </summary>
        public string Servico_CodigoListaServicoMunicipio { get; set; }

        /// <summary>
        /// Código da Natureza da operação tributável de rendimentos ISS
        /// Não utilizar na v0.07
        /// </summary>
        public Enum_SAT_ServicoNaturezaOperacao Servico_NaturezaOperacao { get; set; }

        /// <summary>
        /// Indica se há benefícios fiscais (para ISSQN)
        /// Não utilizar na v0.07
        /// </summary>
        public bool Servico_IndicadorIncentivoFiscal { get; set; }
    } //End SATReqVenda_Itens

    public class SATReqVenda_Pagamentos
    {
        /// <summary>
        /// This class does not compare the sum of the payments with the sale total.
        /// </summary>
        public Enum_SAT_MeioPagamento MeioDePagamento { get; set; }
        public decimal ValorPagamento { get; set; }

        /// <summary>
        /// Codigo da Instituição Financeira em caso de Cartão, 
        /// esse parametro é definido pela sefaz atraves da planilha ,
        /// mas recomenda-se o CDC passando 999 no paramentro.
        /// </summary>
        public int? CodigoCredenciadoraCartao { get; set; }
    } //End SATReqVenda_Pagamentos
}
