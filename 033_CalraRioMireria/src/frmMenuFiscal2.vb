' Cashier menu form whose handlers send each till action to one of four places: the shared
' ECF.GetInstancia and PAFCore.GetInstancia objects, another dialog, the TEF API or the SAT API.
' At load, HabilitarBotoes first trims the button grid through RemoveRowFromTableByindex, which
' keeps a running count of removed rows in contReference so that later callers can keep using the
' designer's row numbers. Then Load enables, hides or relabels buttons from MireriaConfig and from
' the printer's fiscal status. End-of-day work runs through EmitirReducaoZ, which orders the
' pending prints, the reduction, the database capture and the file generation differently for each
' fiscal status. Slow jobs leave the UI thread: cadastre refreshes run on a thread held in
' frmPrincipal.atualizarCadastrosThread, and the partial cash report runs on a BackgroundWorker.
Option Compare Text

Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports Alrarel.CertificadoDigital
Imports Alrarel.Certificates
Imports CalraRio.Mireria.DB.VersionsUpdateManager
Imports CalraRio.Mireria.DB.Util
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Util.DespachoDiretoUtil
Imports CalraRio.Mireria.Utils
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports CalraRio.Mireria.Visao.CnpjAutorizados
Imports CalraRio.Mireria.Fiscal
Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.ApiFiscal

''' <summary>
''' Cashier function menu. At load it removes rows of TableLayoutPanelContent and enables or
''' relabels buttons according to MireriaConfig. Fiscal work goes through the shared
''' ECF.GetInstancia.
''' </summary>
Public Class frmMenuFiscal2

    ''' <summary>
    ''' Remote-connection driver. In this form it is used only for its TestarServidorOnline probe:
    ''' by the ECF cancellation, the cadastre refresh and the connection check.
    ''' </summary>
    Dim mDriver As New Driver(Of Vendedor)(StringConexaoFactory.GetDefaultStringConnectionRemoto)
    ''' <summary>
    ''' Number of rows already taken out of the layout panel. RemoveRowFromTableByindex subtracts it
    ''' from every requested index, so callers keep passing the designer's original row numbers.
    ''' Because it is one running count, those numbers must be requested in ascending order.
    ''' </summary>
    Private contReference As Integer = 0

