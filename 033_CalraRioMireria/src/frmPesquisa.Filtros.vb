' Lets the user search merchandise and hand the chosen item back to the caller, either as a flat
' product list or, when grid search is configured, as a per-store variant grid with size and
' colour. Load picks the mode from configuration, fills one shared BindingSource through a
' store-specific query (cached when the static search screen is on), then sets the sort, price
' columns, title bar and any pre-filled search value. Typing in the search boxes rewrites the
' binding source's filter expression, with user text passed through EscaparFiltro; in grid mode
' the fields are ANDed together. F1 or Enter on a grid stores the row's code and description, sets
' DialogResult to OK and closes the form.
Option Compare Text

#Region "Imports"

Imports Mireria.Configuracao
Imports Mireria.Configuracao.Modelos
Imports Mireria.Configuracao.Modelos.ConstantesTelasPDV
Imports Mireria.DataManager
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.MetodosUteis
Imports CalraRio.Mireria.ObjetosGlobais
Imports CalraRio.Mireria.Util

#End Region

Partial Public Class frmPesquisa
    Inherits System.Windows.Forms.Form

#Region "[FormulaFocoShow]"

    ''' <summary>
    ''' Runs on Shown, after Load. When no initial search was supplied, it focuses the box chosen by
    ''' the configured initial focus; when one was supplied, CarregandoPesquisaInicial has already
    ''' filled and selected that box during Load. Focus values not listed here leave the default
    ''' focus.
    ''' </summary>
    Friend Sub SetFocuPesquisa() Handles Me.Shown

        If IsNothing(mPesquisaInicial) Then

            Select Case MireriaConfig.Vendas_FocoInicialPesquisa

                Case Tipos.FocoInicial.CODIGO_MERCADORIA

                    txtFCodigo.Focus()

                Case Tipos.FocoInicial.CodigoBarras

                    txtFBarras.Focus()

                Case Tipos.FocoInicial.PRODUTO

                    txtFDescricao.Focus()

                Case Tipos.FocoInicial.REFERENCIA

                    txtFReferencia.Focus()

            End Select

        End If

    End Sub

#End Region

#Region "[SetPesquisaInicial]"

    ''' <summary>
    ''' Must be called before the form loads, because Load and Shown read mPesquisaInicial. In grid
    ''' mode the value is ignored, so a pre-filled search happens only in list mode.
    ''' </summary>
    Public Sub SetPesquisaInicial(ByVal pesquisa As PesquisaInicial)

        If MireriaConfig.Modulos_PesquisaNaGrade Then Exit Sub

        mPesquisaInicial = pesquisa

    End Sub

#End Region

