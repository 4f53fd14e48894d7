Option Compare Text

Imports Mireria.Configuracao
Imports Mireria.Configuracao.Modelos.Tipos
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util

''' <summary>
''' The sale's start (constructors, Load), its shortcuts (KeyDown, as the title and the shortcut
''' legend name them) and the entry of an item (PesquisarItem), with the getters the other pieces
''' use.
''' </summary>
Partial Public Class frmVendasCaixa
    Inherits System.Windows.Forms.Form

#Region "Construtores"

    Public Sub New()
        InitializeComponent()
        mECF = Fiscal.ECF.GetInstancia()
        mMercadorias = New List(Of PedidoItem)
        mListaIDsMesasLancadas = New List(Of String)
        mListaItensPromocao = New List(Of ItemPromocao)
        perfilPreco = MireriaConfig.Vendas_TipoTabelaPreco
        frmPesq = New frmPesquisa()
        frmPesqRapida = New frmPesquisaRapida(perfilPreco)
    End Sub

    ''' <summary>
    ''' Starts the sale with what the queue holds: the items (a List(Of PedidoItem)) and then,
    ''' optionally, the client, as the main window and the crash recovery enqueue them.
    ''' </summary>
    Public Sub New(itens As Queue(Of Object))
        Me.New()
        ItensParams = itens
    End Sub

#End Region

#Region "Propriedades"

    ''' <summary>The sale's lines, cancelled ones included (they keep their Indice).</summary>
    Friend ReadOnly Property Mercadorias As List(Of PedidoItem)
        Get
            Return mMercadorias
        End Get
    End Property

    Private mControleMercadoria As ControleMercadoria
    Private ReadOnly Property ControleMercadoria As ControleMercadoria
        Get
            If mControleMercadoria Is Nothing Then mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal())
            Return mControleMercadoria
        End Get
    End Property

    Private mControleMercadoriaLoja As ControleMercadoriaLoja
    Private ReadOnly Property ControleMercadoriaLoja As ControleMercadoriaLoja
        Get
            If mControleMercadoriaLoja Is Nothing Then mControleMercadoriaLoja = New ControleMercadoriaLoja(StringConexaoFactory.GetDefaultStringConnectionLocal())
            Return mControleMercadoriaLoja
        End Get
    End Property

    Private mControleCliente As ControleCliente
    Private Function GetControleCliente() As ControleCliente
        If mControleCliente Is Nothing Then mControleCliente = New ControleCliente(StringConexaoFactory.GetDefaultStringConnectionLocal())
        Return mControleCliente
    End Function

    Private mControleClientePreco As ControleClientePreco
    Private Function GetControleClientePreco() As ControleClientePreco
        If mControleClientePreco Is Nothing Then mControleClientePreco = New ControleClientePreco(StringConexaoFactory.GetDefaultStringConnectionLocal())
        Return mControleClientePreco
    End Function

    ''' <summary>Read once per run from the local database; an empty table gives the defaults.</summary>
    Private Shared Function GetConfiguracaoGeral() As ConfiguracaoGeral
        If _configuracaoGeral Is Nothing Then
            _configuracaoGeral = New ControleConfiguracaoGeral(StringConexaoFactory.GetDefaultStringConnectionLocal()).BuscarTodos().FirstOrDefault()
            If _configuracaoGeral Is Nothing Then _configuracaoGeral = New ConfiguracaoGeral
        End If
        Return _configuracaoGeral
    End Function

    Private Function GetControleMesa() As Global.Mireria.DataManager.Controle.ControleMesa
        If mControleMesa Is Nothing Then
            mControleMesa = New Global.Mireria.DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.LOCAL))
            mControleMesa.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesa.Local = Enuns.TipoLocal.LOCAL
        End If
        Return mControleMesa
    End Function

#End Region

#Region "Início"

    Private Sub frmVendasCaixa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetDimenssoesForm()
        DefinirLegendaFormulario()
        moduloApp = GetConfiguracaoGeral().ModuloApp
        codigoVendedor = Sessao.VendedorLogado.ID
        mVendaDireta = MireriaConfig.Vendas_AbrirAposFinalizar = "VENDA DIRETA"
        pnTabelaPrecoItem.Visible = MireriaConfig.Vendas_TabelaPrecoItem
        TabelaPrecoConversor.TryParse(perfilPreco, cbTabelaPrecoItem.Text)
        msgPadrao = lbDescricao.Text
        txtData.Text = Now.ToShortDateString
        txtHora.Text = Now.ToShortTimeString
        AtualizarCliente()
        CalcularVenda()
        If ItensParams IsNot Nothing Then AcoesParaIniciar(ItensParams)
        txtCodigo.Focus()
    End Sub

    ''' <summary>At a fuel station the sale opens on the pumps' pending dispenses (frmBicos).</summary>
    Private Sub frmVendasCaixa_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        IniciarModoPosto()
    End Sub

    ''' <summary>
    ''' Brings the queued items (and client) into the sale: each item is billed and listed after
    ''' the lines already on screen.
    ''' </summary>
    Private Sub AcoesParaIniciar(itens As Queue(Of Object))
        Dim pedido As New Pedido With {.Itens = New List(Of PedidoItem)}
        Do While itens.Count > 0
            Dim valor = itens.Dequeue()
            If TypeOf valor Is List(Of PedidoItem) Then
                pedido.Itens.AddRange(DirectCast(valor, List(Of PedidoItem)))
            ElseIf TypeOf valor Is Cliente Then
                mCliente = DirectCast(valor, Cliente)
                pedido.Cliente = mCliente
            End If
        Loop
        ItensParams = Nothing
        AtualizarCliente()
        If pedido.Itens.Count = 0 Then Exit Sub

        Dim mStart As Integer = 1
        If mMercadorias.Count > 0 Then mStart += mMercadorias.Max(Function(d) d.Indice)
        AutoIniciaImpressao(pedido, False, mStart, 0)
    End Sub

    ''' <summary>Empties the sale on screen for the next one.</summary>
    Private Sub Clean()
        mMercadorias.Clear()
        mListaIDsMesasLancadas = New List(Of String)
        mListaItensPromocao.Clear()
        mDescontoMesasLancadas = 0
        mTotalTaxaServicoMesasLancadas = 0
        msgCupomFiscal = String.Empty
        mAbast = Nothing
        cupomFoiAberto = False
        lvwMercadorias.Items.Clear()
        txtCodigo.Text = String.Empty
        txtQuantidade.Text = "1"
        txtPreco.Text = String.Empty
        txtTotalItem.Text = "0,00"
        lbDescricao.Text = msgPadrao
        _usuarioAlterouQuantidade = False
        pnLegendas.Visible = False
        AtualizarRecetuario()
        CalcularVenda()
    End Sub

#End Region

#Region "Atalhos"

    Private Sub frmVendasCaixa_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If suprimirTeclas Then Return
        suprimirTeclas = True
        Try
            Select Case e.KeyCode
                Case Keys.F1
                    ConsultarPrecoRapido()
                Case Keys.F2
                    CarregarVenda()
                Case Keys.F3
                    FecharVenda(Nothing, 0)
                Case Keys.F4
                    AbrirDescontoItem()
                Case Keys.F5
                    AbrirPesquisaPreco()
                Case Keys.F6
                    AtualizarCadastros()
                Case Keys.F7
                    If mMercadorias.Count > 0 Then
                        Using frm As New frmVendasDetalhesDescontos(mMercadorias)
                            frm.ShowDialog(Me)
                        End Using
                    End If
                Case Keys.F8
                    mECF.AbrirGaveta()
                Case Keys.F9
                    SuspenderVenda()
                Case Keys.F10, Keys.Escape
                    CancelarVenda()
                Case Keys.F11
                    AbrirCancelamentoItem()
                Case Keys.F12
                    GetPesoBalanca()
                Case Keys.M
                    If e.Alt Then CarregarMesa() Else Return
                Case Else
                    Return
            End Select
            e.Handled = True
            e.SuppressKeyPress = True
        Catch ex As Exception
            LogException.Main(ex)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            suprimirTeclas = False
        End Try
    End Sub

    Private Sub barraTitulo_OnCloseClick(sender As Object, e As EventArgs) Handles barraTitulo.OnCloseClick
        CancelarVenda()
    End Sub

    Private Sub txtPreco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPreco.KeyPress
        e.Handled = BloquerDigitacao(e, txtPreco.Text)
    End Sub

    ''' <summary>
    ''' In the manual fuel mode the value of a fuel sold by value is typed in the price box: Enter
    ''' asks its nozzle and sells the nozzle's fuel at that value (CriarAbastecimento).
    ''' </summary>
    Private Sub txtPreco_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPreco.KeyUp
        If e.KeyCode <> Keys.Enter OrElse Not MireriaConfig.Modulos_ModoPostoManual OrElse Not Decimal.TryParse(txtPreco.Text, mValorTotalItem) Then Return
        Try
            CriarAbastecimento()
        Catch ex As Exception
            ' CriarAbastecimento has shown its message already.
            LogException.Main(ex)
        Finally
            mValorTotalItem = 0
        End Try
    End Sub

    ''' <summary>
    ''' "3*" typed in the code box sets the quantity of the next item: the number before the star
    ''' goes to the quantity box and the box keeps what follows it. A zero quantity is refused.
    ''' </summary>
    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
        Dim posicao = txtCodigo.Text.IndexOf("*"c)
        If posicao < 0 Then Return
        Dim quantidade As Decimal
        Dim texto = txtCodigo.Text.Substring(0, posicao)
        Dim resto = txtCodigo.Text.Substring(posicao + 1)
        If Decimal.TryParse(texto, quantidade) AndAlso quantidade > 0 Then
            txtQuantidade.Text = quantidade.ToString
            _usuarioAlterouQuantidade = True
        Else
            MessageBox.Show("Quantidade inválida.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtQuantidade.Text = "1"
        End If
        txtCodigo.Text = resto
        txtCodigo.SelectionStart = txtCodigo.Text.Length
    End Sub

    Private Sub lvwMercadorias_DoubleClick(sender As Object, e As EventArgs) Handles lvwMercadorias.DoubleClick
        If lvwMercadorias.SelectedIndices.Count > 0 Then EditarItemSelecionado(lvwMercadorias.SelectedIndices(0))
    End Sub

#End Region

#Region "Lançamento do item"

    Private Sub PesquisarItem(sender As Object, e As KeyEventArgs)
        PesquisarItem(e, Not mCodigoPesquisado)
    End Sub

    ''' <summary>
    ''' Enter on the code box sells the item: it is looked up (by the code the settings choose, a
    ''' scale label or the grid, or by ID after a search), priced by the price table, asked its
    ''' serial and accompaniments, billed on the printer and listed.
    ''' </summary>
    Private Sub PesquisarItem(e As KeyEventArgs, converterCodigoPesquisado As Boolean)
        If e.KeyCode <> Keys.Enter Then Return
        If SupressEnter Then
            SupressEnter = False
            Return
        End If
        If BloqueioAlternativoDoEnter Then
            BloqueioAlternativoDoEnter = False
            If String.IsNullOrEmpty(txtCodigo.Text) Then Return
        End If
        If String.IsNullOrWhiteSpace(txtCodigo.Text) Then Return

        ValidarItemVendidoPosto(txtCodigo.Text)
        _etiquetaBalanca = False
        If Not converterCodigoPesquisado Then mQuantidadeBalanca = CDec(txtQuantidade.Text)

        Dim mercadoria As Mercadoria = BuscarMercadoria(converterCodigoPesquisado)
        mCodigoPesquisado = False
        If mercadoria Is Nothing Then Return

        Dim valorPreco As Decimal
        Select Case GetPerfilPreco()
            Case Preco.PrecoA
                valorPreco = mercadoria.PrecoA
            Case Preco.PrecoB
                valorPreco = mercadoria.PrecoB
            Case Preco.PrecoC
                valorPreco = mercadoria.PrecoC
            Case Else
                valorPreco = mercadoria.PrecoVenda
        End Select
        valorPreco = ValidarPrecoSelecionado(valorPreco, mercadoria)

        Dim quantidade As Decimal = If(converterCodigoPesquisado OrElse mValorTotalItem <> 0, FormatarQuantidade(valorPreco), mQuantidadeBalanca)

        Dim item As New PedidoItem With {
            .Mercadoria = mercadoria,
            .MercadoriaID = mercadoria.ID,
            .DescricaoItem = mercadoria.Descricao,
            .Quantidade = quantidade,
            .Preco = valorPreco,
            .PrecoBruto = valorPreco,
            .PrecoCupomFiscal = valorPreco,
            .IsCodigoBalanca = _etiquetaBalanca,
            .CodigoBarras = mercadoria.CodigoBarra,
            .Cor = mercadoria.Cor,
            .Tamanho = mercadoria.Tamanho,
            .NFCe_CFOPItem = mercadoria.NFCe_CFOP,
            .DataHoraDigitacao = Now,
            .TemPromocao = mercadoria.PromocaoPreco > 0}
        item.Indice = If(mMercadorias.Count = 0, 1, mMercadorias.Max(Function(d) d.Indice) + 1)
        item.PedidoItemID = item.Indice
        TabelaPrecoConversor.TryParse(GetPerfilPreco(), item.TipoPrecoItem)

        If mCliente IsNot Nothing AndAlso mCliente.ID <> 0 Then
            If Not ProcessarPrecoPorCliente(item) Then Return
        End If
        If mercadoria.SolicitarSerial Then
            If Not ProcessarSerialEdicao(item) Then Return
        End If
        If mercadoria.TemAcompanhamento OrElse GetIsPizza(mercadoria) Then
            If Not EditarAcompanhamentoCombo(item) Then Return
        End If
        ValidarInformacoesItens(item)

        If FaturarItem(item) Then
            mMercadorias.Add(item)
            ListarItens()
            lbDescricao.Text = item.DescricaoItem
            txtPreco.Text = String.Format("{0:N2}", item.Preco)
            txtTotalItem.Text = String.Format("{0:N2}", item.Total)
            mAbast = Nothing
        End If
        txtQuantidade.Text = "1"
        _usuarioAlterouQuantidade = False
        txtCodigo.Focus()
    End Sub

    ''' <summary>The sale's coupon is opened on the printer before its first item (for the client, when there is one).</summary>
    Private Sub AbrirCupom()
        If cupomFoiAberto Then Return
        If mCliente Is Nothing Then mECF.AbrirCupomFiscal() Else mECF.AbrirCupomFiscal(mCliente)
        cupomFoiAberto = True
    End Sub

    ''' <summary>
    ''' The price table of the sale: the item's table when the operator picks one per item, else
    ''' the client's, else the one the settings give.
    ''' </summary>
    Private Function GetPerfilPreco() As Preco
        If MireriaConfig.Vendas_TabelaPrecoItem AndAlso Not String.IsNullOrEmpty(cbTabelaPrecoItem.Text) Then
            Return TabelaPrecoConversor.Parse(cbTabelaPrecoItem.Text)
        End If
        If mCliente IsNot Nothing AndAlso Not String.IsNullOrEmpty(mCliente.TipoPreco) Then
            Return TabelaPrecoConversor.Parse(mCliente.TipoPreco)
        End If
        Return perfilPreco
    End Function

    ''' <summary>A table (A, B, C) with no price for the product sells it at its sale price.</summary>
    Private Function ValidarPrecoSelecionado(valorPreco As Decimal, mercadoria As Mercadoria) As Decimal
        If valorPreco = 0 Then Return mercadoria.PrecoVenda
        Return valorPreco
    End Function

    ''' <summary>
    ''' Lines brought in with only their product (a table's, a scanned code's on the main window)
    ''' take the product's ID and description, which the sale groups and lists them by.
    ''' </summary>
    Private Shared Sub CompletarItem(item As PedidoItem)
        If item.Mercadoria Is Nothing Then Return
        If item.MercadoriaID = 0 Then item.MercadoriaID = item.Mercadoria.ID
        If String.IsNullOrEmpty(item.DescricaoItem) Then item.DescricaoItem = item.Mercadoria.Descricao
    End Sub

    ''' <summary>
    ''' The line's stored values that the list, the totals and the printer read (SubTotal,
    ''' DescontoItem, NFCe_ValorProd, PrecoCupomFiscal, QuantidadeTruncada), from its quantity and prices.
    ''' </summary>
    Private Shared Sub AtualizarTotalItem(item As PedidoItem)
        item.SubTotal = Math.Round(item.Quantidade * item.PrecoBruto, 2, MidpointRounding.AwayFromZero)
        item.DescontoItem = Math.Round(item.Quantidade * (item.PrecoBruto - item.Preco), 2, MidpointRounding.AwayFromZero)
        item.NFCe_ValorProd = item.SubTotal
        If item.PrecoCupomFiscal = 0 Then item.PrecoCupomFiscal = item.PrecoBruto
        If item.QuantidadeTruncada = 0 Then item.QuantidadeTruncada = Math.Truncate(item.Quantidade * 1000) / 1000
    End Sub

    ''' <summary>
    ''' Asks the accompaniments (or the pizza's flavours) of the line. For a line already in the
    ''' sale (edited by a double click), the old line is cancelled and the edited copy is sold as a
    ''' new one. False when the operator backed out.
    ''' </summary>
    Private Function EditarAcompanhamentoCombo(ByRef mPedidoItem As PedidoItem) As Boolean
        Dim acompanhamentosAntes = mPedidoItem.Acompanhamentos
        mPedidoItem = SelecionarAcompanhamentoLegado(mPedidoItem)
        If mPedidoItem.Acompanhamentos Is acompanhamentosAntes Then Return False

        Dim indice = mPedidoItem.Indice
        Dim original = mMercadorias.FirstOrDefault(Function(i) i.Indice = indice AndAlso Not i.Cancelado)
        If original Is Nothing Then Return True

        mECF.CancelarItem(original.Indice)
        RemovendoItemEditado(original)
        mPedidoItem.Cancelado = False
        mPedidoItem.Indice = mMercadorias.Max(Function(d) d.Indice) + 1
        mPedidoItem.PedidoItemID = mPedidoItem.Indice
        If FaturarItem(mPedidoItem) Then
            mMercadorias.Add(mPedidoItem)
            ListarItens()
        End If
        Return True
    End Function

    ''' <summary>
    ''' The promotion panel's + and -: one unit more or less of the quantity the next item is sold
    ''' with (never below one).
    ''' </summary>
    Private Sub AdicionarOuNaoQuantidadeNoItem(adicionar As Boolean)
        Dim quantidade As Decimal
        If Not Decimal.TryParse(txtQuantidade.Text, quantidade) Then quantidade = 1
        If adicionar Then
            quantidade += 1
        ElseIf quantidade > 1 Then
            quantidade -= 1
        End If
        txtQuantidade.Text = quantidade.ToString
        lbQuantidadeAtual.Text = quantidade.ToString
        _usuarioAlterouQuantidade = True
        txtCodigo.Focus()
    End Sub

    ''' <summary>The tables brought into a sale that was paid leave the tables' list.</summary>
    Private Sub FecharMesas()
        If mListaIDsMesasLancadas Is Nothing Then Return
        For Each idMesa In mListaIDsMesasLancadas
            Dim id As Integer
            If Integer.TryParse(idMesa, id) Then
                Try
                    GetControleMesa().Deletar(String.Format("ID={0}", id))
                Catch ex As Exception
                    LogException.Main(ex, "", True)
                End Try
            End If
        Next
        mListaIDsMesasLancadas = New List(Of String)
    End Sub

#End Region

End Class
