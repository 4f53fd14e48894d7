Namespace Visao.Vendas
    ''' <summary>
    ''' What the sale's closing hands between its screens: the service fee in reais the operator set in
    ''' frmDescontoTaxaServico (0 while the fee follows the percentage) and the tabs F8 added to the
    ''' payment (frmDetalheComanda). The closing clears both when the sale ends or is left.
    ''' </summary>
    Public Module Rotinas
        Public Property FechamentoTaxaServicoValorReal As Decimal
        Public Property MesasAdicionadasParaPagamento As List(Of String)
    End Module
End Namespace
