' Turns commands polled from a remote command service into table-billing work. It prints bill
' previews, records payments and closes tables by issuing an NFC-e. ExecutarComandos polls once a
' second, marks each command RECEIVED and runs its routine on a background task. The table
' routines load the table, convert it to a Pedido and total its non-cancelled advance payments. If
' those payments cover the bill, EmitirNota validates, emits, saves, prints and deletes the table;
' otherwise a payment request for the difference goes back to the device. Tasks share _config and
' the cached data controllers. Option Compare Text makes every = comparison of strings here
' case-insensitive.
Option Compare Text

Imports System.Threading
Imports System.Text
Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports UtilConversao = Mireria.DataManager.Util.Conversao
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Utils
Imports TEFApi.DLL.Tabelas
Imports TEFApi.Util
Imports PrintManager
Imports PrintManager.Util
Imports CalraRio.ApiManager.Controller
Imports CalraRio.ApiManager.Controller.Modulos.Comandos
Imports CalraRio.ApiManager.Model
Imports CalraRio.ApiManager.Model.ComandoParametros
Imports CalraRio.ApiManager.Model.Tipos

Namespace Bar.Fechamento.WebComandos
    Public Class ContaInterativaWebComandos

        ''' <summary>
        ''' Re-read on every poll; its Device is the sender of every command this class sends, so
        ''' background tasks see whichever config the latest poll loaded.
        ''' </summary>
        Private _config As ConfigBriveVo

#Region "Constantes"
        ''' <summary>
        ''' The self-host description constants are matched against incoming payment descriptions
        ''' and replaced by the local descriptions, which ValidarTotaisEmissaoNFCe then tests for
        ''' card payments.
        ''' </summary>
        Private Const FormaPagamentoDinheiroSelfHost As String = "Dinheiro"
        Private Const FormaPagamentoEspecie As String = "ESPÉCIE"
        Private Const FormaPagamentoCartaoSelfHost As String = "Cartão"
        Private Const FormaPagamentoCartao As String = "CARTÃO"
        ''' <summary>
        ''' Display time passed to device messages for short warnings; the messages that ask the
        ''' operator to press OK pass 0 instead.
        ''' </summary>
        Private Const TempoMensagem As Integer = 2000
#End Region

#Region "Variaveis Locais"
        Private mRetorno As Boolean

#End Region

#Region "Controles"
        ''' <summary>
        ''' Created on first use by GetControleMesa and kept per instance.
        ''' </summary>
        Private _controleMesa As Controle.ControleMesa
        ''' <summary>
        ''' Shared, so every instance and every background task uses the same advance-payment
        ''' controller once GetControleMesaAdiantamento has built it.
        ''' </summary>
        Private Shared _controleMesaAdiantamento As Controle.ControleMesaAdiantamento
#End Region

