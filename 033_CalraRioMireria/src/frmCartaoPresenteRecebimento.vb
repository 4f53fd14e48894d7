Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Fiscal.Tipos
Imports CalraRio.Mireria.Util

''' <summary>
''' Sells a gift card (cartão presente): the card's number is credited with the amount paid in cash
''' (CartaoPresente, redeemed later at a sale's closing), the receipt is printed by the fiscal
''' printer's gift-card report and the cash comes into the drawer (CaixaLancamento).
''' </summary>
Public Class frmCartaoPresenteRecebimento
    Inherits Form

    Public WithEvents txtNumeroCartao As New TextBox With {.Location = New Point(12, 30), .Width = 290}
    Public WithEvents txtValor As New TextBox With {.Location = New Point(12, 80), .Width = 290, .TextAlign = HorizontalAlignment.Right}
    Public WithEvents btnConfirmar As New Button With {.Text = "Confirmar", .Location = New Point(146, 115), .Width = 75}
    Public WithEvents btnCancelar As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel, .Location = New Point(227, 115), .Width = 75}

    Public Sub New()
        Text = "Cartão Presente"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(314, 150)
        Controls.Add(New Label With {.Text = "Número do cartão", .Location = New Point(12, 12), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Valor (R$)", .Location = New Point(12, 62), .AutoSize = True})
        Controls.AddRange({txtNumeroCartao, txtValor, btnConfirmar, btnCancelar})
        AcceptButton = btnConfirmar
        CancelButton = btnCancelar
    End Sub

    Private Sub txtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValor.KeyPress
        e.Handled = DigitacaoNumerica.NumerosComPontuacao(e, txtValor.Text)
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Dim numero As String = txtNumeroCartao.Text.Trim
        If numero = String.Empty Then
            MessageBox.Show(Me, "Digite o número do cartão", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumeroCartao.Focus()
            Exit Sub
        End If
        Dim valor As Decimal
        If Not Decimal.TryParse(txtValor.Text.Trim, valor) OrElse valor <= 0 Then
            MessageBox.Show(Me, "Digite o valor do cartão", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtValor.Focus()
            Exit Sub
        End If

        Dim controle = ControleFactory(Of CartaoPresente).GetServer
        ' A card still holding credit is not recharged when the settings forbid it.
        If MireriaConfig.Modulos_CartaoPresenteBloquearRecarga AndAlso controle.BuscarAlternativo("NumeroCartao = @numero", New Dictionary(Of String, Object) From {{"@numero", numero}}).Any(Function(c) c.Saldo > 0) Then
            MessageBox.Show(Me, "Este cartão ainda possui saldo e não pode ser recarregado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Try
            Cursor = Cursors.WaitCursor
            Dim quebra As String = If(MireriaConfig.NFCe_Ativado Or MireriaConfig.SAT_Ativado, String.Empty, vbCrLf)
            ECF.GetInstancia.AbrirGerencial(Gerenciais.CartaoPresente)
            For Each texto In {"CARTÃO PRESENTE", $"Cartão: {numero}", $"Data: {Now:dd/MM/yyyy HH:mm}", $"VALOR CREDITADO: R$ {valor:N2}"}
                ECF.GetInstancia.ImprimirLinhaRelatorio(texto & quebra, True, TipoRelatorio.Gerencial, FonteECF.TipoFonte.Padrao)
            Next
            ECF.GetInstancia.FecharRelatorio(TipoRelatorio.Gerencial)

            controle.Inserir(New CartaoPresente With {
                .NumeroCartao = numero,
                .ValorCreditado = valor,
                .DataCredito = Now,
                .Credito_Usuario = Sessao.VendedorLogado.Nome})
            ControleFactory(Of CaixaLancamento).GetServer.Inserir(New CaixaLancamento With {
                .Tipo = "ESPÉCIE",
                .Historico = $"CARTÃO PRESENTE: {numero}",
                .Data = Date.Today,
                .ValorEntrada = valor,
                .Usuario = Sessao.VendedorLogado.ID,
                .LojaOrigem = Sessao.VendedorLogado.Loja,
                .Turno = Sessao.VendedorLogado.Turno,
                .SerieECF = MireriaConfig.PAF_ECF_NumeroFabricacao})
            Inicializar.Alerta.AlertaManager.Instance.AtualizarCaixa(valor)
            ValorEspecieAcumulado.Adicionar(valor)
            DialogResult = DialogResult.OK
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
