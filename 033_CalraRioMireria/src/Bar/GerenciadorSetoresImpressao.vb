Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Util

Namespace Bar.Impressoes

    ''' <summary>
    ''' The restaurant's print sectors of the products (A_CAIXA_MERCADORIAS_SETOR_IMPRESSAO). Only
    ''' what the counter sale asks is here: whether a product prints in a sector.
    ''' </summary>
    Public Class GerenciadorSetoresImpressao

        ''' <summary>True when the product is linked to a sector, for the logged store or for any store.</summary>
        Public Shared Function PossuiSetorImpressao(mercadoria As Global.Mireria.DataManager.Modelo.Mercadoria) As Boolean
            If mercadoria Is Nothing Then Return False
            Dim loja = If(Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada Is Nothing, Nothing, Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada.Nome)
            Dim ligacoes = New ControleMercadoriaSetorImpressao(StringConexaoFactory.GetDefaultStringConnectionLocal()).
                BuscarAlternativo("mercadoria_id = @mercadoria", New Dictionary(Of String, Object) From {{"@mercadoria", mercadoria.ID}})
            Return ligacoes.Any(Function(l) l.setor_impressao_id <> 0 AndAlso (String.IsNullOrEmpty(l.loja_origem) OrElse l.loja_origem = loja))
        End Function

    End Class

End Namespace