#Region "Rotinas"

        ''' <summary>
        ''' Loops forever once at least one self-host config exists and returns at once when there
        ''' is none. A failure while dispatching one command is reported through AlertarFalha and
        ''' the loop moves on; a failure while loading config or fetching commands is only logged,
        ''' and the next poll runs after the one-second sleep.
        ''' </summary>
        Public Sub ExecutarComandos()
            If ConfigSelfShostController.GetConfig.Count > 0 Then
                While True
                    Try

                        Dim lista As New List(Of ComandoParametros.MesaAdiantamento)

                        ' Only the first config is used, and it is reloaded each pass so later
                        ' changes take effect.
                        Me._config = ConfigSelfShostController.GetConfig().First()

                        ' Must precede GetComandos so the fetch uses the config just loaded.
                        ComandosController.SetConfig(_config)

                        For Each comando As Comando In ComandosController.GetComandos
                            Try
                                ' The status is written synchronously here, before any task is
                                ' started, so it is saved even if the routine runs later or fails.
                                SetComandoRecebido(comando)
                                ' Command types not listed are marked received and then ignored.
                                ' mesa_conta and mesa_fechamento share one routine, which branches
                                ' on comando.tipo.
                                Select Case comando.tipo
                                    Case ComandoTipo.envio_mensagem
                                        Task.Factory.StartNew(Sub() Me.RotinaMensagem(comando))

                                    Case ComandoTipo.envio_impressao
                                        Task.Factory.StartNew(Sub() Me.RotinaImpressao(comando))

                                    Case ComandoTipo.mesa_conta
                                        ' Routines wrapped in ExecutarRotina report their
                                        ' exceptions to the device; the message, print and
                                        ' payment-request routines run without that wrapper.
                                        Task.Factory.StartNew(Sub() Me.ExecutarRotina(comando, AddressOf Me.RotinaMesaFechamento))

                                    Case ComandoTipo.mesa_conta_parcial
                                        Task.Factory.StartNew(Sub() Me.ExecutarRotina(comando, AddressOf Me.RotinaMesaContaParcial))

                                    Case ComandoTipo.mesa_fechamento
                                        Task.Factory.StartNew(Sub() Me.ExecutarRotina(comando, AddressOf Me.RotinaMesaFechamento))

                                    Case ComandoTipo.mesa_salvar_pagamento
                                        Task.Factory.StartNew(Sub() Me.ExecutarRotina(comando, AddressOf Me.RotinaMesaSalvarPagamento))

                                    Case ComandoTipo.mesa_solicitar_pagamento
                                        Task.Factory.StartNew(Sub() Me.RotinaMesaSolicitarPagamento(comando))
                                End Select
                            Catch ex As Exception
                                AlertarFalha(comando, ex)
                            End Try
                        Next

                    Catch ex As Exception
                        LogException.Main(ex, , True)
                    End Try
                    Thread.Sleep(1000)
                End While
            End If
        End Sub

        ''' <summary>
        ''' Runs inside the background task, so exceptions thrown in the table routines reach
        ''' AlertarFalha instead of being lost with the task.
        ''' </summary>
        Private Sub ExecutarRotina(comando As Comando, rotina As Action(Of Comando))
            Try
                rotina(comando)
            Catch ex As Exception
                AlertarFalha(comando, ex)
            End Try
        End Sub

        ''' <summary>
        ''' The exception text is what the device sees; for example, the database message thrown by
        ''' GetMesa. The sequence is: warn the device, mark the command CONCLUIDO, then log.
        ''' </summary>
        Private Sub AlertarFalha(comando As Comando, ex As Exception)
            ' Alerta cliente da falha na comuniacao
            EnviarMensagem(comando.dispositivo_origem, ex.Message, "Aviso", TempoMensagem, ComandoMensagemTipo.erro)
            SetComandoConcluido(comando)
            LogException.Main(ex, , True)
        End Sub

        Private Sub RotinaMesaSolicitarPagamento(comando As Comando)
            SetComandoConcluido(comando)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Stores the payment reported by the device as an advance on the table, then adds up every
        ''' advance. When they cover the bill the NFC-e is issued. When the payment answered a
        ''' closing request, the closing routine runs again and asks for whatever is still owed.
        ''' Errors are logged and the command is concluded; the device gets no alert from this
        ''' routine.
        ''' </summary>
        Private Sub RotinaMesaSalvarPagamento(comando As Comando)
            Try
                ' Le os parametros do comando
                Dim parametro As MesaSalvarPagamento = CType(comando.parametro, MesaSalvarPagamento)

                ' Registra o retorno do pagamento (ex.: cartão)
                Dim mAdiantamento As New Modelo.MesaAdiantamento
                ' The null-conditional chains yield Nothing when there is no card data, as for a
                ' cash payment, so the receipt copies stay empty.
                mAdiantamento.CartaoViaCliente = parametro.cartao?.autorizacao?.comprovante_cliente
                mAdiantamento.CartaoViaEstabelecimento = parametro.cartao?.autorizacao?.comprovante_estabelecimento
                mAdiantamento.tpCred = TratamentoTipoOperacaoCartao(parametro)
                mAdiantamento.DataVenda = Date.Now
                ' Vinculo definido para multichannel
                mAdiantamento.Descricao = parametro.pagamento_descricao
                ' Option Compare Text makes this match case-insensitive; Contains on the next
                ' check is an ordinary case-sensitive String.Contains. Both checks run, so a
                ' description such as a debit or credit card name that contains the card word ends
                ' as the card constant.
                If parametro.pagamento_descricao = FormaPagamentoDinheiroSelfHost Then
                    mAdiantamento.Descricao = FormaPagamentoEspecie
                End If
                If parametro.pagamento_descricao.Contains(FormaPagamentoCartaoSelfHost) Then
                    mAdiantamento.Descricao = FormaPagamentoCartao
                End If
                ' IIf evaluates both branches, which is harmless here because the second is also
                ' null-conditional; a missing installment count becomes 0.
                mAdiantamento.NumeroParcelas = IIf(parametro.cartao?.parcelas Is Nothing, 0, parametro.cartao?.parcelas)
                mAdiantamento.NumeroDocumento = parametro.cartao?.autorizacao?.host
                ' TratamentoRedeCartao has no error handling, so a non-numeric network code jumps
                ' to the Catch before the advance is inserted, and nothing is recorded.
                mAdiantamento.Rede = TratamentoRedeCartao(parametro.cartao?.autorizacao?.instituicao_codigo)
                ' The numeric brand code is preferred; without it the brand text is passed, which
                ' TratamentoNomeCartao returns unchanged when it cannot be parsed.
                mAdiantamento.NomeCartao = TratamentoNomeCartao(IIf(parametro.cartao?.autorizacao?.bandeira_codigo Is Nothing, parametro.cartao?.autorizacao?.bandeira, parametro.cartao?.autorizacao?.bandeira_codigo))
                mAdiantamento.Bandeira = TratamentoNomeCartao(parametro.cartao?.autorizacao?.bandeira)
                ' Must come after NumeroParcelas is set, because the registered-card lookup picks
                ' an installment card by that count.
                Call ConverterBandeiraCartao(mAdiantamento)
                mAdiantamento.ChaveSMobile = System.Guid.NewGuid.ToString()
                mAdiantamento.ClienteNome = "Consumidor"
                mAdiantamento.ValorPago = parametro.valor
                mAdiantamento.ValorDigitado = parametro.valor
                mAdiantamento.TpIntegra = 2 ' Outro

                ' Caso não dispare alerta na automação
                If parametro.cartao?.nao_imprimir_comprovante_cartao IsNot Nothing Then mAdiantamento.Impresso = Not parametro.cartao?.nao_imprimir_comprovante_cartao

                If Not String.IsNullOrEmpty(mAdiantamento.NomeCartao) Then mAdiantamento.PDV_TEF = True : mAdiantamento.TpIntegra = 1
                ' PedidoID must equal the table ID, because GetAdiantamentos and
                ' RemoverMesaFinalizada both look advances up by PedidoID.
                mAdiantamento.PedidoID = comando.parametro.mesa
                ' Inserted before the totals are read so that this payment is included in the sum
                ' below.
                GetControleMesaAdiantamento().Inserir(mAdiantamento, False)

                'Carrega todos os pagamentos em cartão, que podem ser varios
                Dim mValorPago As Decimal = 0
                Dim mMesa = GetMesa(comando)
                mMesa.CodigoAtendimento = parametro.codigo_atendente
                Dim mPagamentos = GetPagamentosMesa(mMesa)
                If mPagamentos.Count > 0 Then
                    mPagamentos.ForEach(Sub(d) mValorPago += d.ValorPago)
                End If

                ' Rounding goes through a two-decimal string and back to Decimal; for example
                ' 100.456 becomes 100.46.
                Dim mValorTotal As Decimal = (mMesa.ValorTotal - mMesa.DescontoValor).ToString("0.00")
                ' Example: total 120, discount 20 gives 100; advances of 60 and 40 sum to 100, so
                ' the note is emitted.
                If mValorTotal <= mValorPago Then

                    ' Carrega o pedido
                    Dim mPedido As Pedido = UtilConversao.MesaToPedido(mMesa, Sessao.EmpresaLogada, Nothing, True, True, 0)
                    Bar.Util.Util_RotinasBar.CompletarItensPedido(mPedido)
                    ' The conversion leaves the sale's sums at 0: the items' (the service fee in them), the discount apart.
                    mPedido.ValorProd = mPedido.Itens.Sum(Function(i) i.Quantidade * i.Preco) : mPedido.ValorSubTotal = mPedido.ValorProd : mPedido.ValorTotal = mPedido.ValorProd
                    mPedido.Chave = System.Guid.NewGuid.ToString()
                    ' The mobile key is only generated when the server is not of the cloud type.
                    If Not MireriaConfig.ServidorTipo = Enuns.TipoServidor.nuvem Then
                        mPedido.ChaveSMobile = System.Guid.NewGuid.ToString()
                    End If
                    mPedido.LojaOrigem = Sessao.EmpresaLogada.Nome
                    mPedido.Pagamentos = mPagamentos

                    ' EmitirNota reports failure to the device instead of throwing, so the command
                    ' is concluded either way.
                    EmitirNota(mPedido, mMesa, comando)

                    SetComandoConcluido(comando)
                ElseIf comando.parametro.tipo_origem = ComandoTipo.mesa_fechamento Then
                    comando.tipo = ComandoTipo.mesa_fechamento
                    Me.RotinaMesaFechamento(comando)
                    SetComandoConcluido(comando)
                End If
            Catch ex As Exception
                LogException.Main(ex, , True)
                ' Em caso de erro, cancela comando
                SetComandoConcluido(comando)
            End Try
        End Sub

#Region "Métodos para pagamento em cartão automático"

        ''' <summary>
        ''' Maps the card alias to a registered card. The first pass takes the first card with
        ''' MaximoParcelas of 1 or less; the second, only for more than one installment, takes the
        ''' registered card with the smallest MaximoParcelas that still covers the count. Example:
        ''' cards allowing 1, 3 and 6 with 4 installments chosen: the first pass picks the 1 card,
        ''' the second overrides the name with the 6 card. Errors are logged and the advance keeps
        ''' its values.
        ''' </summary>
        Private Sub ConverterBandeiraCartao(ByRef mAdiantamento As Modelo.MesaAdiantamento)
            Try
                Dim controle As New ControleCartao(StringConexaoFactory.GetDefaultStringConnectionLocal)

                If Not String.IsNullOrEmpty(mAdiantamento.NomeCartao) Then
                    ' The list is loaded once from the original alias, so the second pass still
                    ' searches by the alias even after the first pass renamed the card.
                    Dim listaCartoes = controle.BuscarByField("AliasCartao", mAdiantamento.NomeCartao)
                    Dim cartaoLista As Cartao = listaCartoes.Where(Function(c) c.MaximoParcelas <= 1).FirstOrDefault

                    If cartaoLista IsNot Nothing Then
                        mAdiantamento.NomeCartao = cartaoLista.Bandeira
                        ' The network CNPJ is only filled when empty, so when both passes match it
                        ' keeps the value from the first card.
                        If String.IsNullOrEmpty(mAdiantamento.CNPJRedeAutorizadoraCartao) Then mAdiantamento.CNPJRedeAutorizadoraCartao = cartaoLista.CnpjFornecedor
                    End If

                    Dim parcelasEscolhidas As Integer = mAdiantamento.NumeroParcelas
                    cartaoLista = listaCartoes.OrderBy(Function(c) c.MaximoParcelas).Where(Function(c) c.MaximoParcelas > 1 And c.MaximoParcelas >= parcelasEscolhidas And parcelasEscolhidas > 1).FirstOrDefault

                    If cartaoLista IsNot Nothing Then
                        mAdiantamento.NomeCartao = cartaoLista.Bandeira
                        If String.IsNullOrEmpty(mAdiantamento.CNPJRedeAutorizadoraCartao) Then mAdiantamento.CNPJRedeAutorizadoraCartao = cartaoLista.CnpjFornecedor
                    End If
                End If
            Catch ex As Exception
                LogException.Main(ex, , True)
            End Try
        End Sub

        ''' <summary>
        ''' A numeric code is parsed into the Bandeiras enum and its description returned. A text
        ''' value fails CInt, and the catch returns it unchanged, as does empty input.
        ''' </summary>
        Private Function TratamentoNomeCartao(codigoBandeira As String) As String
            Try
                If String.IsNullOrEmpty(codigoBandeira) Then Return String.Empty

                Dim bandeira As Bandeiras = System.Enum.Parse(GetType(Bandeiras), CType(CInt(codigoBandeira), String))
                Return EnunUtil.GetEnumDescription(bandeira)
            Catch ex As Exception
                Return codigoBandeira
            End Try
        End Function

        ''' <summary>
        ''' Same mapping for the Redes enum, but without a catch: a non-numeric code throws to the
        ''' caller.
        ''' </summary>
        Private Function TratamentoRedeCartao(codigoRede As String) As String
            If String.IsNullOrEmpty(codigoRede) Then Return String.Empty

            Dim rede As Redes = System.Enum.Parse(GetType(Redes), CType(CInt(codigoRede), String))
            Return EnunUtil.GetEnumDescription(rede)
        End Function

        ''' <summary>
        ''' Returns an empty string when there is no card authorization, as with cash. Otherwise it
        ''' returns D only for the exact debit description (case-insensitive) and C for every other
        ''' card description.
        ''' </summary>
        Private Function TratamentoTipoOperacaoCartao(operacao As MesaSalvarPagamento) As String
            If operacao.cartao?.autorizacao Is Nothing Then Return String.Empty
            If String.IsNullOrEmpty(operacao.pagamento_descricao) Then Return String.Empty

            If operacao.pagamento_descricao = "Cartão de Débito" Then Return "D"
            Return "C"
        End Function

