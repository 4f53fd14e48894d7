' Lets a user configure a coupon prize-draw promotion for the logged-in company, stored as JSON in
' that company's record. On load, the form checks the database version, reads the company from the
' server database, deserializes its settings into a CupomSorteioViewModel and fills the controls.
' Most field change events call SetInformacoesView, which rebuilds the view model from the
' controls and refreshes a mock printed coupon and a summary sentence. Confirming builds the view
' model, validates it, serializes it and writes it to the server database and then to the local
' one. Both ControleEmpresa instances are created on first use and reused while the form lives.
Option Compare Text

Imports Newtonsoft.Json
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.ViewModels.CupomSorteio

Public Class frmCupomSorteioCadastro

    Private mControladorEmpresaLocal As ControleEmpresa
    Private mControladorEmpresa As ControleEmpresa

    ''' <summary>
    ''' Builds the controller for the client-side connection on first call and reuses it afterwards,
    ''' with Servidor and Local set to match the connection string it was given.
    ''' </summary>
    Private Function GetControleEmpresaLocal() As ControleEmpresa
        If mControladorEmpresaLocal Is Nothing Then
            mControladorEmpresaLocal = New ControleEmpresa(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Cliente))
            mControladorEmpresaLocal.Servidor = MireriaConfig.ServidorTipo
            mControladorEmpresaLocal.Local = TipoLocal.Cliente
        End If

        Return mControladorEmpresaLocal
    End Function

    ''' <summary>
    ''' Same lazy pattern as GetControleEmpresaLocal, but bound to the server connection; reads and
    ''' the first write both go through this one.
    ''' </summary>
    Private Function GetControleEmpresa() As ControleEmpresa
        If mControladorEmpresa Is Nothing Then
            mControladorEmpresa = New ControleEmpresa(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Servidor))
            mControladorEmpresa.Servidor = MireriaConfig.ServidorTipo
            mControladorEmpresa.Local = TipoLocal.Servidor
        End If

        Return mControladorEmpresa
    End Function

    Private Function GetCupomSorteio() As CupomSorteioViewModel
        Dim cupomSorteio = New CupomSorteioViewModel()

        cupomSorteio.Habilitar = cbHabilitarCupomSorteio.Checked
        ' Only the date part is kept, so the stored dates carry a midnight time.
        cupomSorteio.DataFinal = dtFinal.Value.Date
        cupomSorteio.DataInicio = dtInicial.Value.Date
        cupomSorteio.DataSorteio = dtSorteio.Value.Date
        cupomSorteio.NomeSorteio = txtNomeSorteio.Text
        cupomSorteio.PremioDescricao = txtPremioDescricao.Text
        ' Empty text becomes zero. Text CDec cannot convert raises an exception, but the Leave
        ' handler rewrites this box in two-decimal form, so it normally converts.
        cupomSorteio.ValorCupom = CDec(IIf(String.IsNullOrEmpty(txtValorCupom.Text), "0,00", txtValorCupom.Text))
        cupomSorteio.PerguntaSorteio = txtPerguntaSorteio.Text
        cupomSorteio.MensagemFinalCupom = txtMensagemFinal.Text
        cupomSorteio.RespostaSorteio = txtRespostaSugerida.Text

        ' Any state other than rbMultiplosDe checked, including neither button checked, is stored
        ' as A_PARTIR_DE.
        If rbMultiplosDe.Checked Then
            cupomSorteio.TipoCupom = TipoGeracaoCupomSorteio.MULTIPLOS_DE
        Else
            cupomSorteio.TipoCupom = TipoGeracaoCupomSorteio.A_PARTIR_DE
        End If

        Return cupomSorteio
    End Function

    Private Function GetCupomSorteioFromDataBase() As CupomSorteioViewModel
        Dim empresa As Empresa
        empresa = GetControleEmpresaLocal().BuscarById(Sessao.EmpresaLogada.ID)

        ' The returned settings come from the server record. A failed lookup, a missing record or
        ' a deserialization error is logged, and Nothing is returned, which CarregarInformacoes
        ' treats as leaving the controls as they are.
        Try
            empresa = GetControleEmpresa().BuscarById(Sessao.EmpresaLogada.ID)
            Return Deserializar(empresa.CupomSorteioConfiguracao)
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try

        Return Nothing
    End Function

    Private Function ValidarCupom(cupom As CupomSorteioViewModel) As Boolean
        ' A disabled promotion skips every check, so it can be saved with empty fields.
        If Not cupom.Habilitar Then
            Return True
        End If


        ' Checks run in order and stop at the first failure, which shows a warning and moves focus
        ' to the offending field.
        If String.IsNullOrEmpty(cupom.NomeSorteio) Then
            MessageBox.Show(Me, "Campo obrigatório, favor preencher.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNomeSorteio.Focus()
            Return False
        End If

        If String.IsNullOrEmpty(cupom.PremioDescricao) Then
            MessageBox.Show(Me, "Campo obrigatório, favor preencher.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtPremioDescricao.Focus()
            Return False
        End If

        If String.IsNullOrEmpty(cupom.PerguntaSorteio) Then
            MessageBox.Show(Me, "Campo obrigatório, favor preencher.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtPerguntaSorteio.Focus()
            Return False
        End If

        ' The amount must be positive. An empty box converts to 0 and is rejected here.
        If cupom.ValorCupom <= 0 Then
            MessageBox.Show(Me, "O valor informado está inválido, favor preencher corretamente", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtValorCupom.Focus()
            Return False
        End If

        'Campos opcionais
        'txtMensagemFinal

        Return True
    End Function

    Private Sub Salvar()
        Dim cupom As New CupomSorteioViewModel
        cupom = GetCupomSorteio()
        ' On success, DialogResult OK closes the form when it is shown modally. On failure, the
        ' form stays open so the user can retry.
        If ValidarCupom(cupom) Then
            If PersistirConfiguracoes(cupom) Then
                MessageBox.Show(Me, "Informações salvas com sucesso", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                MessageBox.Show(Me, "Não foi possível salvar a configuração no banco de dados", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fetches a fresh company record from the server and replaces only its configuration text. The
    ''' same object is then written to the server and then to the local database. If the local write
    ''' throws after the server write succeeded, the method still returns False.
    ''' </summary>
    Private Function PersistirConfiguracoes(cupomSorteio As CupomSorteioViewModel) As Boolean
        Dim empresa As Empresa

        Try
            Dim config = Serializar(cupomSorteio)
            empresa = GetControleEmpresa().BuscarById(Sessao.EmpresaLogada.ID)
            empresa.CupomSorteioConfiguracao = config

            GetControleEmpresa().Atualizar(empresa)
            GetControleEmpresaLocal().Atualizar(empresa)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Called from almost every change event. It rereads all controls each time, so the preview
    ''' always reflects the current form state.
    ''' </summary>
    Private Sub SetInformacoesView()
        'Informações para fazer um resumo do cupom sorteio
        Dim cupom = GetCupomSorteio()

        'Atualizar as informações da imagem cupom
        lbImgCupomEmpresa.Text = Sessao.EmpresaLogada.NomeFantasia
        lbImgCupomEmpresaCNPJ.Text = String.Format("CNPJ: {0}", Sessao.EmpresaLogada.CNPJ)
        lbImgCupomEmpresaEndereco.Text = String.Format("{0},{1}", Sessao.EmpresaLogada.Endereco, Sessao.EmpresaLogada.Numero)
        lbImgCupomEmpresaEnderecoCidade.Text = String.Format("{0} - {1} - {2}", Sessao.EmpresaLogada.Bairro, Sessao.EmpresaLogada.Cidade, Sessao.EmpresaLogada.UF)
        lbImgCupomEmpresaCNPJ.Text = String.Format("CNPJ: {0}", Sessao.EmpresaLogada.CNPJ)
        lbImgCupomNomeSorteio.Text = cupom.NomeSorteio

        Dim tipoCupom As String
        tipoCupom = "Cupom"
        ' If both are active, SAT wins because its check runs last.
        If MireriaConfig.NFCe_Ativado Then tipoCupom = "NFC-e"
        If MireriaConfig.SAT_Ativado Then tipoCupom = "SAT"

        ' Number and series are fixed sample values for the preview; only the timestamp is live.
        lbImgCupomInformacoesNota.Text = String.Format("{0} N°:123 - Série:1 - {1}", tipoCupom, Date.Now)
        lbImgCupomInformacaoSorteio.Text = Trim(String.Format("Sorteio de: {0} no dia {1}.", cupom.PremioDescricao, cupom.DataSorteio.ToShortDateString()))
        lbImgCupomPerguntaSorteio.Text = cupom.PerguntaSorteio
        lbImgCupomMensagemFinal.Text = cupom.MensagemFinalCupom

        ' Rewriting these labels can raise rbAPartirDe.TextChanged, which reformats txtValorCupom.
        ' That box's TextChanged handler is empty, so the cycle stops there.
        rbMultiplosDe.Text = String.Format("Um cupom a cada {0}", cupom.ValorCupom.ToString("0.00"))
        rbAPartirDe.Text = String.Format("Um cupom a partir de {0}", cupom.ValorCupom.ToString("0.00"))

        Dim tipoGeracaoStr As String

        ' Example: ValorCupom 50 with A_PARTIR_DE gives "a partir de R$ 50,00" under a
        ' comma-decimal culture. The "0.00" format uses the current culture's separator.
        If cupom.TipoCupom = TipoGeracaoCupomSorteio.A_PARTIR_DE Then
            tipoGeracaoStr = String.Format("a partir de R$ {0}", cupom.ValorCupom.ToString("0.00"))
        Else
            tipoGeracaoStr = String.Format("a cada R$ {0}", cupom.ValorCupom.ToString("0.00"))
        End If

        lbResumoSorteio.Text = String.Format("Sorteio {0}, {1} em compras ganhe um cupom de sorteio. Acumule cupons entre os dias {2} e {3} e concorra a {4} que será sorteado no dia {5}",
                                             cupom.NomeSorteio,
                                             tipoGeracaoStr,
                                             cupom.DataInicio.ToShortDateString(),
                                             cupom.DataFinal.ToShortDateString(),
                                             cupom.PremioDescricao,
                                             cupom.DataSorteio.ToShortDateString())

        ' With no suggested answer, a dashed line stands in for a blank answer space; otherwise
        ' the answer is shown between two tick boxes.
        If String.IsNullOrEmpty(cupom.RespostaSorteio) Then
            lbImgCupomResposta.Text = "--------------------------------------------"
        Else
            lbImgCupomResposta.Text = String.Format("(  ) {0} (  ) Outro", cupom.RespostaSorteio)
        End If
    End Sub

    ''' <summary>
    ''' Normalizes the box to two decimals using the current culture. For example, "12,5" under a
    ''' comma-decimal culture becomes "12,50", while empty text, a lone comma or any unparsable text
    ''' becomes zero.
    ''' </summary>
    Private Sub FormatarValorNumerico(txtNomeControle As TextBox)
        Dim valor As Double

        If txtNomeControle.Text = String.Empty Then
            valor = 0
        Else
            If txtNomeControle.Text = "," Then
                valor = 0
            Else
                If Not Double.TryParse(txtNomeControle.Text, valor) Then valor = 0
            End If
        End If
        txtNomeControle.Text = String.Format("{0:F2}", valor)
    End Sub

    ''' <summary>
    ''' Setting each control raises its change handler, so the preview refreshes as the values are
    ''' loaded.
    ''' </summary>
    Private Sub CarregarInformacoes(cupomSorteio As CupomSorteioViewModel)
        'Verificar as informações do cupom sorteio
        If cupomSorteio Is Nothing Then
            Exit Sub
        End If

        cbHabilitarCupomSorteio.Checked = cupomSorteio.Habilitar
        txtNomeSorteio.Text = cupomSorteio.NomeSorteio
        dtInicial.Value = cupomSorteio.DataInicio
        dtSorteio.Value = cupomSorteio.DataSorteio
        dtFinal.Value = cupomSorteio.DataFinal
        txtPremioDescricao.Text = cupomSorteio.PremioDescricao
        ' CStr uses the current culture, so the text matches what GetCupomSorteio later converts
        ' back with CDec.
        txtValorCupom.Text = CStr(cupomSorteio.ValorCupom)

        ' Any type other than A_PARTIR_DE selects the multiples option. Both buttons are set
        ' explicitly so the pair stays consistent.
        If cupomSorteio.TipoCupom = TipoGeracaoCupomSorteio.A_PARTIR_DE Then
            rbAPartirDe.Checked = True
            rbMultiplosDe.Checked = False
        Else
            rbAPartirDe.Checked = False
            rbMultiplosDe.Checked = True
        End If

        txtPerguntaSorteio.Text = cupomSorteio.PerguntaSorteio
        txtMensagemFinal.Text = cupomSorteio.MensagemFinalCupom
        txtRespostaSugerida.Text = cupomSorteio.RespostaSorteio
    End Sub
    Private Sub LimparInformacoes()
        Dim cupom = New CupomSorteioViewModel

        ' Dates are set explicitly because a DateTimePicker rejects values below its MinDate, such
        ' as an unset Date.
        cupom.DataFinal = Date.Now
        cupom.DataInicio = Date.Now
        cupom.DataSorteio = Date.Now

        CarregarInformacoes(cupom)
    End Sub

    Private Sub ValidarVersaoBanco()
        ' Older schemas cannot hold these settings. Setting DialogResult to Cancel closes a
        ' modally shown form, but the Load handler still continues and reads the settings after
        ' this call.
        If MireriaConfig.VersaoBanco < 28 Then
            MessageBox.Show(Me, "Recurso não disponível, entre em contato com o suporte.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Function Serializar(cupom As CupomSorteioViewModel) As String
        Return JsonConvert.SerializeObject(cupom)
    End Function

    Private Function Deserializar(strConfig As String) As CupomSorteioViewModel
        ' A null or empty string, or JSON that fails to parse, yields Nothing; only the parse
        ' failure is logged.
        If Not String.IsNullOrEmpty(strConfig) Then
            Try
                Return JsonConvert.DeserializeObject(Of CupomSorteioViewModel)(strConfig)
            Catch ex As Exception
                LogException.Main(ex, "", True)
            End Try
        End If
        Return Nothing
    End Function

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Salvar()
    End Sub

    Private Sub txtValorCupom_KeyPress(sender As Object, e As KeyPressEventArgs)

    End Sub

    Private Sub txtNomeSorteio_TextChanged(sender As Object, e As EventArgs) Handles txtNomeSorteio.TextChanged
        SetInformacoesView()
    End Sub

    Private Sub dtInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtInicial.ValueChanged
        SetInformacoesView()
    End Sub

    Private Sub dtFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtFinal.ValueChanged
        SetInformacoesView()
    End Sub

    Private Sub dtSorteio_ValueChanged(sender As Object, e As EventArgs) Handles dtSorteio.ValueChanged
        SetInformacoesView()
    End Sub

    Private Sub txtPremioDescricao_TextChanged(sender As Object, e As EventArgs) Handles txtPremioDescricao.TextChanged
        SetInformacoesView()
    End Sub

    Private Sub txtValorCupom_TextChanged(sender As Object, e As EventArgs) Handles txtValorCupom.TextChanged
    End Sub

    Private Sub txtPerguntaSorteio_TextChanged(sender As Object, e As EventArgs) Handles txtPerguntaSorteio.TextChanged
        SetInformacoesView()
    End Sub

    Private Sub txtMensagemFinal_TextChanged(sender As Object, e As EventArgs) Handles txtMensagemFinal.TextChanged
        SetInformacoesView()
    End Sub

    ''' <summary>
    ''' The amount's TextChanged handler does nothing, so the preview picks up a new amount only
    ''' when focus leaves the box, after the text has been normalized.
    ''' </summary>
    Private Sub txtValorCupom_Leave(sender As Object, e As EventArgs) Handles txtValorCupom.Leave
        FormatarValorNumerico(txtValorCupom)
        SetInformacoesView()
    End Sub

    ''' <summary>
    ''' Fires whenever SetInformacoesView changes this button's label, so the amount box is
    ''' renormalized during those refreshes.
    ''' </summary>
    Private Sub rbAPartirDe_TextChanged(sender As Object, e As EventArgs) Handles rbAPartirDe.TextChanged
        FormatarValorNumerico(txtValorCupom)
    End Sub

    Private Sub frmCupomSorteioCadastro_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The version check runs before loading so its warning appears first. Focus goes to the
        ' name field once the controls are filled.
        ValidarVersaoBanco()
        CarregarInformacoes(GetCupomSorteioFromDataBase())
        txtNomeSorteio.Select()
    End Sub

    Private Sub rbAPartirDe_CheckedChanged(sender As Object, e As EventArgs) Handles rbAPartirDe.CheckedChanged
        SetInformacoesView()
    End Sub

    Private Sub rbMultiplosDe_CheckedChanged(sender As Object, e As EventArgs) Handles rbMultiplosDe.CheckedChanged
        SetInformacoesView()
    End Sub

    Private Sub cbHabilitarCupomSorteio_CheckedChanged(sender As Object, e As EventArgs) Handles cbHabilitarCupomSorteio.CheckedChanged
    End Sub

    Private Sub cbHabilitarCupomSorteio_Click(sender As Object, e As EventArgs) Handles cbHabilitarCupomSorteio.Click
        ' When the switch reads checked at click time and the user confirms, the form is reset to
        ' a fresh view model with today's dates. Unchecking it, or answering No, leaves the fields
        ' as they are.
        Dim toggle As JCS.ToggleSwitch = DirectCast(sender, JCS.ToggleSwitch)
        If toggle.Checked Then
            'ativado
            If MessageBox.Show(Me, "Os dados da promoção serão desfeitos, deseja continuar", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                LimparInformacoes()
            End If
        End If
    End Sub

    Private Sub txtRespostaSugerida_TextChanged(sender As Object, e As EventArgs) Handles txtRespostaSugerida.TextChanged
        SetInformacoesView()
    End Sub
End Class
