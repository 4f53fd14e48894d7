' Defines a combo attached to a merchandise, and MercadoriaCombo owns a list of
' MercadoriaComboItem through itens. JsonProperty attributes map the mercadoria names to produto
' keys (produto_id, produto_combo_id) and rename the pizza and price-calculation fields, so
' exchanged JSON uses those keys. Both classes deep-copy themselves with a BinaryFormatter round
' trip, which carries a combo's items along with it.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Modelo

    <Serializable>
    Public Class MercadoriaCombo
        Inherits ModeloBase
        Implements ICloneable

        Private _mercadoria_id As Integer
        Private _descricao As String
        Private _quantidade_minima As Decimal
        Private _quantidade_maxima As Decimal
        Private _ordem As Integer
        Private _restaurante_pizza As Boolean
        Private _restaurante_tipocalculo As Integer
        ''' <summary>
        ''' Stays Nothing until assigned, because neither the class nor its setter creates a list;
        ''' callers must assign one before adding items.
        ''' </summary>
        Private _itens As List(Of MercadoriaComboItem)

        ''' <summary>
        ''' Serialized as produto_id, so incoming JSON fills this property only from that key; a key
        ''' named mercadoria_id would be ignored.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty("produto_id")>
        Public Property mercadoria_id() As Integer
            Get
                Return _mercadoria_id
            End Get
            Set(ByVal value As Integer)
                _mercadoria_id = value
            End Set
        End Property

        Public Property descricao() As String
            Get
                Return _descricao
            End Get
            Set(ByVal value As String)
                _descricao = value
            End Set
        End Property

        ''' <summary>
        ''' The setters accept any values, and nothing here enforces quantidade_minima being at most
        ''' quantidade_maxima.
        ''' </summary>
        Public Property quantidade_minima() As Decimal
            Get
                Return _quantidade_minima
            End Get
            Set(ByVal value As Decimal)
                _quantidade_minima = value
            End Set
        End Property

        Public Property quantidade_maxima() As Decimal
            Get
                Return _quantidade_maxima
            End Get
            Set(ByVal value As Decimal)
                _quantidade_maxima = value
            End Set
        End Property

        Public Property ordem() As Integer
            Get
                Return _ordem
            End Get
            Set(ByVal value As Integer)
                _ordem = value
            End Set
        End Property

        <Newtonsoft.Json.JsonProperty("habilitar_pizza")>
        Public Property restaurante_pizza() As Boolean
            Get
                Return _restaurante_pizza
            End Get
            Set(ByVal value As Boolean)
                _restaurante_pizza = value
            End Set
        End Property

        <Newtonsoft.Json.JsonProperty("tipo_calculo_preco")>
        Public Property restaurante_tipocalculo() As Integer
            Get
                Return _restaurante_tipocalculo
            End Get
            Set(ByVal value As Integer)
                _restaurante_tipocalculo = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the scalar combo properties, this one is marked IgnorarPropriedade, while JSON
        ''' still carries it under itens.
        ''' </summary>
        <IgnorarPropriedade>
        <Newtonsoft.Json.JsonProperty("itens")>
        Public Property itens() As List(Of MercadoriaComboItem)
            Get
                Return _itens
            End Get
            Set(ByVal value As List(Of MercadoriaComboItem))
                _itens = value
            End Set
        End Property

        ''' <summary>
        ''' MercadoriaComboItem is also Serializable, so the round trip copies the itens list and
        ''' every item in it, and editing the clone's items leaves the original untouched.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Using stream As New MemoryStream()
                Dim formatter As New BinaryFormatter()
                formatter.Serialize(stream, Me)
                stream.Position = 0
                Return CType(formatter.Deserialize(stream), MercadoriaCombo)
            End Using
        End Function

    End Class

    <Serializable>
    Public Class MercadoriaComboItem
        Inherits ModeloBase
        Implements ICloneable

        Private _mercadoria_combo_id As Integer
        Private _mercadoria_id As Integer
        Private _preco_venda As Decimal

        Private _quantidade As Decimal
        Private _codigo_pdv As String

        ''' <summary>
        ''' Links the item back to its combo and appears in JSON as produto_combo_id.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty("produto_combo_id")>
        Public Property mercadoria_combo_id() As Integer
            Get
                Return _mercadoria_combo_id
            End Get
            Set(ByVal value As Integer)
                _mercadoria_combo_id = value
            End Set
        End Property

        <Newtonsoft.Json.JsonProperty("produto_id")>
        Public Property mercadoria_id() As Integer
            Get
                Return _mercadoria_id
            End Get
            Set(ByVal value As Integer)
                _mercadoria_id = value
            End Set
        End Property

        Public Property preco_venda() As Decimal
            Get
                Return _preco_venda
            End Get
            Set(ByVal value As Decimal)
                _preco_venda = value
            End Set
        End Property

        Public Property quantidade() As Decimal
            Get
                Return _quantidade
            End Get
            Set(ByVal value As Decimal)
                _quantidade = value
            End Set
        End Property

        ''' <summary>
        ''' The only property of the item with a database version tag, v68; the others carry none.
        ''' </summary>
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.v68)>
        Public Property codigo_pdv() As String
            Get
                Return _codigo_pdv
            End Get
            Set(ByVal value As String)
                _codigo_pdv = value
            End Set
        End Property

        ''' <summary>
        ''' Same round trip as the combo's Clone, yielding an item independent of the original.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Using stream As New MemoryStream()
                Dim formatter As New BinaryFormatter()
                formatter.Serialize(stream, Me)

                stream.Position = 0
                Return CType(formatter.Deserialize(stream), MercadoriaComboItem)
            End Using
        End Function

    End Class

End Namespace