#End Region

        ''' <summary>
        ''' Prints a bill preview of the table split among the number of people sent by the device,
        ''' as plain text on the requesting device. When validation fails, the routine returns after
        ''' ValidarInformacoesMesa has messaged the device.
        ''' </summary>
        Private Sub RotinaMesaContaParcial(comando As Comando)
            ' Realiza validações
            Dim mesa As Modelo.Mesa = GetMesa(comando)
            If Not ValidarInformacoesMesa(comando, mesa) Then Exit Sub
            Dim valorTotal As Decimal = (mesa.ValorTotal - mesa.DescontoValor).ToString("0.00")

            ' Imprime a conferencia
            If comando.tipo = ComandoTipo.mesa_conta_parcial Then mesa.QtdPessoas = comando.parametro?.divisao_conta
            Dim conferencia As New Impressao.ConferenciaMesa(mesa)

            ' 40 characters per line, the same width GetImpressaoByPM uses to split lines.
            conferencia.QuantidadeCaracteres = 40

            ' Envia
            Dim retorno As New Comando
            retorno.tipo = ComandoTipo.envio_impressao
            ' The reply goes back to the device that asked, and this host's device is the sender.
            retorno.dispositivo_origem = _config.Device
            retorno.dispositivo_destino = comando.dispositivo_origem
            retorno.parametro = GetImpressaoByPM(conferencia.GetImpressao, conferencia.GetCabecalho)
            ComandosController.EnviarComando(retorno)

            SetComandoConcluido(comando)
        End Sub

        ''' <summary>
        ''' Builds the payment request that goes back to the device. It carries the table, operator
        ''' and attendant, and the original command type as tipo_origem, which
        ''' RotinaMesaSalvarPagamento later tests. suprimirImpressao travels as
        ''' nao_imprimir_comprovante_cartao.
        ''' </summary>
        Private Function CriarSolicitacaoPagamento(comando As Comando, valor As Decimal, suprimirImpressao As Boolean) As Comando
            Dim mNovoComando = New Comando

            mNovoComando.tipo = ComandoTipo.mesa_solicitar_pagamento
            mNovoComando.dispositivo_origem = comando.dispositivo_origem
            mNovoComando.id = mNovoComando.id

            Dim solicitarPgto As New MesaSolicitarPagamento
            solicitarPgto.tipo_origem = comando.tipo
            solicitarPgto.mesa = comando.parametro.mesa
            solicitarPgto.operador = comando.parametro.operador
            solicitarPgto.operador_id = comando.parametro.operador_id
            solicitarPgto.codigo_atendente = comando.parametro.codigo_atendente
            solicitarPgto.nao_imprimir_comprovante_cartao = suprimirImpressao

            'Solicita o pagamento
            mNovoComando.dispositivo_destino = comando.dispositivo_origem
            ' This overwrites the sender set above: the requester becomes the destination and this
            ' host the sender.
            mNovoComando.dispositivo_origem = _config.Device
            mNovoComando.parametro = solicitarPgto

            ' Resgata total da conta
            If comando.tipo = ComandoTipo.mesa_conta Then mNovoComando.parametro.total = valor
            If comando.tipo = ComandoTipo.mesa_fechamento Then mNovoComando.parametro.total = valor

            Return mNovoComando
        End Function

#Region "Rotinas Conta Interativa"
        Private Sub RotinaMensagem(comando As Comando)
            SetComandoConcluido(comando)
            Throw New NotImplementedException()
        End Sub

        Private Sub RotinaImpressao(comando As Comando)
            SetComandoConcluido(comando)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Serves both mesa_conta and mesa_fechamento. It converts the table to a Pedido, takes the
        ''' next NFC-e number after NFCe_Numero without writing it back here, and adds up the
        ''' advances. If the payments fall short, only the difference is requested from the device;
        ''' otherwise the note is emitted. The command is concluded on both paths.
        ''' </summary>
        Public Sub RotinaMesaFechamento(comando As Comando)
            'Realiza validações
            Dim mesa As Modelo.Mesa = GetMesa(comando)
            ' The device told why, the command ends (as a failed command does in ExecutarComandos).
            If Not ValidarInformacoesMesa(comando, mesa) Then SetComandoConcluido(comando) : Exit Sub

            'SOBE A COD DO ATENDENTE DO COMANDO
            mesa.CodigoAtendimento = comando.parametro.codigo_atendente

            ' Gerar NFC-e
            Dim mPedido As Pedido = UtilConversao.MesaToPedido(mesa, Sessao.EmpresaLogada, Nothing, True, True, 0)
            Bar.Util.Util_RotinasBar.CompletarItensPedido(mPedido)
            mPedido.ValorProd = mPedido.Itens.Sum(Function(i) i.Quantidade * i.Preco) : mPedido.ValorSubTotal = mPedido.ValorProd : mPedido.ValorTotal = mPedido.ValorProd
            mPedido.Chave = System.Guid.NewGuid.ToString()

            If Not MireriaConfig.ServidorTipo = Enuns.TipoServidor.nuvem Then
                mPedido.ChaveSMobile = System.Guid.NewGuid.ToString()
            End If
            mPedido.LojaOrigem = Sessao.EmpresaLogada.Nome
            ' The number comes from the configured NFCe_Numero plus one; this routine does not
            ' update the setting.
            mPedido.NumeroCupomFiscal = MireriaConfig.NFCe_Numero + 1
            mPedido.NFCe_NRO = mPedido.NumeroCupomFiscal

            'Carrega todos os pagamentos em cartão, que podem ser varios
            Dim mPagamentos As New List(Of Pagamento)
            Dim mValorPago As Decimal = 0
            Dim mValorInformado As Decimal = 0
            ' Computed from the Pedido totals rebuilt from the items, not from the table's stored
            ' total.
            Dim mValorTotal As Decimal = (mPedido.ValorTotal - mPedido.DescontoValor).ToString("0.00")

            If mPedido.Pagamentos Is Nothing Then mPedido.Pagamentos = New List(Of Modelo.Pagamento)

            mPagamentos.AddRange(GetPagamentosMesa(mesa))


            mValorPago = mPagamentos.Sum(Function(f) f.ValorPago)
            mValorInformado = mPagamentos.Sum(Function(f) f.ValorDigitado)

            ' Change comes from the typed amounts. Example: total 50, cash typed 60 gives change
            ' 10.
            If (mValorInformado - mValorTotal) > 0 Then mPedido.Troco = (mValorInformado - mValorTotal)

            'Verifica se foi informado em cartao mas sera feito o recebimento da conta com valor em especie

            If mValorTotal > mValorPago Then
                Dim mValorDiferenca As Decimal = 0

                mValorDiferenca = (mValorTotal - mValorPago)

                Dim suprimirImpressao As Boolean = False
                Dim meio As Decimal = mValorDiferenca + mValorPago
                If mValorTotal < meio Then
                    suprimirImpressao = True
                End If

                ' A closing request always asks the device not to print the card receipt.
                If comando.tipo = ComandoTipo.mesa_fechamento Then suprimirImpressao = True

                'Gera o comando de solicitacao de pagamento
                ComandosController.EnviarComando(CriarSolicitacaoPagamento(comando, mValorDiferenca, suprimirImpressao))
            Else
                ' The NFC-e uses only the advances, replacing the empty list created above.
                mPedido.Pagamentos = mPagamentos
                EmitirNota(mPedido, mesa, comando)

            End If

            SetComandoConcluido(comando)
        End Sub

#Region "Rotina Emissao de Nota Fiscal"

        ''' <summary>
        ''' Rotina que centraliza o processo para emitir a nota.
        ''' </summary>
        Private Sub EmitirNota(ByRef pedido As Pedido, ByVal mesa As Modelo.Mesa, ByVal comando As Comando)

            EnviarMensagem(comando.dispositivo_origem, "Aguarde a emissao da NFCe...", "Aviso", 5000, ComandoMensagemTipo.info)

            If Not EmitirNFCe(pedido, mesa, comando) Then
                ' Não exibir popup duplicado com instruções ao operador
                EnviarMensagem(comando.dispositivo_origem, $"Não foi possível{ControlChars.Cr}emitir a NFCe,{ControlChars.Cr}Realize o fechamento{ControlChars.Cr}no caixa. Pressione{ControlChars.Cr}OK para continuar", "Aviso", 0, ComandoMensagemTipo.erro)
                ' Desmarca mesa lacrada
                mesa.Lacrar = False
            Else
                mRetorno = True
                EnviarMensagem(comando.dispositivo_origem, "Finalizado :)", "Aviso", 0, ComandoMensagemTipo.sucesso)
                ' Marca mesa como lacrada
                mesa.Lacrar = True
            End If

        End Sub

        ''' <summary>
        ''' Runs in a fixed order: the totals check, which messages the device itself and is turned
        ''' into False here; payment tags and change; sending through NFCeWrapper; and on success
        ''' the cashier assignment, saving, printing and deleting the table. Exceptions other than
        ''' the totals check propagate to the calling routine.
        ''' </summary>
        Private Function EmitirNFCe(ByRef pedido As Pedido, ByRef mesa As Modelo.Mesa, comando As Comando) As Boolean
            'Efetua algumas validações e ajustes
            Try
                ValidarTotaisEmissaoNFCe(pedido, comando)
            Catch ex As InvalidOperationException
                Return False
            End Try

            AtualizarPagamentos(pedido)

            ' Efetua a emissão
            Dim mNfceW As New NFCeWrapper(pedido, Sessao.EmpresaLogada, mesa)
            If mNfceW.Enviar() Then

                ' The cashier is the attendant from the command, or the logged-in seller when that
                ' ID has no seller.
                Dim vendedor = ControleFactory(Of Vendedor).GetLocal.BuscarById(comando.parametro.codigo_atendente)

                If vendedor Is Nothing Then
                    vendedor = Sessao.VendedorLogado
                End If

                ' With turn selection on, the turn, cash-register link and cashier all come from
                ' the logged-in seller, replacing the attendant.
                If (MireriaConfig.Modulos_SelecionarTurno) Then

                    'Devera ser solicitado para o operador selecionar qual o turno no inicio do sistema
                    Dim mTurno As String = Sessao.VendedorLogado.Turno

                    pedido.Turno = mTurno
                    pedido.IntegracaoCaixaId = Sessao.VendedorLogado.IntegracaoCaixaId

                    If Not vendedor.Equals(Sessao.VendedorLogado) Then
                        vendedor = Sessao.VendedorLogado
                    End If

                End If
                pedido.UsuarioCaixaCod = vendedor.ID
                pedido.UsuarioCaixa = vendedor.Nome

                ' Após emitir com sucesso, salva os dados
                PersistirDados(pedido)

                ' Must come before RemoverMesaFinalizada, because the card receipts are read from
                ' the table's advances, which that deletion removes.
                EmitirNFceRealizarImpressoes(pedido, mesa, comando)

                'Removendo as mesas Finalizadas
                RemoverMesaFinalizada(mesa)

                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Sends the DANFE print first and prints card receipts only when that command is accepted.
        ''' For each non-cancelled advance not yet printed, the establishment copy, three blank
        ''' lines and the customer copy are joined. With only a customer copy, the text begins with
        ''' the three blank lines. Errors are logged so the caller still deletes the table.
        ''' </summary>
        Private Sub EmitirNFceRealizarImpressoes(pedido As Pedido, mesa As Modelo.Mesa, comando As Comando)
            Try
                'IMPRIME O COMPROVANTE FISCAL NA MESA.
                If ComandosController.EnviarComando(CriarComandoImpressaoDanfe(comando, pedido)) Then

                    'Comprovante dos cartoes.
                    For Each adiantamento In GetAdiantamentos(mesa.ID)

                        Dim mViaCartao As String = String.Empty

                        If adiantamento.Impresso = False Then

                            If Not String.IsNullOrEmpty(adiantamento.CartaoViaEstabelecimento) Then
                                mViaCartao = adiantamento.CartaoViaEstabelecimento
                            End If

                            If Not String.IsNullOrEmpty(adiantamento.CartaoViaCliente) Then
                                mViaCartao = mViaCartao & ControlChars.CrLf & ControlChars.CrLf & ControlChars.CrLf

                                mViaCartao = mViaCartao & adiantamento.CartaoViaCliente
                            End If

                            If Not String.IsNullOrEmpty(mViaCartao) Then
                                If ComandosController.EnviarComando(CriarComandoImpressaoTexto(comando, mViaCartao)) Then

                                Else
                                    LogException.Main(New Exception("Não foi possivel realizar o comando de impresao das vias"), , True)
                                End If
                            End If


                        End If

                    Next

                Else
                    EnviarMensagem(comando.dispositivo_origem, "Não foi possivel emitir a nfce, realizar o fechamento no caixa. Pressione OK para continuar", "Aviso", 0, ComandoMensagemTipo.erro)
                End If
            Catch ex As Exception
                LogException.Main(ex, , True)
            End Try
        End Sub

        ''' <summary>
        ''' The NFC-e XML is sent with print type nfce and the logged-in seller as operator. The
        ''' text variant below uses the operator from the command instead.
        ''' </summary>
        Private Function CriarComandoImpressaoDanfe(comando As Comando, pedido As Pedido) As Comando

            Dim mNovoComando = New Comando()
            'Imprime o comprovante fiscal
            mNovoComando.tipo = ComandoTipo.envio_impressao
            mNovoComando.dispositivo_origem = _config.Device
            mNovoComando.dispositivo_destino = comando.dispositivo_origem

            Dim impressao As New ComandoParametros.Impressao
            impressao.tipo = "nfce"
            impressao.operador_id = Sessao.VendedorLogado.ID
            impressao.impressao = pedido.NFCe_XML
            mNovoComando.parametro = impressao
            Return mNovoComando
        End Function

        Private Function CriarComandoImpressaoTexto(comando As Comando, texto As String) As Comando

            Dim mNovoComando = New Comando()
            mNovoComando.tipo = ComandoTipo.envio_impressao
            mNovoComando.dispositivo_origem = _config.Device
            mNovoComando.dispositivo_destino = comando.dispositivo_origem

            Dim impressao As New ComandoParametros.Impressao
            impressao.tipo = "texto"
            impressao.operador_id = comando.parametro.operador_id
            impressao.impressao = texto
            mNovoComando.parametro = impressao
            Return mNovoComando
        End Function

        ''' <summary>
        ''' Reloads each payment's form by description, overwriting the Tag built in
        ''' GetPagamentosMesa. TpIntegra becomes 1 only when that registered form is TEF. Change is
        ''' then recomputed from the typed amounts; example: typed 60 on a 50 bill gives 10. Because
        ''' this runs after ValidarTotaisEmissaoNFCe, a positive result replaces the change that
        ''' routine added.
        ''' </summary>
        Private Sub AtualizarPagamentos(ByRef mPedido As Pedido)
            Dim valorRecebido As Decimal = 0, valorTroco As Decimal = 0
            'Preenche a Tag do pagamento com a forma de pagamento
            For Each mPagto In mPedido.Pagamentos

                mPagto.Tag = GetTagPagamento(mPagto.Descricao)
                Dim FormaPagamento = New FormaPagamento

                If mPagto.Tag IsNot Nothing AndAlso mPagto.Tag.PDV_TEF Then mPagto.TpIntegra = 1

                ' Compoe o valor recebido
                valorRecebido += mPagto.ValorDigitado
            Next

            ' Calcula o troco
            valorTroco = valorRecebido - (mPedido.ValorTotal - mPedido.DescontoValor)

            If valorTroco > 0 Then
                ' Ajusta o troco
                mPedido.Troco = valorTroco
            End If
        End Sub

        ''' <summary>
        ''' Tags the sale as restaurant, saves it to the local database and then lowers stock for
        ''' its items. The third argument is true only when the server type is BriveVo.
        ''' </summary>
        Private Sub PersistirDados(pedido As Pedido)
            Dim tasks = Servicos.SalvarVendaTask.GetInstance()

            ' Sinaliza delivery
            pedido.IntegracaoDelivery = "Restaurante"

            ' Salva a nfce
            tasks.SalvarVendaBancoDados(pedido, Enuns.TipoLocal.Local, MireriaConfig.ServidorTipo = Enuns.TipoServidor.BriveVo)
            tasks.BaixarEstoque(Enuns.TipoLocal.Local, pedido.Itens)
        End Sub

        ''' <summary>
        ''' Deletes the table and every advance with its PedidoID, cancelled ones included. Errors
        ''' are only logged, so an emitted note is not undone.
        ''' </summary>
        Private Sub RemoverMesaFinalizada(mesa As Modelo.Mesa)
            Try
                ' Remove a mesa e adiantamentos
                GetControleMesa().Deletar(String.Format("ID={0}", mesa.ID))
                GetControleMesaAdiantamento().Deletar(String.Format("PedidoID={0}", mesa.ID))
            Catch ex As Exception
                LogException.Main(ex, , True)
            End Try
        End Sub

#End Region

        ''' <summary>
        ''' Splits payments into card, where the description is the card constant, and everything
        ''' else, treated as cash. Change is the total paid minus the rounded bill and may not
        ''' exceed the cash. Example: bill 90, card 50, cash 30 and 20 give change 10: the cash
        ''' entries merge into one with 50 typed and 40 paid. With card 100 and no cash, change 10
        ''' exceeds 0 and emission is refused.
        ''' </summary>
        Private Sub ValidarTotaisEmissaoNFCe(ByRef mPedido As Modelo.Pedido, comando As Comando)
            Dim lancamentosOriginais = New List(Of Modelo.Pagamento)
            Dim valorDinheiro As Decimal = 0.0
            Dim valorCartao As Decimal = 0.0
            Dim valorTroco As Decimal = 0.0

            ' Agrega valor do troco
            For Each pagamento As Pagamento In mPedido.Pagamentos
                If pagamento.Descricao = FormaPagamentoCartao Then
                    valorCartao += pagamento.ValorPago
                Else
                    lancamentosOriginais.Add(pagamento)
                    valorDinheiro += pagamento.ValorPago
                End If
            Next

            valorTroco = (valorDinheiro + valorCartao) - (mPedido.ValorTotal - mPedido.DescontoValor).ToString("0.00")

            If valorTroco > valorDinheiro Then
                'Exibe a msg do erro
                EnviarMensagem(comando.dispositivo_origem, $"Não e permitido {ControlChars.Cr}troco para pagamentos{ControlChars.Cr}em cartao de credito.{ControlChars.Cr}Corrija as formas de{ControlChars.Cr}pagamento no caixa.{ControlChars.Cr}Aperte qualquer{ControlChars.Cr}tecla para continuar.", "Aviso", TempoMensagem, ComandoMensagemTipo.erro)
                ' EmitirNFCe catches this exception type to return False after the device has been
                ' warned.
                Throw New InvalidOperationException("Troco maior que o valor pago em dinheiro.")
            Else
                If valorTroco > 0 Then
                    mPedido.Troco += valorTroco
                End If

                If valorDinheiro > 0 Then
                    Dim pagDinheiro As New Modelo.Pagamento
                    ' The first cash entry is reused, so the merged payment keeps its description
                    ' and form.
                    pagDinheiro = lancamentosOriginais(0)
                    pagDinheiro.ValorDigitado = valorDinheiro
                    If valorTroco > 0 Then
                        ' Pagamentos com maior valor, ajusta
                        valorDinheiro -= valorTroco
                    End If
                    pagDinheiro.ValorPago = valorDinheiro
                    ' The originals are removed and the merged entry is appended, so it ends up
                    ' last in the list.
                    For Each lancamento As Pagamento In lancamentosOriginais
                        mPedido.Pagamentos.Remove(lancamento)
                    Next
                    mPedido.Pagamentos.Add(pagDinheiro)
                End If
            End If
        End Sub

