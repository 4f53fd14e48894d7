Namespace Bar.Impressoes

    Partial Public Class GerenciadorSetoresImpressao

        ''' <summary>
        ''' Called after the catalogue refresh (CacheUtil.AtualizarTodos). The manager reads the
        ''' product-sector links at each question, so it holds no product list to reload.
        ''' </summary>
        Public Shared Sub ForcarCarregarMercadorias()
        End Sub

    End Class

End Namespace
