Imports AlrarelQueroBonus.Api
Imports AlrarelQueroBonus.Client
Imports AlrarelQueroBonus.Model
Imports Mireria.DataManager.Modelo

Namespace Utils.QueroBonus
    ''' <summary>
    ''' The QueroBonus loyalty programme as the closing screen uses it, with the store's credentials of
    ''' the settings (frmPrincipal.ConfigurarQueroBonus): the customer by CPF or phone, registering one,
    ''' the verification code (PIN) sent by SMS, the customer's valid coupons and the purchase told to the
    ''' programme. An error answer reaches the screens as an Exception whose text is
    ''' ApiExeceptionComoString's, except BuscarCliente's, whose ApiException the screens read (404).
    ''' </summary>
    Public NotInheritable Class QueroBonusUtil

        Private Shared ReadOnly instancia As New QueroBonusUtil()

        Public Shared Function GetInstancia() As QueroBonusUtil
            Return instancia
        End Function

        Private Function Api() As CustomersApi
            Return New CustomersApi(New Configuration With {.ClientId = MireriaConfig.QueroBonus_ClientId, .ClientSecret = MireriaConfig.QueroBonus_ClientSecret})
        End Function

        Public Function BuscarCliente(Optional cpf As String = Nothing, Optional email As String = Nothing, Optional ddd As String = Nothing, Optional fone As String = Nothing) As CustomerInfo
            Return Api().GetCustomer(cpf, email, ddd, fone)
        End Function

        Public Function CadastrarCliente(cpf As String, nome As String, ddd As String, fone As String) As CustomerInfo
            Try
                Return Api().CreateCustomer(New CustomerCreate With {.Cpf = cpf, .Name = nome, .PhoneDdd = ddd, .PhoneNumber = fone})
            Catch ex As ApiException
                Throw New Exception(ApiExeceptionComoString(ex.ErrorContent, ex.ErrorCode), ex)
            End Try
        End Function

        Public Function EnviarCodigo(clienteId As Integer?) As CustomerCodeSend
            Try
                Return Api().SendVerificationCode(clienteId.GetValueOrDefault())
            Catch ex As ApiException
                Throw New Exception(ApiExeceptionComoString(ex.ErrorContent, ex.ErrorCode), ex)
            End Try
        End Function

        ''' <summary>The customer's coupons; codigo is the PIN received, empty without the PIN step.</summary>
        Public Function BuscarCuponsValidos(clienteId As Integer?, codigo As String) As List(Of CustomerCoupon)
            Try
                Return Api().GetValidCoupons(clienteId.GetValueOrDefault(), codigo)
            Catch ex As ApiException
                Throw New Exception(ApiExeceptionComoString(ex.ErrorContent, ex.ErrorCode), ex)
            End Try
        End Function

        ''' <summary>
        ''' Tells the programme of the customer's sale (its total paid), using up the coupon chosen (if any)
        ''' with the PIN it was chosen with.
        ''' </summary>
        Public Sub LancarVenda(cliente As CustomerInfo, pedido As Pedido, cupom As CustomerCoupon, codigo As String)
            Try
                Api().CreateOrder(New OrderCreate With {.CustomerId = cliente.Id, .Code = codigo, .Value = CDbl(pedido.ValorTotal), .CouponId = cupom?.Id, .ExternalId = CStr(pedido.ID)})
            Catch ex As ApiException
                Throw New Exception(ApiExeceptionComoString(ex.ErrorContent, ex.ErrorCode), ex)
            End Try
        End Sub

        Public Shared Function ApiExeceptionComoString(conteudo As Object, codigo As Integer) As String
            Return ApiErros.Texto(conteudo, codigo)
        End Function

    End Class
End Namespace