#Region "[KeyDown]"

    ''' <summary>
    ''' Left arrow sends focus back to the reference box. F1 or Enter picks the current row, but
    ''' only when selling is allowed and a row is selected. The merchandise ID goes into both
    ''' mCodigo and mIdMercadoria, then the form closes with OK.
    ''' </summary>
    Private Sub dgvMercadorias_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvMercadorias.KeyUp

        If e.KeyCode = Keys.Left Then
            txtFReferencia.Focus()
        End If

        If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.Enter Then

            If Not LancarItemNaVenda Then Exit Sub
            If dgvMercadorias.CurrentRow Is Nothing Then Exit Sub

            mCodigo = dgvMercadorias.CurrentRow.Cells("IDMercadoria").Value
            mIdMercadoria = mCodigo
            mDescricao = dgvMercadorias.CurrentRow.Cells("DescricaoMercadoria").Value

            txtFReferencia.Focus()
            ' Clearing the description raises its TextChanged handler; with auto-complete on, the
            ' empty text is under three characters, so FiltrarDescricao clears the filter.
            txtFDescricao.Text = String.Empty

            DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()

        End If

        AtualizarInformacoes()
    End Sub

    Private Sub dgvMercadorias_Click(sender As Object, e As EventArgs) Handles dgvMercadorias.Click, dgvGrade.Click
        AtualizarInformacoes()
    End Sub

    ''' <summary>
    ''' Grid counterpart of the list handler. It returns the variant's barcode in mCodigo instead of
    ''' an ID and leaves mIdMercadoria untouched.
    ''' </summary>
    Private Sub dgvGrade_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvGrade.KeyUp

        If e.KeyCode = Keys.Left Then
            txtFReferencia.Focus()
        End If

        If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.Enter Then

            If Not LancarItemNaVenda Then Exit Sub
            If dgvGrade.CurrentRow Is Nothing Then Exit Sub

            ' A cell can hold Nothing, for example on a row with no bound value, or DBNull when
            ' the database column is null. Both cases keep the form open with a warning, because
            ' the barcode is what identifies the variant.
            If dgvGrade.CurrentRow.Cells("Barras").Value Is Nothing Then
                MessageBox.Show("Mercadoria sem código de barras", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If IsDBNull(dgvGrade.CurrentRow.Cells("Barras").Value) Then
                MessageBox.Show("Mercadoria sem código de barras", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            mCodigo = dgvGrade.CurrentRow.Cells("Barras").Value
            mDescricao = dgvGrade.CurrentRow.Cells("DescricaoMercadoriaGrade").Value

            txtFReferencia.Focus()
            txtFDescricao.Text = String.Empty

            DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()

        End If

        AtualizarInformacoes()

    End Sub

#End Region

#Region "[Grade]"

    ''' <summary>
    ''' Shared by every form instance and recreated on each Load. Both grids bind to it, and every
    ''' filter and sort in this form acts on it.
    ''' </summary>
    Private Shared MercadoriaBindingSourceSelecionado As BindingSource


    ''' <summary>
    ''' Since this Shared method clears the result caches, those caches are shared too. Clearing
    ''' them makes the next Load re-run its query even when the static search screen setting is on.
    ''' </summary>
    Public Shared Sub ForcarCarregarMercadorias()
        mMercadoriasLojas = Nothing
        mMercadorias = Nothing
    End Sub

#Region "[PreencherGrid]"

    Private Sub PreencherGridMercadoriaGrade()

        ' Chooses the query that takes per-variant grid prices when prices are kept per grid.
        ' Placeholder {0} receives the seller's store and {1} receives the description column
        ' chosen by GetCamposDescricaoGrade.
        Dim query As String = IIf(Uteis.PrecoPorGrade(),
                        QUERY_MERCADORIAS_LOJAS_PRECO_GRADE,
                        QUERY_MERCADORIAS_LOJAS)

        ' With a static search screen, the first query result is reused on every later opening
        ' until ForcarCarregarMercadorias clears it. Otherwise the query runs on every Load, so
        ' stock and prices are current.
        If MireriaConfig.Vendas_TeladePesquisaEstatica Then
            If Me.mMercadoriasLojas Is Nothing Then
                Me.mMercadoriasLojas =
                    Me.GetControleMercadoria().BuscarByQuery(
                        String.Format(query, Sessao.VendedorLogado.Loja, GetCamposDescricaoGrade()))
            End If
        Else
            Me.mMercadoriasLojas =
                Me.GetControleMercadoria().BuscarByQuery(
                    String.Format(query, Sessao.VendedorLogado.Loja, GetCamposDescricaoGrade()))
        End If

        ' The data source is attached before the grid binds. ResetBindings(False) then makes the
        ' grid re-read the whole list, not just the metadata.
        MercadoriaBindingSourceSelecionado.DataSource = Me.mMercadoriasLojas
        Me.dgvGrade.DataSource = MercadoriaBindingSourceSelecionado
        Me.MercadoriaBindingSourceSelecionado.ResetBindings(False)

        ConfigurarCamposDataGrid(dgvGrade)

    End Sub

    ''' <summary>
    ''' The reduced SQL CE server setup hides the size and colour columns of the grid.
    ''' </summary>
    Private Sub ConfigurarCamposDataGrid(dgvGrade As DataGridView)

        If MireriaConfig.ServidorTipo = Enuns.TipoServidor.SqlCe_Reduzido Then
            dgvGrade.Columns.Item(cTam).Visible = False
            dgvGrade.Columns.Item("COr").Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Returns a column expression that is inserted into the grid query. With the reduced SQL CE
    ''' server the description comes from the per-store table; otherwise it comes from the product
    ''' table.
    ''' </summary>
    Private Function GetCamposDescricaoGrade() As String

        If MireriaConfig.ServidorTipo = Enuns.TipoServidor.SqlCe_Reduzido Then
            Return "A_CAIXA_MERCADORIAS_LOJAS.BriveVo_Descricao_Mercadoria"
        Else
            Return "A_CAIXA_MERCADORIAS.Descricao"
        End If

    End Function

    ''' <summary>
    ''' List-mode counterpart of PreencherGridMercadoriaGrade. It uses the same caching rule, but
    ''' the query takes only the store code.
    ''' </summary>
    Private Sub PreencherGridMercadoria()

        If MireriaConfig.Vendas_TeladePesquisaEstatica Then
            If Me.mMercadorias Is Nothing Then
                Me.mMercadorias =
                    Me.GetControleMercadoria().BuscarByQuery(
                        String.Format(QUERY_MERCADORIAS, Sessao.VendedorLogado.Loja))
            End If
        Else
            Me.mMercadorias =
                Me.GetControleMercadoria().BuscarByQuery(
                    String.Format(QUERY_MERCADORIAS, Sessao.VendedorLogado.Loja))
        End If

        MercadoriaBindingSourceSelecionado.DataSource = Me.mMercadorias
        Me.dgvMercadorias.DataSource = MercadoriaBindingSourceSelecionado
        Me.MercadoriaBindingSourceSelecionado.ResetBindings(False)

    End Sub

#End Region

#End Region

#Region "[Form Events]"

    Private Sub frmPesquisa_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            ' Must exist before either fill method runs, because both assign its DataSource.
            Me.MercadoriaBindingSourceSelecionado = New BindingSource()

            If MireriaConfig.Modulos_PesquisaNaGrade Then
                Me.PreencherGridMercadoriaGrade()
            Else
                Me.PreencherGridMercadoria()
            End If

            ' Sorts by the configured column, and any unrecognised setting falls back to
            ' description. The named column has to exist in whichever data source was loaded.
            Select Case MireriaConfig.Vendas_ClassificacaoListagem
                Case "CODIGO"
                    Me.MercadoriaBindingSourceSelecionado.Sort = cID
                Case "REFERENCIA"
                    Me.MercadoriaBindingSourceSelecionado.Sort = cReferencia
                Case "DESCRICAO"
                    Me.MercadoriaBindingSourceSelecionado.Sort = cDescricao
                Case "CODIGOBARRAS"
                    Me.MercadoriaBindingSourceSelecionado.Sort = "CodigoBarra"
                Case Else
                    Me.MercadoriaBindingSourceSelecionado.Sort = cDescricao
            End Select


            ' ConfigureForm reads the height of the first grid row, so it runs only after the grid
            ' has been filled.
            ConfigureForm()

            ' In grid mode the grid's column names carry a "Grade" suffix. For example, the table
            ' A price column is "VendaAGrade" there and "VendaA" in the list.
            Dim gridname As String = IIf(MireriaConfig.Modulos_PesquisaNaGrade, "Grade", String.Empty)
            Dim gridPesquisa As DataGridView

            If MireriaConfig.Modulos_PesquisaNaGrade Then
                gridname = "Grade"
                gridPesquisa = Me.dgvGrade
            Else
                gridPesquisa = Me.dgvMercadorias
                gridname = String.Empty
            End If

            ' Takes the application module from the first local configuration record. Only in list
            ' mode does a "FARMACIA" module show the therapeutic class column.
            Dim tipo As String = ControleFactory(Of ConfiguracaoGeral).GetLocal().BuscarTodos.FirstOrDefault.ModuloApp

            If Not MireriaConfig.Modulos_PesquisaNaGrade Then
                If tipo = "FARMACIA" Then
                    gridPesquisa.Columns("ClasseTerapeuticaDescricao").Visible = True
                End If
            End If

            ' Option Compare Text makes these comparisons case-insensitive, so "b", "B" or the
            ' PrecoB name all select table B. That hides the generic price column and shows
            ' "VendaB" or "VendaBGrade". Any other value keeps the generic price column.
            If mTabela = Tipos.Preco.PrecoA.ToString Or mTabela = "A" Then
                gridPesquisa.Columns("PrecoVendaMercadoria" & gridname).Visible = False
                gridPesquisa.Columns("VendaA" & gridname).Visible = True
            ElseIf mTabela = Tipos.Preco.PrecoB.ToString Or mTabela = "B" Then
                gridPesquisa.Columns("PrecoVendaMercadoria" & gridname).Visible = False
                gridPesquisa.Columns("VendaB" & gridname).Visible = True
            ElseIf mTabela = Tipos.Preco.PrecoC.ToString Or mTabela = "C" Then
                gridPesquisa.Columns("PrecoVendaMercadoria" & gridname).Visible = False
                gridPesquisa.Columns("VendaC" & gridname).Visible = True
            Else
                gridPesquisa.Columns("PrecoVendaMercadoria" & gridname).Visible = True
            End If

            Dim lancarItem As String = ""
            Dim menuNFe As String = ""

            ' The title bar shows the sell shortcut only when selling from the search is allowed.
            ' It shows the fiscal menu shortcut only when none of NFC-e, SAT or MEI is enabled.
            If LancarItemNaVenda() Then
                lancarItem = "F1/Enter-Para vender" & " | "
            End If

            If Not MireriaConfig.NFCe_Ativado And Not MireriaConfig.SAT_Ativado And Not MireriaConfig.MEI_Ativado Then
                menuNFe = "F3-Menu Fiscal" & " | "
            End If

            Me.barraTitulo.Titulo =
                String.Format("Pesquisa de mercadorias{0}|{1}{2}{3}F6-Nova pesquisa",
                              Space(3), Space(3), lancarItem, menuNFe) &
                String.Format("{0}|{1}Seta Para baixo/cima selecionar | Seta esquerda voltar",
                              Space(5), Space(5))

            ' Runs last so that filling a search box, which can fire its filter handler, acts on
            ' data that is already loaded and bound.
            CarregandoPesquisaInicial()

        Catch ex As Exception
            ' Any failure during Load is logged and shown, and the form still opens with whatever
            ' was configured up to that point.
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button1)
        End Try

    End Sub

#Region "[ConfigureForm]"

    ''' <summary>
    ''' Changes the layout only in grid mode, adding a size and colour row above the grid. The
    ''' reduced SQL CE server shows the grid but keeps the original layout.
    ''' </summary>
    Private Sub ConfigureForm()

        If MireriaConfig.Modulos_PesquisaNaGrade Then

            dgvGrade.Visible = True
            dgvMercadorias.Visible = False

            If MireriaConfig.ServidorTipo = Enuns.TipoServidor.SqlCe_Reduzido Then
                Exit Sub
            End If

            ' Original sizes and positions are captured once, while still Nothing (zero for
            ' numbers), so any later call computes from them rather than from already shifted
            ' values.
            If AlturaInicialDgvGrade = Nothing Then
                AlturaInicialDgvGrade = dgvGrade.Height
            End If

            If AlturaInicialPanelPrecos = Nothing Then
                AlturaInicialPanelPrecos = pnlprecos.Height
            End If

            If LocationYInicial = Nothing Then
                LocationYInicial = dgvGrade.Location.Y
            End If

            If ImagemPanelInicial Is Nothing Then
                ImagemPanelInicial = Panel5.BackgroundImage
            End If

            If LabelDescricaoMercadoriaClone Is Nothing Then
                LabelDescricaoMercadoriaClone =
                    New Label() With {.MaximumSize = lbDescricao.MaximumSize, .MinimumSize = lbDescricao.MinimumSize, .Width = lbDescricao.Width, .Height = lbDescricao.Height}
            End If

            lblCor.Visible = True
            txtCor.Visible = True
            lblTamanho.Visible = True
            txtTamanho.Visible = True

            Dim ImagemAtualPanel = ImagemPanelInicial
            ' Stretches the original panel background taller by one text-box height plus 2 pixels,
            ' to cover the added size and colour row.
            Dim bmp = New Bitmap(ImagemAtualPanel, New Size(ImagemAtualPanel.Width, ImagemAtualPanel.Height + txtCor.Height + 2))
            Panel5.BackgroundImage = bmp

            lbDescricao.Top = txtCor.Bottom + 5

            ' The description label is sized from the saved clone, always 2 px narrower and 8 px
            ' shorter than the original, so repeated calls don't keep shrinking it.
            lbDescricao.MaximumSize = New Size(LabelDescricaoMercadoriaClone.MinimumSize.Width - 2, LabelDescricaoMercadoriaClone.MinimumSize.Height - 8)
            lbDescricao.MinimumSize = New Size(LabelDescricaoMercadoriaClone.MinimumSize.Width - 2, LabelDescricaoMercadoriaClone.MinimumSize.Height - 8)

            lbDescricao.Size = New Size(LabelDescricaoMercadoriaClone.Width - 2, LabelDescricaoMercadoriaClone.Height - 8)

            ' Shortens the grid by one row height and moves it down by the same amount, so its
            ' bottom edge stays put. For example, height 300 at Y 100 with 22 px rows gives height
            ' 278 at Y 122, bottom still at 400.
            dgvGrade.Height = AlturaInicialDgvGrade - dgvGrade.Rows.Item(0).Height

            dgvGrade.Location = New Point(dgvGrade.Location.X, LocationYInicial + dgvGrade.Rows.Item(0).Height)

            Me.lbAvisoCombo.Location = New Point(418, 168)

            pnlprecos.Height = AlturaInicialPanelPrecos + 18

            ' Order matters: items alternate label, then its text box, and the loop casts them
            ' that way in steps of 2.
            Dim labels As New List(Of Control) From {Me.lblReferencia, Me.txtFReferencia, Me.lbdescricao2, Me.txtFDescricao, Me.lbcodigo, Me.txtFCodigo, Me.lbcodigobarras, Me.txtFBarras, Me.lblTamanho, Me.txtTamanho, Me.lblCor, Me.txtCor}
            Dim font As New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            Dim size As New Size(222, 26)
            Dim location As New Point(190, 5)
            Dim currentXLabel As Int32 = 11
            Dim currentYLabel As Int32 = 6
            Const incrementossY As Int32 = 32

            ' Each pair sits 32 px below the previous one. The first label lands at (11, 6) with
            ' its box at (190, 3), and the second at (11, 38) with its box at (190, 35).
            For i = 0 To labels.Count - 1 Step 2

                Dim lbl As Label = labels.Item(i)
                Dim txt As TextBox = labels.Item(i + 1)

                lbl.Size = New Size(148, 19)
                lbl.Font = font
                lbl.Location = New Point(currentXLabel, currentYLabel)
                txt.Size = size
                txt.Font = font
                txt.Location = New Point(location.X, location.Y + currentYLabel - 8)
                currentYLabel += incrementossY

            Next

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Puts the supplied value into the box that matches the configured initial focus and selects
    ''' that box. With auto-complete on, setting Text immediately applies that box's filter.
    ''' </summary>
    Private Sub CarregandoPesquisaInicial()

        If IsNothing(mPesquisaInicial) Then Exit Sub

        Select Case MireriaConfig.Vendas_FocoInicialPesquisa

            Case Tipos.FocoInicial.CODIGO_MERCADORIA
                txtFCodigo.Text = mPesquisaInicial.ValorPesquisado
                txtFCodigo.Select()

            Case Tipos.FocoInicial.CodigoBarras
                txtFBarras.Text = mPesquisaInicial.ValorPesquisado
                txtFBarras.Select()

            Case Tipos.FocoInicial.PRODUTO
                txtFDescricao.Text = mPesquisaInicial.ValorPesquisado
                txtFDescricao.Select()

            Case Tipos.FocoInicial.REFERENCIA
                txtFReferencia.Text = mPesquisaInicial.ValorPesquisado
                txtFReferencia.Select()


        End Select

    End Sub

#End Region

#Region "[Filters]"

    ''' <summary>
    ''' Expands each product into one copy per per-store record whose merchandise code equals the
    ''' product ID, overwriting barcode, stock, colour, size and, when prices are kept per grid, the
    ''' price. Products without such records produce no entry. The product's own barcode is kept in
    ''' CodigoBarraOriginal.
    ''' </summary>
    Private Function CarregarMercadoriasGrade() As List(Of Mercadoria)

        Dim mercadorias = Me.GetControleMercadoria().BuscarTodos()
        Dim mercadoriasLojas = Me.GetControleMercadoriasLojas().BuscarTodos()
        Dim mercadoriasCompletas = New List(Of Mercadoria)

        For Each item In mercadorias

            For Each merclj In mercadoriasLojas.Where(Function(x) x.MercadoriaCodigo = item.Id).ToList()

                Dim newMercadoria = New Mercadoria

                ' Each variant is its own clone, so changing it does not alter the shared source
                ' product or its other variants.
                newMercadoria = item.Clone()

                newMercadoria.CodigoBarraOriginal = item.CodigoBarra
                newMercadoria.CodigoBarra = merclj.CodigoBarras
                newMercadoria.Estoque = merclj.Estoque
                newMercadoria.Cor = merclj.Cores
                newMercadoria.Tamanho = merclj.Tam

                If Uteis.PrecoPorGrade() = True Then
                    newMercadoria.PrecoVenda = merclj.PrecoGrade
                End If

                mercadoriasCompletas.Add(newMercadoria)

            Next

        Next

        Return mercadoriasCompletas

    End Function

    ''' <summary>
    ''' Prepares text for a filter expression: single quotes are always doubled, and with comCuringa
    ''' the characters [ ] * % are wrapped in brackets so they match literally. For example, "O'Neil
    ''' 50%" becomes "O''Neil 50[%]" with wildcards on, or "O''Neil 50%" without. Nothing yields an
    ''' empty string.
    ''' </summary>
    Private Shared Function EscaparFiltro(valor As String, comCuringa As Boolean) As String

        If valor Is Nothing Then Return String.Empty

        Dim resultado As New System.Text.StringBuilder()

        For Each caractere As Char In valor
            If caractere = "'"c Then
                resultado.Append("''")
            ElseIf comCuringa AndAlso "[]*%".IndexOf(caractere) >= 0 Then
                resultado.Append("[").Append(caractere).Append("]")
            Else
                resultado.Append(caractere)
            End If
        Next

        Return resultado.ToString()

    End Function

    ''' <summary>
    ''' An empty reference clears the whole filter, including conditions set from the other boxes.
    ''' In grid mode the combined filter is rebuilt; otherwise a contains search uses LIKE '*text*'
    ''' and any other mode uses exact equality.
    ''' </summary>
    Private Sub FiltrarReferencia()

        If Me.txtFReferencia.Text = String.Empty Then

            MercadoriaBindingSourceSelecionado.Filter = ""

        Else

            Try

                If MireriaConfig.Modulos_PesquisaNaGrade Then

                    FiltrarMercadoriasGrade()

                Else

                    If MireriaConfig.Vendas_FormaPesquisa = Tipos.FormaPesquisa.CONTEM Then
                        MercadoriaBindingSourceSelecionado.Filter = " [Referencia] like '*" & EscaparFiltro(txtFReferencia.Text, True) & "*'"
                    Else
                        MercadoriaBindingSourceSelecionado.Filter = " [Referencia] = '" & EscaparFiltro(txtFReferencia.Text, False) & "'"
                    End If
                End If

            Catch ex As Exception
                LogException.Main(ex, "", True)
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error,
                                MessageBoxDefaultButton.Button1)
            End Try

            AtualizarInformacoes()

        End If

    End Sub

    ''' <summary>
    ''' Filters only from three characters on; shorter text clears the filter. In list mode both
    ''' search modes use LIKE, either contains ('*cam*') or starts-with ('cam*'). Grid mode instead
    ''' builds the combined filter, where the non-contains description test is exact equality.
    ''' </summary>
    Private Sub FiltrarDescricao()

        If Not txtFDescricao.Text.Length > 2 Then

            MercadoriaBindingSourceSelecionado.Filter = String.Empty

        Else

            Try

                If MireriaConfig.Modulos_PesquisaNaGrade Then

                    FiltrarMercadoriasGrade()

                Else

                    If MireriaConfig.Vendas_FormaPesquisa = Tipos.FormaPesquisa.CONTEM Then
                        MercadoriaBindingSourceSelecionado.Filter = " Descricao like '*" & EscaparFiltro(txtFDescricao.Text, True) & "*'"
                    Else
                        MercadoriaBindingSourceSelecionado.Filter = " Descricao like '" & EscaparFiltro(txtFDescricao.Text, True) & "*'"
                    End If
                End If

            Catch ex As Exception
                LogException.Main(ex, "", True)
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error,
                                MessageBoxDefaultButton.Button1)
            End Try

            AtualizarInformacoes()

        End If

    End Sub

    ''' <summary>
    ''' Applies directly to the shared binding source in either mode. Alphanumeric codes compare as
    ''' quoted strings. Otherwise the text goes in unquoted as a number, so non-numeric input makes
    ''' the filter setter throw, and the catch logs it and shows the message.
    ''' </summary>
    Private Sub FiltrarCodigo()

        If Me.txtFCodigo.Text = String.Empty Then

            MercadoriaBindingSourceSelecionado.Filter = ""

        Else

            Try

                If MireriaConfig.Vendas_TipoCodigo = Tipos.TipoCodigo.DescricaoAlfaNumerico Then
                    If MireriaConfig.Vendas_FormaPesquisa = Tipos.FormaPesquisa.CONTEM Then
                        MercadoriaBindingSourceSelecionado.Filter = " [id] like '*" & EscaparFiltro(txtFCodigo.Text, True) & "*'"
                    Else
                        MercadoriaBindingSourceSelecionado.Filter = " [id] = '" & EscaparFiltro(txtFCodigo.Text, False) & "'"
                    End If
                Else
                    MercadoriaBindingSourceSelecionado.Filter = " [id] = " & txtFCodigo.Text & ""
                End If

            Catch ex As Exception
                LogException.Main(ex, "", True)
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error,
                                MessageBoxDefaultButton.Button1)
            End Try

            AtualizarInformacoes()

        End If

    End Sub

    ''' <summary>
    ''' Filters on the CodigoBarra column, with contains or exact match depending on the search
    ''' mode, in either grid mode.
    ''' </summary>
    Private Sub FiltrarCodigoBarras()

        If Me.txtFBarras.Text = String.Empty Then

            MercadoriaBindingSourceSelecionado.Filter = ""

        Else

            Try

                If MireriaConfig.Vendas_FormaPesquisa = Tipos.FormaPesquisa.CONTEM Then
                    MercadoriaBindingSourceSelecionado.Filter = " [CodigoBarra] like '*" & EscaparFiltro(txtFBarras.Text, True) & "*'"
                Else
                    MercadoriaBindingSourceSelecionado.Filter = " [CodigoBarra] = '" & EscaparFiltro(txtFBarras.Text, False) & "'"
                End If

            Catch ex As Exception
                LogException.Main(ex, "", True)
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error,
                                MessageBoxDefaultButton.Button1)
            End Try

            AtualizarInformacoes()

        End If

    End Sub

