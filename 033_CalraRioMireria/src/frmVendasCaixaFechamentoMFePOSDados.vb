' Shows the card-payment codes of one Pagamento (SEFAZ NSU, acquirer authorization, acquirer NSU
' and financial institution) and lets the operator type them by hand. Load fills the fields from
' mPagamento and locks the acquirer inputs for online-authorized payments that were not typed.
' Save writes the fields back, marks the payment as typed and returns OK.
Imports Mireria.DataManager
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util

Public Class frmVendasCaixaFechamentoMFePOSDados

    Private mPagamento As Pagamento

    Private Sub New()

        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

        ' Inclua qualquer inicialização após a chamada InitializeComponent().

    End Sub

    Public Sub New(ByRef mPagamento As Pagamento)
        Me.New()
        Me.mPagamento = mPagamento

    End Sub

    Private Sub frmVendasCaixaFechamentoMFePOSDados_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim ctrlAdiquirente As New ControleIntegrarLojasMFeAdquirente(StringConexaoFactory.GetDefaultStringConnectionLocal)

        cbInstituicaoFinanceira.SelectedValue = "ID"
        cbInstituicaoFinanceira.DisplayMember = "AdquirenteDescricao"
        ' Only acquirers that have a request key and belong to the logged-in store are offered.
        cbInstituicaoFinanceira.DataSource = ctrlAdiquirente.BuscarTodos().Where(Function(f) Not String.IsNullOrEmpty(f.ChaveRequisicao) AndAlso f.idLoja = Sessao.EmpresaLogada.ID).ToList

        ' Fields stay editable once the payment has been typed, even if it was authorized online.
        If mPagamento.MFeAutorizacaoOnline And mPagamento.MFeOperacaoDigitada = False Then

            txtCodigoAutorizacaoAdiquirente.Enabled = False
            cbInstituicaoFinanceira.Enabled = False
            txtCodigoNSUAdiquirente.Enabled = False
            btnSalvar.Enabled = False
        End If

        txtCodigoNSUSEFAZ.Text = mPagamento.MFeCodigoNSUSefaz
        txtCodigoAutorizacaoAdiquirente.Text = mPagamento.MFeCodigoAutorizacaoAdquirente
        cbInstituicaoFinanceira.Text = mPagamento.MFeInstituicaoFinanceira
        txtCodigoNSUAdiquirente.Text = mPagamento.MFeCodigoNSUAdquirente


    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        mPagamento.MFeCodigoNSUSefaz = txtCodigoNSUSEFAZ.Text
        mPagamento.MFeCodigoAutorizacaoAdquirente = txtCodigoAutorizacaoAdiquirente.Text
        mPagamento.MFeInstituicaoFinanceira = cbInstituicaoFinanceira.Text
        mPagamento.MFeCodigoNSUAdquirente = txtCodigoNSUAdiquirente.Text
        ' The card brand comes from the payment's card name, not from any field on the form.
        mPagamento.MFeBandeiraCartao = mPagamento.NomeCartao

        ' On the next Load this flag makes the lock condition false, so the fields open editable
        ' again.
        mPagamento.MFeOperacaoDigitada = True

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub txtCodigoNSUAdiquirente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigoNSUAdiquirente.KeyPress
        ' A True result from NumerosLetras sets Handled, which discards the keystroke.
        e.Handled = DigitacaoNumerica.NumerosLetras(e, True)

    End Sub

    Private Sub txtCodigoAutorizacaoAdiquirente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigoAutorizacaoAdiquirente.KeyPress
        e.Handled = DigitacaoNumerica.NumerosLetras(e, True)
    End Sub

    Private Sub frmVendasCaixaFechamentoMFePOSDados_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Enter saves only when Save is enabled, so locked online payments cannot be overwritten
        ' from the keyboard.
        If e.KeyCode = Keys.Enter AndAlso btnSalvar.Enabled Then
            btnSalvar_Click(sender, Nothing)
        End If

        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