#Region "Métodos Privados"

    ''' <summary>
    ''' Does something only when the bar module is on. It fetches the pending bar sales and then
    ''' prints the open tables. EmitirReducaoZ calls it either before or after the reduction,
    ''' depending on the fiscal status.
    ''' </summary>
    Private Sub ExecutarImpressoes(ByVal dataMovimento As Date)

        'Se for REST emite os relatórios com pedidos em aberto
        If MireriaConfig.Modulos_HabilitarBar Then
            PAFCore.GetInstancia.BarRestauranteGetVendasPendentes(False)
            PAFCore.GetInstancia.ImprimirMesasAbertas()
        End If

    End Sub

    ''' <summary>
    ''' Retries EmitirCancelarPreVenda until it succeeds or the operator answers No. After each
    ''' failure, the error is logged and shown, the printer's current coupon is cancelled, and
    ''' PAFCore's failing sale code is shown before the loop tries again.
    ''' </summary>
    Private Sub ImprimirPreVendasPedentes()

        ' Returns at once when pre-sales are off, so both reduction branches can call it without
        ' checking the setting.
        If Not MireriaConfig.Modulos_UsarPreVenda Then Exit Sub

        ' The loop ends only through Exit Do after a success or Exit Sub after a No. An exception
        ' thrown by CancelarCupom inside the Catch is not caught here and goes up to the caller.
        Do While True

            Try
                PAFCore.GetInstancia.EmitirCancelarPreVenda()
                Exit Do
            Catch ex As Exception
                LogException.Main(ex, "", True)

                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

                Dim result As DialogResult = MessageBox.Show("Deseja tentar imprimir novamente?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                If result = Windows.Forms.DialogResult.No Then Exit Sub

                ' The open coupon is cancelled before the next attempt, and only then is the
                ' operator told which sale, through CodigoVendaErro, triggered the error.
                ECF.GetInstancia.CancelarCupom(False)
                MessageBox.Show($"Venda que originou o erro: {PAFCore.GetInstancia.CodigoVendaErro}", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            End Try

        Loop

    End Sub

    ''' <summary>
    ''' Closes the fiscal day. With PAF-ECF off it only checks the status and issues the reduction.
    ''' With PAF-ECF on, the fiscal status and the pre-sale setting decide where the pending-order
    ''' prints go relative to the reduction, and in every branch the R-record capture and the
    ''' PAF-ECF registry file follow the reduction.
    ''' </summary>
    Private Sub EmitirReducaoZ()

        ' Nothing runs unless the operator confirms. Cancel is the default button, so pressing
        ' Enter does not close the fiscal day.
        If MessageBox.Show("A emissão da Redução Z fará com que a emissão de cupons fiscais seja permitida apenas no próximo dia operacional." & vbCr & "Confirmar?", "Aviso", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.OK Then

            ' The outer Try exists only to reset the cursor. The inner Try turns any error from
            ' cache sending, the printer or file generation into a message box, and does not log
            ' it.
            Try
                Try
                    ' Verificação para caso as vendas estejam no cache 

                    Dim core As New Redundancia.Core()
                    ' Runs before any printer command. If it throws, the Catch below shows the
                    ' message and no reduction is attempted.
                    core.ChecarEnviarCache()

                    ' File name shown to the operator. It is the ECF code, then the last 14
                    ' characters of the manufacture number (the whole string if it is shorter),
                    ' then today's date as ddMMyyyy. It uses Date.Now, not the reduction's
                    ' DataMovimento, and it is only displayed: the generator below receives an
                    ' empty first argument.
                    Dim nome_arquivo = MireriaConfig.PAF_ECF_Codigo & Strings.Right(MireriaConfig.PAF_ECF_NumeroFabricacao, 14) & Date.Now.ToString("ddMMyyyy")

                    Cursor = Cursors.WaitCursor
                    ' Without PAF-ECF the return value of VerificarStatusFiscal is ignored and the
                    ' reduction is issued directly. None of the database capture, file, fiscal
                    ' memory or report steps below take place.
                    If Not MireriaConfig.HabilitarPAFECF Then

                        ECF.GetInstancia.VerificarStatusFiscal()
                        ECF.GetInstancia.EmitirReducaoZ()
                        MessageBox.Show("Concluído.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    Else

                        ' The status picks the branch. With pre-sales on,
                        ' ReducaoZPendenteLimiteFiscal issues the reduction first and prints the
                        ' pending items afterwards, ReducaoZPendenteEmVendas prints the pending
                        ' items first, and any other status stops with a message. With pre-sales
                        ' off, the reduction is always issued.
                        Dim statusFiscal As SituacaoFiscal = ECF.GetInstancia.VerificarStatusFiscal()
                        If MireriaConfig.Modulos_UsarPreVenda Then
                            If statusFiscal = SituacaoFiscal.ReducaoZPendenteLimiteFiscal Then

                                ECF.GetInstancia.EmitirReducaoZ()
                                Try
                                    ' A failure while capturing the R records is logged and shown,
                                    ' but it does not stop the file generation that follows.
                                    PAFCore.GetInstancia.CapturarDadosRegistrosR() 'Preenche o banco de dados com as reduções Z, caso já não esteja preenchido
                                    MessageBox.Show("Concluído." & vbCrLf & "Informações salvas no Banco de Dados.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Catch ex As Exception
                                    LogException.Main(ex, "", True)
                                    MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                End Try

                                ' The reduction just issued supplies both the start date and the
                                ' end date, so the registry file is generated for that single
                                ' movement date.
                                PAFCore.GetInstancia.GerarArquivoRegistroPAFECF("", ECF.GetInstancia.DadosReducaoZ.DataMovimento, ECF.GetInstancia.DadosReducaoZ.DataMovimento)

                                MessageBox.Show("Concluído." & vbCrLf & "Arquivo gerado na pasta: " & MireriaConfig.PAF_PastaDemaisArquivos & "\" & nome_arquivo, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                ' In this branch the automatic fiscal memory is followed by an X
                                ' reading and then by the pending pre-sale and open-order prints.
                                ECF.GetInstancia.EmitirMemoriaFiscalAutomatica()

                                'emite leitura X
                                ECF.GetInstancia.EmitirLeituraX()

                                'Se for REST emite os relatórios com pedidos em aberto
                                ImprimirPreVendasPedentes()
                                ' The prints here come after the reduction, so their date argument
                                ' is taken from DadosReducaoZ, which the reduction has just
                                ' filled.
                                ExecutarImpressoes(ECF.GetInstancia.DadosReducaoZ.DataMovimento)

                            ElseIf statusFiscal = SituacaoFiscal.ReducaoZPendenteEmVendas Then

                                'Se for REST emite os relatórios com pedidos em aberto
                                ImprimirPreVendasPedentes()
                                ' Here the pending pre-sales and open orders are printed while the
                                ' day is still open, using the printer's current DataMovimento.
                                ' Only after that is the reduction issued.
                                ExecutarImpressoes(ECF.GetInstancia.DataMovimento)

                                ECF.GetInstancia.EmitirReducaoZ()
                                Try
                                    PAFCore.GetInstancia.CapturarDadosRegistrosR() 'Preenche o banco de dados com as reduções Z, caso já não esteja preenchido
                                    MessageBox.Show("Concluído." & vbCrLf & "Informações salvas no Banco de Dados.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Catch ex As Exception
                                    LogException.Main(ex, "", True)
                                    MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                End Try

                                PAFCore.GetInstancia.GerarArquivoRegistroPAFECF("", ECF.GetInstancia.DadosReducaoZ.DataMovimento, ECF.GetInstancia.DadosReducaoZ.DataMovimento)

                                MessageBox.Show("Concluído." & vbCrLf & "Arquivo gerado na pasta: " & MireriaConfig.PAF_PastaDemaisArquivos & "\" & nome_arquivo, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                ECF.GetInstancia.EmitirMemoriaFiscalAutomatica()
                                MessageBox.Show("Concluído." & vbCrLf & "Arquivo gerado na pasta: " & MireriaConfig.PAF_PastaDemaisArquivos & "\" & nome_arquivo, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

                            Else
                                ' Any other status, for example ReducaoZEmitida, issues nothing
                                ' and only informs the operator.
                                MessageBox.Show("Redução Z já foi emitida.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            ' Without pre-sales the reduction is issued whatever the status. The
                            ' status only moves the open-order prints before the reduction (sales
                            ' pending) or after it (every other status).
                            Dim dataMovimento As String = ECF.GetInstancia.DadosReducaoZ.DataMovimento
                            ' True means the prints already ran before the reduction, so the
                            ' second ExecutarImpressoes call is skipped. Each branch therefore
                            ' prints exactly once.
                            Dim flagReducaoFeita As Boolean = False

                            If statusFiscal = SituacaoFiscal.ReducaoZPendenteEmVendas Then
                                'executa as impressões
                                ExecutarImpressoes(dataMovimento)
                                flagReducaoFeita = True
                            End If

                            ' Issued even when the status says the reduction was already emitted;
                            ' the printer call decides what happens then.
                            ECF.GetInstancia.EmitirReducaoZ()

                            If Not flagReducaoFeita Then
                                'executa as impressões
                                ExecutarImpressoes(dataMovimento)
                            End If

                            Try
                                PAFCore.GetInstancia.CapturarDadosRegistrosR() 'Preenche o banco de dados com as reduções Z, caso já não esteja preenchido
                            Catch ex As Exception
                                LogException.Main(ex, "", True)
                                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            End Try

                            PAFCore.GetInstancia.GerarArquivoRegistroPAFECF("", ECF.GetInstancia.DadosReducaoZ.DataMovimento, ECF.GetInstancia.DadosReducaoZ.DataMovimento)

                            MessageBox.Show("Concluído." & vbCrLf & "Arquivo gerado na pasta: " & MireriaConfig.PAF_PastaDemaisArquivos & "\" & nome_arquivo, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' In this branch the fiscal memory is emitted after the success
                            ' message, and no X reading follows.
                            ECF.GetInstancia.EmitirMemoriaFiscalAutomatica()
                        End If
                    End If

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End Try
            Finally
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Collects the "DAVOS" report data for one day (start date and end date are the same) into
    ''' listaVendas and prints it as a management report. Errors are logged and shown.
    ''' </summary>
    Private Sub EmitirDAV(ByVal data As Date)
        Try
            Dim listaVendas As New ArrayList
            ' listaVendas is filled by the call through the ArrayList reference passed in.
            PAFCore.GetInstancia.DAVGetDadosRelatorio(data, data, "DAVOS", listaVendas)

            If listaVendas.Count = 1 Then Exit Sub
            ECF.GetInstancia.EmitirDAVGerencial(listaVendas)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub AbrirTroca()

        Dim Troca As New frmTroca
        Troca.ShowDialog()

    End Sub

    ''' <summary>
    ''' Body of the thread started by AtualizarCadastros. It refreshes every cached cadastre and
    ''' shows the completion box from that worker thread. Any failure shows a fixed message, and the
    ''' exception itself is neither shown nor logged.
    ''' </summary>
    Private Sub AdicionarNovosCadastros()
        Try
            CacheUtil.AtualizarTodos(False)
            If MessageBox.Show("Atualização dos cadastros concluída.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                Return
            End If
        Catch ex As Exception
            MessageBox.Show("Não foi possivel atualizar os cadastros.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Fills frmCarregarVenda with the last issued NFC-e. On the online server type the series and
    ''' number come from the logged company, otherwise from the local NFC-e settings. If the
    ''' operator confirms a sale, its DANFE is reprinted and an audit entry is written in Usuario's
    ''' name.
    ''' </summary>
    Private Sub ReimprimirNota(ByVal Usuario As String)
        Dim serie, nota As String

        If MireriaConfig.ServidorTipo = Global.Mireria.Configuracao.Enuns.TipoServidor.Alrarel_ONLINE Then
            serie = Sessao.EmpresaLogada.BriveVo_nfce_serie
            ' The next number minus one gives the last issued number, stored as text. For example,
            ' a next number of 51 proposes "50".
            nota = Sessao.EmpresaLogada.BriveVo_nfce_proximo_numero - 1 'Reimprimir a última nota.

        Else
            ' Local numbering uses NFCe_Numero minus one, except that 0 yields 1. For example, 120
            ' proposes 119 and 0 proposes 1.
            nota = IIf(MireriaConfig.NFCe_Numero = 0, 1, MireriaConfig.NFCe_Numero - 1)
            serie = MireriaConfig.NFCe_Serie

        End If

        Dim _CarregarVenda As New frmCarregarVenda(False, serie, nota)
        _CarregarVenda.ShowDialog()

        If _CarregarVenda.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim PedidoReimpresso As Pedido = _CarregarVenda.PedidoSelecionado

            ApiFiscalNFeManager.Emissao.Core.ReImprimirDanfePedido(PedidoReimpresso, Sessao.EmpresaLogada)

            ' The audit text uses the number and series of the order actually chosen, which can
            ' differ from the proposed ones if the operator picked another sale.
            Util.Auditoria.Lancar("Reimprimiu a NFC-e número " & PedidoReimpresso.NFCe_NRO & " série " & PedidoReimpresso.NFCe_Serie, Usuario)

        End If
    End Sub

    ''' <summary>
    ''' Picks the cancellation path by configuration precedence. NFC-e beats SAT. SAT is split by
    ''' manufacturer name: MFE_GERAL goes to the MF-e routine, anything else to the SAT routine.
    ''' With neither enabled, the ECF routine runs.
    ''' </summary>
    Private Sub RotinaCancelamento()

        If MireriaConfig.NFCe_Ativado Then
            RotinaCancelamentoNFCe()

        ElseIf MireriaConfig.SAT_Ativado Then
            ' Compares the enum member's name as a string. Option Compare Text makes the match
            ' case-insensitive, but renaming the MFE_GERAL member would send MF-e devices to the
            ' SAT routine.
            If System.Enum.GetName(GetType(SAT.Api.Controller.Enum_SAT_Fabricantes), MireriaConfig.SAT_Fabricante) = "MFE_GERAL" Then
                RotinaCancelamentoMFe()
            Else
                RotinaCancelamentoSAT()
            End If

        Else
            RotinaCancelamentoECF()

        End If
    End Sub

    ''' <summary>
    ''' Cancels the NFC-e whose number ECF.GetInstancia.NumeroCupom reports. The order of checks is:
    ''' certificate presence, certificate expiry, operator confirmation, optional supervisor
    ''' password, and linked receivables. Only after all of them does the printer-layer cancellation
    ''' run.
    ''' </summary>
    Private Sub RotinaCancelamentoNFCe()

        If MireriaConfig.NFCe_X509Certificado Is Nothing Then
            MessageBox.Show("Não foi possível acessar o certificado, favor verificar se o certificado está selecionado nas configurações!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        ElseIf MireriaConfig.NFCe_X509CertificadoValidade.Subtract(Date.Now).Days < 0 Then
            MessageBox.Show("O certificado selecionado está fora de validade!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        Else

            Dim msgPergunta As String = String.Format("Deseja cancelar a NFC-e nº {0}, série {1}?", ECF.GetInstancia.NumeroCupom, MireriaConfig.NFCe_Serie)

            If MessageBox.Show(msgPergunta, "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                If MireriaConfig.Vendas_SolicitarSenhaCancelarVenda Then

                    Dim frmSenha As frmSenhaSupervisor

                    ' With the billed-sale permission setting, the supervisor form opens in
                    ' ALTERAR_FATURADO mode. Otherwise it uses the default constructor.
                    If MireriaConfig.Vendas_PermissaoVendaFaturada Then
                        frmSenha = New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.ALTERAR_FATURADO, False, Nothing, True)
                    Else
                        frmSenha = New frmSenhaSupervisor()
                    End If
                    If frmSenha.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    End If

                    ' The login goes into the shared static ECF.NomeUsuarioCancelamento. When no
                    ' password is requested this line is skipped, and the value left by an earlier
                    ' action stays.
                    CalraRio.Mireria.Fiscal.ECF.NomeUsuarioCancelamento = frmSenha.cbLogin.Text
                End If

                ' Stops when receivables are tied to this coupon number. The operator has to
                ' remove them first, and the NFC-e stays valid.
                If NFCeUtils.RotinaCancelamentoNFCeVerificarContasReceber(ECF.GetInstancia.NumeroCupom) Then
                    MessageBox.Show(Me, String.Format("Não é possivel cancelar a NFCe: {0} pois existem contas a receber vinculados a essa nota fiscal, favor excluir no MIRERIA e tentar novamente!", ECF.GetInstancia.NumeroCupom), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If

                Try
                    ' A failure is shown with the NFC-e number and is not logged. Success shows
                    ' nothing here.
                    ECF.GetInstancia.CancelarCupom(False)
                Catch ex As Exception
                    MessageBox.Show(Me, String.Format("Não foi possivel cancelar a NFCe: {0}. Erro: {1}", ECF.GetInstancia.NumeroCupom, ex.Message), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try

            End If
        End If

    End Sub

    ''' <summary>
    ''' Cancels the last ECF coupon on the printer, then marks the matching order as cancelled in
    ''' the database, together with any order linked to it as an exchange. With PAF-ECF on and the
    ''' server reachable, the PAF records are cancelled as well.
    ''' </summary>
    Private Sub RotinaCancelamentoECF()

        If MessageBox.Show("Confirmar cancelamento da última venda?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            If MireriaConfig.Vendas_SolicitarSenhaCancelarVenda Then
                Dim fSenha As New frmSenhaSupervisor
                If fSenha.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If

                CalraRio.Mireria.Fiscal.ECF.NomeUsuarioCancelamento = fSenha.cbLogin.Text
            End If

            Try
                Cursor = Cursors.WaitCursor

                ' Read before CancelarCupom. The configured cancellation factor is then
                ' subtracted, giving the number under which the order was stored.
                Dim numeroCupom As Integer = ECF.GetInstancia.NumeroCupom

                ECF.GetInstancia.CancelarCupom(False)

                'Subtrair o fator de cancelamento da Daruma, para retornar o número original emitido!
                numeroCupom = numeroCupom - MireriaConfig.PAF_ECF_FatorCancelamentoDaruma

                Dim IsOnline As Boolean

                Dim mControlePedido As ControlePedido
                ' A live probe chooses the database: the remote one if it answers, otherwise the
                ' local one. IsOnline later restricts the PAF record cancellation to the remote
                ' case.
                If mDriver.TestarServidorOnline Then
                    IsOnline = True
                    mControlePedido = New ControlePedido(StringConexaoFactory.GetDefaultStringConnectionRemoto)
                Else
                    mControlePedido = New ControlePedido(StringConexaoFactory.GetDefaultStringConnectionLocal)
                    IsOnline = False
                End If
                Dim pedido As Pedido = Nothing
                ' Matches the printer's manufacture number as SerieECF and the coupon number
                ' padded to six digits, for example 123 becomes '000123', against
                ' numerocupomfiscal.
                Dim where As String = String.Format("{0} = '{1}' AND {2} = '{3}'", "SerieECF", MireriaConfig.PAF_ECF_NumeroFabricacao, "numerocupomfiscal", numeroCupom.ToString("000000"))
                Dim lista As List(Of Pedido) = mControlePedido.BuscarByWhereComDependencias(where, False)

                Dim troca As Boolean = False

                ' Only the first match is updated. The printer coupon is already cancelled at this
                ' point, so when nothing matches, the operator only sees the 'Pedido não
                ' localizado' message through the Catch.
                If lista IsNot Nothing AndAlso lista.Count >= 1 Then
                    pedido = lista(0)
                    troca = pedido.ChaveTroca IsNot Nothing

                    ' Writes an entry through the exception logger to record the cancellation.
                    LogException.Main(New Exception("Cancelamento de cupom efetuado"), "", True)
                    pedido.cancelado = True
                    ' NumeroCooCancelado takes the printer's current COO, read after the cancel,
                    ' not the adjusted numeroCupom.
                    pedido.NumeroCooCancelado = ECF.GetInstancia.NumeroCupomFiscal
                    mControlePedido.Atualizar(pedido)

                    ' An exchange counterpart is the order whose chavetroca holds this order's
                    ' Chave, and it is cancelled as well. Indexing with (0) needs the lookup to
                    ' return at least one row.
                    If troca Then
                        Dim pedidoTroca As Pedido = mControlePedido.BuscarByField("chavetroca", pedido.Chave)(0)
                        pedidoTroca.cancelado = True
                        mControlePedido.Atualizar(pedidoTroca)
                    End If

                    ' The PAF record cancellation runs only with PAF-ECF on and only when the
                    ' remote server was reachable. A local-only cancellation leaves those records
                    ' unchanged.
                    If MireriaConfig.HabilitarPAFECF Then
                        If IsOnline Then
                            PAFCore.GetInstancia.RegistroCancelarRegistros(pedido.NumeroCupomFiscal, pedido.SerieECF)
                        End If
                    End If
                Else
                    Throw New Exception("Pedido não localizado")
                End If

                MessageBox.Show("Concluído.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Finally
                Cursor = Cursors.Default
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Uses the same confirmation and optional supervisor steps as the ECF path and then calls
    ''' CancelarCupom. Nothing in the database is updated here. A failure is logged, shown, and ends
    ''' the method.
    ''' </summary>
    Private Sub RotinaCancelamentoSAT()

        Dim msgPergunta As String = String.Format("Deseja cancelar o SAT nº {0}?", ECF.GetInstancia.NumeroCupom)

        If MessageBox.Show(msgPergunta, "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            If MireriaConfig.Vendas_SolicitarSenhaCancelarVenda Then
                Dim fSenha As New frmSenhaSupervisor
                If fSenha.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                CalraRio.Mireria.Fiscal.ECF.NomeUsuarioCancelamento = fSenha.cbLogin.Text
            End If

            Try
                ECF.GetInstancia.CancelarCupom(False)
            Catch ex As Exception
                LogException.Main(ex, "", True)
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End Try

        End If

        Dim numeroCupom As String = ECF.GetInstancia.NumeroCupom

    End Sub

    ''' <summary>
    ''' Unlike the other routines, the operator picks the sale in frmCarregarVenda. The cancellation
    ''' goes straight to the SAT API with the sale's access key. Only on success is the order marked
    ''' cancelled on the server and a cancellation receipt printed.
    ''' </summary>
    Private Sub RotinaCancelamentoMFe()

        Try

            If MireriaConfig.Vendas_SolicitarSenhaCancelarVenda Then

                Dim frmSenha As frmSenhaSupervisor

                If MireriaConfig.Vendas_PermissaoVendaFaturada Then
                    frmSenha = New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.ALTERAR_FATURADO, False, Nothing, True)
                Else
                    frmSenha = New frmSenhaSupervisor()
                End If

                If frmSenha.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If

                CalraRio.Mireria.Fiscal.ECF.NomeUsuarioCancelamento = frmSenha.cbLogin.Text
            End If

            Dim fSelecaoVenda As New frmCarregarVenda(True)
            fSelecaoVenda.IgnorarDescontoNoItem = False
            fSelecaoVenda.ShowDialog()

            If fSelecaoVenda.DialogResult = Windows.Forms.DialogResult.OK Then
                If fSelecaoVenda.PedidoSelecionado IsNot Nothing Then

                    ' The request is built entirely from the SAT settings, and its last argument
                    ' is Nothing.
                    Dim req As New SAT.Api.Models.SATReq(MireriaConfig.SAT_Fabricante, MireriaConfig.SAT_DiretorioSalvamentoArquivosInput, MireriaConfig.SAT_DiretorioSalvamentoArquivosOutput, MireriaConfig.SAT_CodigoAtivacao, MireriaConfig.SAT_DiretorioSalvamentoArquivos, Nothing)
                    Dim satController As New SAT.Api.Controller.SATController(req)

                    Dim parametros As New SAT.Api.Models.SATReqCancVenda
                    parametros.AssinaturaAC = MireriaConfig.SAT_AssinaturaAplicativo
                    parametros.Chave_CFe = fSelecaoVenda.PedidoSelecionado.NFCe_Chave
                    parametros.NumeroDoCaixa = MireriaConfig.SAT_NumeroCaixa

                    ' Sucesso in the response decides everything that follows. The device's
                    ' Mensagem is shown to the operator in both outcomes.
                    Dim ret As SAT.Api.Models.SATResposta = satController.RealizarCancelamento(parametros)

                    If ret.Sucesso Then
                        ' The cancellation time is stored as DateTime.Now.ToString, so its format
                        ' follows the machine's culture. The user is whatever
                        ' NomeUsuarioCancelamento holds, which may come from an earlier action
                        ' when no password was requested.
                        fSelecaoVenda.PedidoSelecionado.cancelado = True
                        fSelecaoVenda.PedidoSelecionado.CancelamentoDataHora = DateTime.Now.ToString
                        fSelecaoVenda.PedidoSelecionado.CancelamentoUsuario = ECF.NomeUsuarioCancelamento
                        ControleFactory(Of Pedido).GetServer.Atualizar(fSelecaoVenda.PedidoSelecionado)

                        MessageBox.Show(Me, ret.Mensagem, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Dim impressao As New SAT.Impressao.ImpressaoSAT(New Global.Mireria.PrintManager.Impressora(MireriaConfig.NFCe_Impressora, MireriaConfig.PMPorta, MireriaConfig.PMDLL_Modelo))

                        If MireriaConfig.NFCe_Imprimir_Bobina_58mm Then
                            ' On a 58 mm roll the separator lines shrink to 36 characters.
                            ' Otherwise the printer class keeps its own default.
                            impressao.QtdCaractereLinhaSeparadora = 36
                        End If

                        ' The response gets its device type from SatUtils before it is handed to
                        ' the receipt printer.
                        ret.TipoSat = SatUtils.GetTipoSat
                        impressao.ImprimirCancelamento(ret, Nothing)
                    Else
                        MessageBox.Show(Me, ret.Mensagem, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "Métodos Públicos"


    ''' <summary>
    ''' Removes one row of a TableLayoutPanel given by its original designer index. It removes that
    ''' row's controls and row style, moves the rows below up by one, lowers RowCount, and shrinks
    ''' the form by the removed row's height. Requests past the current row count are ignored.
    ''' </summary>
    Public Sub RemoveRowFromTableByindex(ByVal panel As TableLayoutPanel, ByVal row_index_to_remove As Integer)

        Dim sum As Integer = 0


        ' Maps the original index to the current one. Example with NFC-e on and TEF off: original
        ' 0 is physical 0. Original 1 then becomes 1-1 = 0. If bar closing is off, original 2
        ' becomes 2-2 = 0. contReference ends at 3.
        row_index_to_remove = row_index_to_remove - contReference

        ' Ignores an index that is already out of range. For example, original row 5 once the
        ' panel has shrunk to 4 rows does nothing and does not change contReference.
        If row_index_to_remove >= panel.RowCount Then
            Return
        End If
        ' Only the control in column 0 gives the height used to shrink the form, so that cell must
        ' be filled.
        sum = sum + panel.GetControlFromPosition(0, row_index_to_remove).Height

        For i As Integer = 0 To panel.ColumnCount - 1
            Dim control_to_remove As Control = panel.GetControlFromPosition(i, row_index_to_remove)
            panel.Controls.Remove(control_to_remove)
            panel.RowStyles.RemoveAt(row_index_to_remove)
        Next

        ' Each control below the removed row moves up one row (r to r-1), closing the gap before
        ' RowCount shrinks. Empty cells are skipped.
        For r As Integer = row_index_to_remove + 1 To panel.RowCount - 1
            For i As Integer = 0 To panel.ColumnCount - 1
                Dim control_to_move As Control = panel.GetControlFromPosition(i, r)
                If control_to_move IsNot Nothing Then
                    panel.SetRow(control_to_move, r - 1)
                End If
            Next
        Next
        ' Lowers RowCount, raises the shared removal count, and shrinks the form height, all
        ' together, so the next call maps indexes against the new layout.
        panel.RowCount -= 1
        contReference += 1
        Me.Height -= sum

    End Sub


    ''' <summary>
    ''' Allows one cadastre refresh at a time: a live thread in
    ''' frmPrincipal.atualizarCadastrosThread blocks a new start. After confirmation and a
    ''' successful server probe, AdicionarNovosCadastros runs on a new thread that is stored back in
    ''' that field.
    ''' </summary>
    Private Sub AtualizarCadastros()
        If frmPrincipal.atualizarCadastrosThread IsNot Nothing Then
            If frmPrincipal.atualizarCadastrosThread.IsAlive Then
                MessageBox.Show("Existe uma atualização de cadastro sendo realizada no momento, aguarde até que a mesma seja finalizada.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If

        If MessageBox.Show("Atualizar cadastros?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            If Not mDriver.TestarServidorOnline Then
                MessageBox.Show("Não foi possível conectar ao banco de dados, favor verificar a conexão com o servidor!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The thread goes into frmPrincipal's field, so this menu and the integration refresh
            ' below share the same busy check.
            frmPrincipal.atualizarCadastrosThread = New Threading.Thread(AddressOf AdicionarNovosCadastros)
            frmPrincipal.atualizarCadastrosThread.Start()

        End If
    End Sub

    ''' <summary>
    ''' Refuses to start while the integration worker is sending orders. A False from
    ''' AtualizarTodosTask is treated as a refresh already in progress. Otherwise the worker's
    ''' AtualizarTodos runs on a new thread kept in frmPrincipal's shared field.
    ''' </summary>
    Private Sub BriveVoAtualizarCadastros()

        If IntegracaoBriveVoWorker.GetInstancia.EnviarPedidosIsBusy Then
            MessageBox.Show("Existe um envio de pedidos sendo realizado no momento, aguarde até que a mesmo seja finalizado.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If Not IntegracaoBriveVoWorker.GetInstancia.AtualizarTodosTask Then
            MessageBox.Show("Existe uma atualização de cadastro sendo realizada no momento, aguarde até que a mesma seja finalizada.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'chamar metodo de atualizar cadastros
        frmPrincipal.atualizarCadastrosThread = New Threading.Thread(AddressOf IntegracaoBriveVoWorker.GetInstancia.AtualizarTodos)
        frmPrincipal.atualizarCadastrosThread.Start()

    End Sub

    Private Sub BriveVoAtualizacaoFinalizada()
        If MessageBox.Show("Atualização dos cadastros concluída.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then

        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the supervisor password form closes with OK. Any other close returns
    ''' False, and sangria or suprimento then do nothing.
    ''' </summary>
    Private Function SolicitarSenhaSupervisor() As Boolean
        Dim frmSenha As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES)

        If frmSenha.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Prints a TEF receipt as one management report, in this order: customer copy lines, a blank
    ''' gap, a paper cut if supported, the store copy lines if there are any, then the report is
    ''' closed. It is passed to frmProcessamento as an Action(Of Object), so mTransacao arrives as
    ''' Object and is converted to TransacaoTD.
    ''' </summary>
    Private Sub ProcessarImpressao(mTransacao As Global.Mireria.DataManager.ModeloTEF.TransacaoTD)

        ECF.GetInstancia.AbrirGerencial()
        ' With NFC-e or SAT the lines are sent unchanged. With an ECF every line gets CR LF
        ' appended.
        Dim quebra As String = IIf(MireriaConfig.NFCe_Ativado Or MireriaConfig.SAT_Ativado, String.Empty, vbCr & vbLf)

        For Each Via As String In mTransacao.ViaCliente

            ' Each line is trimmed of surrounding spaces, and embedded NUL characters are removed
            ' before printing.
            Dim strcli As String = Trim(Via).Replace(Chr(0), String.Empty)
            ECF.GetInstancia.ImprimirLinhaRelatorio(strcli & quebra, True, Fiscal.Tipos.TipoRelatorio.Gerencial, Fiscal.Tipos.FonteECF.TipoFonte.Padrao)

        Next

        ' Two CR LF pairs separate the customer copy from the cut and from the store copy.
        Dim quebras = vbCr & vbLf & vbCr & vbLf

        ECF.GetInstancia.ImprimirLinhaRelatorio(quebras, True, Fiscal.Tipos.TipoRelatorio.Gerencial, Fiscal.Tipos.FonteECF.TipoFonte.Padrao)
        ' The cut between the two copies happens only when the printer reports that it supports
        ' it. Otherwise both copies run on.
        If ECF.GetInstancia.SuportaCortePapel Then
            ECF.GetInstancia.AcionarGilhotina()
        End If

        If mTransacao.ViaEstabelecimento.Count > 0 Then

            For Each Via As String In mTransacao.ViaEstabelecimento

                Dim strcli As String = Trim(Via).Replace(Chr(0), String.Empty)
                ECF.GetInstancia.ImprimirLinhaRelatorio(strcli & quebra, True, Fiscal.Tipos.TipoRelatorio.Gerencial, Fiscal.Tipos.FonteECF.TipoFonte.Padrao)

            Next
        End If

        ' Closing the gerencial report is the last printer step and runs only if every line before
        ' it printed.
        ECF.GetInstancia.FecharRelatorio(Fiscal.Tipos.TipoRelatorio.Gerencial)

    End Sub

#End Region

#Region "Eventos Forms"

#Region "Botões"

    Private Sub btnAcessoRemoto_Click(sender As Object, e As EventArgs) Handles btnAcessoRemoto.Click

        Try

            AcessoRemoto.AcessoRemoto.AbrirRemoto()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs)
        Me.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sends cached sales first and then prints the X reading. The wait cursor is set only after
    ''' the cache step, and the outer Finally always resets it.
    ''' </summary>
    Private Sub btnLeituraX_Click(sender As Object, e As EventArgs) Handles btnLeituraX.Click
        Try
            Try

                Dim core As New Redundancia.Core()
                ' A failure while sending the cache is logged and shown, and no X reading is
                ' printed.
                core.ChecarEnviarCache()
                Cursor = Cursors.WaitCursor

                ECF.GetInstancia.EmitirLeituraX()
                MessageBox.Show("Concluído.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As Exception
                LogException.Main(ex, "", True)
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnReducaoZ_Click(sender As Object, e As EventArgs) Handles btnReducaoZ.Click
        EmitirReducaoZ()
    End Sub


    ''' <summary>
    ''' When the supervisor setting is on, a supervisor OK is needed before the form opens. The
    ''' suprimento handler below follows the same flow.
    ''' </summary>
    Private Sub btnSangria_Click(sender As Object, e As EventArgs) Handles btnSangria.Click

        If MireriaConfig.Modulos_SolicitarSupervisorSangriaSuprimento Then

            If Not SolicitarSenhaSupervisor() Then Exit Sub

        End If

        Dim frm As New frmSangria_Suprimento
        ' The Tag tells frmSangria_Suprimento which movement to record: "SANGRIA" here,
        ' "SUPRIMENTO" in the handler below.
        frm.Tag = "SANGRIA"
        frm.ShowDialog()

    End Sub

    Private Sub btnSuprimento_Click(sender As Object, e As EventArgs) Handles btnSuprimento.Click

        If MireriaConfig.Modulos_SolicitarSupervisorSangriaSuprimento Then

            If Not SolicitarSenhaSupervisor() Then Exit Sub

        End If

        Dim frm As New frmSangria_Suprimento
        frm.Tag = "SUPRIMENTO"
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens frmMemoriaFiscal locked to one report type. The report handlers below follow the same
    ''' pattern, each fixing cbTipo and, where needed, trimming the interval choices and the visible
    ''' fields.
    ''' </summary>
    Private Sub btnMemoriaFiscal_Click(sender As Object, e As EventArgs)
        Dim frm As New frmMemoriaFiscal
        frm.cbTipo.Text = "COMPLETA"
        frm.cbTipo.Enabled = False
        frm.ShowDialog()
    End Sub

    Private Sub btnCancelarCupom_Click(sender As Object, e As EventArgs) Handles btnCancelarCupom.Click
        RotinaCancelamento()
    End Sub

    ''' <summary>
    ''' True only for the two MFD_A02 printer models, serial or USB. Any other TEF printer model
    ''' returns False.
    ''' </summary>
    Private Function IsDaruma() As Boolean
        If MireriaConfig.TEF_ModeloImpressora = Global.Mireria.Configuracao.Fiscal.Modelos.Modelo.DarumaMFD_A02_RS232 Or MireriaConfig.TEF_ModeloImpressora = Global.Mireria.Configuracao.Fiscal.Modelos.Modelo.DarumaMFD_A02_USB Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Mirror report: the type is locked to ESPELHO and the interval may be chosen by date or by
    ''' COO.
    ''' </summary>
    Private Sub btnEspelho_Click(sender As Object, e As EventArgs)
        Dim frm As New frmMemoriaFiscal
        frm.cbTipo.Items.Clear()
        frm.cbTipo.Items.Add("ESPELHO")
        frm.cbTipo.Text = "ESPELHO"
        frm.cbTipo.Enabled = False
        frm.cbTipoIntervalo.Items.Clear()
        frm.cbTipoIntervalo.Items.Add("DATA")
        frm.cbTipoIntervalo.Items.Add("COO")
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' SINTEGRA report: the agreement selector is shown, the mode fields are hidden, and only a
    ''' date interval can be chosen.
    ''' </summary>
    Private Sub btnSintegra_Click(sender As Object, e As EventArgs) Handles btnSintegra.Click

        Dim frm As New frmMemoriaFiscal
        frm.cbTipo.Items.Clear()
        frm.cbTipo.Items.Add("SINTEGRA")
        frm.cbTipo.Text = "SINTEGRA"
        frm.cbTipo.Enabled = False
        ' Turns on the agreement combo and its label, which the other report handlers leave
        ' hidden.
        frm.cbConvenio.Visible = True
        frm.lbConv.Visible = True
        frm.cbModo.Visible = False
        frm.lbModo.Visible = False
        frm.cbTipoIntervalo.Items.Clear()
        frm.cbTipoIntervalo.Items.Add("DATA")
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' The simple fiscal memory keeps the form's default interval choices and only locks the type.
    ''' </summary>
    Private Sub btnMemoriaFiscalSimples_Click(sender As Object, e As EventArgs)
        Dim frm As New frmMemoriaFiscal
        frm.cbTipo.Text = "SIMPLES"
        frm.cbTipo.Enabled = False
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' File report: the type is locked to ARQUIVO, with date or COO intervals.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        Dim frm As New frmMemoriaFiscal
        frm.cbTipo.Items.Clear()
        frm.cbTipo.Items.Add("ARQUIVO")
        frm.cbTipo.Text = "ARQUIVO"
        frm.cbTipo.Enabled = False
        frm.cbTipoIntervalo.Items.Clear()
        frm.cbTipoIntervalo.Items.Add("DATA")
        frm.cbTipoIntervalo.Items.Add("COO")
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Payment-method report limited to date intervals.
    ''' </summary>
    Private Sub btnMeiosPagto_Click(sender As Object, e As EventArgs)
        Dim frm As New frmMemoriaFiscal
        frm.cbTipo.Items.Clear()
        frm.cbTipo.Items.Add("MEIOS PAGTO")
        frm.cbTipo.Text = "MEIOS PAGTO"
        frm.cbTipo.Enabled = False
        frm.cbTipoIntervalo.Items.Clear()
        frm.cbTipoIntervalo.Items.Add("DATA")
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Prints the PAF-ECF identification on the printer. Errors are logged and shown, and the
    ''' cursor is reset in Finally.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs)
        Try

            Cursor = Cursors.WaitCursor

            ECF.GetInstancia.EmitirIdentificacaoPAFECF()
            MessageBox.Show("Concluído.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Generates the table file picked in frmEstoque into the configured PAF folder. Nothing
    ''' happens unless that dialog closes with OK.
    ''' </summary>
    Private Sub btnTabProd_Click(sender As Object, e As EventArgs)
        Try

            Dim frm As New frmEstoque
            ' Leaving before the wait cursor is set means a cancelled dialog never changes the
            ' cursor.
            If frm.ShowDialog() <> DialogResult.OK Then Exit Sub

            Cursor = Cursors.WaitCursor
            PAFCore.GetInstancia.GerarArquivoTabela(frm.Tabela, frm.NomeTabela)
            MessageBox.Show("Concluído." & vbCrLf & "Arquivo gerado na pasta: " & MireriaConfig.PAF_PastaDemaisArquivos, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' ECF movement report for date intervals. The mode fields are hidden, and the configured PAF
    ''' serial number is added to the ECF combo and selected.
    ''' </summary>
    Private Sub btnMovimentoECF_Click(sender As Object, e As EventArgs)
        Dim frm As New frmMemoriaFiscal
        frm.cbTipo.Items.Clear()
        frm.cbTipo.Items.Add("MOVIMENTO")
        frm.cbTipo.Text = "MOVIMENTO"
        frm.cbTipo.Enabled = False
        frm.cbTipoIntervalo.Items.Clear()
        frm.cbTipoIntervalo.Items.Add("DATA")
        frm.cbModo.Visible = False
        frm.lbModo.Visible = False
        ' Shows the ECF selector that only this report uses.
        frm.lbECF.Visible = True
        frm.cbECF.Visible = True
        frm.cbECF.Items.Add(MireriaConfig.PAF_ECF_NumeroSerie)
        frm.cbECF.Text = MireriaConfig.PAF_ECF_NumeroSerie
        frm.ShowDialog()
    End Sub

    Private Sub btnVendasPeriodo_Click(sender As Object, e As EventArgs)
        Dim frm As New frmMemoriaFiscal
        frm.cbTipo.Items.Clear()
        frm.cbTipo.Items.Add("VENDAS")
        frm.cbTipo.Text = "VENDAS"
        frm.cbTipo.Enabled = False
        frm.cbTipoIntervalo.Items.Clear()
        frm.cbTipoIntervalo.Items.Add("DATA")
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens receivables only when the logged seller has the 'Baixar contas a receber' permission.
    ''' Otherwise it explains why not.
    ''' </summary>
    Private Sub btnRecebimento_Click(sender As Object, e As EventArgs) Handles btnRecebimento.Click

        If Sessao.VendedorLogado.PermissaoBaixarContasaReceber Then

            Dim frm As New frmRecebimentos
            frm.ShowDialog(Me)

        Else

            MessageBox.Show("Seu usuário não possui a permissão 'Baixar contas a receber'", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

        End If
    End Sub

    ''' <summary>
    ''' Wired to gpFuncoes, whose caption HabilitarBotoes changes to 'Enviar Pedidos' on the online
    ''' server type. There it sends pending orders through the integration worker. On other servers
    ''' it checks the connection and flushes the cached sales.
    ''' </summary>
    Private Sub btnVerificarConexao_Click(sender As Object, e As EventArgs) Handles gpFuncoes.Click

        If MireriaConfig.ServidorTipo = Global.Mireria.Configuracao.Enuns.TipoServidor.Alrarel_ONLINE Then

            ' With nothing pending it only informs the operator. A False from EnviarPedidos is
            ' taken to mean a send is already running.
            If IntegracaoBriveVoWorker.GetInstancia.GetPedidosEnviar(True).Count > 0 Then
                If Not IntegracaoBriveVoWorker.GetInstancia.EnviarPedidos(True) Then
                    MessageBox.Show(Me, "Aquarde a finalização e tente novamente", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Else
                MessageBox.Show(Me, "Não existem pedidos para serem enviados", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

        Else

            ' Core2 manages the offline sales cache that is checked and sent below.
            Dim CacheManager As New Util.Redundancia.Core2

            ' Two cases. If the session is flagged online and the server answers, the connection
            ' is reported, the pending cache is pushed, and the outcome is reported. If the
            ' session is flagged offline, the server is probed again and, if it answers, the flag
            ' is cleared and the cache is pushed without checking the result.
            If Informacoes.SistemaOFFLINE = False And mDriver.TestarServidorOnline Then
                MessageBox.Show("Conexão com o servidor está ONLINE.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Cursor = Cursors.WaitCursor

                'Entrar so teve a perda de conexao e depois retornou.
                If CacheManager.ChecarCachePendente Then
                    MessageBox.Show("Há vendas pendentes. Serão enviadas.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Enviar returns True only when everything reached the server. False tells the
                    ' operator to contact support.
                    If CacheManager.Enviar() Then
                        MessageBox.Show("Concluído", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Else
                        MessageBox.Show("Não possível enviar todas as informações para o servidor, favor entrar em contato com o suporte.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    End If
                    ' VendasEnviadas is reset after every send attempt, whether it succeeded or
                    ' not.
                    CacheManager.VendasEnviadas = False
                End If

                Cursor = Cursors.Default

                ' When NFC-e automatic contingency is on, the contingency mode is revalidated in
                ' both branches after the connection check.
                If MireriaConfig.NFCe_Ativado Then
                    If MireriaConfig.NFCe_ContingenciaAutomatica Then
                        SettingsManager.ValidarModoContigencia()
                    End If
                End If
            Else

                ' Same probe as above, now used to decide whether an offline session can come back
                ' online.
                If mDriver.TestarServidorOnline Then
                    MessageBox.Show("Conexão foi reestabelecida. Sistema ONLINE.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Clears the shared SistemaOFFLINE flag before any cached sales are sent.
                    Informacoes.SistemaOFFLINE = False

                    Cursor = Cursors.WaitCursor

                    'Entrar so teve a perda de conexao e depois retornou.
                    If CacheManager.ChecarCachePendente Then
                        MessageBox.Show("Há vendas pendentes. Serão enviadas", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' The result of Enviar is not checked here, so partial failures are not
                        ' reported in this branch.
                        CacheManager.Enviar()
                    End If

                    Cursor = Cursors.Default

                Else

                    MessageBox.Show("Conexão não disponível.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If

                If MireriaConfig.NFCe_Ativado Then
                    If MireriaConfig.NFCe_ContingenciaAutomatica Then
                        SettingsManager.ValidarModoContigencia()
                    End If
                End If


            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens the cash drawer at once unless Modulos_SenhaGaveta requires a supervisor. If the
    ''' password form is cancelled, the drawer stays shut. Errors are logged and shown.
    ''' </summary>
    Private Sub btnAbrirGaveta_Click(sender As Object, e As EventArgs) Handles btnAbrirGaveta.Click

        Try

            ' The drawer opens without a password and the method returns before the supervisor
            ' form is built.
            If Not MireriaConfig.Modulos_SenhaGaveta Then
                ECF.GetInstancia.AbrirGaveta()
                Exit Sub
            End If

            ' Caso tenha necessidade de Solicitação da Senha

            Dim frmSenha As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES)
            If frmSenha.ShowDialog() = DialogResult.OK Then
                ECF.GetInstancia.AbrirGaveta()
            End If

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Registers the management-report types on the printer, after writing the R01 record. Errors
    ''' are logged and shown.
    ''' </summary>
    Private Sub btnConfigurarECF_Click(sender As Object, e As EventArgs) Handles btnConfigurarECF.Click
        Try

            'Cria relatórios gerenciais PAF-ECF: LX, MP, MT, ER, DR, DAV

            Cursor = Cursors.WaitCursor

            ' The warning is informational only. The configuration runs whatever button the
            ' operator presses.
            MessageBox.Show("Alguns modelos de ECF só permitem cadastrar relatórios por meio de intervenção técnica." & vbCrLf & "Para os demais é necessário que não tenha ocorrido nenhum movimento fiscal no dia antes de executar este comando.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' The PAF-ECF's R01 (the till's printer, the program and the store, from the settings) that
            ' the Registros do PAF-ECF file starts with; written before the printer's own step, which
            ' some models refuse.
            PAFCore.GetInstancia.SalvarRegistroR01()
            ' Runs after SalvarRegistroR01, so if the printer refuses, R01 has still been saved.
            Fiscal.ECF.GetInstancia.ConfigurarRelatorios()
            MessageBox.Show("Concluído.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnCarregarConfiguracaoBomba_Click(sender As Object, e As EventArgs) Handles btnCarregarConfiguracaoBomba.Click
        Try
            Cursor = Cursors.WaitCursor

            MessageBox.Show("Concluído", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens the exchange form directly, unless Modulos_SolicitarSenhaTroca requires a supervisor
    ''' OK first.
    ''' </summary>
    Private Sub btnTroca_Click(sender As Object, e As EventArgs) Handles btnTroca.Click

        If MireriaConfig.Modulos_SolicitarSenhaTroca Then

            Dim formSenha As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES)

            If formSenha.ShowDialog() <> DialogResult.OK Then Exit Sub

            AbrirTroca()

        Else

            AbrirTroca()

        End If

    End Sub

    Private Sub btnCartaoPresente_Click(sender As Object, e As EventArgs) Handles btnCartaoPresente.Click
        Dim frm As New frmCartaoPresenteRecebimento
        frm.ShowDialog(Me)
    End Sub

    Private Sub btnAtualizarCadastros_Click(sender As Object, e As EventArgs) Handles btnAtualizarCadastros.Click
        AtualizarCadastros()
    End Sub

    ''' <summary>
    ''' Opens the closing cash functions with 0 as the second argument. An Abort result closes this
    ''' menu as well and passes Abort on through DialogResult.
    ''' </summary>
    Private Sub btnFuncoesCaixa_Click(sender As Object, e As EventArgs) Handles btnFuncoesCaixa.Click
        Dim frm = New frmCaixaFuncoes(frmCaixaFuncoes.CaixaFuncoesTipo.Fechamento, 0)
        frm.ShowDialog()

        ' Abort is the only result that closes the menu; OK and Cancel leave it open.
        If frm.DialogResult = Windows.Forms.DialogResult.Abort Then
            Me.Dispose()
            Me.Close()
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        End If
    End Sub

#End Region


    ''' <summary>
    ''' F3 opens frmMenuFiscal only for ECF setups, and NFC-e, SAT or MEI modes ignore it.
    ''' Ctrl+Alt+U opens the sales-log importer.
    ''' </summary>
    Private Sub frmMenuFiscal2_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp


        ' The three mode checks come in a row, and any one of them cancels the F3 action.
        If e.KeyCode = Keys.F3 Then

            ' Para no caso da NFCE
            If MireriaConfig.NFCe_Ativado Then
                Exit Sub
            End If

            If MireriaConfig.SAT_Ativado Then
                Exit Sub
            End If

            If MireriaConfig.MEI_Ativado Then
                Exit Sub
            End If

            Dim frm As New frmMenuFiscal()
            frm.ShowDialog(Me)
            frm.Dispose()

        End If

        ' With Boolean operands, And requires Control, Alt and the U key together.
        If e.Control And e.Alt And e.KeyCode = Keys.U Then

            Dim formImportadorLog As New ImportadorVendasLog.frmImportadorVendasLogPainel

            formImportadorLog.ShowDialog()

        End If


    End Sub

    ''' <summary>
    ''' Requires a supervisor selection under a custom title. The chosen login is written into the
    ''' shared NomeUsuarioCancelamento before the turnstile release form opens.
    ''' </summary>
    Private Sub btnLiberarCatraca_Click(sender As Object, e As EventArgs) Handles btnLiberarCatraca.Click

        Dim frm As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES, False, "Selecione o Vendedor", False)

        If frm.ShowDialog <> DialogResult.OK Then
            Exit Sub
        End If

        ' The same static field the cancellation routines use, so it keeps this login until
        ' another action overwrites it.
        CalraRio.Mireria.Fiscal.ECF.NomeUsuarioCancelamento = frm.cbLogin.Text

        Dim fcatraca As New frmCatracaEletronicaLiberar()
        fcatraca.ShowDialog()
    End Sub

    ''' <summary>
    ''' Whether the key press is consumed is decided by DigitacaoTeclas.AltF4.
    ''' </summary>
    Private Sub frmMenuFiscal_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        e.Handled = DigitacaoTeclas.AltF4(e, "")
    End Sub

    ''' <summary>
    ''' Order matters: HabilitarBotoes removes rows and shrinks the form first, so CentralizarForm
    ''' centers the final size. The per-mode button states are applied after that.
    ''' </summary>
    Private Sub frmMenuFiscal_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Must run before any handler reads the layout, because it changes both the rows and the
        ' form height.
        HabilitarBotoes()

        Visao.UtilVisao.CentralizarForm(Me)
        AddHandler Me.KeyDown, AddressOf frmMenuFiscal_KeyDown

        ' Receivables, fuel-pump and gift-card buttons follow their module settings directly.
        btnRecebimento.Enabled = MireriaConfig.Modulos_HabilitarRecebimento
        btnCarregarConfiguracaoBomba.Enabled = MireriaConfig.Modulos_AtivarModoPosto

        btnCartaoPresente.Enabled = MireriaConfig.Modulos_CartaoPresente

        If MireriaConfig.Modulos_SelecionarTurno Then
            btnFuncoesCaixa.Enabled = True
        Else
            btnFuncoesCaixa.Enabled = False
        End If

        ' NFC-e mode keeps the cancel button but relabels it, and disables every ECF-only action:
        ' X reading, reduction, X display, ECF configuration, SINTEGRA and the fiscal menu.
        If MireriaConfig.NFCe_Ativado Then

            btnCancelarCupom.Text = "Cancelar última NFC-e"

            btnLeituraX.Enabled = False
            btnReducaoZ.Enabled = False
            btnExibirLeiturax.Enabled = False
            btnConfigurarECF.Enabled = False
            btnSintegra.Enabled = False
            btnMenuFiscal.Enabled = False

        End If

        ' SAT mode disables the same ECF-only actions as NFC-e. The cancel label depends on
        ' whether the manufacturer's enum name is MFE_GERAL.
        If MireriaConfig.SAT_Ativado Then

            If System.Enum.GetName(GetType(SAT.Api.Controller.Enum_SAT_Fabricantes), MireriaConfig.SAT_Fabricante) = "MFE_GERAL" Then
                btnCancelarCupom.Text = "Cancelar MF-e"

            Else
                btnCancelarCupom.Text = "Cancelar último CF-e"
            End If

            btnLeituraX.Enabled = False
            btnReducaoZ.Enabled = False
            btnExibirLeiturax.Enabled = False
            btnConfigurarECF.Enabled = False
            btnSintegra.Enabled = False
            btnMenuFiscal.Enabled = False

        End If

        ' Option Compare Text makes 'w' match too. With this profile D1 is always off. Any other
        ' profile sets the turnstile button and then decides D1 from the fiscal status and the
        ' product check below.
        If MireriaConfig.PAF_Perfil = "W" Then

            btnEmitirD1.Enabled = False

        Else

            ' The turnstile button is shown with the bar module but only enabled with the
            ' electronic turnstile module.
            btnLiberarCatraca.Visible = MireriaConfig.Modulos_HabilitarBar
            btnLiberarCatraca.Enabled = MireriaConfig.Modulos_CatracaEletronica

            'Caso o movimento esteja fechado(reduação foi emitida) habilita-se o botão
            Select Case ECF.GetInstancia.VerificarStatusFiscal

                ' D1 is enabled once a reduction was emitted or the fiscal limit requires one, and
                ' disabled while a reduction is pending with sales. Any other status leaves the
                ' designer's state.
                Case SituacaoFiscal.ReducaoZEmitida
                    btnEmitirD1.Enabled = True

                Case SituacaoFiscal.ReducaoZPendenteEmVendas
                    btnEmitirD1.Enabled = False

                Case SituacaoFiscal.ReducaoZPendenteLimiteFiscal
                    btnEmitirD1.Enabled = True

            End Select

            ' Any product changed on the movement date disables D1. Errors in this lookup are
            ' swallowed, so D1 keeps the value the status gave it.
            Try

                Dim stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Global.Mireria.Configuracao.Enuns.TipoLocal.Local)
                Dim controleMercadoria As New ControleMercadoria(stringConexao)
                controleMercadoria.Servidor = MireriaConfig.ServidorTipo

                Dim dataEmUso As Date
                ' When DataMovimento equals this fixed literal, the printer's DataHoraAtual
                ' supplies the date instead. Only the date part is used in the filter.
                If ECF.GetInstancia.DataMovimento = #1/1/2000 12:00:00 PM# Then
                    dataEmUso = ECF.GetInstancia.DataHoraAtual
                Else
                    dataEmUso = ECF.GetInstancia.DataMovimento
                End If


                ' Writes the date as dd/MM/yyyy between # signs. For example, day 7 of month 2
                ' gives DtUltimaAlteracao=#07/02/ followed by the four-digit year.
                Dim where As String = String.Format("{0}=#{1}# ", "DtUltimaAlteracao", dataEmUso.ToString("dd/MM/yyyy"))
                Dim ProdutosEncontratos As List(Of Mercadoria) = controleMercadoria.BuscarByWhere(where).ToList
                ' A single product updated on that day is enough to turn D1 off.
                If ProdutosEncontratos.Count > 0 Then btnEmitirD1.Enabled = False
                ProdutosEncontratos = Nothing
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' The row indexes passed here are the designer's original ones and go in ascending order (0, 1
    ''' or 2, 2, 4, 5), as the removal count requires.
    ''' </summary>
    Private Sub HabilitarBotoes()
        ' Not (Not SAT AndAlso Not NFCe) equals SAT Or NFCe, so the first row and the cancel
        ' button go whenever NFC-e, SAT or MEI is active.
        If Not (Not MireriaConfig.SAT_Ativado AndAlso Not MireriaConfig.NFCe_Ativado) OrElse MireriaConfig.MEI_Ativado Then
            RemoveRowFromTableByindex(TableLayoutPanelContent, 0)
            btnCancelarCupom.Visible = False

            ' Under NFC-e the button manages authorized CPF/CNPJ. Otherwise (SAT or MEI) its
            ' visibility follows NFCe_MFE_CE_Ativada.
            If MireriaConfig.NFCe_Ativado Then
                btnNFCE_MFE_CE.Text = "CPF/CNPJ Autorizados"
            Else
                btnNFCE_MFE_CE.Visible = MireriaConfig.NFCe_MFE_CE_Ativada
            End If

            If MireriaConfig.SAT_Ativado Then
                btnReimprimirCupom.Enabled = False
            End If
        End If

        ' With the TEF API on, original row 2 goes. With it off, row 1 goes, and row 2 goes as
        ' well unless bar closing requests are enabled.
        If MireriaConfig.Modulos_TEFApi Then
            RemoveRowFromTableByindex(TableLayoutPanelContent, 2)
        Else
            RemoveRowFromTableByindex(TableLayoutPanelContent, 1)
            If Not MireriaConfig.BAR_HabilitarSolicitarFechamento Then
                RemoveRowFromTableByindex(TableLayoutPanelContent, 2)
            End If
        End If

        ' Rows 4 and 5 hold the fuel-pump and turnstile functions and go when those modules are
        ' off.
        If Not MireriaConfig.Modulos_AtivarModoPosto Then
            RemoveRowFromTableByindex(TableLayoutPanelContent, 4)
        End If

        If Not MireriaConfig.Modulos_CatracaEletronica Then
            RemoveRowFromTableByindex(TableLayoutPanelContent, 5)
        End If

        ' On the online server type the connection group becomes 'Enviar Pedidos', raffle coupons
        ' are disabled, and sangria and suprimento are forced on.
        If MireriaConfig.ServidorTipo = Global.Mireria.Configuracao.Enuns.TipoServidor.Alrarel_ONLINE Then
            gpFuncoes.Text = "Enviar Pedidos"
            btnCupomSorteio.Enabled = False
            btnSuprimento.Enabled = True
            btnSangria.Enabled = True
        End If

        If MireriaConfig.MEI_Ativado Then
            btnReimprimirCupom.Enabled = False
        End If

        ' The partial cash button simply follows its print setting.
        btnCaixaParcial.Enabled = MireriaConfig.Modulos_CaixaParcialImprimir

        ' Pre-sales are disabled for MEI, and for non-online servers whose database version is
        ' below 75.
        If (MireriaConfig.ServidorTipo <> Global.Mireria.Configuracao.Enuns.TipoServidor.Alrarel_ONLINE AndAlso MireriaConfig.VersaoBanco < 75) Or MireriaConfig.MEI_Ativado Then
            btnPreVendas.Enabled = False
        End If
    End Sub

    Private Sub btnMenuFiscal_Click(sender As Object, e As EventArgs) Handles btnMenuFiscal.Click
        Dim frmMenuFiscal As New frmMenuFiscal()
        frmMenuFiscal.ShowDialog()
    End Sub

    Private Sub btnCache_Click(sender As Object, e As EventArgs) Handles btnCache.Click
        Dim frmCache As New frmCacheErro()
        frmCache.ShowDialog()
    End Sub

    ''' <summary>
    ''' The menu hides while the TEF flow runs and is shown again in Finally, even after an error.
    ''' Receipts print through frmProcessamento only when the transaction returned a customer copy.
    ''' </summary>
    Private Sub btnRecargaCartao_Click(sender As Object, e As EventArgs) Handles btnRecargaCartao.Click

        Try
            ' Hidden before the TEF call so the TEF screens are not covered by this menu.
            Me.Hide()
            Dim transacao As Global.Mireria.DataManager.ModeloTEF.TransacaoTD = TEF.Util.GetTEFApi.RecargaCelular()

            ' An empty customer copy skips printing entirely, including the store copy.
            If transacao.ViaCliente.Count > 0 Then

                Dim acao As Action(Of Object) = Sub(s)
                                                    ProcessarImpressao(s)
                                                End Sub
                Dim formProcesso As New frmProcessamento("Aguarde a impressão...", acao, transacao)
                formProcesso.ShowDialog()
            End If

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Show()
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the recharge, the transaction is passed to Finalizar as a one-item list before
    ''' anything is printed.
    ''' </summary>
    Private Sub btnCorrespondenteBancario_Click(sender As Object, e As EventArgs) Handles btnCorrespondenteBancario.Click

        Try
            Me.Hide()
            Dim transacao As Global.Mireria.DataManager.ModeloTEF.TransacaoTD = TEF.Util.GetTEFApi.CorrespondenteBancario()

            Dim list As New List(Of Global.Mireria.DataManager.ModeloTEF.TransacaoTD)
            list.Add(transacao)

            ' Finalizar takes a list, so the single transaction is wrapped in one.
            TEF.Util.GetTEFApi.Finalizar(list)

            If transacao.ViaCliente.Count > 0 Then

                Dim acao As Action(Of Object) = Sub(s)
                                                    ProcessarImpressao(s)
                                                End Sub
                Dim formProcesso As New frmProcessamento("Aguarde a impressão...", acao, transacao)
                formProcesso.ShowDialog()
            End If

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Show()
        End Try

    End Sub

    Private Sub btnBarContaInterativaTerminais_Click(sender As Object, e As EventArgs) Handles btnBarContaInterativaTerminais.Click
        Dim frm As New frmContaInterativaTerminais()
        frm.ShowDialog()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs)

    End Sub

    Private Sub btnCupomSorteio_Click(sender As Object, e As EventArgs) Handles btnCupomSorteio.Click

        Dim frm As New frmCupomSorteioCadastro()
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Rate registration applies only to ECF printers and is refused with NFC-e or SAT.
    ''' </summary>
    Private Sub btnCadastrarAliquotaECF_Click(sender As Object, e As EventArgs) Handles btnCadastrarAliquotaECF.Click

        If MireriaConfig.NFCe_Ativado Or MireriaConfig.SAT_Ativado Then
            MessageBox.Show("Disponível apenas para ECF", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Dim frm As New frmAliquota()
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Each change of AtivarConcomitancia is followed by ECF.SetInstancia. The sales dialog
    ''' therefore runs with concomitance off, and the menu returns with it on.
    ''' </summary>
    Private Sub btnEmitirD1_Click(sender As Object, e As EventArgs) Handles btnEmitirD1.Click
        ' Switched off before the ECF instance is rebuilt, so frmVendasCaixa works with a
        ' non-concomitant instance.
        Util.PAFCore.AtivarConcomitancia = False
        ECF.SetInstancia()
        Dim frm As New frmVendasCaixa
        frm.ShowDialog()
        Util.PAFCore.AtivarConcomitancia = True
        ECF.SetInstancia()
    End Sub

    ''' <summary>
    ''' Reads the X reading from the printer and shows it in frmX instead of printing it. Errors are
    ''' logged and shown.
    ''' </summary>
    Private Sub btnExibirLeiturax_Click(sender As Object, e As EventArgs) Handles btnExibirLeiturax.Click

        Try

            Cursor = Cursors.WaitCursor

            ' The whole reading is fetched before the viewer opens, so the wait cursor covers only
            ' the printer call.
            Dim Leitura = ECF.GetInstancia.ReceberLeituraX
            Dim frm As New frmX(Leitura)
            frm.ShowDialog()


        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' With NFC-e it opens the authorized CPF/CNPJ list. Otherwise it opens the MF-e store
    ''' selection, matching the label set in HabilitarBotoes.
    ''' </summary>
    Private Sub btnNFCE_MFE_CE_Click(sender As Object, e As EventArgs) Handles btnNFCE_MFE_CE.Click
        If MireriaConfig.NFCe_Ativado Then
            FrmCnpjAutorizados.StartDialog()
        Else
            Dim fSelecaoLoja As New frmMFESelecaoLoja
            fSelecaoLoja.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' With the password setting, the supervisor's login is the audited user. Otherwise the logged
    ''' seller's name is used. A cancelled password form reprints nothing.
    ''' </summary>
    Private Sub btnReimprimirCupom_Click(sender As Object, e As EventArgs) Handles btnReimprimirCupom.Click
        If MireriaConfig.Modulos_SolicitarSenhaGerenciamentoNFCe Then

            Dim frm As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES)

            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ReimprimirNota(frm.cbLogin.Text)
            End If
        Else
            ReimprimirNota(Sessao.VendedorLogado.Nome)
        End If
    End Sub

    ''' <summary>
    ''' Partial cash printing, gated by a supervisor password when
    ''' Modulos_CaixaParcialSenhaSupervisor is set.
    ''' </summary>
    Private Sub btnCaixaParcial_Click(sender As Object, e As EventArgs) Handles btnCaixaParcial.Click

        If MireriaConfig.Modulos_CaixaParcialSenhaSupervisor Then

            ' solicita senha
            Dim frm As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES)

            ' verifica se foi validado
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ImprimirCaixaParcial()
            End If

        Else
            ImprimirCaixaParcial()
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Together with the date and shift fields below, these carry the operator's filter from
    ''' ImprimirCaixaParcial into the BackgroundWorker's DoWork lambda.
    ''' </summary>
    Private _frmCaixaParcialFiltro As Visao.Impressao.FrmCaixaParcialFiltro
    Private _dataFiltro As Date
    Private _turnoFiltro As String
    Private _frmLoad As frmCaixaFuncoesMessageBox

    ''' <summary>
    ''' Integrates the cash register record, opens the filter, and prints the partial report on a
    ''' BackgroundWorker. While it runs, frmCaixaFuncoesMessageBox shows progress and this form is
    ''' disabled.
    ''' </summary>
    Private Async Sub ImprimirCaixaParcial()
        ' Runs before the open register is looked up, so GetCaixaRegistroAberto reads the
        ' integrated state.
        Visao.Impressao.CaixaParcial.IntegrarRegistroCaixa()
        Dim caixaParcialDataAbertura As Global.Mireria.DataManager.Modelo.CaixaRegistro = Visao.Impressao.CaixaParcial.GetCaixaRegistroAberto

        _frmCaixaParcialFiltro = Visao.Impressao.FrmCaixaParcialFiltro.Instance()
        'se possui Caixa Aberto, use a data de abertura como filtro inicial
        If caixaParcialDataAbertura IsNot Nothing Then
            ' When a register is open, a new filter form starting at its opening date replaces the
            ' shared Instance.
            _frmCaixaParcialFiltro = New Visao.Impressao.FrmCaixaParcialFiltro(caixaParcialDataAbertura.DataAbertura)
        End If
        'exibe o filtro 
        If _frmCaixaParcialFiltro.ShowDialog = DialogResult.OK Then

            ' Copied into fields because the DoWork lambda reads them from the worker thread.
            _dataFiltro = _frmCaixaParcialFiltro.DataSelecionada
            _turnoFiltro = _frmCaixaParcialFiltro.Turno

            ' The worker supports cancellation, but nothing here cancels it. The form stays
            ' disabled until the completion handler runs.
            Dim bgW As New BackgroundWorker
            bgW.WorkerSupportsCancellation = True
            Dim frmLoad As New frmCaixaFuncoesMessageBox()
            frmLoad.Show(Me)
            Me.Enabled = False

            ' DoWork runs off the UI thread, so the status label is updated through
            ' frmLoad.Invoke. The printing routine also receives frmLoad to report its own
            ' progress.
            AddHandler bgW.DoWork, Sub()
                                       frmLoad.Invoke(New MethodInvoker(Sub() frmLoad.lblStatus.Text = "Capturando dados..."))
                                       Visao.Impressao.CaixaParcial.ImprimirCaixaParcial(_dataFiltro, _turnoFiltro, _frmCaixaParcialFiltro.OperadorId, _frmCaixaParcialFiltro.OperadorNome, frmLoad)

                                   End Sub

            ' The completion handler re-enables the form and reports any error thrown in DoWork.
            AddHandler bgW.RunWorkerCompleted, AddressOf Bgw_RunWorkerCompleted

            If Not bgW.IsBusy Then
                bgW.RunWorkerAsync()
            End If

        End If
        _frmCaixaParcialFiltro.Dispose()

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork ends. It re-enables the menu, and if DoWork threw, the
    ''' exception from e.Error is logged and shown.
    ''' </summary>
    Private Sub Bgw_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Me.Enabled = True
        If e.Error IsNot Nothing Then
            LogException.Main(e.Error, "", True)
            MessageBox.Show(e.Error.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>
    ''' This menu is closed before the pre-sales list dialog opens.
    ''' </summary>
    Private Sub btnPreVendas_Click(sender As Object, e As EventArgs) Handles btnPreVendas.Click
        Me.Close()
        Dim frm As New frmListaPreVendasPDV
        frm.ShowDialog
    End Sub
End Class
