Option Compare Text

Imports Mireria.DataManager.Modelo

Namespace Util
    ''' <summary>
    ''' Controla o valor acumulado em espécie no caixa atual
    ''' </summary>
    Public Class ValorEspecieAcumulado
        ''' <summary>
        ''' Adiciona um valor deste tipo de pagamento no total
        ''' </summary>
        ''' <param name="mValor"></param>
        Public Shared Sub Adicionar(mValor As Decimal)
            ' Without a logged-in company there is no limit to compare against, so nothing is
            ' accumulated.
            If Sessao.EmpresaLogada Is Nothing Then Return
            ' A limit of zero or less turns tracking off, so the total is not increased and no
            ' event is raised.
            If Sessao.EmpresaLogada.FuncoesCaixa_LimiteParaSangria > 0 Then
                'Adiciona o valor ao total
                Global.Mireria.Configuracao.MireriaConfig.Vendas_ValorEspecieAcumulado += mValor
                'Valida se o novo acumulo ultrapassa o limite
                ValidarLimiteAcumulado()
            End If
        End Sub
        ''' <summary>
        ''' Adiciona um pagamento deste tipo de pagamento no total
        ''' </summary>
        ''' <param name="mPagamento"></param>
        Public Shared Sub Adicionar(mPagamento As Pagamento)
            If Not mPagamento Is Nothing Then
                ' Option Compare Text makes this comparison case-insensitive. Only payments with
                ' this description are counted.
                If mPagamento.Descricao = "ESPÉCIE" Then
                    Adicionar(mPagamento.ValorPago)
                End If
            End If
        End Sub
        ''' <summary>
        ''' Adiciona os pagamentos deste tipo de pagamento no total
        ''' </summary>
        ''' <param name="mPedido"></param>
        Public Shared Sub Adicionar(mPedido As Pedido)
            If Not mPedido Is Nothing Then
                If Not mPedido.Pagamentos Is Nothing Then
                    For Each mPagamento In mPedido.Pagamentos
                        Adicionar(mPagamento)
                    Next
                End If
            End If
        End Sub
        ''' <summary>
        ''' Ocorre quando o limite de valor de Espécie é excedido
        ''' </summary>
        ''' <param name="exedido"></param>
        Public Shared Event LimiteAcumulado(exedido As Boolean)
        ''' <summary>
        ''' Verifica se o valor acumulado supera o limite
        ''' </summary>
        Private Shared Sub ValidarLimiteAcumulado()
            'VERIFICA SE O LIMITE FOI ULTRAPASSADO
            If Global.Mireria.Configuracao.MireriaConfig.Vendas_ValorEspecieAcumulado > Sessao.EmpresaLogada.FuncoesCaixa_LimiteParaSangria Then
                ' The event is raised on every update, not only when the limit is first crossed. A
                ' total equal to the limit counts as not exceeded.
                RaiseEvent LimiteAcumulado(True)
            Else 'senão
                RaiseEvent LimiteAcumulado(False)
            End If

        End Sub
        ''' <summary>
        ''' Zera o Valor Acumulado em espécie
        ''' </summary>
        Public Shared Sub ZerarAcumulado()
            ' This raises no event, so listeners keep the last state until the next Adicionar or
            ' Definir.
            Global.Mireria.Configuracao.MireriaConfig.Vendas_ValorEspecieAcumulado = 0
        End Sub
        ''' <summary>
        ''' Define um valor ao acumulado em espécie, agindo em total como se fosse uma venda ou saída de caixa em espécie
        ''' </summary>
        ''' <param name="mValor">Novo valor total em Espécie</param>
        Public Shared Sub Definir(mValor As Decimal)
            ' Unlike Adicionar, this sets the total whether or not a limit is configured.
            Global.Mireria.Configuracao.MireriaConfig.Vendas_ValorEspecieAcumulado = mValor
            'Valida se o novo acumulo ultrapassa o limite
            ValidarLimiteAcumulado()
        End Sub
    End Class
End Namespace
