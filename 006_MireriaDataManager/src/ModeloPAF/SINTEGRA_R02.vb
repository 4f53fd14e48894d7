Imports Mireria.DataManager.Modelo

Namespace ModeloPAF
    ''' <summary>
    ''' Daily closing summary row. Each position comment gives start column, width and N for numeric
    ''' or A for text. A field starts where the previous one ends: NumeroFabricacao at 004 plus
    ''' width 17 puts MFAdicional at 021.
    ''' </summary>
    Public Class R02
        Inherits ModeloBase

        ' Tipo = "02"
        Public Property Tipo As String ' 002 02 N 02 02
        ''' <summary>
        ''' Tipo covers columns 002 to 003, so no property in any of these records holds column 001.
        ''' </summary>
        Public Property NumeroFabricacao As String ' 004 17 A
        Public Property MFAdicional As String ' 021 01 A
        Public Property ModeloECF As String ' 022 20 A
        ''' <summary>
        ''' Numeric fields are held as text, so they must already carry the padding needed to fill
        ''' their full width.
        ''' </summary>
        Public Property NumeroUsuario As String ' 042 02 N
        Public Property CRZ As String ' 044 06 N
        Public Property COO As String ' 050 06 N
        Public Property CRO As String ' 056 04 N
        Public Property DataMovimento As String ' 060 06 N DDMMAA
        Public Property DataEmissao As String ' 066 06 N DDMMAA
        Public Property HoraEmissao As String ' 072 06 N HHMMSS
        Public Property VendaBrutaDiaria As String ' 078 14 N( Deve ser igual ao valor do campo "13  VALOR
        Public Property ParametroECFIncidenciaDescontoISSQN As String ' 092 01 A
        Public Property ValorGrandeTotalFinal As String ' 093 18 N
        ''' <summary>
        ''' This is the last positioned field: it starts at 111 with width 6, so the row ends at
        ''' column 116.
        ''' </summary>
        Public Property DataReferencia As Date ' 111 06 N DDMMAA
        ''' <summary>
        ''' LojaOrigem has no column, so it travels with the row but sits outside the fixed-width
        ''' layout.
        ''' </summary>
        Public Property LojaOrigem As String

    End Class

    ''' <summary>
    ''' Partial-totals row, carrying the same printer fields as R02 plus CRZ.
    ''' </summary>
    Public Class R03
        Inherits ModeloBase

        ' Tipo = "03"
        Public Property Tipo As String ' 002 02 N 03 03
        Public Property NumeroFabricacao As String ' 04 17 A
        Public Property MFAdicional As String ' 021 01 A
        Public Property ModeloECF As String ' 022 20 A
        Public Property NumeroUsuario As String ' 042 02 N
        Public Property CRZ As String ' 044 06 N
        Public Property TotalizadorParcial As String ' 050 07 A
        Public Property ValorAcumulado As String ' 057 18 N( Informar a quinta casa decimal.
        Public Property DataReferencia As Date ' 075 06 N DDMMAA
        Public Property LojaOrigem As String

    End Class

    ''' <summary>
    ''' Sales receipt row. R05 repeats the same CCF and COO fields for its items.
    ''' </summary>
    Public Class R04
        Inherits ModeloBase

        ' Tipo = "04"
        Public Property Tipo As String ' 002 02 N 04 04
        Public Property NumeroFabricacao As String ' 04 17 A
        Public Property MFAdicional As String ' 021 01 A
        Public Property ModeloECF As String ' 022 20 A
        Public Property NumeroUsuario As String ' 042 02 N
        Public Property CCF As String ' 044 06 N
        Public Property COO As String ' 050 06 N
        Public Property DataInicioEmissao As String ' 056 006 N DDMMAA
        Public Property SubTotalDocumento As String ' 062 014 Informar quando o modelo do
        Public Property DescontoSubTotal As String ' 076 013 N Informativo no caso de
        Public Property IndicadorTipoDesconto As String ' 089 01 A "por valor" ou "por percentual"
        Public Property AcrescimoSubTotal As String ' 090 013 N Informar o modelo da ECF
        Public Property IndicadorTipoAcrescimo As String ' 103 01 A "por valor" ou "por percentual"
        Public Property ValorTotalLiquido As String ' 104 014 N Informar o modelo da ECF
        Public Property IndicadorCancelamento As String ' 118 01 A "S" se cancelado,
        Public Property CancelamentoAcrescimoSubTotal As String ' 119 013 N Informar o modelo da ECF
        Public Property OrdemDescontoAcrescimo As String ' 132 01 A DA - desconto seguido de
        Public Property NomeAdquirente As String ' 133 30 A Obrigatório caso obtido
        Public Property CPFCNPJAdquirente As String ' 163 14 N Obrigatório caso obtido
        Public Property LojaOrigem As String
        ''' <summary>
        ''' DataReferencia has no column in the layout.
        ''' </summary>
        Public Property DataReferencia As Date

    End Class

    ''' <summary>
    ''' Line item row. NumeroItem is three numeric digits, so it holds at most 999.
    ''' </summary>
    Public Class R05
        Inherits ModeloBase

        ' Tipo = "05"
        Public Property Tipo As String ' 002 02 N 05 05
        Public Property NumeroFabricacao As String ' 04 17 A
        Public Property MFAdicional As String ' 021 01 A
        Public Property ModeloECF As String ' 022 20 A
        Public Property NumeroUsuario As String ' 042 02 N
        Public Property CCF As String ' 044 06 N
        Public Property COO As String ' 050 06 N
        Public Property NumeroItem As String ' 056 03 N
        Public Property Descricao As String ' 059 29 A
        Public Property Quantidade As String ' 088 07 N(Quando o item contiver decimais.
        Public Property CodigoProdutoServico As String ' 095 13 A
        Public Property Unidade As String ' 108 03 A
        Public Property ValorUnitario As String ' 111 08 N informar o valor unitário quando
        Public Property DescontoItem As String ' 119 08 N (Informar a cópia da redução
        Public Property AcrescimoItem As String ' 127 08 N(Informativo no caso de
        Public Property ValorTotalLiquido As String ' 135 14 N Informar o valor do item
        Public Property TotalizadorParcial As String ' 149 07 A Confirmar qual informação
        Public Property IndicadorCancelamento As String ' 156 01 A "S" se cancelado,
        Public Property QuantidadeCancelada As String ' 157 07 N(Quando o item contiver decimais.
        Public Property ValorCancelado As String ' 164 08 N Valor total do item.
        Public Property CancelamentoAcrescimoItem As String ' 172 14 N Valor total do item que está
        Public Property IAT As String ' 186 01 A(Somente no caso do estado
        Public Property IPPT As String ' 187 01 A(Somente no caso do estado
        Public Property CasasDecimaisQuantidade As String ' 188 01 N( Conforme Ato Cotepe 44/98
        ''' <summary>
        ''' This is the last positioned field, so the row ends at column 189.
        ''' </summary>
        Public Property CasasDecimaisValorUnitario As String ' 189 01 N( Conforme Ato Cotepe 44/98

        Public Property LojaOrigem As String
        Public Property DataReferencia As Date

    End Class
End Namespace
