' Records advance payments against one bar table or tab, identified by mID, and keeps a database
' table, mListaAdiantamentos and the dgAdiantamentos grid in step. On load it reads the
' non-cancelled advances for mID, fills the card list, and computes mValorTotal from the table's
' items minus its discount; AtualizarValorPago then derives the paid and remaining labels from the
' list. Saving runs btnSalvar_Click, then ValidarLancamentoAdiantamento, LancarAdiantamento and
' ZerarLancamento; for TEF the card is authorised before the row is inserted, printed and shown.
' Deleting needs a supervisor password and updates the grid, the list, an audit entry and the
' totals. Option Compare Text makes every string = here, such as the payment form names, ignore
' case.
Option Compare Text

Imports Alrarel.BarraDeTitulo
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.ModeloTEF
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.TEF
Imports CalraRio.Mireria.Util

Public Class frmBarAdiantamento

    ''' <summary>
    ''' Form names matched against cbForma.Text in validation, saving and keyboard navigation; the
    ''' matches ignore case under Option Compare Text.
    ''' </summary>
    Private Const TEF As String = "TEF"
    Private Const ESPECIE As String = "ESPÉCIE"
    Private Const POS As String = "POS"
    Private Const PIX_OFF As String = "PIX OFF"
    ''' <summary>
    ''' Each entry's ChaveSMobile is also written to the grid row's guidItem cell, and that key is
    ''' how ExcluirLancamento pairs a row with its entry.
    ''' </summary>
    Private mListaAdiantamentos As List(Of MesaAdiantamento)

    ''' <summary>
    ''' True only while InitializeComponent runs, so txtValorAdiantamento_TextChanged ignores text
    ''' set by the designer.
    ''' </summary>
    Private inicializando As Boolean = False

    ''' <summary>
    ''' Used as the PedidoID of every advance saved and loaded, and as the Mesa looked up for the
    ''' total.
    ''' </summary>
    Private mID As Integer
    ''' <summary>
    ''' Set in AtualizarInformacoes and used as the ceiling that saved advances may not exceed.
    ''' </summary>
    Private mValorTotal As Decimal

#Region "Gets"
    ''' <summary>
    ''' Each getter builds a new controller on every call. The merchandise, seller and card
    ''' controllers use the client connection, the cash-entry one uses the server connection, and
    ''' the two table controllers use the BAR database type and connection.
    ''' </summary>
    Private Function GetControleMercadoria() As ControleMercadoria
        Return New ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Cliente))
    End Function
    Private Function GetControleVendedor() As ControleVendedor
        Return New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Cliente))
    End Function
    Private Function GetControleCartao() As ControleCartao
        Return New ControleCartao(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Cliente))
    End Function
    Private Function GetControleCaixaLancamento() As ControleCaixaLancamento
        Return New ControleCaixaLancamento(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Servidor))
    End Function
    Private Function GetControleMesaAdiantamentos() As ControleMesaAdiantamento
        Return New ControleMesaAdiantamento(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.BAR))
    End Function
    Private Function GetControleMesa() As DataManager.Controle.ControleMesa
        Return New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.BAR))
    End Function

#End Region

