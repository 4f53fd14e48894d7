' Serializable order model whose column properties each carry a Description name and a V29
' database-version tag, while the Itens list of KDSPedidoItem carries IgnorarPropriedade instead.
' Both constructors leave an order with a non-empty LancamentoGuid, an empty item list and the
' current local time as DataHoraAbertura. Clone produces a deep copy by serializing the whole
' object graph, items included, and reading it back.
Imports Mireria.DataManager.Versionamento
Imports System.ComponentModel

Namespace Modelo
''' <summary>
''' Modelo de dados de pedido
''' </summary>
''' <remarks></remarks>
<Serializable()>
<BaseRestaurante()>
Public Class KDSPedido
    Inherits Modelo.ModeloBase
    Implements ICloneable

    Public Sub New()
        LancamentoGuid = Guid.NewGuid.ToString
        Itens = New List(Of KDSPedidoItem)
        DataHoraAbertura = DateTime.Now
    End Sub

    ''' <summary>
    ''' A Nothing or empty argument is replaced by a new GUID, so New KDSPedido("") gets a fresh key
    ''' while New KDSPedido("A1") keeps "A1".
    ''' </summary>
    Public Sub New(lancamento_guid As String)
        If String.IsNullOrEmpty(lancamento_guid) Then lancamento_guid = Guid.NewGuid.ToString
        LancamentoGuid = lancamento_guid
        Itens = New List(Of KDSPedidoItem)
        DataHoraAbertura = DateTime.Now
    End Sub

    <Description("comanda_numero")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Public Property comanda_numero As String

    <Description("mesa_numero")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Public Property MesaNumero As Integer

    <Description("sequencia")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Public Property Sequencia As Integer

    <Description("origem")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Public Property Origem As String

    <Description("cliente_nome")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Public Property ClienteNome As String

    <Description("observacao")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Public Property Observacao As String

    <Description("prioridade")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Public Property Prioridade As Integer

    <Description("data_hora_abertura")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Public Property DataHoraAbertura As DateTime

    <Description("lancamento_guid")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Public Property LancamentoGuid As String

    <Description("chave_prevenda")>
    <VersaoBancoDados(VersaoBanco.V29)>
    Public Property ChavePrevenda As String

    <IgnorarPropriedade()>
    Public Property Itens As List(Of KDSPedidoItem)

    Public Function Clone() As Object Implements ICloneable.Clone
        Using ms As New IO.MemoryStream()
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            bf.Serialize(ms, Me)
            ' Serialize leaves the stream at its end, so rewinding to 0 lets Deserialize read the
            ' bytes just written.
            ms.Position = 0
            Return DirectCast(bf.Deserialize(ms), KDSPedido)
        End Using
    End Function

End Class
End Namespace
