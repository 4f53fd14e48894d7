Namespace Modelo
    ''' <summary>
    ''' General settings row of the store (table A_CAIXA_CONFIGURACAO_GERAL): the app module, the cache and
    ''' restaurant-memory versions, the credit-control origin and whether the store price table applies.
    ''' </summary>
    <Serializable>
    Public Class ConfiguracaoGeral
        Inherits ModeloBase

        Public Property ModuloApp As String
        Public Property VersaoBancoCache As Integer
        Public Property VersaoMemoriaRestaurante As Integer
        Public Property TipoControleCredito As String
        Public Property tabela_preco_empresa As Boolean
    End Class
End Namespace
