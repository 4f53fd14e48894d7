' A Windows Forms dialog in which the user picks flavours for one pizza product and sees the price
' that results. On load it finds the product's group rows and loads every product in each group's
' accompaniment group into a list, which fills the left grid and can be filtered by text. Clicking
' a row moves it between that grid and the selected grid, and adds or removes a matching
' MesaItemAcomp in the flavour list. After each move the price is recomputed with the product's
' configured calculation type. Callers read ListaAcomp and Observacao once DialogResult is OK.
' Option Compare Text makes the string comparisons below case-insensitive, including the Select
' Case on the calculation type.
Option Compare Text

Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Public Class frmBarPizzariaSelecionarSabores

    ''' <summary>
    ''' The product being configured; its Grupo, QuantidadeAcompanhamentos, Restaurante_TipoCalculo
    ''' and Descricao drive loading, the flavour limit, pricing and the caption.
    ''' </summary>
    Private mMercadoria As Mercadoria
    ''' <summary>
    ''' Flavours chosen so far, each added with Quantidade 1; the sum of Quantidade is checked
    ''' against the limit, and the entries are the only input to pricing.
    ''' </summary>
    Private mListaSabores As List(Of MesaItemAcomp)
    ''' <summary>
    ''' Every candidate flavour loaded by BuscarProdutos; grid rows are built from it, and
    ''' LancarItem looks IDs up in it.
    ''' </summary>
    Private mListaMercadorias As List(Of Mercadoria)
    Private mListaGrupo As List(Of Grupo)
    Private mObservacao As String
#Region "Declaração dos controles"

    Private mControleMesaConfig As ControleMesaConfig
    ''' <summary>
    ''' Each getter creates its controller on first call and reuses it afterwards; the mesa
    ''' controllers point at the restaurant database chosen by BAR_TipoBanco.
    ''' </summary>
    Private Function GetControleMesaConfig() As ControleMesaConfig
        If mControleMesaConfig Is Nothing Then
            mControleMesaConfig = New ControleMesaConfig(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Restaurante))
            mControleMesaConfig.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesaConfig.Local = Enuns.TipoLocal.Restaurante
        End If

        Return mControleMesaConfig
    End Function

    Private mControleMesa As DataManager.Controle.ControleMesa
    Private Function GetControleMesa() As DataManager.Controle.ControleMesa
        If mControleMesa Is Nothing Then
            mControleMesa = New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Restaurante))
            mControleMesa.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesa.Local = Enuns.TipoLocal.Restaurante
        End If

        Return mControleMesa
    End Function

    Private mControleMesaItem As ControleMesaItem
    Private Function GetControleMesaItem() As ControleMesaItem
        If mControleMesaItem Is Nothing Then
            mControleMesaItem = New ControleMesaItem(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Restaurante))
            mControleMesaItem.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesaItem.Local = Enuns.TipoLocal.Restaurante
        End If

        Return mControleMesaItem
    End Function

    Private mControleMesaItemAcomp As ControleMesaItemAcomp
    Private Function GetControleMesaItemAcomp() As ControleMesaItemAcomp
        If mControleMesaItemAcomp Is Nothing Then
            mControleMesaItemAcomp = New ControleMesaItemAcomp(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Restaurante))
            mControleMesaItemAcomp.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesaItemAcomp.Local = Enuns.TipoLocal.Restaurante
        End If

        Return mControleMesaItemAcomp
    End Function

    Private mControleVendedor As ControleVendedor
    Private Function GetControleVendedor() As ControleVendedor
        If mControleVendedor Is Nothing Then
            mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda))
        End If

        Return mControleVendedor
    End Function

    Private mControleMercadoria As ControleMercadoria
    Private Function GetControleMercadoria() As ControleMercadoria
        If mControleMercadoria Is Nothing Then
            mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda))
            mControleMercadoria.Local = Enuns.TipoLocal.Retaguarda
        End If

        Return mControleMercadoria
    End Function

    Private mControleGrupo As ControleGrupo
    Private Function GetControleGrupo() As ControleGrupo
        If mControleGrupo Is Nothing Then
            mControleGrupo = New ControleGrupo(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda))
            mControleGrupo.Local = Enuns.TipoLocal.Retaguarda
        End If

        Return mControleGrupo
    End Function

    Private mControleCliente As ControleCliente
    Private Function GetControleCliente() As ControleCliente
        If mControleCliente Is Nothing Then
            mControleCliente = New ControleCliente(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda))
        End If

        Return mControleCliente
    End Function

    Private mControleRestauranteTipoCalculo As ControleRestauranteTipoCalculo
    Private Function GetRestauranteTipoCalculo() As ControleRestauranteTipoCalculo
        If mControleRestauranteTipoCalculo Is Nothing Then
            ' Unlike the other controllers, this one uses the local default connection rather than
            ' a configured server type.
            mControleRestauranteTipoCalculo = New ControleRestauranteTipoCalculo(StringConexaoFactory.GetDefaultStringConnectionLocal())
        End If

        Return mControleRestauranteTipoCalculo
    End Function

