' Defines a contract that every implementer must expose. It holds three read-write properties: a
' string list, a list of MercadoriaPromocao and a Boolean flag. It also has fifteen parameterless
' functions returning Boolean and an AtualizarPromocoes overload that takes a Date. The interface
' holds no code, so call order and the meaning of each Boolean result belong to implementations.
Imports Mireria.DataManager.Modelo

Namespace Dados.Atualizacao

    Public Interface IAtualizacao

        Property LogAtualizacao As List(Of String)
        Property ListaPromocoesAnteriores As List(Of MercadoriaPromocao)
        Property ConverterPromocao As Boolean

        Function AtualizarEstoque() As Boolean

        Function AtualizarEstoqueLojas() As Boolean

        Function AtualizarGrupos() As Boolean

        Function AtualizarPromocoes() As Boolean

        Function AtualizarPromocoes(ByVal dataAtualizacao As Date) As Boolean

        Function AtualizarEstoqueComposicao() As Boolean

        Function AtualizarCliente() As Boolean

        Function AtualizarClienteCreditoSaldo() As Boolean

        Function AtualizarClienteFones() As Boolean

        Function AtualizarOutrosCadastros() As Boolean

        Function AtualizarBairros() As Boolean

        Function AtualizarIndicadores() As Boolean

        Function AtualizarPostoBicos() As Boolean

        Function AtualizarClientesPrecos() As Boolean

        Function AtualizarUsuarios() As Boolean

        Function AtualizarConfiguracaoGeral() As Boolean

    End Interface

End Namespace
