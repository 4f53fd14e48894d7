Imports AlrarelPay.Api.Api
Imports AlrarelPay.Api.Client
Imports AlrarelPay.Api.Model

Namespace Utils.Pix
    ''' <summary>
    ''' The AlrarelPay Pix service with the store's credentials of the settings: the store's accounts,
    ''' a charge into the main account (Pix_ContaPrincipalId) and its state, its cancellation or refund,
    ''' and transfers out to the registered cash-out accounts. Error answers come as AlrarelPay's
    ''' ApiException, which ApiExeceptionComoString turns into text.
    ''' </summary>
    Public NotInheritable Class PixUtils

        Private Shared ReadOnly instancia As New PixUtils()

        Public Shared Function GetInstancia() As PixUtils
            Return instancia
        End Function

        Private Function Api() As PixApi
            Return New PixApi(New Configuration With {.ClientId = MireriaConfig.Pix_ClientId, .ClientSecret = MireriaConfig.Pix_ClientSecret})
        End Function

        ''' <summary>The store's accounts at AlrarelPay, as the account screen lists them.</summary>
        Public Shared Function BuscarContasAlrarelPay() As List(Of PixBank)
            Return GetInstancia().Api().GetBankAccounts().
                Select(Function(c) New PixBank With {.Id = c.Id, .BankName = c.BankName, .Institution = c.InstitutionName}).ToList()
        End Function

        ''' <summary>A Pix charge of the amount into the main account, pending until the customer pays it.</summary>
        Public Function GerarTransacao(valor As Double, descricao As String) As PixTransaction
            Return Api().CreateTransaction(New PixTransactionCreate With {.Amount = valor, .BankAccountId = MireriaConfig.Pix_ContaPrincipalId, .Description = descricao})
        End Function

        ''' <summary>
        ''' The charge of a sale's Pix payment: its copy-and-paste code is shown for the customer, and each
        ''' time the cashier says it was paid the charge is looked up, until it is Approved (returned). Giving
        ''' up cancels the charge (refunds it if it was paid meanwhile) and returns Nothing.
        ''' </summary>
        Public Function ReceberPagamento(valor As Decimal, descricao As String) As PixTransaction
            Dim transacao = GerarTransacao(CDbl(valor), descricao)
            Do
                If MsgUtils.MsgPergunta($"Cobrança Pix de {valor:C} gerada. Código Pix copia e cola:{vbCrLf}{transacao.QrCode}{vbCrLf}{vbCrLf}O cliente já pagou?") <> DialogResult.Yes Then
                    IniciarCancelamentoTransacao(transacao.Id.Value, transacao.Amount.Value, "Pagamento Pix desistido")
                    Return Nothing
                End If
                transacao = ConsultarTransacao(transacao.Id.Value)
                If transacao.Status = PixTransactionStatus.Approved Then Return transacao
                If transacao.Status <> PixTransactionStatus.Pending Then Return Nothing
                MsgUtils.MsgAviso("O pagamento Pix ainda não foi confirmado.")
            Loop
        End Function

        Public Function ConsultarTransacao(id As Integer) As PixTransaction
            Return Api().GetTransaction(id)
        End Function

        ''' <summary>Cancels a charge not yet paid, or refunds one paid, with the message.</summary>
        Public Function IniciarCancelamentoTransacao(id As Integer, valor As Double, mensagem As String) As PixTransaction
            Return Api().RefundTransaction(id, valor, mensagem)
        End Function

        ''' <summary>The accounts registered for transfers out.</summary>
        Public Function GetContas() As List(Of PixCashoutBank)
            Return Api().GetCashoutBanks()
        End Function

        Public Function TransferirValor(bankId As Integer, valor As Double, mensagem As String) As PixTransaction
            Return Api().Cashout(bankId, valor, mensagem)
        End Function

        Public Shared Function ApiExeceptionComoString(conteudo As Object, codigo As Integer) As String
            Return ApiErros.Texto(conteudo, codigo)
        End Function

    End Class
End Namespace