#End Region

#Region "Construtores"

    ''' <summary>
    ''' The flavour list starts empty, so the notice and price code can sum over it before anything
    ''' is picked.
    ''' </summary>
    Public Sub New(ByRef mercadoria As Mercadoria)

        ' Esta chamada é requerida pelo Windows Form Designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada a InitializeComponent().
        mMercadoria = mercadoria
        mListaSabores = New List(Of MesaItemAcomp)

    End Sub

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Apostrophes are doubled so the group value fits inside the quoted SQL literal; products from
    ''' every matched group are appended, so two groups sharing one accompaniment group load those
    ''' products twice.
    ''' </summary>
    Private Sub BuscarProdutos()
        mListaGrupo = GetControleGrupo().BuscarByWhere(String.Format("{0}='{1}'", "Grupo", Replace(CStr(mMercadoria.Grupo), "'", "''"))).ToList()
        If mListaGrupo.Count > 0 Then
            mListaMercadorias = New List(Of Mercadoria)
            For Each Me_Grupo In mListaGrupo
                mListaMercadorias.AddRange(GetControleMercadoria.BuscarByWhere(String.Format("{0}='{1}'", "[grupo]", Replace(CStr(Me_Grupo.GrupoAcompanhamento), "'", "''"))).ToList)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Under Option Compare Text, an empty string compares equal to Nothing, so clearing the filter
    ''' box shows the full list again; otherwise the match is a case-insensitive substring test, so
    ''' "cal" matches a description "Calabresa".
    ''' </summary>
    Private Sub CarregarProdutos(Optional filtro As String = Nothing)
        Try

            lbDescricao.Text = mMercadoria.Descricao
            AtualizarAviso()

            If filtro = Nothing Then
                LancarItensDataGrid(mListaMercadorias)
            Else
                Dim listaFiltrada As List(Of Mercadoria) =
                   (From p In mListaMercadorias
                    Where (p.Descricao.ToUpper.Contains(filtro.ToUpper)) Or
                           (p.Codigo.ToUpper.Contains(filtro.ToUpper)) Or
                           (p.Referencia.ToUpper.Contains(filtro.ToUpper))).ToList

                LancarItensDataGrid(listaFiltrada)
            End If

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' The grid is cleared first, so each call shows exactly the passed list.
    ''' </summary>
    Private Sub LancarItensDataGrid(mListaItens As List(Of Mercadoria))
        dgProdutos.Rows.Clear()
        For Each item In mListaItens
            LancarItemDatagrid(dgProdutos, item)
        Next
    End Sub

    Private Sub LancarItemDatagrid(mDataGrid As DataGridView, mItem As Mercadoria)
        ' The cell order matters: LancarItem reads the product ID back from cell 0.
        mDataGrid.Rows.Add(New Object() {mItem.ID, mItem.Codigo, mItem.Descricao, mItem.PrecoVenda})
    End Sub

    Private Sub AtualizarAviso()
        ' The remaining count is the limit minus the summed quantities; for example, a limit of 3
        ' with 2 flavours picked shows 1.
        lbAviso.Text = String.Format("Você ainda pode adicionar {0} sabor(es).", mMercadoria.QuantidadeAcompanhamentos - mListaSabores.Select(Function(item) item.Quantidade).Sum())
    End Sub

    Private Enum AlterarQuantidade
        Adicionar
        Remover
    End Enum

    ''' <summary>
    ''' Moves the selected row of the source grid to the other grid and keeps mListaSabores in step;
    ''' when adding, the limit is checked before any grid is touched, so a refused add changes
    ''' nothing.
    ''' </summary>
    Private Sub LancarItem(mTipoLancamento As AlterarQuantidade)
        Dim orig_ID As Long = 0
        Dim mDataGridRecebe As DataGridView
        Dim mDataGridOrigem As DataGridView

        If mTipoLancamento = AlterarQuantidade.Adicionar Then

            If ValidarQuantidadeSaboresLancados() Then
                MessageBox.Show("A quantidade máxima de sabores foi atingida", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            mDataGridRecebe = dgProdutosSelecionados
            mDataGridOrigem = dgProdutos
        Else
            mDataGridRecebe = dgProdutos
            mDataGridOrigem = dgProdutosSelecionados
        End If

        Dim mLinha As DataGridViewRow = mDataGridOrigem.SelectedRows(0)
        mDataGridOrigem.Rows.Remove(mLinha)
        ' The removed row still holds its cell values, so the ID can be read after removal.
        orig_ID = CLng(mLinha.Cells(0).Value)

        ' The lookup runs on the full loaded list, not the filtered view, so it works whatever
        ' filter is active.
        Dim Me_Mercadoria As Mercadoria = mListaMercadorias.Where(Function(f) f.ID = orig_ID).FirstOrDefault

        AdicionarAcompanhamento(mTipoLancamento, Me_Mercadoria)

        LancarItemDatagrid(mDataGridRecebe, Me_Mercadoria)
        AtualizarTotal()
        AtualizarAviso()
    End Sub

    ''' <summary>
    ''' True means the limit is reached: with a limit of 2 and two flavours picked, 2 &lt;= 2, so
    ''' the add is refused.
    ''' </summary>
    Private Function ValidarQuantidadeSaboresLancados() As Boolean
        If mMercadoria.QuantidadeAcompanhamentos <= mListaSabores.Select(Function(item) item.Quantidade).Sum Then
            Return True
        End If

        Return False
    End Function

    Private Sub AtualizarTotal()
        lbValorItem.Text = String.Format("Preço Total: {0}", GetPrecoMercadoria.ToString("0.00"))
    End Sub

    ''' <summary>
    ''' A price of zero is read as no flavour chosen, which is what GetPrecoMercadoria returns for
    ''' an empty list.
    ''' </summary>
    Private Function ValidarPrecoMercadoria() As Boolean
        Dim mValida = True

        If GetPrecoMercadoria() = 0 Then

            MessageBox.Show(Me, "Selecione um sabor", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mValida = False

        End If

        Return mValida
    End Function

    ''' <summary>
    ''' Looks up the calculation type on every call, so each add, remove and save queries it again.
    ''' With flavour prices 40 and 50, "MÉDIA" gives (40+50)/2 = 45, "MAIOR PREÇO" gives 50, and any
    ''' other type text falls back to the average. A missing configuration or an empty list yields
    ''' 0.
    ''' </summary>
    Public Function GetPrecoMercadoria() As Decimal
        Dim mPreco As Decimal = 0
        Dim mMedia As Decimal = 0
        Dim mTipoCalculo = GetRestauranteTipoCalculo.BuscarById(mMercadoria.Restaurante_TipoCalculo)
        If mTipoCalculo Is Nothing Then
            MessageBox.Show("Não existe tipo de cálculo de preço configurado para esse produto. Todos os produtos marcados como pizza precisam ter um tipo de cálculo configurado, favor preencher informação no cadastro do produto.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' When the form is shown modally, setting DialogResult also closes it.
            DialogResult = DialogResult.Cancel
        Else
            If Not mListaSabores Is Nothing Then
                If mListaSabores.Count > 0 Then

                    Select Case mTipoCalculo.TipoCalculo
                        Case "MÉDIA"
                            Dim mValorSoma As Decimal = 0
                            Dim mValorQuantidade As Integer = 0

                            For Each mProd In mListaSabores
                                mValorSoma = mValorSoma + mProd.Preco
                                mValorQuantidade = mValorQuantidade + mProd.Quantidade
                            Next

                            ' The divisor is positive here, because the list is non-empty and
                            ' every entry added by AdicionarAcompanhamento has Quantidade 1.
                            mMedia = mValorSoma / mValorQuantidade
                        Case "MAIOR PREÇO"
                            Dim mValor As Decimal = 0

                            For Each mProd In mListaSabores
                                If mProd.Preco > mValor Then
                                    mValor = mProd.Preco
                                End If
                            Next

                            mMedia = mValor
                        Case Else
                            Dim mValorSoma As Decimal = 0
                            Dim mValorQuantidade As Integer = 0

                            For Each mProd In mListaSabores
                                mValorSoma = mValorSoma + mProd.Preco
                                mValorQuantidade = mValorQuantidade + mProd.Quantidade
                            Next

                            mMedia = mValorSoma / mValorQuantidade
                    End Select

                End If

            End If

            mPreco = mMedia
        End If

        Return mPreco
    End Function

    ''' <summary>
    ''' The parameter shadows the field of the same name, so inside this method mMercadoria is the
    ''' chosen flavour, not the pizza. Removal drops the first entry whose CodigoMercadoria matches
    ''' its ID.
    ''' </summary>
    Private Sub AdicionarAcompanhamento(mTipoLancamento As AlterarQuantidade, mMercadoria As Mercadoria)

        If mTipoLancamento = AlterarQuantidade.Remover Then
            Dim mItemRemover = mListaSabores.Where(Function(f) f.CodigoMercadoria = mMercadoria.ID).FirstOrDefault
            mListaSabores.Remove(mItemRemover)
            Exit Sub
        End If

        Dim mItem As New MesaItemAcomp
        mItem.CodigoMercadoria = mMercadoria.ID
        mItem.Quantidade = 1
        mItem.Preco = mMercadoria.PrecoVenda
        mItem.Descricao = mMercadoria.Descricao
        ' A fresh GUID gives each entry its own identity, even when two entries share a
        ' CodigoMercadoria.
        mItem.GUIDItem = Guid.NewGuid.ToString

        mListaSabores.Add(mItem)

    End Sub

#End Region

#Region "Eventos"

    ''' <summary>
    ''' The setter also writes to txtObs, whose TextChanged handler stores the same value back into
    ''' mObservacao.
    ''' </summary>
    Public Property Observacao As String
        Get
            Return mObservacao
        End Get
        Set(value As String)
            mObservacao = value
            txtObs.Text = mObservacao
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list, so callers see exactly the entries the form holds.
    ''' </summary>
    Public ReadOnly Property ListaAcomp As List(Of MesaItemAcomp)
        Get
            Return mListaSabores
        End Get
    End Property

    Private Sub txtFiltro_TextChanged(sender As Object, e As EventArgs) Handles txtFiltro.TextChanged
        CarregarProdutos(txtFiltro.Text)
    End Sub

    Private Sub txtObs_TextChanged(sender As Object, e As EventArgs) Handles txtObs.TextChanged
        mObservacao = txtObs.Text
    End Sub

    Private Sub dgProdutos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgProdutos.CellContentClick
        ' Only clicks in column index 4, after the four data cells that LancarItemDatagrid fills,
        ' add a flavour.
        If e.ColumnIndex = 4 Then
            LancarItem(AlterarQuantidade.Adicionar)
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Close()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click

        ' The form closes with OK only when a nonzero price has been computed.
        If ValidarPrecoMercadoria() Then
            Close()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub frmBarPizzariaSelecionarSabores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' BuscarProdutos must run first, because CarregarProdutos reads the mListaMercadorias list
        ' it fills.
        BuscarProdutos()
        CarregarProdutos(Nothing)
    End Sub

    Private Sub frmBarPizzariaSelecionarSabores_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F3 Then btnSalvar_Click(sender, e)
        If e.KeyCode = Keys.Escape Then btnCancelar_Click(sender, e)
    End Sub

    Private Sub dgProdutosSelecionados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgProdutosSelecionados.CellContentClick
        ' A content click in any column removes the row that is currently selected in this grid.
        LancarItem(AlterarQuantidade.Remover)
    End Sub

#End Region

End Class
