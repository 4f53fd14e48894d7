Imports System.Net
Imports Newtonsoft.Json.Linq
Imports RestSharp

Namespace Utils.Vendas.VendaMais
    ''' <summary>
    ''' The VendaMais discount-coupon service (MireriaConfig.CupomDescontoVendaMais_Url) for the store
    ''' of the setting vendamais_company_id: the sign-in token, a coupon checked against the order,
    ''' redeemed, and a redemption undone. Each answer comes back as its HTTP status and JSON body; a
    ''' service that can't be reached answers status 0 with {"error"} saying so.
    ''' </summary>
    Public Class VendasMaisUtil

        Private Shared token As String

        ''' <summary>Signs the store in; False (and no token) when the service refuses or can't be reached.</summary>
        Public Shared Function GetToken() As Boolean
            token = Nothing
            Dim resposta = Enviar("auth/token", Method.POST, New JObject From {{"company_id", MireriaConfig.vendamais_company_id}}, False)
            If resposta.CodeHttp <> HttpStatusCode.OK Then Return False
            token = JToken.Parse(resposta.Data)("token")?.ToString()
            Return Not String.IsNullOrEmpty(token)
        End Function

        ''' <summary>Whether the coupon may be used on this order: 200 with data.discount_type/discount_value, or {"error"}.</summary>
        Public Shared Function VerificarCupom(codigo As String, valorPedido As Double, clienteNovo As Boolean, clienteId As String) As VendasMaisRetorno
            Return Enviar("coupons/verify", Method.POST, New JObject From {{"code", codigo}, {"order_value", valorPedido}, {"new_customer", clienteNovo}, {"customer_id", clienteId}})
        End Function

        ''' <summary>Uses the coupon checked on this order: 201 with the redemption, whose id EstornarResgateCupom takes.</summary>
        Public Shared Function ResgatarCupom(codigo As String, valorPedido As Double, clienteId As String) As VendasMaisRetorno
            Return Enviar("coupons/redeem", Method.POST, New JObject From {{"code", codigo}, {"order_value", valorPedido}, {"customer_id", clienteId}})
        End Function

        ''' <summary>Undoes a redemption: 204, or {"error"}.</summary>
        Public Shared Function EstornarResgateCupom(idResgate As String) As VendasMaisRetorno
            Return Enviar("coupons/redeem/" & Uri.EscapeDataString(If(idResgate, "")), Method.DELETE, Nothing)
        End Function

        Private Shared Function Enviar(recurso As String, metodo As Method, corpo As JObject, Optional autenticar As Boolean = True) As VendasMaisRetorno
            Dim cliente As New RestClient(MireriaConfig.CupomDescontoVendaMais_Url)
            Dim pedido As New RestRequest(recurso, metodo)
            If autenticar Then pedido.AddHeader("Authorization", "Bearer " & token)
            If corpo IsNot Nothing Then pedido.AddParameter("application/json", corpo.ToString(Newtonsoft.Json.Formatting.None), ParameterType.RequestBody)
            Dim resposta As IRestResponse = cliente.Execute(pedido)
            If resposta.ResponseStatus <> ResponseStatus.Completed Then
                LogException.Main(If(resposta.ErrorException, New Exception(resposta.ErrorMessage)), "", True)
                Return New VendasMaisRetorno With {.CodeHttp = 0, .Data = New JObject From {{"error", "Não foi possível conectar ao serviço de cupons VendaMais."}}.ToString()}
            End If
            Return New VendasMaisRetorno With {.CodeHttp = resposta.StatusCode, .Data = resposta.Content}
        End Function

    End Class

    ''' <summary>An answer of the VendaMais service: its HTTP status and body.</summary>
    Public Class VendasMaisRetorno
        Public Property CodeHttp As HttpStatusCode
        Public Property Data As String
    End Class
End Namespace