#Region "Metodos Privados"

    ''' <summary>
    ''' Clears the entry fields after a save so the next advance starts from the client name. The
    ''' card combo stays disabled until a TEF or POS form is chosen.
    ''' </summary>
    Private Sub ZerarLancamento()
        txtClienteNome.Text = String.Empty
        txtValorAdiantamento.Text = "0,00"
        txtValorAdiantamento.Enabled = True
        cbCartao.Enabled = False
        cbForma.Text = String.Empty
        cbCartao.Text = String.Empty
        txtClienteNome.Focus()
    End Sub

    ''' <summary>
    ''' Errors are logged and shown but not rethrown, so a failed print does not undo the advance,
    ''' which LancarAdiantamento inserted before calling this.
    ''' </summary>
    Private Sub ImprimirComprovante(mAdiantamento As MesaAdiantamento)
        Try
            Dim impressao As New PrintManager.PrintManager.Impressao(TipoImpressao.nfcesat)
            Dim layoutComprovante As New PrintManager.PrintManager.Layouts.Bar.ComprovanteAdiantamento(mAdiantamento)
            impressao.Imprimir(layoutComprovante.GetImpressao, layoutComprovante.GetCabecalho)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Counts grid rows whose first cell equals nrCartao and returns True if there is at least one;
    ''' the match ignores case under Option Compare Text.
    ''' </summary>
    Private Function VerificaCartaoRepetido(ByVal nrCartao As String) As Boolean
        Dim Cont As Integer = 0
        For Each Row In dgAdiantamentos.Rows
            If Row.Cells(0).Value = nrCartao Then
                Cont += 1
            End If
        Next
        If Cont > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Values go in column order: name, form, value with two decimals, key. Other code reads the
    ''' ClienteNome and guidItem cells by name, so the grid's columns must line up with this order.
    ''' </summary>
    Private Sub LancarAdiantamentoDataGrid(nomeCliente As String, forma As String, valorAdiantamento As Decimal, guid As String)
        dgAdiantamentos.Rows.Add(nomeCliente, forma, valorAdiantamento.ToString("0.00"), guid)
    End Sub
    ''' <summary>
    ''' Deletes one advance by its key. It runs only after a supervisor confirms, and it
    ''' recalculates the totals at the end.
    ''' </summary>
    Private Sub ExcluirLancamento(guid As String)
        Dim vendedorSupervisorID As Integer
        Dim vendedorSupervisor As Vendedor

        Dim frmSenha As New frmSenhaSupervisor()
        ' Any dialog result other than OK leaves everything unchanged.
        If frmSenha.ShowDialog <> DialogResult.OK Then
            Exit Sub
        End If

        vendedorSupervisorID = frmSenha.CodigoVendedor

        ' The supervisor's Vendedor supplies the name recorded in the audit entry.
        vendedorSupervisor = GetControleVendedor.BuscarById(vendedorSupervisorID)

        ' The grid row is found through its guidItem cell, and the list entry through the matching
        ' ChaveSMobile.
        Dim linhasGrid = From linha In dgAdiantamentos.Rows.Cast(Of Object)() Select DirectCast(linha, DataGridViewRow)
        Dim linhasAdiantamentos = (From l In linhasGrid Select l).ToList
        Dim linhaSelecionada = (From f In linhasAdiantamentos Where f.Cells("guidItem").Value = guid).FirstOrDefault
        Dim mAdiantamento = (From f In mListaAdiantamentos Where f.ChaveSMobile = guid).FirstOrDefault

        ' TEF and POS advances are both stored as "CARTÃO". These are only marked Cancelado and
        ' updated, so the record stays, and the prompt tells the user to reverse the card charge
        ' in the card manager as well. Other forms are deleted by ChaveSMobile, with any single
        ' quotes in the key doubled inside the where text.
        If mAdiantamento.Descricao = "CARTÃO" Then
            Dim ret = MessageBox.Show("O adiantamento que você selecionou foi feito em cartão de crédito. Caso você deseje cancela-lo, você deverá cancela-lo tambem no gerenciador de cartão de crédito. Você deseja continuar?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ret = DialogResult.No Then
                Exit Sub
            End If

            mAdiantamento.Cancelado = True
            GetControleMesaAdiantamentos.Atualizar(mAdiantamento)
        Else
            Dim ret = MessageBox.Show("O adiantamento será excluido. Você deseja continuar?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ret = DialogResult.No Then
                Exit Sub
            End If

            GetControleMesaAdiantamentos.Deletar($"{NameOf(MesaAdiantamento.ChaveSMobile)}='{guid?.Replace("'", "''")}'")
        End If

        dgAdiantamentos.Rows.Remove(linhaSelecionada)
        mListaAdiantamentos.Remove(mAdiantamento)
        ' Only entries that were not marked Cancelado are removed by their ID here.
        If Not mAdiantamento.Cancelado Then GetControleMesaAdiantamentos.Deletar($"id={mAdiantamento.ID}")

        LancarAuditoriaExclusaoAdiantamento(mAdiantamento, vendedorSupervisor)

        linhasAdiantamentos = Nothing

        AtualizarValorPago()
    End Sub
    ''' <summary>
    ''' Builds the audit text for a removed advance. The authorisation number is appended only when
    ''' Descricao equals the configured TEF_FormaVinculadaCartao and NumeroDocumento is not empty,
    ''' for example ", Nr.Autorização 123456".
    ''' </summary>
    Private Sub LancarAuditoriaExclusaoAdiantamento(mAdiantamento As MesaAdiantamento, vendedorCancelamento As Vendedor)
        Dim formaCartao As String = String.Empty
        If mAdiantamento.Descricao = MireriaConfig.TEF_FormaVinculadaCartao Then
            If Not String.IsNullOrEmpty(mAdiantamento.NumeroDocumento) Then
                formaCartao = $", Nr.Autorização {mAdiantamento.NumeroDocumento}"
            End If
        End If
        ' The origin is labelled COMANDA or MESA according to the Vendas_PesquisarPorComanda
        ' setting.
        Dim tipoOrigem As String = IIf(MireriaConfig.Vendas_PesquisarPorComanda, "COMANDA", "MESA")
        Dim msg = $"Na {tipoOrigem} número {mAdiantamento.PedidoID} o adiantamento do cliente {mAdiantamento.ClienteNome} com forma de pagamento {mAdiantamento.Descricao} no valor de {mAdiantamento.ValorPago.ToString("0.00")}{formaCartao}, foi excluido."
        Util.Auditoria.Lancar(msg, vendedorCancelamento.Nome)
    End Sub
    ''' <summary>
    ''' Checks the fields in a fixed order. The first failure shows a message, focuses the offending
    ''' field and returns False.
    ''' </summary>
    Private Function ValidarLancamentoAdiantamento() As Boolean
        If txtClienteNome.Text = String.Empty Then
            MessageBox.Show("Digite o nome do cliente selecionado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtClienteNome.Focus()
            Return False
        End If

        If txtValorAdiantamento.Text = String.Empty Then
            MessageBox.Show("Digite o valor do adiantamento", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtValorAdiantamento.Focus()
            Return False
        End If

        If IsNumeric(txtValorAdiantamento.Text) = False Then
            MessageBox.Show("Digite o valor do adiantamento", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtValorAdiantamento.Focus()
            Return False
        End If

        ' IsNumeric already passed, so the text converts implicitly; "0,00" becomes 0 and is
        ' rejected.
        If txtValorAdiantamento.Text = 0 Then
            MessageBox.Show("O valor do adiantamento tem que ser maior que 0.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtValorAdiantamento.Focus()
            Return False
        End If

        If String.IsNullOrEmpty(cbForma.Text) Then
            MessageBox.Show("Favor selecione uma forma de pagamento para o valor digitado.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbForma.Focus()
            Return False
        End If

        ' TEF and POS both require a card brand; the other forms do not.
        If cbForma.Text = TEF Then
            If String.IsNullOrEmpty(cbCartao.Text) Then
                MessageBox.Show("Favor selecione um cartão de crédito para o valor digitado.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cbCartao.Focus()
                Return False
            End If
        End If

        If cbForma.Text = POS Then
            If String.IsNullOrEmpty(cbCartao.Text) Then
                MessageBox.Show("Favor selecione um cartão de crédito para o valor digitado.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cbCartao.Focus()
                Return False
            End If
        End If

        ' This local mValorTotal hides the field, which is reached as Me.mValorTotal. It holds the
        ' existing advances plus the new value. Example: total 100, existing 60, new 50 gives 110,
        ' which is rejected; a new value of 40 gives exactly 100, which is accepted.
        Dim mValorTotal As Decimal
        mListaAdiantamentos.ForEach(Function(f)
                                        mValorTotal += f.ValorPago
                                        Return True
                                    End Function)
        mValorTotal += txtValorAdiantamento.Text

        If mValorTotal > Me.mValorTotal Then
            MessageBox.Show("O valor do adiantamento não pode ser maior que o valor total", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtValorAdiantamento.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds, authorises, stores, shows and prints one advance. Any exception is caught and
    ''' reported, and the entry is then not added.
    ''' </summary>
    Private Sub LancarAdiantamento()
        Try
            ' The list is still Nothing when no list came through the constructor and the load
            ' failed.
            If mListaAdiantamentos Is Nothing Then
                mListaAdiantamentos = New List(Of MesaAdiantamento)
            End If


            Dim mAdiantamento As New MesaAdiantamento

            ' Sale and due dates come from the ECF instance's clock, not from the machine clock.
            mAdiantamento.DataVenda = ECF.GetInstancia.DataHoraAtual
            mAdiantamento.Descricao = GetDescricaoFormaPagamento()
            ' The card name is copied for every form except ESPÉCIE; cbForma_SelectedValueChanged
            ' clears cbCartao for non-card forms.
            If cbForma.Text <> ESPECIE Then
                mAdiantamento.NomeCartao = cbCartao.Text
            End If
            mAdiantamento.ClienteNome = txtClienteNome.Text
            mAdiantamento.ValorDigitado = CDbl(txtValorAdiantamento.Text)
            mAdiantamento.ValorPago = CDbl(txtValorAdiantamento.Text)
            mAdiantamento.ChaveSMobile = Guid.NewGuid.ToString
            mAdiantamento.Vencimento = ECF.GetInstancia.DataHoraAtual

            ' TEF authorises through the API or through the dial-up manager, according to
            ' Modulos_TEFApi. A refused API authorisation throws, so the Catch reports it and
            ' nothing is inserted.
            If cbForma.Text = TEF Then
                Dim Cart As Cartao = New Cartao(mAdiantamento.NomeCartao, mAdiantamento.ValorPago, 1, mAdiantamento.ValorPago)
                Dim transTD As New TransacaoTD

                If MireriaConfig.Modulos_TEFApi Then
                    transTD = AutorizarTEFApi(Cart)
                Else
                    transTD = AutorizarTEFDiscado(Cart)
                End If

                mAdiantamento.PDV_TEF = True
                mAdiantamento.NumeroParcelas = Cart.Parcelas
                mAdiantamento.Rede = transTD.Rede
                mAdiantamento.Transacao = transTD
                mAdiantamento.NumeroDocumento = transTD.CodigoAutorizacao
                ' TpIntegra is 1 for TEF and 2 for POS; other forms keep the default.
                mAdiantamento.TpIntegra = 1
            End If

            If cbForma.Text = POS Then
                mAdiantamento.TpIntegra = 2
                mAdiantamento.PDV_POS = True
            End If

            mAdiantamento.PedidoID = mID

            ' The entry joins mListaAdiantamentos after Inserir returns the ID assigned to it.
            mAdiantamento.ID = GetControleMesaAdiantamentos.Inserir(mAdiantamento, False)
            mListaAdiantamentos.Add(mAdiantamento)

            ' New rows show the name and form in upper case, while CarregarAdiantamentos shows the
            ' stored values as they are.
            LancarAdiantamentoDataGrid(mAdiantamento.ClienteNome.ToUpper, mAdiantamento.Descricao.ToUpper, mAdiantamento.ValorPago, mAdiantamento.ChaveSMobile)

            ImprimirComprovante(mAdiantamento)

            AtualizarValorPago()

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show($"Não foi possível salvar o adiantamento. Erro:{ex.Message}", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' TEF and POS both map to "CARTÃO", the value ExcluirLancamento checks. Any other form is
    ''' stored as typed.
    ''' </summary>
    Private Function GetDescricaoFormaPagamento() As String
        If cbForma.Text = TEF Then
            Return "CARTÃO"
        ElseIf cbForma.Text = POS Then
            Return "CARTÃO"
        End If
        Return cbForma.Text
    End Function
    ''' <summary>
    ''' ImprimirRecebimento fills the TransacaoTD passed to it, and that same object is returned.
    ''' </summary>
    Private Function AutorizarTEFDiscado(mCartao As Cartao) As TransacaoTD
        Dim gerenciadorTef As TEFDiscado = TEFDiscado.GetInstancia
        Dim trans As New TransacaoTD
        gerenciadorTef.ImprimirRecebimento(mCartao, trans)
        Return trans
    End Function
    ''' <summary>
    ''' Authorises the card amount and converts the result. Only an approved transaction is
    ''' confirmed, finalised and printed as a management report; otherwise this throws "Cancelado".
    ''' </summary>
    Private Function AutorizarTEFApi(mCartao As Cartao) As TransacaoTD
        Dim transPago = CalraRio.Mireria.TEF.Util.GetTEFApi.Autorizar(Decimal.Parse(mCartao.Valor))
        Dim transTD = CalraRio.Mireria.TEF.Util.ConverterTransacaoPaygoParaTransacaoTd(transPago)

        If transTD.TransacaoAprovada Then
            CalraRio.Mireria.TEF.Util.GetTEFApi.Confirmar(transTD)
            CalraRio.Mireria.TEF.Util.GetTEFApi.Finalizar()
            CalraRio.Mireria.TEF.Util.ImprimirTransacao(transTD, CalraRio.Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial)
        Else
            Throw New Exception("Cancelado")
        End If

        Return transTD
    End Function
    ''' <summary>
    ''' Wraps the card as a single "CARTÃO" Pagamento dated today and saves it through
    ''' ContasReceberTasks. Errors are logged and then rethrown to the caller.
    ''' </summary>
    Private Sub GerarReceber(mCartao As Cartao)
        Try

            Dim mListaPagamentos As New List(Of Pagamento)
            Dim mPagamento As New Pagamento

            mPagamento.ChaveSMobile = Guid.NewGuid.ToString
            mPagamento.NomeCartao = mCartao.Bandeira
            mPagamento.Descricao = "CARTÃO"
            mPagamento.NumeroParcelas = mCartao.Parcelas
            mPagamento.ValorPago = mCartao.Valor
            mPagamento.DataVenda = Date.Today

            mListaPagamentos.Add(mPagamento)
            Dados.Persistencia.ContasReceberTasks.SalvarDoAdiantamento(mListaPagamentos, Nothing)

        Catch ex As Exception
            LogException.Main(ex, "", True)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Replaces any list given to the constructor with the non-cancelled advances for mID, and adds
    ''' one grid row for each.
    ''' </summary>
    Private Sub CarregarAdiantamentos()
        mListaAdiantamentos = GetControleMesaAdiantamentos.BuscarByWhere($"PedidoID={mID} AND Cancelado=0")
        For Each mAdiantamento In mListaAdiantamentos
            LancarAdiantamentoDataGrid(mAdiantamento.ClienteNome, mAdiantamento.Descricao, mAdiantamento.ValorPago, mAdiantamento.ChaveSMobile)
        Next
    End Sub
    ''' <summary>
    ''' The blank first item lets the user leave the card unselected; brand names are added in upper
    ''' case.
    ''' </summary>
    Private Sub CarregarCartoes()
        cbCartao.Items.Clear()
        cbCartao.Items.Add(String.Empty)
        For Each mCartao In GetControleCartao.BuscarTodos
            cbCartao.Items.Add(mCartao.Bandeira.ToUpper)
        Next
    End Sub
    ''' <summary>
    ''' Adds up the table's non-cancelled items, minus its discount, into mValorTotal. It adds to
    ''' the field rather than resetting it, so it gives the right total only when run once, as on
    ''' Load.
    ''' </summary>
    Private Sub AtualizarInformacoes()
        Dim tipoOrigem As String = IIf(MireriaConfig.Vendas_PesquisarPorComanda, "COMANDA", "MESA")
        Dim mMesa = GetControleMesa.BuscarById(mID)
        lbIdentificadorMesa.Text = $"{tipoOrigem}: {mID}"

        If Not mMesa.Itens Is Nothing Then
            Dim Itens = (From i In mMesa.Itens Where i.Cancelado = False).ToList
            For Each mItem In Itens
                mItem.PercentualServico = Sessao.GetTaxaServico

                ' When TipoCalculoItem is 1, each item is rounded to two decimals (10.456 becomes
                ' 10.46); otherwise Truncar.ValorECF decides the value.
                If MireriaConfig.TipoCalculoItem = 1 Then
                    mValorTotal += Math.Round(mItem.ValorItem, 2)
                Else
                    mValorTotal += Truncar.ValorECF(mItem.ValorItem)
                End If
            Next
        End If
        ' The discount is formatted to two decimals and converted back when subtracted.
        mValorTotal -= mMesa.DescontoValor.ToString("0.00")
        lbVlTotal.Text = $"Valor Total: {mValorTotal.ToString("0.00")}"

        AtualizarValorPago()
    End Sub
    ''' <summary>
    ''' Recomputes the paid amount from the list on every call. The remaining amount is mValorTotal
    ''' minus that sum; for example, 100 total with 60 paid shows 40 remaining.
    ''' </summary>
    Private Sub AtualizarValorPago()
        Dim mTotalPagoAdiantamentos As Decimal = 0
        If Not mListaAdiantamentos Is Nothing Then
            If mListaAdiantamentos.Count > 0 Then
                For Each mAdiantamento In mListaAdiantamentos
                    mTotalPagoAdiantamentos += mAdiantamento.ValorPago
                Next
            End If
        End If
        lbValorPago.Text = $"Valor Pago: {mTotalPagoAdiantamentos.ToString("0.00")}"
        lblValorRestante.Text = $"Valor Restante: {(mValorTotal - mTotalPagoAdiantamentos).ToString("0.00")}"
    End Sub

#End Region

#Region "Metodos Publicos"

    ''' <summary>
    ''' Only the public constructor below calls this; the flag keeps the TextChanged handler quiet
    ''' during InitializeComponent.
    ''' </summary>
    Private Sub New()
        inicializando = True
        InitializeComponent()
        inicializando = False
    End Sub

    ''' <summary>
    ''' The list passed here is overwritten by CarregarAdiantamentos when the form loads.
    ''' </summary>
    Public Sub New(ID As Integer, Optional listaAdiantamentos As List(Of MesaAdiantamento) = Nothing)
        Me.New()
        mID = ID
        mListaAdiantamentos = listaAdiantamentos
    End Sub

#End Region

#Region "Eventos"

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs)
        DialogResult = DialogResult.OK
        Close()
    End Sub
    ''' <summary>
    ''' Selects the whole text on entry, although KeyPress still keeps the old digits when new ones
    ''' are typed.
    ''' </summary>
    Private Sub txtValorAdiantamento_Enter(sender As Object, e As EventArgs) Handles txtValorAdiantamento.Enter
        Dim txt = DirectCast(sender, TextBox)
        txt.SelectAll()
    End Sub
    ''' <summary>
    ''' Works like a till: keys that are neither digits nor control keys are dropped, and each digit
    ''' is appended to the existing digits, then the whole is divided by 100. Example: "1,23" plus
    ''' "4" gives digits 1234, which becomes 12.34 in the current culture's N2 format. Backspace and
    ''' other control keys fall through to normal handling.
    ''' </summary>
    Private Sub txtValorAdiantamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorAdiantamento.KeyPress
        If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then
            e.Handled = True
            Exit Sub
        End If

        If Char.IsDigit(e.KeyChar) Then
            Dim txt = DirectCast(sender, TextBox)

            Dim textoAntigo = txt.Text
            Dim somenteNumeros = New String(textoAntigo.Where(Function(c) Char.IsDigit(c)).ToArray())
            somenteNumeros = somenteNumeros & e.KeyChar
            If somenteNumeros.Length > 0 Then
                Dim valorFormatado = Decimal.Divide(CDec(somenteNumeros), 100)
                txt.Text = valorFormatado.ToString("N2")
                txt.SelectionStart = txt.Text.Length
            End If
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Restores "0,00" whenever the box is emptied, except during InitializeComponent.
    ''' </summary>
    Private Sub txtValorAdiantamento_TextChanged(sender As Object, e As EventArgs) Handles txtValorAdiantamento.TextChanged
        If inicializando Then
            Exit Sub
        End If

        If String.IsNullOrEmpty(DirectCast(sender, TextBox).Text) Then
            DirectCast(sender, TextBox).Text = "0,00"
            DirectCast(sender, TextBox).SelectionStart = DirectCast(sender, TextBox).Text.Length
        End If
    End Sub
    ''' <summary>
    ''' Reformats the text on exit from its digits divided by 100; for example, "12,3" left after
    ''' Backspace becomes 1,23. Text with no digits becomes "0,00".
    ''' </summary>
    Private Sub txtValorAdiantamento_Leave(sender As Object, e As EventArgs) Handles txtValorAdiantamento.Leave
        Dim txt = DirectCast(sender, TextBox)

        Dim textoAntigo = txt.Text
        Dim somenteNumeros = New String(textoAntigo.Where(Function(c) Char.IsDigit(c)).ToArray())
        If String.IsNullOrEmpty(somenteNumeros) Then
            txt.Text = "0,00"
        Else
            Dim valorFormatado = Decimal.Divide(CDec(somenteNumeros), 100)
            txt.Text = valorFormatado.ToString("N2")
        End If
    End Sub
    ''' <summary>
    ''' Enables the card combo for TEF or POS. For any other form it only clears the card text;
    ''' cbForma_Leave is what disables it.
    ''' </summary>
    Private Sub cbForma_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbForma.SelectedValueChanged
        If cbForma.Text = TEF Or cbForma.Text = POS Then
            cbCartao.Enabled = True
        Else
            cbCartao.Text = String.Empty
        End If
    End Sub
    Private Sub cbCartao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbCartao.SelectedIndexChanged
    End Sub
    Private Sub dgCartoesPagamentos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgAdiantamentos.CellEndEdit
    End Sub
    ''' <summary>
    ''' Tab or Enter moves to the form combo, and Delete removes the current advance through the
    ''' same path as the cancel button.
    ''' </summary>
    Private Sub dgCartoesPagamentos_KeyDown(sender As Object, e As KeyEventArgs) Handles dgAdiantamentos.KeyDown
        If e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Enter Then
            cbForma.Focus()

        End If
        If e.KeyCode = Keys.Delete Then
            btnCancelarCartao_Click(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Typed text that is not one of the items is cleared and focus stays, which forces a listed
    ''' choice. TEF or POS then enables and focuses the card combo.
    ''' </summary>
    Private Sub cbForma_Leave(sender As Object, e As EventArgs) Handles cbForma.Leave
        If cbForma.Text = String.Empty Then
            Exit Sub
        End If

        If Not cbForma.Items.Contains(cbForma.Text) Then
            cbForma.Text = String.Empty
            cbForma.Focus()
            Exit Sub
        End If

        If cbForma.Text = TEF Or cbForma.Text = POS Then
            cbCartao.Enabled = True
            cbCartao.Focus()
        Else
            cbCartao.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' For card forms, a typed brand that is not in the list is cleared and focus stays on the
    ''' combo.
    ''' </summary>
    Private Sub cbCartao_Leave(sender As Object, e As EventArgs) Handles cbCartao.Leave
        If cbForma.Text = TEF Or cbForma.Text = POS Then
            If cbCartao.Text <> String.Empty Then
                If Not cbCartao.Items.Contains(cbCartao.Text) Then
                    cbCartao.Text = String.Empty
                    cbCartao.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves forward through the form. ESPÉCIE and PIX OFF save at once, while TEF and POS go
    ''' to the card, each only when the value text converts to more than zero.
    ''' </summary>
    Private Sub cbForma_KeyDown(sender As Object, e As KeyEventArgs) Handles cbForma.KeyDown
        If e.KeyCode = Keys.Enter Then
            Select Case cbForma.Text
                Case String.Empty
                    cbForma.Focus()
                Case TEF
                    If txtValorAdiantamento.Text > 0 Then
                        cbCartao.Focus()
                    End If
                Case ESPECIE
                    If txtValorAdiantamento.Text > 0 Then
                        btnSalvar.Focus()
                        btnSalvar_Click(Nothing, Nothing)
                    End If
                Case PIX_OFF
                    If txtValorAdiantamento.Text > 0 Then
                        btnSalvar.Focus()
                        btnSalvar_Click(Nothing, Nothing)
                    End If
                Case POS
                    If txtValorAdiantamento.Text > 0 Then
                        cbCartao.Focus()
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' With a brand chosen, Enter saves when the value is above zero; otherwise it sends focus back
    ''' to the value.
    ''' </summary>
    Private Sub cbCartao_KeyDown(sender As Object, e As KeyEventArgs) Handles cbCartao.KeyDown
        If e.KeyCode = Keys.Enter Then
            If cbCartao.Text <> String.Empty Then
                If txtValorAdiantamento.Text > 0 Then
                    btnSalvar.Focus()
                    btnSalvar_Click(Nothing, Nothing)
                Else
                    txtValorAdiantamento.Focus()
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' LancarAdiantamento catches its own errors and does not report failure, so the fields are
    ''' reset after any valid submission.
    ''' </summary>
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        If ValidarLancamentoAdiantamento() Then
            LancarAdiantamento()
            ZerarLancamento()
        End If
    End Sub
    Private Sub txtNumeroCartao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtClienteNome.KeyDown
        If e.KeyData = Keys.Enter Then
            txtValorAdiantamento.Focus()
        End If
    End Sub
    Private Sub txtValorCartao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtValorAdiantamento.KeyDown
        If e.KeyData = Keys.Enter Then
            cbForma.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Acts only on an existing row that has a client name, and passes that row's guidItem key to
    ''' ExcluirLancamento.
    ''' </summary>
    Private Sub btnCancelarCartao_Click(sender As Object, e As EventArgs) Handles btnCancelarCartao.Click
        If dgAdiantamentos.CurrentRow Is Nothing Then
            Exit Sub
        End If

        If dgAdiantamentos.CurrentRow.IsNewRow = False Then
            If dgAdiantamentos.CurrentRow.Cells("ClienteNome").Value Is Nothing Then
                Exit Sub
            Else
                ExcluirLancamento(dgAdiantamentos.CurrentRow.Cells("guidItem").Value)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the advances before AtualizarInformacoes, so the paid total it triggers sees them. A
    ''' failure in any step skips the steps after it and shows one message.
    ''' </summary>
    Private Sub frmBarAdiantamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            CarregarAdiantamentos()
            CarregarCartoes()
            AtualizarInformacoes()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show($"Não foi possível carregar as informações necessárias para realizar os adiantamentos. Erro:{ex.Message}", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the drop-down on focus so the list is visible straight away; cbCartao_Enter does the
    ''' same.
    ''' </summary>
    Private Sub cbForma_Enter(sender As Object, e As EventArgs) Handles cbForma.Enter
        If Not cbForma.DroppedDown Then
            cbForma.DroppedDown = True
        End If
    End Sub

    Private Sub cbCartao_Enter(sender As Object, e As EventArgs) Handles cbCartao.Enter
        If Not cbCartao.DroppedDown Then
            cbCartao.DroppedDown = True
        End If
    End Sub

    ''' <summary>
    ''' Clicking the excluir column on a data row removes the current advance; RowIndex is -1 for
    ''' the header.
    ''' </summary>
    Private Sub dgAdiantamentos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgAdiantamentos.CellClick
        If e.ColumnIndex = dgAdiantamentos.Columns("btnExcluir").Index Then
            If e.RowIndex >= 0 Then
                btnCancelarCartao_Click(Nothing, Nothing)
            End If
        End If
    End Sub

#End Region

End Class
