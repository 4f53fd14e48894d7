' Declares the state of a Windows form used to search a store's merchandise: two sets of grid
' columns, the SQL that loads the items, column-name constants and layout values.
' QUERY_MERCADORIAS returns one row per item with a single resolved price, while the two
' QUERY_MERCADORIAS_LOJAS variants return store rows with size and color and differ only in where
' the price comes from. Each query carries a {0} placeholder for the store name, and the store
' variants also carry {1} for the expression returned as Descricao, so they must be formatted
' before they are run. Loaded rows can be kept in the shared DataTables and filtered through
' MercadoriaDataView.
Imports Sentry
Imports System.Data.SqlServerCe
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPesquisa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer container for the form's components, kept apart from the controls declared below.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Columns of the plain merchandise grid; several names echo aliases of QUERY_MERCADORIAS, such
    ''' as ClasseTerapeuticaDescricao and PrecoVenda.
    ''' </summary>
    Friend WithEvents IDMercadoria As DataGridViewTextBoxColumn
    Friend WithEvents Referência As DataGridViewTextBoxColumn
    Friend WithEvents DescricaoMercadoria As DataGridViewTextBoxColumn
    Friend WithEvents Fabricante As DataGridViewTextBoxColumn
    Friend WithEvents PrecoVendaMercadoria As DataGridViewTextBoxColumn
    Friend WithEvents VendaA As DataGridViewTextBoxColumn
    Friend WithEvents ClasseTerapeuticaDescricao As DataGridViewTextBoxColumn
    Friend WithEvents VendaB As DataGridViewTextBoxColumn
    Friend WithEvents VendaC As DataGridViewTextBoxColumn
    Friend WithEvents Estoque As DataGridViewTextBoxColumn
    Friend WithEvents EAN As DataGridViewTextBoxColumn
    Friend WithEvents Medida As DataGridViewTextBoxColumn
    Friend WithEvents Situação As DataGridViewTextBoxColumn
    Friend WithEvents IAT As DataGridViewTextBoxColumn
    Friend WithEvents IPPT As DataGridViewTextBoxColumn
    Friend WithEvents PromocaoPreco As DataGridViewTextBoxColumn
    Friend WithEvents lbAvisoCombo As Label
    Friend WithEvents txtCor As TextBox
    Friend WithEvents lblCor As Label
    Friend WithEvents txtTamanho As TextBox
    Friend WithEvents lblTamanho As Label
    ''' <summary>
    ''' Columns of the grade grid, which adds Tamanho and Cor to the same price, stock and tax
    ''' columns used by the plain grid.
    ''' </summary>
    Friend WithEvents ID As DataGridViewTextBoxColumn
    Friend WithEvents Referencia As DataGridViewTextBoxColumn
    Friend WithEvents DescricaoMercadoriaGrade As DataGridViewTextBoxColumn
    Friend WithEvents Tamanho As DataGridViewTextBoxColumn
    Friend WithEvents Cor As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn36 As DataGridViewTextBoxColumn
    Friend WithEvents PrecoVendaMercadoriaGrade As DataGridViewTextBoxColumn
    Friend WithEvents VendaAGrade As DataGridViewTextBoxColumn
    Friend WithEvents VendaBGrade As DataGridViewTextBoxColumn
    Friend WithEvents VendaCGrade As DataGridViewTextBoxColumn
    Friend WithEvents EstoqueGrade As DataGridViewTextBoxColumn
    Friend WithEvents Barras As DataGridViewTextBoxColumn
    Friend WithEvents MedidaGrade As DataGridViewTextBoxColumn
    Friend WithEvents SituacaoGrade As DataGridViewTextBoxColumn
    Friend WithEvents IATGrade As DataGridViewTextBoxColumn
    Friend WithEvents IPPTGrade As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn

    Private mIdMercadoria As String
    Private mCodigo As String
    Private mDescricao As String
    Private mPreco As Double
    Private mTabela As String
    Private focoSetado As Boolean 'Esta variavel serve para setar o foco somente na primeira vez que o form carrega essa variavel previne de ficar perdendo tempo com a funcao setar foco ex. no caso da funcao refreshgrid. [Incluido em 08/01/2016]

    Private mControleMercadoriaLoja As ControleMercadoriaLoja
    Private mControleMercadoria As ControleMercadoria

    Private MercadoriaDataView As DataView

    Private mPesquisaInicial As PesquisaInicial

    ''' <summary>
    ''' Price rule: a PrecoGrade of 0 always means PrecoVenda; otherwise PrecoGrade is used when the
    ''' company's table is 'ativada', or 'padrao' with a nonzero general setting, and
    ''' preco_a_partir_de is added in every case. Example: PrecoVenda 10.00, PrecoGrade 12.50,
    ''' preco_a_partir_de 0.50, company 'padrao' and general setting 0 gives 10.50; with 'ativada'
    ''' it gives 13.00. ClasseTerapeutica values 0, 1 and 2 become labels, and any other value
    ''' yields NULL because the CASE has no ELSE. The CROSS JOIN pairs each row with the general
    ''' configuration row so the setting can be read per row.
    ''' </summary>
    Private Const QUERY_MERCADORIAS As String =
        "SELECT A_CAIXA_MERCADORIAS.ID, " &
        "(CASE " &
        "WHEN A_CAIXA_MERCADORIAS_LOJAS.PrecoGrade = 0 THEN " &
        "A_CAIXA_MERCADORIAS.PrecoVenda " &
        "ELSE " &
        "CASE " &
        "WHEN A_CAIXA_EMPRESA.tabela_preco_empresa = 'ativada' OR (A_CAIXA_EMPRESA.tabela_preco_empresa = 'padrao' AND A_CAIXA_CONFIGURACAO_GERAL.tabela_preco_empresa <> 0) THEN " &
        "A_CAIXA_MERCADORIAS_LOJAS.PrecoGrade " &
        "ELSE " &
        "A_CAIXA_MERCADORIAS.PrecoVenda " &
        "END " &
        "END) + A_CAIXA_MERCADORIAS.preco_a_partir_de AS PrecoVenda, " &
        " CASE WHEN A_CAIXA_MERCADORIAS.ClasseTerapeutica = 0 THEN 'Sem Classe' " &
        "WHEN A_CAIXA_MERCADORIAS.ClasseTerapeutica = 1 THEN 'Antimicrobiano' " &
        "WHEN A_CAIXA_MERCADORIAS.ClasseTerapeutica = 2 THEN 'Sujeito a Controle Especial' " &
        " END AS ClasseTerapeuticaDescricao, A_CAIXA_MERCADORIAS.Referencia, A_CAIXA_MERCADORIAS.Descricao, " &
        "A_CAIXA_MERCADORIAS.Fabricante, A_CAIXA_MERCADORIAS.PrecoA, A_CAIXA_MERCADORIAS.PrecoB, " &
        " A_CAIXA_MERCADORIAS.PrecoC, A_CAIXA_MERCADORIAS_LOJAS.Estoque, " &
        "A_CAIXA_MERCADORIAS.CodigoBarra, A_CAIXA_MERCADORIAS.Unidade, A_CAIXA_MERCADORIAS.AliquotaCodigo, A_CAIXA_MERCADORIAS.IAT, " &
        " A_CAIXA_MERCADORIAS.IPPT, A_CAIXA_MERCADORIAS.PromocaoPreco " &
        "FROM A_CAIXA_MERCADORIAS INNER JOIN A_CAIXA_MERCADORIAS_LOJAS ON " &
        "A_CAIXA_MERCADORIAS.ID = A_CAIXA_MERCADORIAS_LOJAS.MercadoriaCodigo " &
        "INNER JOIN A_CAIXA_EMPRESA ON A_CAIXA_MERCADORIAS_LOJAS.Loja = A_CAIXA_EMPRESA.Nome " &
        "CROSS JOIN A_CAIXA_CONFIGURACAO_GERAL " &
        "WHERE (A_CAIXA_MERCADORIAS_LOJAS.Loja = '{0}') AND (A_CAIXA_MERCADORIAS.NaoVender = 0) " &
        "AND (A_CAIXA_MERCADORIAS.Desativado = 0)"


    ''' <summary>
    ''' Store-level rows with Tam and Cores, priced as PrecoVenda plus preco_a_partir_de whatever
    ''' PrecoGrade holds. The barcode comes from the store table and is renamed CodigoBarra, so it
    ''' lines up with the column of the same name in QUERY_MERCADORIAS.
    ''' </summary>
    Private Const QUERY_MERCADORIAS_LOJAS As String = "SELECT A_CAIXA_MERCADORIAS.ID, A_CAIXA_MERCADORIAS.Referencia, A_CAIXA_MERCADORIAS_LOJAS.Tam, A_CAIXA_MERCADORIAS_LOJAS.Cores, {1} AS Descricao, A_CAIXA_MERCADORIAS.Fabricante, (A_CAIXA_MERCADORIAS.PrecoVenda + A_CAIXA_MERCADORIAS.preco_a_partir_de) as PrecoVenda  , " & _
        "A_CAIXA_MERCADORIAS.PrecoA, A_CAIXA_MERCADORIAS.PrecoB, A_CAIXA_MERCADORIAS.PrecoC, A_CAIXA_MERCADORIAS_LOJAS.CodigoBarras  AS CodigoBarra , A_CAIXA_MERCADORIAS.PromocaoPreco, A_CAIXA_MERCADORIAS.Unidade, A_CAIXA_MERCADORIAS.AliquotaCodigo, A_CAIXA_MERCADORIAS.IAT, A_CAIXA_MERCADORIAS.IPPT, A_CAIXA_MERCADORIAS_LOJAS.Estoque FROM A_CAIXA_MERCADORIAS INNER JOIN A_CAIXA_MERCADORIAS_LOJAS ON A_CAIXA_MERCADORIAS.ID = A_CAIXA_MERCADORIAS_LOJAS.MercadoriaCodigo WHERE (((A_CAIXA_MERCADORIAS_LOJAS.Loja)='{0}') AND ((A_CAIXA_MERCADORIAS.NaoVender)=0) AND ((A_CAIXA_MERCADORIAS.[Desativado])=0));"

    ''' <summary>
    ''' Same rows, filter and placeholders as QUERY_MERCADORIAS_LOJAS; only the price changes, to
    ''' PrecoGrade plus preco_a_partir_de, so 12.50 and 0.50 give 13.00 here against 10.50 with
    ''' PrecoVenda 10.00 above.
    ''' </summary>
    Private Const QUERY_MERCADORIAS_LOJAS_PRECO_GRADE As String = "SELECT  A_CAIXA_MERCADORIAS.ID, A_CAIXA_MERCADORIAS.Referencia, A_CAIXA_MERCADORIAS_LOJAS.Tam, A_CAIXA_MERCADORIAS_LOJAS.Cores, {1} AS Descricao , A_CAIXA_MERCADORIAS.Fabricante, " & _
        "(A_CAIXA_MERCADORIAS_LOJAS.PrecoGrade  +  A_CAIXA_MERCADORIAS.preco_a_partir_de) AS PrecoVenda, " & _
        "A_CAIXA_MERCADORIAS.PrecoA, A_CAIXA_MERCADORIAS.PrecoB, A_CAIXA_MERCADORIAS.PrecoC, " & _
        "A_CAIXA_MERCADORIAS_LOJAS.CodigoBarras AS CodigoBarra, A_CAIXA_MERCADORIAS.PromocaoPreco, A_CAIXA_MERCADORIAS.Unidade, A_CAIXA_MERCADORIAS.AliquotaCodigo, A_CAIXA_MERCADORIAS.IAT, A_CAIXA_MERCADORIAS.IPPT, A_CAIXA_MERCADORIAS_LOJAS.Estoque " &
        "FROM A_CAIXA_MERCADORIAS INNER JOIN A_CAIXA_MERCADORIAS_LOJAS ON A_CAIXA_MERCADORIAS.ID = A_CAIXA_MERCADORIAS_LOJAS.MercadoriaCodigo " &
        "WHERE (((A_CAIXA_MERCADORIAS_LOJAS.Loja)='{0}') AND ((A_CAIXA_MERCADORIAS.NaoVender)=0) AND ((A_CAIXA_MERCADORIAS.[Desativado])=0));"

    Private mConfiguracaoGeral As ConfiguracaoGeral

    ''' <summary>
    ''' Column names kept as constants so every lookup shares one spelling; cTam and cCores hold
    ''' Tamanho and Cor, the names of the grade columns declared above, not the Tam and Cores fields
    ''' the SQL returns.
    ''' </summary>
    Private Const cID As String = "ID"
    Private Const cReferencia As String = "Referencia"
    Private Const cTam As String = "Tamanho"
    Private Const cCores As String = "Cor"
    Private Const cDescricao As String = "Descricao"
    Private Const cFabricante As String = "Fabricante"
    Private Const cPrecoVenda As String = "PrecoVenda"
    Private Const cPrecoGrade As String = "PrecoGrade"
    Private Const cCodigoBarras As String = "CodigoBarras"
    Private Const cPromocaoPreco As String = "PromocaoPreco"
    Private Const cUnidade As String = "Unidade"
    Private Const cAliquotaCodigo As String = "AliquotaCodigo"
    Private Const cIAT As String = "IAT"
    Private Const cIPPT As String = "IPPT"

    ''' <summary>
    ''' Shared, so every instance of the form sees the same two tables, and whatever is loaded into
    ''' them stays after a form is closed.
    ''' </summary>
    Private Shared mMercadorias As DataTable
    Private Shared mMercadoriasLojas As DataTable

    ''' <summary>
    ''' Per-instance layout values, unlike the shared tables: two heights, a vertical position, an
    ''' image and a cloned label.
    ''' </summary>
    Private AlturaInicialDgvGrade As Integer
    Private AlturaInicialPanelPrecos As Integer
    Private LocationYInicial As Integer
    Private ImagemPanelInicial As Image
    Private LabelDescricaoMercadoriaClone As Label

End Class
