' Models one item line linked to a header by IDCabecalho, carrying the merchandise, its sequence
' number, the quantity, the posting user and time, and string keys for header and item. Each
' stored property carries the v63 version attribute, while CacheEnviado sits apart under
' IgnorarNoRemoto. GestaoEntregaCabecalhoItensComparer identifies an item only by the header,
' merchandise and sequence triple, so quantity, keys and posting data never affect equality.
Imports ErikEJ.SqlCe
Imports MySql.Data.MySqlClient

Namespace Modelo
    <Serializable>
    Public Class GestaoEntregaCabecalhoItens
        Inherits ModeloBase

        Private _IDCabecalho As Integer
        Private _IDMercadoria As Integer
        ''' <summary>
        ''' Because the comparer includes this with IDCabecalho and IDMercadoria, the same
        ''' merchandise can appear on several lines of one header as long as the sequence differs.
        ''' </summary>
        Private _IDSequenciaMercadoria As Integer
        Private _Quantidade As Decimal
        Private _Lancamento_IDUsuario As Integer
        Private _Lancamento_DataHora As DateTime
        Private _Chave_Cabecalho As String
        Private _Chave_Item As String

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.v63)>
        Public Property IDCabecalho() As Integer
            Get
                Return _IDCabecalho
            End Get
            Set(ByVal value As Integer)
                _IDCabecalho = value
            End Set
        End Property

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.v63)>
        Public Property IDMercadoria() As Integer
            Get
                Return _IDMercadoria
            End Get
            Set(ByVal value As Integer)
                _IDMercadoria = value
            End Set
        End Property

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.v63)>
        Public Property IDSequenciaMercadoria() As Integer
            Get
                Return _IDSequenciaMercadoria
            End Get
            Set(ByVal value As Integer)
                _IDSequenciaMercadoria = value
            End Set
        End Property

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.v63)>
        Public Property Quantidade() As Decimal
            Get
                Return _Quantidade
            End Get
            Set(ByVal value As Decimal)
                _Quantidade = value
            End Set
        End Property

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.v63)>
        Public Property Lancamento_IDUsuario() As Integer
            Get
                Return _Lancamento_IDUsuario
            End Get
            Set(ByVal value As Integer)
                _Lancamento_IDUsuario = value
            End Set
        End Property

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.v63)>
        Public Property Lancamento_DataHora() As DateTime
            Get
                Return _Lancamento_DataHora
            End Get
            Set(ByVal value As DateTime)
                _Lancamento_DataHora = value
            End Set
        End Property

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.v63)>
        Public Property Chave_Cabecalho() As String
            Get
                Return _Chave_Cabecalho
            End Get
            Set(ByVal value As String)
                _Chave_Cabecalho = value
            End Set
        End Property

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.v63)>
        Public Property Chave_Item() As String
            Get
                Return _Chave_Item
            End Get
            Set(ByVal value As String)
                _Chave_Item = value
            End Set
        End Property


#Region " Implementando a lógica de pendencia "

        ''' <summary>
        ''' Defaults to False, so a newly created item reports CacheEnviado as False until some code
        ''' sets it.
        ''' </summary>
        Private _CacheEnviado As Boolean
        <IgnorarNoRemoto>
        Public Property CacheEnviado() As Boolean
            Get
                Return _CacheEnviado
            End Get
            Set(ByVal value As Boolean)
                _CacheEnviado = value
            End Set
        End Property

#End Region

    End Class

    Public Class GestaoEntregaCabecalhoItensComparer
        Implements IEqualityComparer(Of GestaoEntregaCabecalhoItens)

        Public Function Equals1(x As GestaoEntregaCabecalhoItens, y As GestaoEntregaCabecalhoItens) As Boolean Implements IEqualityComparer(Of GestaoEntregaCabecalhoItens).Equals

            ' A Nothing x raises NullReferenceException before any field is compared.
            If x.Equals(y) Then Return True

            ' VB And does not short-circuit, so all three integer comparisons always run. For
            ' example, (10, 5, 1) with quantity 2 and (10, 5, 1) with quantity 3 count as equal,
            ' while (10, 5, 2) does not.
            If x.IDCabecalho = y.IDCabecalho And
                x.IDMercadoria = y.IDMercadoria And
                x.IDSequenciaMercadoria = y.IDSequenciaMercadoria Then

                Return True
            End If

            Return False
        End Function

        Public Function GetHashCode1(obj As GestaoEntregaCabecalhoItens) As Integer Implements IEqualityComparer(Of GestaoEntregaCabecalhoItens).GetHashCode
            ' With every hash equal to 0, hash-based collections keep correct results but fall
            ' back to Equals1 for each pair.
            Return 0
        End Function

    End Class
End Namespace
