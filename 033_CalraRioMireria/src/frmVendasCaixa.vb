Imports Mireria.DataManager.Modelo

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmVendasCaixa
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtLateralValorMercadorias As TextBox
    Friend WithEvents lblMercadorias As Label
    Friend WithEvents lvwMercadorias As ListView
    Friend WithEvents Coluna As ColumnHeader
    Friend WithEvents pnAvisoReceituario As Panel
    Friend WithEvents pbAvisoReceituario As PictureBox
    Friend WithEvents lbAvisoReceituarioLegenda As Label
    Friend WithEvents pnTotaisRodape As Panel
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    ''' <summary>
    ''' Despite the txt prefix, these four are Labels, not TextBoxes. They cannot take focus or be
    ''' edited, and they raise none of the TextBox text-editing events.
    ''' </summary>
    Friend WithEvents txtSubTotal As Label
    Friend WithEvents txtTotal2 As Label
    Friend WithEvents txtTotalDesconto As Label
    Friend WithEvents txtVolumes2 As Label
    Friend WithEvents pnLegendas As Panel
    Friend WithEvents pbAvisoCombo As PictureBox
    Friend WithEvents Label8 As Label
    ''' <summary>
    ''' Also a Label despite the txt prefix, so code must not treat it like the TextBox inputs.
    ''' </summary>
    Friend WithEvents txtTotalItem As Label
    Friend WithEvents lbTabelaPreco As Label
    Friend WithEvents pnTabelaPrecoItem As Panel
    Friend WithEvents cbTabelaPrecoItem As ComboBox
    Friend WithEvents lblTara As Label
    Friend WithEvents txtTara As TextBox

    Private mECF As Fiscal.ECF
    Private mVendaDireta As Boolean

    ''' <summary>
    ''' Controla a execução das ações do usuário.
    ''' </summary>
    Private suprimirTeclas As Boolean

    ''' <summary>
    ''' Indica se o código digitado é uma etiqueta da balança.
    ''' </summary>
    ''' <remarks>Se for opera como as etiquetas dos granjeiros, 
    ''' dando baixa automaticamente da quantidade com base na
    ''' configuração da Tabela4_TipoCodigoEtiqueta no cadastro
    ''' do produto</remarks>
    Private _etiquetaBalanca As Boolean

    ''' <summary>
    ''' fica armazenado a quantidade do produto com a medida em 
    ''' kg da etiqueta adicionada à venda
    ''' </summary>
    Private mQuantidadeBalanca As Decimal
    ''' <summary>
    ''' Armazena o preço do produto acrescido da Tara
    ''' </summary>
    Private mPrecoBalanca As Decimal

    ''' <summary>
    ''' Indica se o usuário digitou o código do produto, diferenciando
    ''' quando o usuário digitou uma quantidade que deve ser multiplicada
    ''' pelo preço do produto.
    ''' </summary>
    Private mCodigoDigitado As Boolean
    ''' <summary>
    ''' Indica se existe uma pesquisa de código que acabou de ser solicitada.
    ''' </summary>
    Private mCodigoPesquisado As Boolean
    ''' <summary>
    ''' Indica se o preço de um item da venda foi alterado
    ''' </summary>
    Private mPrecoAlterado As Boolean

    ''' <summary>
    ''' Decimal, like the other money fields here, so item totals avoid binary rounding. It starts
    ''' at 0 before any item is entered.
    ''' </summary>
    Private mValorTotalItem As Decimal

    Private DataHoraECF As Date

    ''' <summary>
    ''' Inside Namespace CalraRio.Mireria, an unqualified Mireria would resolve to CalraRio.Mireria
    ''' first. The Global prefix makes the lookup start at the root namespace so it reaches the
    ''' Mireria.Configuracao library instead.
    ''' </summary>
    Private perfilPreco As Global.Mireria.Configuracao.Modelos.Tipos.Preco

    ''' <summary>
    ''' Nothing until a customer is assigned. Code that reads it has to allow for a sale with no
    ''' customer.
    ''' </summary>
    Private mCliente As Cliente

    'Armazena o codigo do vendedor.
    Private codigoVendedor As Integer

    Private mEntregadorCodigo As Integer

    ''' <summary>
    ''' Armazena as informações descredenciadas no comprovante não fiscal.
    ''' </summary>
    Private msgCupomFiscal As String

    ''' <summary>
    ''' Quando em modo de abastecimento, é usado para armazenar o 
    ''' posto de abastecimento relacionado ao PDV.
    ''' </summary>
    Private mAbast As PostoAbastecimento

    ''' <summary>
    ''' Formulário de pesquisa.
    ''' </summary>
    Private frmPesq As frmPesquisa

    ''' <summary>
    ''' Formulário de pesquisa rápida.
    ''' </summary>
    Private frmPesqRapida As frmPesquisaRapida

    ''' <summary>
    ''' Mensagem padrão apresentada no campo lbMensagem.
    ''' </summary>
    Private msgPadrao As String

    Private pesoCapturadoBalanca As Boolean

    Private atualizadoCadastros As Boolean

    ''' <summary>
    ''' Armazena o código do vendedor deste ECF
    ''' </summary>
    Private mIndicador As Integer

    ''' <summary>
    ''' Armazena a comissão do vendedor deste ECF
    ''' </summary>
    Private mComissaoIndicador As Decimal

    ''' <summary>
    ''' Se TRUE, os itens que já estão lançados não poderão ser estornados.
    ''' </summary>
    Private mNaoSerializar As Boolean

    ''' <summary>
    ''' Armazena os IDs das mesas que são lançadas neste pedido
    ''' </summary>
    Private mListaIDsMesasLancadas As List(Of String)

    ''' <summary>
    ''' Valor total armazenado das mesas que foram lançadas.
    ''' </summary>
    Private mDescontoMesasLancadas As Decimal
    Private mTotalTaxaServicoMesasLancadas As Decimal

    ''' <summary>
    ''' Lista dos itens de promoção de cada item do pedido
    ''' </summary>
    Private mListaItensPromocao As List(Of ItemPromocao)

    Private mPedidoDeMesa As Boolean

    ''' <summary>
    ''' Variável com referência ao objeto pai da janela
    ''' </summary>
    Private mParentOwner As System.Windows.Forms.IWin32Window

    ''' <summary>
    ''' Like the other List and Queue fields, this starts as Nothing. It must be created before
    ''' items are added or counted.
    ''' </summary>
    Private mMercadorias As List(Of PedidoItem)

    ''' <summary>
    ''' True se o sistema conseguiu iniciar a venda de pedido, false caso contrário
    ''' </summary>
    Private mTravouVenda As Boolean
    Private moduloApp As String

    ''' <summary>
    ''' Flag que verdadeiro se o usuário alterou manualmente alguma quantidade.
    ''' </summary>
    Private _usuarioAlterouQuantidade As Boolean

    ''' <summary>
    ''' Flag que informa se o evento Enter dos elementos no formulário deve
    ''' ser suprimido.
    ''' </summary>
    Private Property SupressEnter As Boolean

    Private Property BloqueioAlternativoDoEnter As Boolean

    Private Property ValorVenda As Double

    ''' <summary>
    ''' Indica se o cupom foi aberto
    ''' </summary>
    Private cupomFoiAberto As Boolean
    ''' <summary>
    ''' Global is needed here for the same reason as on perfilPreco, and again on mControlePostoBico
    ''' below.
    ''' </summary>
    Private mControleMesa As Global.Mireria.DataManager.Controle.ControleMesa

    ''' <summary>
    ''' Armazena um objeto com as configurações gerais do sistema.
    ''' </summary>
    Private Shared _configuracaoGeral As Global.Mireria.DataManager.Modelo.ConfiguracaoGeral
    Friend Property PreVendaOrigemID As Integer
    ''' <summary>
    ''' Holds items as Object, so each value taken from the queue has to be cast back to its real
    ''' type by the reader. It is Nothing until a queue is assigned.
    ''' </summary>
    Friend Property ItensParams As Queue(Of Object)
    Private userClosing As Boolean
    Private mControlePostoBico As Global.Mireria.DataManager.Controle.ControlePostoBico
End Class
