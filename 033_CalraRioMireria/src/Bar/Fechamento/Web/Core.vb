' Collects payment for an order on a networked payment terminal through this partial class, which
' extends the terminal API base class. SolicitarFinalizacao repeatedly shows a cash/card/cancel
' menu on the device until the amount due is covered, and it calls SolicitarValor to read each
' amount typed on the keypad. Cash amounts become Pagamento records directly, while card amounts
' go through AutorizarTransacao and Confirmar and are copied by TransacaoToTransacaoTD before they
' are recorded. Every device call reports its status through Ret, which is passed to
' TratarRetorno, and the order object passed in is changed in place (Pagamentos, Troco).
Imports System.Text
Imports Mireria.Api.TEF.Modelo
Imports Mireria.Api.TEF.TEFs.NTKPGWeb
Imports Mireria.Api.TEF.TEFs.NTKPGWeb.Declaracoes
Imports Mireria.Api.TEF.TEFs.NTKPGWeb.Visao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.ModeloTEF

Namespace Bar.Fechamento.Web
    Partial Public Class Core
        Inherits NTKPGWebTEFApi

        ''' <summary>
        ''' Keeps the configuration given to the constructor, which is also handed to the base
        ''' class.
        ''' </summary>
        Private config As NTKPGWebConfig

        Sub New(Configuracao As NTKPGWebConfig)
            MyBase.New(Configuracao)
            config = Configuracao
        End Sub

        ''' <summary>
        ''' Returns True when the loop ends because the balance reached zero or below, and False
        ''' only when the operator picks Cancelar. Payments and change are appended to
        ''' mPedidoFinalizar as they happen, so a cancelled run still keeps whatever was recorded
        ''' before cancelling.
        ''' </summary>
        Public Function SolicitarFinalizacao(ByVal mDispositivo As Integer, ByRef mPedidoFinalizar As Pedido) As Boolean
            Dim key As Integer
            Dim Ret As Int16
            Dim mCancelado As Boolean = True
            Dim mValorDinheiro As Decimal = 0

            Dim mListaTransacoes As List(Of TransacaoTD)
            Dim mListaPagamentos As List(Of Pagamento)
            Dim valor As Decimal

            ' The total is formatted to two decimals and converted back to Decimal, so the balance
            ' starts out rounded to cents.
            Dim mValoraPagar As Decimal = mPedidoFinalizar.ValorTotal.ToString("0.00")

            Dim temPagamento As Boolean = False

            mListaTransacoes = New List(Of TransacaoTD)
            mListaPagamentos = New List(Of Pagamento)

            Dim mValorRestante As Decimal = 0

            For Each mPagamento As Pagamento In mPedidoFinalizar.Pagamentos
                mValorRestante += mPagamento.ValorPago
            Next
            ' Amount due equals the total minus payments already on the order minus the discount.
            ' Example: total 50.00, existing payments 10.00, discount 5.00 gives 35.00.
            mValoraPagar = mValoraPagar - mValorRestante
            mValoraPagar = mValoraPagar - CDbl(mPedidoFinalizar.DescontoValor.ToString("0.00"))

            ' The loop runs until the balance is zero or negative; a cash overpayment can drive it
            ' negative, which also ends the loop.
            While mValoraPagar > 0
                Try
                    ' - Prepara entrada de dados
                    PTI_ClearKey(mDispositivo, Ret)
                    TratarRetorno(Ret)

                    ' - Inicia um novo menu
                    PTI_StartMenu(mDispositivo, Ret)
                    TratarRetorno(Ret)

                    ' - Define opções do menu para a operação a ser desmpenhada
                    PTI_AddMenuOption(mDispositivo, "Dinheiro ", Ret)
                    TratarRetorno(Ret)
                    PTI_AddMenuOption(mDispositivo, "Cartao ", Ret)
                    TratarRetorno(Ret)
                    PTI_AddMenuOption(mDispositivo, "Cancelar ", Ret)
                    TratarRetorno(Ret)
                    ' - Executa o Menu definido acima
                    Dim mOpcao As Decimal = 0
                    ' mOpcao receives the zero-based index of the chosen option, in the order the
                    ' options were added, with a timeout of 200.
                    PTI_ExecMenu(mDispositivo, "ESCOLHA A OPCAO:", 200, mOpcao, Ret)
                    ' Any non-zero status from the menu skips to the next iteration and shows the
                    ' menu again, leaving the balance unchanged.
                    If Ret = 0 Then

                        Select Case mOpcao
                            Case 0
                                ' Keeps the balance from before this payment so change can be
                                ' computed after mValoraPagar is reduced.
                                Dim mValorPagarAux As Decimal = mValoraPagar
                                valor = SolicitarValor(mDispositivo, mValorPagarAux, True, "Dinheiro")

                                If valor > 0 Then
                                    mValoraPagar -= valor
                                    mValorDinheiro += valor

                                    PTI_Display(mDispositivo, "Recebido", Ret)
                                    TratarRetorno(Ret)

                                    Dim mValorTrocoAux As Decimal = 0
                                    ' Example: 35.00 due and 40.00 typed gives change of 5.00,
                                    ' which is added to Troco. The recorded payment then has
                                    ' ValorPago 35.00 and ValorDigitado 40.00.
                                    If valor > mValorPagarAux Then
                                        mValorTrocoAux = valor - mValorPagarAux
                                        mPedidoFinalizar.Troco += mValorTrocoAux
                                    End If
                                    mPedidoFinalizar.Pagamentos.Add(GerarPagamentoEspecie(valor - mValorTrocoAux, valor))
                                End If

                            Case 1
                                ' Card amounts are read with change disallowed, so SolicitarValor
                                ' returns 0 for anything above the balance and nothing is
                                ' authorized.
                                valor = SolicitarValor(mDispositivo, mValoraPagar, False, "Cartao")
                                If valor > 0 Then
                                    Dim transacao As Transacao
                                    transacao = AutorizarTransacao(New TerminalInfo With {.terminalId = mDispositivo}, mPedidoFinalizar.NumeroCupomFiscal, valor)
                                    ' An empty authorization code is treated as not approved, and
                                    ' the transaction is undone with NaoConfirmar instead of being
                                    ' confirmed.
                                    If Not String.IsNullOrEmpty(transacao.CodigoAutorizacao) Then
                                        ' The balance is reduced and the payment recorded only
                                        ' after confirmation succeeds. A failed confirmation
                                        ' records nothing and is undone.
                                        If Confirmar(transacao) Then
                                            mListaTransacoes.Add(TransacaoToTransacaoTD(transacao))
                                            mValoraPagar -= valor
                                            mPedidoFinalizar.Pagamentos.Add(GerarPagamentoCartao(TransacaoToTransacaoTD(transacao)))
                                        ElseIf Not NaoConfirmar(transacao) Then
                                            ' An exception here leaves the loop and the method, so
                                            ' payments recorded earlier stay on the order.
                                            Throw New Exception("Não foi possível des-confirmar a transação, favor fazer isso no gerenciador")
                                        End If
                                    Else
                                        If Not NaoConfirmar(transacao) Then
                                            Throw New Exception("Não foi possível des-confirmar a transação, favor fazer isso no gerenciador")
                                        End If
                                    End If
                                End If

                            ' Setting mCancelado to False and leaving the loop is the only way
                            ' this method returns False.
                            Case 2 'Cancelar
                                mCancelado = False
                                Exit While
                        End Select
                    Else
                        Continue While
                    End If

                    ' Turns the status codes -2001 to -2005 into error dialogs owned by this
                    ' object; any other value shows nothing and the loop continues.
                    Select Case Ret

                        Case -2001
                            MessageBox.Show(Me, String.Format("Erro na execução do metodo {0}. Erro {1}", "PGW_ExecMenu", "Parâmetro inválido passado à função."), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Case -2002
                            MessageBox.Show(Me, String.Format("Erro na execução do metodo {0}. Erro {1}", "PGW_ExecMenu", "O terminal não está conectado ao Servidor de Automação Comercial."), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Case -2003
                            MessageBox.Show(Me, String.Format("Erro na execução do metodo {0}. Erro {1}", "PGW_ExecMenu", "O terminal está ocupado processando outro comando."), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Case -2004
                            MessageBox.Show(Me, String.Format("Erro na execução do metodo {0}. Erro {1}", "PGW_ExecMenu", "Não foi pressionada uma tecla no espaço de tempo definido."), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Case -2005
                            MessageBox.Show(Me, String.Format("Erro na execução do metodo {0}. Erro {1}", "PGW_ExecMenu", "O usuário pressionou a tecla [CANCEL]."), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End Select
                Catch ex As Exception
                    Throw ex
                End Try
            End While

            ' Runs after the loop ends, whether the balance was covered or the operator cancelled,
            ' and puts the fixed store text back on the device display.
            DefinirMensagemEmpresaDisplay(mDispositivo)

            Return mCancelado

        End Function

        ''' <summary>
        ''' Returns 0 when the data entry fails, when nothing is typed, or when change is not
        ''' allowed and the amount exceeds mValoraPagar. Callers treat 0 as "record nothing".
        ''' </summary>
        Private Function SolicitarValor(
            mDispositivo As Integer,
            mValoraPagar As Decimal,
            mPermitirTroco As Boolean,
            mDescricaoForma As String
        ) As Decimal

            Dim Ret As Int16
            Dim Key As Int32

            Dim mValorRetorno As Decimal = 0

            ' The {1} placeholder inserts vbCr, which splits the prompt into three display lines.
            Dim mMensagem As String = String.Format("Total a pagar:{1}R$ {0}.{1}Informe o valor:", mValoraPagar.ToString("0.00"), vbCr)
            Dim mMascara As String = " @@@.@@@.@@@,@@"
            Dim mNroMinCaracteres As Integer = 3
            Dim mNroMaxCaracteres As Integer = 20
            Dim mEcoEspacos As Boolean = False
            Dim mExigeConfirmacao As Boolean = False
            Dim mMostrarZerosEsquerda As Boolean = False
            Dim mTimeOutSegundos As Integer = 200
            ' This value is passed into PTI_GetData along with the other entry settings.
            Dim mTecla As Integer = 4
            Dim mConfirmacao As New StringBuilder

            'limpa teclado
            PTI_ClearKey(mDispositivo, Ret)
            TratarRetorno(Ret)


            ' The typed digits come back in mConfirmacao, and the entry must have between 3 and 20
            ' characters.
            PTI_GetData(mDispositivo, mMensagem, mMascara, mNroMinCaracteres, mNroMaxCaracteres, mEcoEspacos, mExigeConfirmacao, mMostrarZerosEsquerda, mTimeOutSegundos, mConfirmacao, mTecla, Ret)
            If Ret = 0 Then
                Dim valorDigitado As String = mConfirmacao.ToString
                If valorDigitado.Length > 0 Then
                    ' Agora após pegar o valor ela converte em decimal já adicionando a virgula no lugar certo..
                    mValorRetorno = CDbl(valorDigitado) / 100
                End If

                If Not mPermitirTroco Then
                    ' When the amount is over the balance, the device shows a notice and waits for
                    ' a key before 0 is returned.
                    If mValorRetorno > mValoraPagar Then

                        PTI_ClearKey(mDispositivo, Ret)
                        TratarRetorno(Ret)
                        PTI_Display(mDispositivo, String.Format("Troco nao permitido{0}para {1}.{0}Aperte qualquer{0}tecla.", vbCr, mDescricaoForma), Ret)
                        TratarRetorno(Ret)
                        PTI_WaitKey(mDispositivo, 3000, Key, Ret)
                        TratarRetorno(Ret)
                        Return 0
                    End If
                End If
            End If

            Return mValorRetorno
        End Function

        ''' <summary>
        ''' The cash payment keeps both the net amount applied to the order and the amount actually
        ''' typed, which differ by the change given.
        ''' </summary>
        Private Function GerarPagamentoEspecie(mValorPago As Decimal, mValorDigitado As Decimal) As Pagamento
            Dim mPagamento As Pagamento = New Pagamento
            mPagamento.DataVenda = Date.Now
            mPagamento.Descricao = "ESPÉCIE"
            mPagamento.ValorDigitado = mValorDigitado
            mPagamento.ValorPago = mValorPago
            Return mPagamento
        End Function

        ''' <summary>
        ''' Every field is copied from the converted transaction, and the transaction's Valor is
        ''' used both as the amount paid and as the amount typed.
        ''' </summary>
        Private Function GerarPagamentoCartao(mTransacao As TransacaoTD) As Pagamento
            Dim mPagamento As Pagamento = New Pagamento
            mPagamento.Descricao = "CARTÃO"
            mPagamento.Transacao = mTransacao
            mPagamento.ValorPago = mTransacao.Valor
            mPagamento.NomeCartao = mTransacao.Bandeira
            mPagamento.NumeroDocumento = mTransacao.CodigoAutorizacao
            mPagamento.NumeroParcelas = mTransacao.QuantidadeParcelas
            mPagamento.Rede = mTransacao.Rede
            mPagamento.ValorDigitado = mTransacao.Valor
            mPagamento.TpIntegra = 1
            mPagamento.Vencimento = Date.Now
            Return mPagamento
        End Function

        ''' <summary>
        ''' A negative device number makes the operator pick a terminal from GetListaTerminais in a
        ''' dialog, and cancelling that dialog throws "CANCELADO". The method returns True whenever
        ''' no exception is raised.
        ''' </summary>
        Public Function SolicitarTeclaDisplay(mDispositivo As Integer, mMensagem As String, mTecla As Integer, mTimeoutSegundos As Integer) As Boolean
            Dim Ret As Integer
            If mDispositivo < 0 Then
                Using frmSelecionarDispositivo As New frmSelecionarDispositivo(Me, GetListaTerminais())
                If frmSelecionarDispositivo.ShowDialog = DialogResult.OK Then
                    mDispositivo = frmSelecionarDispositivo.IDTerminalSelecionado.terminalId
                Else
                    Throw New Exception("CANCELADO")
                End If
                End Using
            End If

            ' Shows the message first, then waits for a key using the given timeout.
            MostrarMensagemDisplay(mDispositivo, mMensagem)

            TratarRetorno(Ret)

            ' - Captura uma tecla pressionada pelo usuário
            PTI_WaitKey(mDispositivo, mTimeoutSegundos, mTecla, Ret)

            TratarRetorno(Ret)

            Return True
        End Function

        Private Sub DefinirMensagemEmpresaDisplay(mDispositivoSelecionado As Integer)
            ' vbCr splits the text across two display lines.
            MostrarMensagemDisplay(mDispositivoSelecionado, String.Format(" Loja Exemplo{0}    55-55550100", vbCr))
        End Sub

        ''' <summary>
        ''' Copies the authorized transaction field by field into the TransacaoTD model that is
        ''' stored on the payment. List fields are appended only when the source list is not
        ''' Nothing.
        ''' </summary>
        Private Function TransacaoToTransacaoTD(transacao As Transacao) As TransacaoTD

            Dim mTransacao As TransacaoTD = New TransacaoTD()
            mTransacao.Administradora = transacao.Administradora
            mTransacao.Agencia = transacao.Agencia
            mTransacao.Autenticacao = transacao.Autenticacao
            mTransacao.Banco = transacao.Banco
            mTransacao.Bandeira = transacao.Bandeira
            mTransacao.PrimeiroSeisDigitos = transacao.BIN
            mTransacao.Cancelada = transacao.Cancelada
            mTransacao.CCF = transacao.CCF
            mTransacao.CMC7 = transacao.CMC7
            mTransacao.QuantidadeParcelas = transacao.QuantidadeParcelas
            mTransacao.CodigoAutorizacao = transacao.CodigoAutorizacao
            mTransacao.Confirmada = transacao.Confirmada
            mTransacao.ContaCorrente = transacao.ContaCorrente
            mTransacao.CPF_CNPJ = transacao.CPF_CNPJ
            If transacao.CupomReduzido IsNot Nothing Then
                ' AddRange appends to the list that TransacaoTD already holds, so that list must
                ' exist after construction.
                mTransacao.CupomReduzido.AddRange(transacao.CupomReduzido.ToArray)
            End If
            mTransacao.CupomVinculado = transacao.CupomVinculado
            mTransacao.Data = transacao.Data
            ' The single due date from the source is added as one element of the destination list;
            ' ValorParcela is copied the same way further down.
            mTransacao.DataVencimentoParcela.Add(transacao.DataVencimentoParcela)
            mTransacao.DescontoImediato = transacao.DescontoImediato
            mTransacao.DigitoAgencia = transacao.DigitoAgencia
            mTransacao.Finalizacao = transacao.Finalizacao
            mTransacao.FormaPagamento = transacao.FormaPagamento
            mTransacao.Hora = transacao.Hora
            ' This field is set here from HOST and set again below from TimeStampHost, so the
            ' value from TimeStampHost is the one kept.
            mTransacao.TimeStampHost = transacao.HOST
            mTransacao.Identificacao = transacao.Identificacao

            mTransacao.IdentificacaoTransacaoSaque = transacao.IdentificacaoTransacaoSaque
            mTransacao.Impressa = transacao.Impressa
            If transacao.LinhasComprovante IsNot Nothing Then mTransacao.LinhasComprovante.AddRange(transacao.LinhasComprovante.ToArray)
            mTransacao.Moeda = transacao.Moeda
            mTransacao.NomeImpresso = transacao.NomeImpresso
            mTransacao.NSU = transacao.NSU
            mTransacao.NSUTransacaoCancelada = transacao.NSUTransacaoCancelada

            mTransacao.NumeroCupom = transacao.NumeroCupomFiscal
            mTransacao.NumeroLote = transacao.NumeroLote

            mTransacao.QuantidadeParcelas = transacao.QuantidadeParcelas
            mTransacao.QuatroUltimosDigitos = transacao.QuatroUltimosDigitos
            mTransacao.Rede = transacao.Rede
            mTransacao.Status = transacao.Status

            mTransacao.TextoCliente = transacao.TextoCliente
            mTransacao.TextoOperador = transacao.TextoOperador
            mTransacao.TimeStampCancelamento = transacao.TimeStampCancelamento
            mTransacao.TimeStampHost = transacao.TimeStampHost
            mTransacao.TimeStampLocal = transacao.TimeStampLocal
            mTransacao.Tipo = transacao.Tipo
            mTransacao.TipoParcelamento = transacao.TipoParcelamento
            mTransacao.TipoPessoa = transacao.TipoPessoa
            mTransacao.ValidadeCartao = transacao.ValidadeCartao
            mTransacao.Valor = transacao.Valor
            mTransacao.ValorFormaPagamento = transacao.ValorFormaPagamento
            mTransacao.ValorOriginal = transacao.ValorOriginal

            mTransacao.ValorParcela.Add(transacao.ValorParcela)
            If transacao.ViaEstabelecimento IsNot Nothing Then mTransacao.ViaEstabelecimento.AddRange(transacao.ViaEstabelecimento.ToArray)
            If transacao.ViaCliente IsNot Nothing Then mTransacao.ViaCliente.AddRange(transacao.ViaCliente.ToArray)

            Return mTransacao
        End Function

        Public Event AtualizacaoStatusOperacao(status As Dictionary(Of Integer, String))

    End Class
End Namespace
