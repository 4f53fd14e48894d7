Namespace Modelo
    ''' <summary>
    ''' Product group (table A_CAIXA_GRUPOS).
    ''' </summary>
    <Serializable>
    Public Class Grupo
        Inherits ModeloBase

        Public Property Grupo As String
        <IgnorarPropriedade>
        Public Property Observacoes As List(Of RestauranteObservacao)
        Public Property GrupoAcompanhamento As String
        <IgnorarPropriedade>
        Public Property Adicionais As List(Of GrupoAdicional)
    End Class
End Namespace
