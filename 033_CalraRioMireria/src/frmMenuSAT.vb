' Runs SAT fiscal-equipment operations on demand from a menu form. Each button reads the SAT
' settings from MireriaConfig, wraps them in a SATReq, passes that to a new SATController and
' calls one operation: connection check, software update, block, unblock, end-to-end test or
' operational status. Software update, block and unblock first require a supervisor to confirm in
' frmSenhaSupervisor. After an operation, the SEFAZ events on the shared
' SATController.EventosSEFAZ are passed to GerenciadorAvisosUsuarioSAT, and the outcome appears in
' a message box or, for status, a separate form. The test and reprint paths print through an
' ImpressaoSAT built over the configured NFC-e printer, port and model.
Imports SAT.Api.Controller
Imports SAT.Api.Models
Imports CalraRio.Mireria.Utils
Imports Mireria.Configuracao

Public Class frmMenuSAT

    ''' <summary>
    ''' Closes the menu; the form keeps no SAT state of its own, since every handler below creates
    ''' and drops its own request and controller.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Dispose()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Wired to btnConsultaEquipamentoSAT; it only checks connectivity through
    ''' ConsultarConexaoComSAT, which yields a Boolean, while the other operations return a
    ''' SATResposta.
    ''' </summary>
    Private Sub btnConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsultaEquipamentoSAT.Click

        Try
            ' Every action builds its own SATReq and SATController from the current MireriaConfig
            ' values, so a settings change applies on the next click without reopening the menu.
            Dim config As New SATReq(MireriaConfig.SAT_Fabricante,
                        MireriaConfig.SAT_DiretorioSalvamentoArquivosInput,
                        MireriaConfig.SAT_DiretorioSalvamentoArquivosOutput,
                        MireriaConfig.SAT_CodigoAtivacao,
                        MireriaConfig.SAT_DiretorioSalvamentoArquivos,
                        Nothing)
            Dim controle As New SATController(config)

            If controle.ConsultarConexaoComSAT = True Then
                MessageBox.Show(Me, "Consulta ao equipamento SAT realizada com sucesso", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(Me, "Não foi possivel consultar o equipamento SAT", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' Runs after either message, so SEFAZ notices are shown even when the connection check
            ' fails; an exception from the check skips this call and only its message is shown.
            GerenciadorAvisosUsuarioSAT.ExibirAviso(SATController.EventosSEFAZ)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub frmMenuSAT_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Supervisor gate: the SAT is contacted only when frmSenhaSupervisor returns OK; any other
    ''' result, such as closing the dialog, exits before a request is built.
    ''' </summary>
    Private Sub btnSolicitarAtualizacaoSoftwareBasico_Click(sender As Object, e As EventArgs) Handles btnSolicitarAtualizacaoSoftwareBasico.Click
        Dim frm As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES, False, "Selecione", False)

        If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        Dim config As New SATReq(MireriaConfig.SAT_Fabricante,
                                      MireriaConfig.SAT_DiretorioSalvamentoArquivosInput,
                                      MireriaConfig.SAT_DiretorioSalvamentoArquivosOutput,
                                      MireriaConfig.SAT_CodigoAtivacao,
                                      MireriaConfig.SAT_DiretorioSalvamentoArquivos,
                                      Nothing)
        Dim controle As New SATController(config)


        Dim resposta As SATResposta = controle.AtualizarSoftwareSAT()

        ' On failure a fixed connection message replaces resposta.Mensagem, and the SEFAZ notices
        ' are not displayed.
        If resposta.Sucesso Then
            GerenciadorAvisosUsuarioSAT.ExibirAviso(SATController.EventosSEFAZ)
            MessageBox.Show(Me, resposta.Mensagem, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(Me, "Não foi possivel conectar ao CFe SAT", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' Uses the same supervisor gate and result handling as the software update, but calls
    ''' BloquearSAT.
    ''' </summary>
    Private Sub btnBloquearSAT_Click(sender As Object, e As EventArgs) Handles btnBloquearSAT.Click
        Dim frm As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES, False, "Selecione", False)
        If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        Dim config As New SATReq(MireriaConfig.SAT_Fabricante,
                                      MireriaConfig.SAT_DiretorioSalvamentoArquivosInput,
                                      MireriaConfig.SAT_DiretorioSalvamentoArquivosOutput,
                                      MireriaConfig.SAT_CodigoAtivacao,
                                      MireriaConfig.SAT_DiretorioSalvamentoArquivos,
                                      Nothing)
        Dim controle As New SATController(config)
        Dim resposta As SATResposta = controle.BloquearSAT()

        If resposta.Sucesso Then
            GerenciadorAvisosUsuarioSAT.ExibirAviso(SATController.EventosSEFAZ)
            MessageBox.Show(Me, resposta.Mensagem, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(Me, "Não foi possivel conectar ao CFe SAT", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the block handler, calling DesbloquearSAT instead.
    ''' </summary>
    Private Sub btnDesbloquearSAT_Click(sender As Object, e As EventArgs) Handles btnDesbloquearSAT.Click
        Dim frm As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES, False, "Selecione", False)
        If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        Dim config As New SATReq(MireriaConfig.SAT_Fabricante,
                                      MireriaConfig.SAT_DiretorioSalvamentoArquivosInput,
                                      MireriaConfig.SAT_DiretorioSalvamentoArquivosOutput,
                                      MireriaConfig.SAT_CodigoAtivacao,
                                      MireriaConfig.SAT_DiretorioSalvamentoArquivos,
                                      Nothing)
        Dim controle As New SATController(config)
        Dim resposta As SATResposta = controle.DesbloquearSAT()

        If resposta.Sucesso Then
            GerenciadorAvisosUsuarioSAT.ExibirAviso(SATController.EventosSEFAZ)
            MessageBox.Show(Me, resposta.Mensagem, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(Me, "Não foi possivel conectar ao CFe SAT", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub btnTesteFimaFim_Click(sender As Object, e As EventArgs) Handles btnTesteFimaFim.Click
        Try

            Dim config As New SATReq(MireriaConfig.SAT_Fabricante,
                                     MireriaConfig.SAT_DiretorioSalvamentoArquivosInput,
                                     MireriaConfig.SAT_DiretorioSalvamentoArquivosOutput,
                                     MireriaConfig.SAT_CodigoAtivacao,
                                     MireriaConfig.SAT_DiretorioSalvamentoArquivos,
                                     Nothing)
            Dim controle As New SATController(config)
            Dim satResposta As SATResposta

            ' Sends the application signature, CNPJ and state registration from configuration, on
            ' top of the settings already carried in the controller's SATReq.
            satResposta = controle.TesteFimAFim(
                                    MireriaConfig.SAT_AssinaturaAplicativo,
                                    MireriaConfig.SAT_CNPJ,
                                    MireriaConfig.SAT_InscricaoEstadual)

            If satResposta.Sucesso = True Then

                GerenciadorAvisosUsuarioSAT.ExibirAviso(SATController.EventosSEFAZ)

                Dim impressao As New Global.SAT.Impressao.ImpressaoSAT(New Global.Mireria.PrintManager.Impressora(
                                                            MireriaConfig.NFCe_Impressora,
                                                            MireriaConfig.PMPorta,
                                                            MireriaConfig.PMDLL_Modelo))
                ' On 58 mm paper the separator line is set to 36 characters; otherwise
                ' ImpressaoSAT keeps its own width.
                If MireriaConfig.NFCe_Imprimir_Bobina_58mm Then
                    impressao.QtdCaractereLinhaSeparadora = 36
                End If

                ' Copies the SAT type from SatUtils.GetTipoSat onto the response before the
                ' response is handed to ImprimirVenda.
                satResposta.TipoSat = SatUtils.GetTipoSat
                ' Prints the test sale with no logo and the other optional arguments Nothing; a
                ' printer exception jumps to the Catch, so the success message appears only after
                ' printing returns.
                impressao.ImprimirVenda(satResposta, Nothing, Nothing, Nothing)

                MessageBox.Show(Me, "Realizado com sucesso!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(Me, "Não foi possivel conectar ao CFe SAT", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnConsultaStatus_Click(sender As Object, e As EventArgs) Handles btnConsultaStatus.Click
        Try

            Dim config As New SATReq(MireriaConfig.SAT_Fabricante,
                                     MireriaConfig.SAT_DiretorioSalvamentoArquivosInput,
                                     MireriaConfig.SAT_DiretorioSalvamentoArquivosOutput,
                                     MireriaConfig.SAT_CodigoAtivacao,
                                     MireriaConfig.SAT_DiretorioSalvamentoArquivos,
                                     Nothing)
            Dim controle As New SATController(config)
            Dim resposta As SATResposta = controle.ConsultarStatusOperacional()

            ' There is no Sucesso check here: the SEFAZ notices are shown and the status form
            ' opens with whatever response came back.
            GerenciadorAvisosUsuarioSAT.ExibirAviso(SATController.EventosSEFAZ)

            Dim frm As New frmSATStatusOperacional(resposta)
            frm.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reprints a stored sale: frmCarregarVenda picks an order, SatUtils turns it into an XML
    ''' string, and ImpressaoSAT prints that with the configured logo. Nothing is printed if the
    ''' dialog is not confirmed with OK or no order was selected.
    ''' </summary>
    Private Sub btnReimprimirSAT_Click(sender As Object, e As EventArgs) Handles btnReimprimirSAT.Click
        Try
            Dim frm As New frmCarregarVenda(True)
            frm.IgnorarDescontoNoItem = False
            frm.ShowDialog()

            If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                If Not frm.PedidoSelecionado Is Nothing Then
                    Dim xml As String = SatUtils.ConverterDePedidoParaXmlAsString(frm.PedidoSelecionado)
                    Dim impressao As New Global.SAT.Impressao.ImpressaoSAT(New Global.Mireria.PrintManager.Impressora(
                                                                MireriaConfig.NFCe_Impressora,
                                                                MireriaConfig.PMPorta,
                                                                MireriaConfig.PMDLL_Modelo))
                    If MireriaConfig.NFCe_Imprimir_Bobina_58mm Then
                        impressao.QtdCaractereLinhaSeparadora = 36
                    End If

                    Dim Logo As Bitmap = Nothing
                    ' PMLogo holds the logo as Base64 text; text that is not valid Base64 raises a
                    ' FormatException, which the outer Catch shows, and no receipt is printed.
                    If Not String.IsNullOrEmpty(MireriaConfig.PMLogo) Then
                        Dim imagemLogo As Byte() = Convert.FromBase64String(MireriaConfig.PMLogo)
                        Using ms As New IO.MemoryStream(imagemLogo)
                            ' Image.FromStream needs its stream to stay open while the image is
                            ' used. A separate 270 by 60 Bitmap is drawn from it inside the Using
                            ' blocks, so the stream and the original image can both be released
                            ' while Logo stays usable.
                            Using imagemOriginal As Image = Image.FromStream(ms)
                                Logo = New Bitmap(imagemOriginal, New Size(270, 60))
                            End Using
                        End Using
                    End If
                    ' The Finally disposes the scaled logo even when printing throws; the
                    ' exception still reaches the outer Catch and is shown there.
                    Try
                        impressao.ImprimirVenda(xml, Nothing, Logo, Nothing)
                    Finally
                        If Logo IsNot Nothing Then Logo.Dispose()
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmMFESelecaoLoja modally; its dialog result is not read.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim frm As New frmMFESelecaoLoja
        frm.ShowDialog()
    End Sub

End Class