#End Region

        ''' <summary>
        ''' Every message is sent as a separate envio_mensagem command from this host's device to
        ''' the given destination.
        ''' </summary>
        Private Sub EnviarMensagem(dispositivo_destino As String, mensagem As String, titulo As String, tempo_exibicao As Integer, tipo As ComandoMensagemTipo)
            Dim mComando As New Comando
            mComando.dispositivo_destino = dispositivo_destino
            mComando.dispositivo_origem = _config.Device
            mComando.tipo = ComandoTipo.envio_mensagem
            Dim mMensagem As New ComandoParametros.Mensagem
            mMensagem.mensagem = mensagem
            mMensagem.tipo = tipo
            mMensagem.titulo = titulo
            mMensagem.tempo_exibicao = tempo_exibicao
            mComando.parametro = mMensagem
            ComandosController.EnviarComando(mComando)
        End Sub

        ''' <summary>
        ''' Status is saved to the command service through EditarComando; SetComandoConcluido below
        ''' writes CONCLUIDO the same way.
        ''' </summary>
        Private Sub SetComandoRecebido(comando As Comando)
            comando.status = "RECEBIDO"
            ComandosController.EditarComando(comando)
        End Sub

        Private Sub SetComandoConcluido(comando As Comando)
            comando.status = "CONCLUIDO"
            ComandosController.EditarComando(comando)
        End Sub

