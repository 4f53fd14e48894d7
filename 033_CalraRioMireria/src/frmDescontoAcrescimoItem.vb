' A dialog for picking an order item by its index number and applying a discount or a surcharge to
' it, either as a percentage of the item total or as a fixed amount. Typing the index looks up a
' non-cancelled item in the list given to the constructor and enables the value field. Leaving the
' value field formats the value, turns it into a percentage and checks it against the allowed
' limit. The signed amount is left in Desconto, with Indice and Total, for the caller to read once
' the dialog closes with OK.
Imports CalraRio.Mireria.Util
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Persistencia
Imports Mireria.Configuracao

Public Class frmDescontoAcrescimoItem
    Dim quantidadeCanFocus As Boolean
    Dim codigoCanFocus As Boolean
    Dim mMercadoria As Mercadoria
    Dim lista As List(Of PedidoItem)

    Property Indice As Integer
    Property Desconto As Decimal
    Property Total As Decimal
    ''' <summary>
    ''' Sign multiplier used by SalvarDesconto: 1 for a discount and -1 for a surcharge, so a
    ''' surcharge gives a negative Desconto.
    ''' </summary>
    Dim conversor As Int16
    ''' <summary>
    ''' The argument is cast with CType, so anything other than a List(Of PedidoItem) raises
    ''' InvalidCastException here.
    ''' </summary>
    Sub New(lista As Object)
        ' Esta chamada é exigida pelo Windows Form Designer.
        InitializeComponent()
        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        Me.lista = CType(lista, List(Of PedidoItem))
    End Sub
    ''' <summary>
    ''' Clears the value and recomputes Desconto, which becomes zero because SalvarDesconto reads
    ''' empty text as "0,00". The msg argument is not used.
    ''' </summary>
    Friend Overloads Sub Reset(Optional ByVal msg As String = Nothing)
        txtValor.ResetText()
        SalvarDesconto()
    End Sub
    ''' <summary>
    ''' Example: in percentage mode with value 10, Total 50 and conversor 1, Desconto is 5. With
    ''' conversor -1 it is -5.
    ''' </summary>
    Private Sub SalvarDesconto()
        If String.IsNullOrEmpty(txtValor.Text) Then
            txtValor.Text = "0,00"
        End If
        Dim valor As Decimal = Decimal.Parse(txtValor.Text)
        If rdEmPercentual.Checked Then
            Desconto = ((valor / 100) * Total) * conversor
        Else
            Desconto = valor * conversor
        End If
    End Sub
    Private Sub Fechar()
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Private Sub PopularMercadoria(mercadoria As PedidoItem)
        lbDescricao.Text = mercadoria.DescricaoItem
    End Sub
    Private Sub LocalizarMercadoria()
        If String.IsNullOrEmpty(txtNumero.Text) Then
            btnConfirmar.Enabled = False
            txtValor.Enabled = False
            lbDescricao.ResetText()
        Else
            Dim numero As String = txtNumero.Text
            ' Matches the typed number against Indice and skips cancelled items. SingleOrDefault
            ' throws if two non-cancelled items share the same index.
            Dim mercadoria As PedidoItem = lista.Where(Function(p) p.Indice = CDbl(numero) And Not p.Cancelado).SingleOrDefault
            If mercadoria Is Nothing Then
                btnConfirmar.Enabled = False
                lbDescricao.ResetText()
            Else
                btnConfirmar.Enabled = True
                txtValor.Enabled = True
                PopularMercadoria(mercadoria)
                ' Indice and Total change only when an item is found, so a failed lookup keeps the
                ' previous values.
                Indice = CInt(numero)
                Total = mercadoria.Total
            End If
        End If
    End Sub
    Private Sub CalcularDescontoPercentual()
        SalvarDesconto()
        ' Example: a Desconto of 5 on a Total of 50 gives 10. Surcharges give a negative
        ' percentage.
        mPercentualDescontoNaoArrendodado = 100 * (Desconto / Total)
        mPercentualDesconto = mPercentualDescontoNaoArrendodado
    End Sub
    Dim mDescontoPermitido As Decimal = 0
    Dim mPercentualDesconto As Decimal
    Dim mPercentualDescontoNaoArrendodado As Decimal
    ''' <summary>
    ''' The checks run in order, and each rejection resets the field to zero and recomputes
    ''' Desconto.
    ''' </summary>
    Private Sub ChecarLimiteDesconto()
        If MireriaConfig.Vendas_SolicitarSenhaDesconto = True Then
            ' When a password is required and no limit has been granted yet, any positive discount
            ' is refused until F1 grants one.
            If mDescontoPermitido = 0 And mPercentualDesconto > 0 Then
                MessageBox.Show("Use o F1 para aplicar o desconto", "Aviso", MessageBoxButtons.OK,
                           MessageBoxIcon.Information)
                txtValor.Text = "0,00"
                SalvarDesconto()
                Exit Sub
            End If
        End If

        If mPercentualDesconto >= 100 Then
            MessageBox.Show("Desconto não pode ser igual ou maior que 100%", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtValor.Text = "0,00"
            SalvarDesconto()

            mPercentualDesconto = 0
            Exit Sub
        End If

        ' Surcharge percentages are negative, so this bound rejects surcharges of 100% or more.
        If mPercentualDesconto <= -100 Then
            MessageBox.Show("Acrescimo não pode ser igual ou maior que 100%", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtValor.Text = "0,00"
            SalvarDesconto()

            mPercentualDesconto = 0
            Exit Sub
        End If

        ' Without password mode, the limit is reloaded from the seller on every check. With
        ' password mode, the value set at Load or by F1 stays.
        If MireriaConfig.Vendas_SolicitarSenhaDesconto = False Then
            mDescontoPermitido = Sessao.VendedorLogado.DescontoMaximo
        End If

        ' Negative percentages, which are surcharges, never exceed the limit here.
        If mDescontoPermitido < mPercentualDesconto Then
            MessageBox.Show("Limite de desconto excedido!" + vbNewLine + "Limite disponível: " + mDescontoPermitido.ToString("0.00") + "%" + vbCr + "Use o F1 para liberar um desconto de maior valor",
                           "Aviso", MessageBoxButtons.OK,
                           MessageBoxIcon.Information)
            txtValor.Text = "0,00"
            SalvarDesconto()
        End If
    End Sub
    Private Sub txtNumero_KeyUp(sender As Object, e As KeyEventArgs) Handles txtNumero.KeyUp
        If e.KeyCode = Keys.Enter Then
            txtValor.Focus()
            txtValor.SelectAll()
        End If
    End Sub

    Private Sub frmNumero_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' F1 only acts when discounts are enabled and a password is required. The supervisor's
        ' maximum replaces the current limit.
        If e.KeyCode = Keys.F1 And MireriaConfig.Vendas_HabilitarDesconto Then
            If MireriaConfig.Vendas_SolicitarSenhaDesconto = False Then
                Exit Sub
            End If
            Dim frmSenha As frmSenhaSupervisor = New frmSenhaSupervisor()
            If (frmSenha.ShowDialog(Me) = DialogResult.OK) Then
                mDescontoPermitido = frmSenha.DescontoMaximo
            End If
        End If
    End Sub

    Private Sub frmDescontoAcrescimo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    End Sub

    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        e.Handled = DigitacaoNumerica.Numeros(e, "")
    End Sub
    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        ' The lookup runs again on every change to the typed number.
        LocalizarMercadoria()
    End Sub

    ''' <summary>
    ''' Desconto is recomputed from the current text before closing, so the caller gets the value
    ''' shown in the field.
    ''' </summary>
    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        SalvarDesconto()
        Fechar()
    End Sub

    Private Sub txtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValor.KeyPress
        e.Handled = DigitacaoNumerica.NumerosComPontuacaoDuasCasas(e, "")
    End Sub
    ''' <summary>
    ''' The percentage must be computed before the limit check, because ChecarLimiteDesconto reads
    ''' mPercentualDesconto.
    ''' </summary>
    Private Sub txtValor_Leave(sender As Object, e As EventArgs) Handles txtValor.Leave
        If String.IsNullOrEmpty(txtValor.Text) Then
            Exit Sub
        End If
        txtValor.Text = Formatacao.Formatar(Double.Parse(txtValor.Text), 2)
        CalcularDescontoPercentual()
        ChecarLimiteDesconto()
    End Sub
    Private Sub frmDescontoAcrescimoItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mDescontoPermitido = Sessao.VendedorLogado.DescontoMaximo
    End Sub
    Private Sub txtValor_KeyUp(sender As Object, e As KeyEventArgs) Handles txtValor.KeyUp
        If e.KeyCode = Keys.Enter And Not String.IsNullOrEmpty(txtValor.Text) Then
            btnConfirmar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The limit is checked against the previous percentage, and then the value is cleared for the
    ''' new mode.
    ''' </summary>
    Private Sub rdEmPercentual_CheckedChanged(sender As Object, e As EventArgs) Handles rdEmPercentual.CheckedChanged
        If rdEmPercentual.Checked Then
            lbOperacao.Text = "Percentual"
            ChecarLimiteDesconto()
            Reset(Nothing)
        End If
    End Sub
    Private Sub rdEmValor_CheckedChanged(sender As Object, e As EventArgs) Handles rdEmValor.CheckedChanged
        If rdEmValor.Checked Then
            lbOperacao.Text = "Valor"
            ChecarLimiteDesconto()
            Reset(Nothing)
        End If
    End Sub

    Private Sub rdUsarAcrescimo_CheckedChanged(sender As Object, e As EventArgs) Handles rdUsarAcrescimo.CheckedChanged
        conversor = -1
    End Sub

    ''' <summary>
    ''' Switching to a discount also clears the value, which brings Desconto back to zero.
    ''' </summary>
    Private Sub rdUsarDesconto_CheckedChanged(sender As Object, e As EventArgs) Handles rdUsarDesconto.CheckedChanged
        conversor = 1
        Reset(Nothing)
    End Sub
End Class
