Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.ApiManager.Controller
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Util

''' <summary>
''' Sangria (cash taken out of the drawer) or suprimento (cash put in), as the caller's Tag says
''' ("SANGRIA" or "SUPRIMENTO"): the amount and its reason are printed by the fiscal printer and
''' registered as a cash entry of the drawer (CaixaLancamento, in ESPÉCIE), which the sangria alert
''' counts.
''' </summary>
Public Class frmSangria_Suprimento
    Inherits Form

    Public WithEvents txtValor As New TextBox With {.Location = New Point(12, 30), .Width = 290, .TextAlign = HorizontalAlignment.Right}
    Public WithEvents txtMotivo As New TextBox With {.Location = New Point(12, 80), .Width = 290, .MaxLength = 200}
    Public WithEvents btnConfirmar As New Button With {.Text = "Confirmar", .Location = New Point(146, 115), .Width = 75}
    Public WithEvents btnCancelar As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel, .Location = New Point(227, 115), .Width = 75}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(314, 150)
        Controls.Add(New Label With {.Text = "Valor (R$)", .Location = New Point(12, 12), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Motivo", .Location = New Point(12, 62), .AutoSize = True})
        Controls.AddRange({txtValor, txtMotivo, btnConfirmar, btnCancelar})
        AcceptButton = btnConfirmar
        CancelButton = btnCancelar
    End Sub

    Private ReadOnly Property Sangria As Boolean
        Get
            Return CStr(Tag) = "SANGRIA"
        End Get
    End Property

    Private Sub frmSangria_Suprimento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = If(Sangria, "Sangria", "Suprimento")
    End Sub

    Private Sub txtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValor.KeyPress
        e.Handled = DigitacaoNumerica.NumerosComPontuacao(e, txtValor.Text)
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Dim valor As Decimal
        If Not Decimal.TryParse(txtValor.Text.Trim, valor) OrElse valor <= 0 Then
            MessageBox.Show(Me, If(Sangria, "Digite o valor da sangria", "Digite o valor do suprimento"), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtValor.Focus()
            Exit Sub
        End If
        Dim motivo As String = txtMotivo.Text.Trim

        Try
            Cursor = Cursors.WaitCursor
            ' The printer's slip comes first: a sangria it refuses is not registered.
            If Sangria Then
                ECF.GetInstancia.EmitirSangria(valor, motivo)
            Else
                ECF.GetInstancia.EmitirSuprimento(valor, motivo)
            End If
            Registrar(valor, motivo)
            Util.Auditoria.Lancar($"{Text} de R$ {valor:0.00}: {motivo}", Sessao.VendedorLogado?.Nome)
            DialogResult = DialogResult.OK
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The cash entry: on the server's database, or, with the online back office, sent to its API
    ''' (kept in the terminal's database until it is sent, as IntegracaoBriveVoWorker resends it).
    ''' The drawer's cash counted by the sangria alert goes down (sangria) or up (suprimento).
    ''' </summary>
    Private Sub Registrar(valor As Decimal, motivo As String)
        Dim lancamento As New CaixaLancamento With {
            .Tipo = "ESPÉCIE",
            .Origem = If(Sangria, EnumCaixaLancamentoOrigem.SANGRIA, EnumCaixaLancamentoOrigem.SUPRIMENTO),
            .Historico = If(String.IsNullOrEmpty(motivo), Text.ToUpper, $"{Text.ToUpper}: {motivo}"),
            .Data = Date.Today,
            .ValorSaida = If(Sangria, valor, 0D),
            .ValorEntrada = If(Sangria, 0D, valor),
            .Usuario = Sessao.VendedorLogado.ID,
            .LojaOrigem = Sessao.VendedorLogado.Loja,
            .Turno = Sessao.VendedorLogado.Turno,
            .SerieECF = MireriaConfig.PAF_ECF_NumeroFabricacao}

        If MireriaConfig.ServidorTipo = Enuns.TipoServidor.Alrarel_ONLINE Then
            lancamento.IntegracaoCaixaId = Visao.Impressao.CaixaParcial.GetCaixaRegistroAberto?.IntegracaoId
            Dim enviado = If(Sangria, ApiManagerController.EnviarFinanceiroSangria(lancamento), ApiManagerController.EnviarFinanceiroSuprimento(lancamento))
            If Not enviado Then ControleFactory(Of CaixaLancamento).GetLocal.Inserir(lancamento)
        Else
            ControleFactory(Of CaixaLancamento).GetServer.Inserir(lancamento)
        End If

        Dim movimento As Decimal = If(Sangria, -valor, valor)
        Inicializar.Alerta.AlertaManager.Instance.AtualizarCaixa(movimento)
        ValorEspecieAcumulado.Adicionar(movimento)
        Visao.Alerta.AlertaController.Instance.AtualizarExibicao(False)
    End Sub

End Class
