' Small enums with explicit Integer values; all start at 0 except TipoPromocaoQuantidade, and none
' skips a number.
Namespace Modelo.Enum
    Public Enum CancelarPor
        Item = 0
        TipoPesquisa = 1
    End Enum

    Public Enum FocoInicial
        Codigo = 0
        CodigoBarras = 1
        Referencia = 2
        Descricao = 3
    End Enum

    Public Enum FormaPesquisa
        Aleatoria = 0
        Exata = 1
    End Enum

    Public Enum TipoCodigo
        Numerico = 0
        Alfanumerico = 1
    End Enum

    Public Enum TipoImpressao
        ConferenciaPedido = 0
        FechamentoMesa = 1
        TeleEntrega = 2
    End Enum

    Public Enum TipoMovimento
        Entrada = 0
        Saida = 1
    End Enum

    ''' <summary>
    ''' Referencia is 1 here but 2 in FocoInicial, so casting a value between the two enums does not
    ''' keep the name.
    ''' </summary>
    Public Enum TipoPesquisa
        Codigo = 0
        Referencia = 1
        EAN = 2
    End Enum

    ''' <summary>
    ''' Because it starts at 1, a variable left at its default value 0 matches none of the three
    ''' members.
    ''' </summary>
    Public Enum TipoPromocaoQuantidade
        Multiplos = 1
        APartirDe = 2
        LeveMaisPagueMenos = 3
    End Enum

    Public Enum TipoEtiquetaBalanca
        Preco = 0
        Quantidade = 1
    End Enum

    Public Enum TipoVenda
        PreVenda = 0
        NovaVenda = 1
        Mesa = 2
    End Enum

End Namespace
