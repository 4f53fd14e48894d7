Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util
Imports SAT.Api.Controller
Imports SAT.Api.Models

''' <summary>
''' A card payment of the closing on a POS tied to the MF-e (Ceará): the first Solicitar sends the
''' payment request for the chosen POS and its acquirer's request key to the fiscal integrator
''' (023's SATController, through the MF-e folders); each Solicitar then reads the POS's answer and,
''' once it is paid, writes the authorization into the payment and closes with OK. Until the POS
''' pays, the dialog stays open; its data may also be typed later in frmVendasCaixaFechamentoMFePOSDados.
''' </summary>
Public Class frmVendasCaixaFechamentoMFePOS

    Private mPagamento As Pagamento
    Private mListaPOS As List(Of IntegrarLojasMFePOS)

    Private Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByRef mPagamento As Pagamento)
        Me.New()
        Me.mPagamento = mPagamento
    End Sub

    Private Function GetSATController() As SATController
        Dim req As New SATReq(MireriaConfig.SAT_Fabricante, MireriaConfig.SAT_DiretorioSalvamentoArquivosInput, MireriaConfig.SAT_DiretorioSalvamentoArquivosOutput, MireriaConfig.SAT_CodigoAtivacao, MireriaConfig.SAT_DiretorioSalvamentoArquivos, Nothing)
        req.MFe_ChaveAcessoValidador = Sessao.EmpresaLogada.MFEChaveValidador
        Return New SATController(req)
    End Function

    Private Sub frmVendasCaixaFechamentoMFePOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim idLoja = Sessao.EmpresaLogada.ID.ToString
        mListaPOS = ControleFactory(Of IntegrarLojasMFePOS).GetLocal.BuscarTodos.Where(Function(p) p.idLoja = idLoja).ToList
        cbPOS.DisplayMember = "Descricao"
        cbPOS.DataSource = mListaPOS
        If mPagamento.MFePOSID > 0 Then cbPOS.SelectedItem = mListaPOS.FirstOrDefault(Function(p) p.ID = mPagamento.MFePOSID)
        lbValor.Text = "Valor: " & mPagamento.ValorPago.ToString("C2")
    End Sub

    Private Sub btnSolicitar_Click(sender As Object, e As EventArgs) Handles btnSolicitar.Click
        Try
            Dim cnpj = Sessao.EmpresaLogada.CNPJ.GetApenasNumeros
            If String.IsNullOrEmpty(mPagamento.MFeCodigoNSUSefaz) Then
                Dim pos = TryCast(cbPOS.SelectedItem, IntegrarLojasMFePOS)
                If pos Is Nothing Then
                    MessageBox.Show(Me, "Selecione o POS.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Dim adquirente = New ControleIntegrarLojasMFeAdquirente(StringConexaoFactory.GetDefaultStringConnectionLocal).BuscarTodos() _
                    .FirstOrDefault(Function(a) a.idLoja = Sessao.EmpresaLogada.ID AndAlso a.idAdquirente.ToString = pos.idAdquirente)
                If adquirente Is Nothing OrElse String.IsNullOrEmpty(adquirente.ChaveRequisicao) Then
                    MessageBox.Show(Me, "O adquirente deste POS não tem chave de requisição cadastrada.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Dim solicitacao = GetSATController().SolicitarAutorizacaoPagamentoCartao(pos.Serial, adquirente.ChaveRequisicao, cnpj, mPagamento.ValorPago, mPagamento.ValorPago)
                If Not solicitacao.Valido Then
                    MessageBox.Show(Me, solicitacao.Mensagem, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                mPagamento.MFePOSID = pos.ID
                mPagamento.MFeCodigoNSUSefaz = solicitacao.NSUSefaz
                mPagamento.MFeAutorizacaoOnline = solicitacao.TransacaoOnline
                mPagamento.MFeInstituicaoFinanceira = adquirente.AdquirenteDescricao
            End If

            Dim retorno = GetSATController().VerificaStatusPOS(cnpj, mPagamento.MFeCodigoNSUSefaz)
            If Not retorno.Valido Then
                lbSituacao.Text = "Aguardando o pagamento no POS. Conclua no POS e tecle Enter."
                Exit Sub
            End If
            mPagamento.MFeCodigoAutorizacaoAdquirente = retorno.CodigoAutorizacaoAdquirente
            mPagamento.MFeCodigoNSUAdquirente = retorno.CodigoNSUAdquirente
            If Not String.IsNullOrEmpty(retorno.InstituicaoFinanceira) Then mPagamento.MFeInstituicaoFinanceira = retorno.InstituicaoFinanceira
            mPagamento.MFeBandeiraCartao = If(String.IsNullOrEmpty(retorno.BandeiraCartao), mPagamento.NomeCartao, retorno.BandeiraCartao)
            mPagamento.NumeroDocumento = retorno.CodigoAutorizacaoAdquirente
            mPagamento.MFeOperacaoDigitada = False
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
