' Models one sub-item of a delivery item, linked to its parent through ItemUuid, with price,
' quantity, discount and surcharge fields that are rounded when set. GetSubTotal, GetTotal and
' SetTotal derive the line total from those fields, and Total changes only when SetTotal is
' called. The constructors guarantee a GUID-string Uuid. Clone makes an independent deep copy
' through in-memory binary serialization, including the attached Combo object.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Mireria.DataManager.Versionamento

Namespace Modelo
<Serializable()>
<BaseRestaurante()>
Public Class DeliverySubItem
    Inherits ModeloBase
    Implements ICloneable

    Public Property Uuid As String
    Public Property ItemUuid As String

    Public Property Codigo As Long
    Public Property Descricao As String

    <VersaoBancoDados(VersaoBanco.V23)>
    Public Property ComboItemId As Integer
    <VersaoBancoDados(VersaoBanco.V23)>
    Public Property Adicional As Boolean
    <IgnorarPropriedade()>
    Public Property ComboItemDescricao As String
    ''' <summary>
    ''' Because Clone serializes the whole graph, a non-null Combo is copied too, so MercadoriaCombo
    ''' must also be serializable or Clone throws.
    ''' </summary>
    <IgnorarPropriedade()>
    Public Property Combo As MercadoriaCombo

    Private quantidadeValue As Double
    Public Property Quantidade As Double
        Get
            Return quantidadeValue
        End Get
        Set(ByVal value As Double)
            ' Quantity keeps three decimals with to-even midpoint rounding, so 0.0625 is stored as
            ' 0.062.
            quantidadeValue = Math.Round(value, 3)
        End Set
    End Property
    Private precoValue As Double
    Public Property Preco As Double
        Get
            Return precoValue
        End Get
        Set(ByVal value As Double)
            precoValue = Math.Round(value, 2)
        End Set
    End Property
    Private descontoValue As Double
    Public Property Desconto As Double
        Get
            Return descontoValue
        End Get
        Set(ByVal value As Double)
            descontoValue = Math.Round(value, 2)
        End Set
    End Property
    Private acrescimoValue As Double
    Public Property Acrescimo As Double
        Get
            Return acrescimoValue
        End Get
        Set(ByVal value As Double)
            acrescimoValue = Math.Round(value, 2)
        End Set
    End Property
    ''' <summary>
    ''' Stored as given; GetTotal does not use it.
    ''' </summary>
    Public Property PizzaSabor As Boolean
    <VersaoBancoDados(VersaoBanco.V20)>
    Public Property CodigoExibicao As String

    ''' <summary>
    ''' Holds only what was last assigned; changing Preco, Quantidade, Desconto or Acrescimo does
    ''' not update it until SetTotal runs.
    ''' </summary>
    Private totalValue As Double
    Public Property Total As Double
        Get
            Return totalValue
        End Get
        Set(ByVal value As Double)
            totalValue = Math.Round(value, 2)
        End Set
    End Property

    ''' <summary>
    ''' Stores the unrounded GetTotal result through the Total setter, which rounds it to two
    ''' decimals.
    ''' </summary>
    Public Sub SetTotal()
        Total = GetTotal()
    End Sub
    Public Function GetTotal() As Double
        ' Desconto and Acrescimo are absolute amounts, not percentages, for example Preco 12.50,
        ' Quantidade 2.5, Acrescimo 1.00 and Desconto 0.25 give 31.25 + 1.00 - 0.25 = 32.00.
        Return GetSubTotal() + Acrescimo - Desconto
    End Function
    Public Function GetSubTotal() As Double
        Return Preco * Quantidade
    End Function

#Region "Construtores"
    Public Sub New()
        Uuid = Guid.NewGuid().ToString()
    End Sub
    Public Sub New(ByVal uuid As String)
        If String.IsNullOrEmpty(uuid) Then
            uuid = Guid.NewGuid().ToString()
        End If
        Me.Uuid = uuid
    End Sub
    Public Sub New(ByVal itemUuid As String, Optional ByVal uuid As String = "")
        If String.IsNullOrEmpty(uuid) Then
            uuid = Guid.NewGuid().ToString()
        End If
        Me.Uuid = uuid
        Me.ItemUuid = itemUuid
    End Sub
#End Region
#Region "MÃ©todos"
    ''' <summary>
    ''' The copy keeps the same Uuid and ItemUuid as the original.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Using stream As MemoryStream = New MemoryStream()
            Dim formatter As BinaryFormatter = New BinaryFormatter()

            formatter.Serialize(stream, Me)

            stream.Position = 0
            Return CType(formatter.Deserialize(stream), DeliverySubItem)
        End Using
    End Function
#End Region
End Class
End Namespace
