' Serializable order-line model whose column properties each carry a Description name and a V29
' version tag. It can hold child lines of its own type in two lists, ItemAcompanhamentos and
' ItemAdicionais. The constructor stamps DataHoraRegistro with the current local time and creates
' both lists empty, while the other DateTime properties keep DateTime.MinValue until assigned.
' Clone deep-copies the line together with its nested child lines, and Equals defers to the base
' class.
Imports Mireria.DataManager.Versionamento
Imports System.ComponentModel

Namespace Modelo
''' <summary>
''' Modelo de dados de item de pedido
''' </summary>
''' <remarks></remarks>
<Serializable()>
<BaseRestaurante()>
Public Class KDSPedidoItem
    Inherits Modelo.ModeloBase
    Implements ICloneable

    Public Sub New()
        DataHoraRegistro = DateTime.Now
        ItemAcompanhamentos = New List(Of KDSPedidoItem)
        ItemAdicionais = New List(Of KDSPedidoItem)
    End Sub

    ''' <summary>
    ''' Properties with no access modifier are Public in a VB class, so these behave like the
    ''' explicitly Public ones below.
    ''' </summary>
    <Description("kds_pedido_id")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property KdsPedidoId As Integer

    <Description("mercadoria_id")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property MercadoriaId As Integer

    <Description("descricao")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property Descricao As String

    <Description("quantidade")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property Quantidade As Double

    <Description("status")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property Status As String

    <Description("atendente")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property Atendente As String

    <Description("obs_item")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property ObsItem As String

    <Description("tempo_para_preparo")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property TempoParaPreparo As Integer

    <Description("data_hora_inicioDoPreparo")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property DataHoraInicioDoPreparo As DateTime

    <Description("data_hora_pronto")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property DataHoraPronto As DateTime

    <Description("cancelado")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property Cancelado As Boolean

    <Description("cancelado_data_hora")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property CanceladoDataHora As DateTime

    <Description("cancelado_usuario")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property CanceladoUsuario As String

    <Description("data_hora_entregue")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property DataHoraEntregue As DateTime

    <Description("data_hora_registro")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property DataHoraRegistro As DateTime

    <Description("cancelado_cozinha")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Property CanceladoCozinha As Boolean

    ''' <summary>
    ''' These Integer links stay 0 until assigned.
    ''' </summary>
    <Description("kds_pedido_item_id_acomp")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Public Property KDSPedidoItemIdAcomp() As Integer

    <Description("kds_pedido_item_id_adicional")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Public Property KDSPedidoItemIdAdicional() As Integer

    <IgnorarPropriedade()>
    Public Property ItemAcompanhamentos As List(Of KDSPedidoItem)

    <IgnorarPropriedade()>
    Public Property ItemAdicionais As List(Of KDSPedidoItem)

    ''' <summary>
    ''' The binary round trip copies the child lists recursively, and the formatter tracks object
    ''' identity, so a line referenced twice in the graph is still one shared object in the copy.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Using ms As New IO.MemoryStream()
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            bf.Serialize(ms, Me)
            ms.Position = 0
            Return DirectCast(bf.Deserialize(ms), KDSPedidoItem)
        End Using
    End Function

    ''' <summary>
    ''' Delegating to MyBase keeps equality exactly as the base class defines it; GetHashCode is not
    ''' overridden here.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        Return MyBase.Equals(obj)
    End Function

End Class
End Namespace
