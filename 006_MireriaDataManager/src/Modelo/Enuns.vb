' Three enums; members of the first two carry System.ComponentModel Description attributes whose
' text can differ from the member name, as with Nao_consta_sefaz.
Imports System.ComponentModel

Namespace Modelo
    ''' <summary>
    ''' No explicit values are given, so members number from 0 in declared order: PagarDiferenca 0,
    ''' SalvarCredito 1, DevolverValor 2; reordering them changes those numbers.
    ''' </summary>
    Public Enum TipoTrocaEnum
        <Description("Pagar Diferença")>
        PagarDiferenca
        <Description("Salvar Crédito")>
        SalvarCredito
        <Description("Devolver Valor")>
        DevolverValor
    End Enum

    ''' <summary>
    ''' Values run from 0 to 13 with no gaps.
    ''' </summary>
    Public Enum StatusNFCe
        <Description("Estornado")>
        Estornado = 0
        <Description("Cancelado")>
        Cancelado = 1
        <Description("Pedido")>
        Pedido = 2
        <Description("Autorizado")>
        Autorizado = 3
        <Description("Autorizado posterior")>
        Autorizado_posterior = 4
        <Description("Pendente de envio")>
        Pendente_de_envio = 5
        <Description("Desconhecido")>
        Desconhecido = 6
        <Description("CFe Autorizado")>
        CFe_Autorizado = 7
        <Description("NF-e nao consta na base de dados da SEFAZ")>
        Nao_consta_sefaz = 8
        <Description("Rejeitado")>
        Rejeitado = 9
        <Description("Inutilizado")>
        Inutilizado = 10
        <Description("Pendente de Inutilização")>
        Pendente_de_inutilizacao = 11
        <Description("Pendente de Duplicidade")>
        Pendente_de_duplicidade = 12
        <Description("Denegada")>
        Denegada = 13
    End Enum

    ''' <summary>
    ''' Unlike the two enums above, these members have no Description attribute and are written in
    ''' upper case.
    ''' </summary>
    Public Enum EnumCaixaLancamentoOrigem
        VENDA = 0
        RECEBIMENTO = 1
        SANGRIA = 2
        SUPRIMENTO = 3
        TOTALIZADOR_BANDEIRA_CARTAO = 4
    End Enum
End Namespace