#Region "[FiltrarMercadoriasGrade]"

    ''' <summary>
    ''' Builds one filter from reference, description, size and colour, each joined with AND when a
    ''' previous clause exists. For example, reference "AB" and colour "azul" in contains mode give
    ''' " [Referencia] like '*AB*' AND [Cores] like '*azul*'". The code and barcode boxes only count
    ''' toward the all-empty check.
    ''' </summary>
    Private Sub FiltrarMercadoriasGrade()

        If String.IsNullOrEmpty(txtFReferencia.Text) AndAlso
           String.IsNullOrEmpty(txtFDescricao.Text) AndAlso
           String.IsNullOrEmpty(txtFCodigo.Text) AndAlso
           String.IsNullOrEmpty(txtFBarras.Text) AndAlso
           String.IsNullOrEmpty(txtTamanho.Text) AndAlso
           String.IsNullOrEmpty(txtCor.Text) Then

            MercadoriaBindingSourceSelecionado.Filter = ""

        Else

            Try

                Dim queryPesquisa As String = ""

                If String.IsNullOrEmpty(txtFReferencia.Text) Then
                Else
                    If queryPesquisa.Length > 0 Then queryPesquisa &= " AND"
                    If MireriaConfig.Vendas_FormaPesquisa = Tipos.FormaPesquisa.CONTEM Then
                        queryPesquisa &= " [Referencia] like '*" & EscaparFiltro(txtFReferencia.Text, True) & "*'"
                    Else
                        queryPesquisa &= " [Referencia] = '" & EscaparFiltro(txtFReferencia.Text, False) & "'"
                    End If
                End If

                If String.IsNullOrEmpty(Me.txtFDescricao.Text) Then
                Else

                    If queryPesquisa.Length > 0 Then queryPesquisa &= " AND"

                    If MireriaConfig.Vendas_FormaPesquisa = Tipos.FormaPesquisa.CONTEM Then
                        queryPesquisa &= " [Descricao] like '*" & EscaparFiltro(txtFDescricao.Text, True) & "*'"
                    Else
                        queryPesquisa &= " [Descricao] = '" & EscaparFiltro(txtFDescricao.Text, False) & "'"
                    End If
                End If

                If String.IsNullOrEmpty(txtTamanho.Text) Then
                Else

                    If queryPesquisa.Length > 0 Then queryPesquisa &= " AND"

                    If MireriaConfig.Vendas_FormaPesquisa = Tipos.FormaPesquisa.CONTEM Then
                        queryPesquisa &= " [Tam] like '*" & EscaparFiltro(txtTamanho.Text, True) & "*'"
                    Else
                        queryPesquisa &= " [Tam] = '" & EscaparFiltro(txtTamanho.Text, False) & "'"
                    End If
                End If

                If String.IsNullOrEmpty(txtCor.Text) Then
                Else

                    If queryPesquisa.Length > 0 Then queryPesquisa &= " AND"

                    If MireriaConfig.Vendas_FormaPesquisa = Tipos.FormaPesquisa.CONTEM Then
                        queryPesquisa &= " [Cores] like '*" & EscaparFiltro(txtCor.Text, True) & "*'"
                    Else
                        queryPesquisa &= " [Cores] = '" & EscaparFiltro(txtCor.Text, False) & "'"
                    End If
                End If

                MercadoriaBindingSourceSelecionado.Filter = queryPesquisa

            Catch ex As Exception
                LogException.Main(ex, "", True)
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error,
                                MessageBoxDefaultButton.Button1)
            End Try

            AtualizarInformacoes()

        End If

    End Sub

