Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace Servicos
Partial Public Class SalvarVendaTask

    ''' <summary>
    ''' Takes the items' quantities off the logged-in store's stock of each product
    ''' (A_CAIXA_MERCADORIAS_LOJAS) in the database local names; a negative quantity puts it back.
    ''' </summary>
    Public Sub BaixarEstoque(local As TipoLocal, itens As List(Of PedidoItem))
        Dim controle As New ControleMercadoriaLoja(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, local)) With {
            .Servidor = MireriaConfig.ServidorTipo, .Local = local}
        For Each item In itens
            Dim filtro As New Dictionary(Of String, Object) From {{"@mercadoria", item.MercadoriaID}, {"@loja", Global.CalraRio.Mireria.Util.Sessao.VendedorLogado.Loja}}
            For Each estoque In controle.BuscarAlternativo("MercadoriaCodigo = @mercadoria AND Loja = @loja", filtro)
                estoque.Estoque -= CDbl(item.Quantidade)
                controle.Atualizar(estoque)
            Next
        Next
    End Sub

End Class
End Namespace
