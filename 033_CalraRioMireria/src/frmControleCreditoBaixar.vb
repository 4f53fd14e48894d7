' A dialog that collects customer credit receipts, or gift cards when CartaoPresente is set, to
' cover an amount passed in by the caller. A number typed in txtNumero is looked up when the box
' loses focus and held in mCreditoSelecionado. Saving adds it to the shared list, and the grid and
' the remaining/exceeded labels are rebuilt after each change. The list is the caller's own
' object, so additions, removals, the clearing on cancel and the redemption stamp on confirm all
' reach the caller. Confirming by button or F3 closes with OK, and cancelling empties the list and
' closes with Cancel.
Option Compare Text
Imports Mireria.DataManager
Imports Mireria.Configuracao
Public Class frmControleCreditoBaixar

    ''' <summary>
    ''' Same list instance the caller passed in, so every change here mutates the caller's list.
    ''' </summary>
    Private mListaCreditoCliente As List(Of Modelo.CreditoCliente)
    ''' <summary>
    ''' Target amount to be covered, fixed at construction.
    ''' </summary>
    Private mValorInformado As Decimal
    ''' <summary>
    ''' Unrounded sum of Valor across the list, recomputed by TotalizarValores.
    ''' </summary>
    Private mValorSelecionado As Decimal
    ''' <summary>
    ''' Credit found by the last lookup and waiting for Salvar; Nothing when the lookup failed or
    ''' after it was added.
    ''' </summary>
    Private mCreditoSelecionado As Modelo.CreditoCliente
    Private mControleCreditoCliente As Controle.ControleCreditoCliente

    ''' <summary>
    ''' Private so the form can only be built with an amount and a list.
    ''' </summary>
    Private Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(valorSelecionado As Decimal, ByRef listaCreditos As List(Of Modelo.CreditoCliente))
        Me.New()
        ' Because the parameter is ByRef, replacing Nothing here also hands the new empty list
        ' back to the caller's variable, so both sides share one list even when none was given.
        If listaCreditos Is Nothing Then
            listaCreditos = New List(Of Modelo.CreditoCliente)
        End If
        mListaCreditoCliente = listaCreditos
        mValorInformado = valorSelecionado
    End Sub

    ''' <summary>
    ''' Created on first use and then reused, connected to the remote store of the configured server
    ''' type.
    ''' </summary>
    Private Function GetControleCreditoCliente() As Controle.ControleCreditoCliente
        If mControleCreditoCliente Is Nothing Then
            mControleCreditoCliente = New Controle.ControleCreditoCliente(Global.Mireria.DataManager.Util.StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Remoto))
            mControleCreditoCliente.Servidor = MireriaConfig.ServidorTipo
            mControleCreditoCliente.Local = Enuns.TipoLocal.Remoto
        End If
        Return mControleCreditoCliente
    End Function

    ''' <summary>
    ''' Set for a gift-card payment (frmVendasCaixaFechamento.ValideCartaoPresente): the number typed
    ''' is a card's (sold by frmCartaoPresenteRecebimento), listed with its balance as its value.
    ''' </summary>
    Public Property CartaoPresente As Boolean

    ''' <summary>The rows of a gift card's number (its sale and recharges) that still hold a balance.</summary>
    Public Shared Function BuscarCartoesPresente(numero As String) As List(Of Modelo.CartaoPresente)
        Return Global.Mireria.DataManager.Util.ControleFactory(Of Modelo.CartaoPresente).GetServer.BuscarAlternativo("NumeroCartao = @numero", New Dictionary(Of String, Object) From {{"@numero", numero}}).Where(Function(c) c.Saldo > 0).ToList()
    End Function

    ''' <summary>The gift card as a line of the list: its number (also in Origem, as typed) and balance; Nothing when it holds none.</summary>
    Private Function BuscarCartaoPresente(numero As String) As Modelo.CreditoCliente
        ' Sums the positive balances of all rows sharing the number: a sale row with 30 and a
        ' recharge with 20 give a line valued 50. A number that doesn't parse as an Integer yields
        ' Nothing, since the line needs it as its ID.
        Dim saldo = BuscarCartoesPresente(numero).Sum(Function(c) c.Saldo)
        Dim id As Integer
        If saldo <= 0 OrElse Not Integer.TryParse(numero, id) Then Return Nothing
        Return New Modelo.CreditoCliente With {.ID = id, .Valor = saldo, .Origem = numero}
    End Function

    ''' <summary>
    ''' Rounds the sum to two places by formatting and parsing back, so 12.346 becomes 12.35.
    ''' TotalizarValores keeps the unrounded value for the labels.
    ''' </summary>
    Public ReadOnly Property ValorSelecionado As Decimal
        Get
            Dim valor As Decimal = 0
            mListaCreditoCliente.ForEach(Sub(f) valor += f.Valor)
            Return CDec(valor.ToString("0.00"))
        End Get
    End Property

    ''' <summary>
    ''' A Nothing list leaves the grid untouched.
    ''' </summary>
    Private Sub CarregarLista(ListaCreditos As List(Of Modelo.CreditoCliente))
        If ListaCreditos IsNot Nothing Then
            If ListaCreditos.Count > 0 Then
                Dim bindSource As New BindingSource
                ' A new BindingSource over a fresh projection is needed on each call because List
                ' does not raise change notifications. The ID and Valor names match the columns'
                ' DataPropertyName. A list: Mono's BindingSource resets an enumerable, which a query cannot.
                bindSource.DataSource = (From linha As Modelo.CreditoCliente In ListaCreditos
                                         Select linha.ID, linha.Valor).ToList()
                If dgRegistros.Rows.Count > 0 Then
                    dgRegistros.Rows.Clear()
                End If
                dgRegistros.DataSource = bindSource
            Else
                If dgRegistros.Rows.Count > 0 Then
                    dgRegistros.Rows.Clear()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Must run after every list change so the labels match the grid.
    ''' </summary>
    Private Sub TotalizarValores()
        mValorSelecionado = 0
        mListaCreditoCliente.ForEach(Sub(f) mValorSelecionado += f.Valor)
        AtualizarValoresTexto()
    End Sub
    Private Sub AtualizarValoresTexto()

        ' Red while short of the target, green when over, black when exact.
        If mValorSelecionado < mValorInformado Then lbValorRestante.ForeColor = Color.Red
        If mValorSelecionado > mValorInformado Then lbValorRestante.ForeColor = Color.Green
        If mValorSelecionado = mValorInformado Then lbValorRestante.ForeColor = Color.Black

        ' With a target of 100, a selection of 80 gives 20 shown as remaining. A selection of 120
        ' gives -20, shown as 20 exceeded. A difference of exactly zero takes the exceeded
        ' wording.
        Dim valorRestante = mValorInformado - mValorSelecionado
        lbValorRestante.Text = $"Valor {If(valorRestante > 0, "Restante", "Excedido")} {Math.Abs(valorRestante).ToString("C")}"
        lbValorSelecionado.Text = $"Valor Selecionado {mValorSelecionado.ToString("C")}"
    End Sub
    Private Sub LimparLancamento()
        Me.txtNumero.Text = String.Empty
        Me.txtValor.Text = "0.00"
        Me.txtNumero.Focus()
    End Sub
    ''' <summary>
    ''' Non-numeric text returns Nothing with no message. The checks run in order: already in the
    ''' list, then the lookup (gift card or credit by ID), then already redeemed. Each failure shows
    ''' a message and returns Nothing.
    ''' </summary>
    Private Function BuscarCredito(strIDCredito As String) As Modelo.CreditoCliente
        Dim strId As String = strIDCredito
        If IsNumeric(strId) Then

            ' Runs before any lookup, so a duplicate number never reaches the store.
            If mListaCreditoCliente.Where(Function(d) d.ID = strId).Count > 0 Then

                MessageBox.Show("Recibo selecionado já foi lançado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                LimparLancamento()
                txtNumero.Focus()
                Return Nothing
            End If

            Dim novoCreditoCliente As Modelo.CreditoCliente = If(CartaoPresente, BuscarCartaoPresente(strId), GetControleCreditoCliente().BuscarById(strId))

            If novoCreditoCliente Is Nothing Then
                MessageBox.Show("Recibo não encontrado, digite novamente", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                LimparLancamento()
                txtNumero.Focus()
                Return Nothing
            Else

                ' A redemption date other than Date.MinValue marks a receipt as already used. Gift
                ' card lines built by BuscarCartaoPresente leave it unset, so they pass. Only the
                ' number is cleared here, not the value box.
                If novoCreditoCliente.Baixa_DataHora <> Date.MinValue Then
                    MessageBox.Show($"Recibo foi utilizado em {novoCreditoCliente.Baixa_DataHora}, utilize outro recibo", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtNumero.Text = String.Empty
                    txtNumero.Focus()
                    Return Nothing
                End If

                Return novoCreditoCliente
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Does nothing when the last lookup failed, so saving after a rejected number adds nothing.
    ''' </summary>
    Private Sub SalvarCreditoSelecionado()
        If mCreditoSelecionado IsNot Nothing Then
            mListaCreditoCliente.Add(mCreditoSelecionado)
            mCreditoSelecionado = Nothing
            CarregarLista(mListaCreditoCliente)
            TotalizarValores()
            LimparLancamento()
        End If
    End Sub

    Private Sub ExcluirCreditoSelecionado(id As String)

        If MessageBox.Show("Deseja excluir o registro selecionado?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' FirstOrDefault gives Nothing when no ID matches, and removing Nothing leaves the
            ' list unchanged.
            mListaCreditoCliente.Remove(mListaCreditoCliente.Where(Function(f) f.ID = id).FirstOrDefault)
            CarregarLista(mListaCreditoCliente)
            TotalizarValores()
        End If
    End Sub

    ''' <summary>
    ''' Stamps every item with Fiscal.ECF's current date and time and the logged-in seller's name.
    ''' Only the objects change; nothing is written to storage from this form.
    ''' </summary>
    Private Sub BaixarLista()
        For Each it As Modelo.CreditoCliente In mListaCreditoCliente
            it.Baixa_DataHora = Fiscal.ECF.GetInstancia.DataHoraAtual
            it.Baixa_Usuario = Util.Sessao.VendedorLogado.Nome
        Next
    End Sub

    Private Sub LimparLista()
        mListaCreditoCliente.Clear()
    End Sub
    ''' <summary>
    ''' Shows any credits the caller already placed in the list before any new lookup.
    ''' </summary>
    Private Sub frmControleCreditoBaixar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If CartaoPresente Then Label16.Text = "Digite o número do cartão presente"
        CarregarLista(mListaCreditoCliente)
        AtualizarValoresTexto()
    End Sub

    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        ' Moving focus to the save button fires txtNumero_Leave, so Enter runs the lookup and
        ' fills the value before saving.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.btnSalvar.Focus()
        End If
    End Sub
    Private Sub txtNumero_Leave(sender As Object, e As EventArgs) Handles txtNumero.Leave
        ' An empty box skips the lookup and leaves mCreditoSelecionado as it was.
        If Me.txtNumero.Text <> String.Empty Then
            mCreditoSelecionado = BuscarCredito(Me.txtNumero.Text)
            If mCreditoSelecionado IsNot Nothing Then
                Me.txtValor.Text = mCreditoSelecionado.Valor.ToString("C")
            End If
        End If
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        SalvarCreditoSelecionado()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        If dgRegistros.SelectedRows.Count > 0 Then
            ' Reads the first cell of the selected row as the ID to remove.
            ExcluirCreditoSelecionado(dgRegistros.SelectedRows(0).Cells(0).Value)
        End If
    End Sub
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' Clearing empties the caller's list too, so cancelling discards every entry, including
        ' those present before the form opened.
        LimparLista()
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnConfimar_Click(sender As Object, e As EventArgs) Handles btnConfimar.Click
        ' Stamping comes before closing so the caller finds the items marked as redeemed on OK.
        BaixarLista()
        DialogResult = DialogResult.OK
    End Sub

    Private Sub frmControleCreditoBaixar_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' F3 confirms the same way the confirm button does.
        If e.KeyCode = Keys.F3 Then
            btnConfimar_Click(sender, e)
        End If
    End Sub
End Class