#End Region

#End Region

#Region "[Moves]"

    ''' <summary>
    ''' Each search box hands its key event and the focused control to MoverFoco.
    ''' </summary>
    Private Sub txtFReferencia_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFReferencia.KeyUp
        MoverFoco(e, Me.ActiveControl)
    End Sub

    Private Sub txtFDescricao_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFDescricao.KeyUp
        MoverFoco(e, Me.ActiveControl)
    End Sub

    Private Sub txtFCodigo_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFCodigo.KeyUp
        MoverFoco(e, Me.ActiveControl)
    End Sub

    Private Sub txtFBarras_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFBarras.KeyUp
        MoverFoco(e, Me.ActiveControl)
    End Sub

    Private Sub txtTamanho_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTamanho.KeyUp
        MoverFoco(e, Me.ActiveControl)
    End Sub

    Private Sub txtCor_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCor.KeyUp
        MoverFoco(e, Me.ActiveControl)
    End Sub

#End Region

#Region "[Text Changed]"

    ''' <summary>
    ''' Filtering while typing happens only when auto-complete is enabled. Otherwise these handlers
    ''' do nothing.
    ''' </summary>
    Private Sub txtFDescricao_TextChanged(sender As Object, e As EventArgs) Handles txtFDescricao.TextChanged
        If MireriaConfig.Vendas_PesquisaAutoCompletar Then
            FiltrarDescricao()
        End If
    End Sub

    Private Sub txtFReferencia_TextChanged(sender As Object, e As EventArgs) Handles txtFReferencia.TextChanged
        If MireriaConfig.Vendas_PesquisaAutoCompletar Then
            FiltrarReferencia()
        End If
    End Sub

    Private Sub txtFCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtFCodigo.TextChanged
        If MireriaConfig.Vendas_PesquisaAutoCompletar Then
            FiltrarCodigo()
        End If
    End Sub

    Private Sub txtFBarras_TextChanged(sender As Object, e As EventArgs) Handles txtFBarras.TextChanged
        If MireriaConfig.Vendas_PesquisaAutoCompletar Then
            FiltrarCodigoBarras()
        End If
    End Sub

    ''' <summary>
    ''' Size exists only in the grid layout, so a size change rebuilds the combined grid filter
    ''' directly.
    ''' </summary>
    Private Sub txtTamanho_TextChanged(sender As Object, e As EventArgs) Handles txtTamanho.TextChanged
        If MireriaConfig.Vendas_PesquisaAutoCompletar Then
            FiltrarMercadoriasGrade()
        End If
    End Sub

#End Region

End Class