#Region "CONTROLES"
        ''' <summary>
        ''' Converts each non-cancelled advance into a Pagamento, numbering IDs from 1 in query
        ''' order. Each advance's TEF and POS flags are copied onto a freshly loaded payment form.
        ''' </summary>
        Private Function GetPagamentosMesa(mMesa As Modelo.Mesa) As List(Of Modelo.Pagamento)

            Dim mPagamentos = New List(Of Modelo.Pagamento)()
            Dim cont As Integer = 1
            For Each adiantamento In GetAdiantamentos(mMesa.ID)
                Dim mPagamento As New Modelo.Pagamento

                mPagamento.ID = cont
                mPagamento.CacheEnviado = adiantamento.CacheEnviado
                mPagamento.ChaveSMobile = adiantamento.ChaveSMobile
                mPagamento.Cheques = adiantamento.Cheques
                mPagamento.DataVenda = adiantamento.DataVenda
                mPagamento.Descricao = adiantamento.Descricao
                mPagamento.NomeCartao = adiantamento.NomeCartao
                mPagamento.Bandeira = adiantamento.Bandeira
                mPagamento.NumeroDocumento = adiantamento.NumeroDocumento
                mPagamento.NumeroParcelas = adiantamento.NumeroParcelas
                mPagamento.Prazo = adiantamento.Prazo
                mPagamento.Rede = adiantamento.Rede
                mPagamento.TpIntegra = adiantamento.TpIntegra
                mPagamento.ValorDigitado = adiantamento.ValorDigitado
                mPagamento.ValorPago = adiantamento.ValorPago
                mPagamento.Vencimento = adiantamento.Vencimento
                mPagamento.Impresso = adiantamento.Impresso
                mPagamento.tpCred = adiantamento.tpCred
                Dim mTagPagamento As FormaPagamento = GetTagPagamento(mPagamento.Descricao)
                ' A description no payment form has leaves the Tag empty (the NFC-e takes it as cash).
                If mTagPagamento IsNot Nothing Then
                    mTagPagamento.PDV_TEF = adiantamento.PDV_TEF
                    mTagPagamento.PDV_POS = adiantamento.PDV_POS
                End If

                mPagamento.Tag = mTagPagamento

                mPagamentos.Add(mPagamento)

                cont += 1

            Next

            Return mPagamentos

        End Function

        Private Function GetAdiantamentos(id As Integer) As List(Of Modelo.MesaAdiantamento)
            Dim adiantamentos As New List(Of Modelo.MesaAdiantamento)
            adiantamentos = GetControleMesaAdiantamento.BuscarByWhere(String.Format("PedidoID={0} AND Cancelado=0", id))
            Return adiantamentos
        End Function

        ''' <summary>
        ''' Checks, in this order, the attendant code, that the table exists, and that its rounded
        ''' total is not zero. Each failure messages the device and returns False. With zero, a
        ''' mesa_conta command gets no message and still returns False.
        ''' </summary>
        Private Function ValidarInformacoesMesa(comando As Comando, mesa As Modelo.Mesa) As Boolean

            'Valida o codigo do operador
            If Not ValidarOperador(comando.parametro.codigo_atendente) Then
                EnviarMensagem(comando.dispositivo_origem, "O código do operador está inválido. Selecione um código válido", "Aviso", TempoMensagem, ComandoMensagemTipo.erro)
                Return False
            End If

            'Verifica se a mesa existe
            If mesa Is Nothing Then
                EnviarMensagem(comando.dispositivo_origem, $"{GetTipoCampo} não{ControlChars.Cr}encontrada!{ControlChars.Cr}Informe uma {GetTipoCampo}{ControlChars.Cr}válida.", "Aviso", TempoMensagem, ComandoMensagemTipo.erro)
                Return False
            End If

            ' Rounded first, so a remainder such as 0.004 counts as zero.
            Dim mValorTotal As Decimal = (mesa.ValorTotal - mesa.DescontoValor).ToString("0.00")
            'Verifica se a mesa tem valor
            If mValorTotal = 0 Then

                If comando.tipo = ComandoTipo.mesa_conta_parcial Then
                    EnviarMensagem(comando.dispositivo_origem, $"{GetTipoCampo} não tem valor. Selecione uma {GetTipoCampo} válida.", "Aviso", 0, ComandoMensagemTipo.erro)
                End If

                If comando.tipo = ComandoTipo.mesa_fechamento Then
                    EnviarMensagem(comando.dispositivo_origem, $"{GetTipoCampo} sem valor, favor verificar o fechamento no caixa.", "Aviso", 0, ComandoMensagemTipo.erro)
                End If

                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Valid only when a local seller exists with that ID.
        ''' </summary>
        Private Function ValidarOperador(operador As Integer) As Boolean
            Dim mVendedor As Modelo.Vendedor = ControleFactory(Of Modelo.Vendedor).GetLocal().BuscarById(CInt(operador))
            If mVendedor Is Nothing Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Returns the first form whose description matches, or Nothing when none does.
        ''' </summary>
        Private Function GetTagPagamento(filtro As String) As Modelo.FormaPagamento
            Dim cForma As New Controle.ControleFormaPagamento(StringConexaoFactory.GetDefaultStringConnectionLocal)
            Dim formas = cForma.BuscarByField("Descricao", filtro)
            If formas.Count = 0 Then
                Return Nothing
            Else
                Return formas(0)
            End If
        End Function

        ''' <summary>
        ''' Overwrites each item's service percentage with the session's current rate. Any failure,
        ''' including a non-numeric table number, is rethrown as the database message that
        ''' AlertarFalha shows on the device.
        ''' </summary>
        Private Function GetMesa(comando As Comando) As Modelo.Mesa
            Try
                Dim mMesa As Modelo.Mesa = GetControleMesa().BuscarById(CInt(comando.parametro.mesa))
                ' A table not open is Nothing: ValidarInformacoesMesa tells the device.
                If mMesa Is Nothing Then Return Nothing
                For Each item As Modelo.MesaItem In mMesa.Itens
                    item.PercentualServico = Sessao.GetTaxaServico
                Next
                Return mMesa
            Catch ex As Exception
                Throw New Exception("Não foi possível conectar ao banco de dados, favor verificar a configuração no pdv")
            End Try
        End Function

        ''' <summary>
        ''' The word used in the table messages, switching to comanda when sales are searched by
        ''' comanda.
        ''' </summary>
        Private Function GetTipoCampo() As String
            If MireriaConfig.Vendas_PesquisarPorComanda Then
                Return "Comanda"
            End If
            Return "Mesa"
        End Function

        ''' <summary>
        ''' Connects to the server database of the configured bar type and is reused for later calls
        ''' on this instance.
        ''' </summary>
        Private Function GetControleMesa() As Controle.ControleMesa
            If _controleMesa Is Nothing Then
                _controleMesa = New Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.LocalServidor))
                _controleMesa.Servidor = MireriaConfig.BAR_TipoBanco
                _controleMesa.Local = Enuns.TipoLocal.LocalServidor
            End If
            Return _controleMesa
        End Function

        Private Shared Function GetControleMesaAdiantamento() As Controle.ControleMesaAdiantamento
            If _controleMesaAdiantamento Is Nothing Then
                _controleMesaAdiantamento = New Controle.ControleMesaAdiantamento(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.LocalServidor))
            End If
            Return _controleMesaAdiantamento
        End Function

#End Region

        ''' <summary>
        ''' Writes the header lines and then the body lines, each split by Tools.DividirString at 40
        ''' characters, into one plain-text print payload.
        ''' </summary>
        Private Function GetImpressaoByPM(ByVal documento As List(Of LinhaImpressao), ByVal cabecalho As List(Of LinhaCabecalho)) As ComandoParametros.Impressao
            Dim mImpressao As New ComandoParametros.Impressao
            Dim mDocumento As New StringBuilder

            If cabecalho IsNot Nothing Then
                For Each linha As LinhaCabecalho In cabecalho
                    For Each texto As String In Tools.DividirString(linha.Texto, 40)
                        mDocumento.AppendLine(texto)
                    Next
                Next
            End If

            If documento IsNot Nothing Then
                For Each linha As LinhaImpressao In documento
                    For Each texto As String In Tools.DividirString(linha.Texto, 40)
                        mDocumento.AppendLine(texto)
                    Next
                Next
            End If


            mImpressao.impressao = mDocumento.ToString
            mImpressao.tipo = "texto"
            Return mImpressao
        End Function

#End Region

    End Class
End Namespace
