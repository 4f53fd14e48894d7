Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Modelo
    ''' <summary>
    ''' Sale (table A_CAIXA_VENDA). Cliente, Vendedor, Itens and Pagamentos are filled by
    ''' ControlePedido from their own tables.
    ''' </summary>
    <Serializable>
    Public Class Pedido
        Inherits ModeloBase
        Implements ICloneable

        Public Property ClienteID As Integer
        Public Property VendedorID As Integer
        Public Property CNPJ_CPF As String
        Public Property DataVenda As Date
        Public Property HoraVenda As Date
        Public Property DataFatura As Date
        Public Property TipoPrecoVenda As String
        Public Property Lacrar As Boolean
        Public Property Mesa As Integer
        Public Property NumeroComanda As String
        Public Property NumeroChamada As String
        Public Property CodigoIndicador As Integer
        Public Property ComissaoIndicador As Decimal
        Public Property EntregadorCodigo As Integer
        Public Property BarNomeCliente As String
        Public Property Mensagem As String
        Public Property LancamentoUsuario As String
        Public Property LancamentoDataHora As Date
        Public Property CancelamentoUsuario As String
        Public Property CancelamentoDataHora As Date
        Public Property VendaGeradaPelaMesa As Boolean
        Public Property TeleEntrega As Boolean
        Public Property Bar As Boolean
        Public Property DescontoValor As Decimal
        Public Property DescontoPercentual As Decimal
        Public Property ValorTotal As Decimal
        Public Property Troco As Decimal
        Public Property QtdComandas As Short
        Public Property QtdPessoas As Short
        Public Property LojaOrigem As String
        Public Property IntegracaoDelivery As String
        Public Property PreVenda As Boolean
        <System.ComponentModel.Description("prevenda_numero")>
        Public Property PreVendaNumero As Integer
        Public Property NumeroCupomFiscal As String
        Public Property NFCe_NRO As Integer
        Public Property NFCe_Serie As String
        Public Property NFCe_Documento As String
        Public Property Veiculo_Placa As String
        Public Property Veiculo_Marca As String
        Public Property Veiculo_Modelo As String
        Public Property Veiculo_Km As String

        Public Property Observacao As String
        Public Property Chave As String
        Public Property ChaveSMobile As String
        Public Property ChaveTroca As String
        Public Property IDVendaOrigem As Integer
        Public Property TipoTroca As Integer
        Public Property TrocaValorCredito As Decimal
        Public Property TrocaValorDevolvido As Decimal
        Public Property IntegracaoCaixaId As Integer?
        Public Property UsuarioCaixaCod As Integer
        Public Property NumeroCCF As String
        Public Property Acrescimo As Decimal
        Public Property DescontoItemValorTotal As Decimal
        Public Property ValorProd As Decimal
        Public Property ValorProdISS As Decimal
        Public Property ValorICMS As Decimal
        Public Property ValorISS As Decimal
        Public Property ValorISSDescontoIncondicionado As Decimal
        Public Property ValorTributos As Decimal
        Public Property PercentualTributos As Decimal
        Public Property NFCe_Chave As String
        Public Property NFCe_Data As String
        Public Property NFCe_Status As StatusNFCe
        Public Property NFCe_cStat As String
        Public Property NFCe_tpAmb As String
        Public Property NFCe_vNF As Decimal
        Public Property NFCe_TipoEmissao As Integer
        Public Property NFCe_DataHoraContingencia As Date
        Public Property NFCe_MotivoContingencia As String
        Public Property NFCe_Denegada As Boolean
        Public Property NFCe_TemIdEstrangeiro As Boolean
        Public Property NFCe_DigestValue As String
        Public Property NFCe_Protocolo As String
        Public Property NFCe_ProtocoloInterno As String
        Public Property NFCe_MsgErro As String
        <MemoPropriedade>
        Public Property NFCe_Recibo As String
        <MemoPropriedade>
        Public Property NFCe_XML As String
        <MemoPropriedade>
        Public Property NFCe_XML_Autorizado As String
        <MemoPropriedade>
        Public Property NFCe_XML_Cancelado As String
        <MemoPropriedade>
        Public Property NFCe_Xml_Cancelamento As String
        Public Property ValorSubTotal As Decimal
        Public Property DescontoCupom As Decimal
        Public Property ValorAcrescimoItens As Decimal
        Public Property ValorDescontadoItem As Decimal
        Public Property ValorTroca As Decimal
        Public Property VendaTrocada As Boolean
        Public Property SerieECF As String
        Public Property cancelado As Boolean
        Public Property Turno As String
        Public Property Setor As String
        Public Property UsuarioCaixa As String
        Public Property BloquearDecontoPedido As Boolean
        Public Property PossuiPromocao As Boolean
        Public Property NumeroCooCancelado As String
        Public Property NumeroDav As Integer
        Public Property TemDav As Boolean
        Public Property SAT_EquipamentoSerie As String
        Public Property BriveVoLancamentoUsuarioID As Integer
        Public Property vendamais_cupomdesconto_id As String
        Public Property CacheErro As String
        Public Property VendaLog As Boolean
        Public Property NFCe_ProtocoloVersao As String

        <IgnorarPropriedade>
        Public Property Cliente As Cliente
        <IgnorarPropriedade>
        Public Property Vendedor As Vendedor
        <IgnorarPropriedade>
        Public Property Itens As List(Of PedidoItem)
        <IgnorarPropriedade>
        Public Property Pagamentos As List(Of Pagamento)
        <IgnorarPropriedade>
        Public Property ObservacoesContribuinte As Dictionary(Of String, String)
        <IgnorarPropriedade>
        Public Property TransacoesTefOn As List(Of ModeloTEF.TransacaoTD)
        <IgnorarPropriedade>
        Public Property PedidoContingencia As Pedido
        <IgnorarPropriedade>
        Public Property NFCeData As Date?
        <IgnorarPropriedade>
        Public Property NFCeProtData As Object
        ' The note and SEFAZ's answer of the last send (003's NFe classes, which hold XML nodes): kept out of
        ' Clone's serialization, so a copy of a sent order has neither.
        <NonSerialized> Private mNFCe_ReqNotaFiscal As Object
        <NonSerialized> Private mNFCe_RetEventos As Object
        <IgnorarPropriedade>
        Public Property NFCe_ReqNotaFiscal As Object
            Get
                Return mNFCe_ReqNotaFiscal
            End Get
            Set(value As Object)
                mNFCe_ReqNotaFiscal = value
            End Set
        End Property
        <IgnorarPropriedade>
        Public Property NFCe_RetEventos As Object
            Get
                Return mNFCe_RetEventos
            End Get
            Set(value As Object)
                mNFCe_RetEventos = value
            End Set
        End Property

        <IgnorarPropriedade>
        Public Property MensagemAbastecimento As String
        ''' <summary>
        ''' What the sale's closing paid in each form, as the coupon registers it: 0 cash, 1 cheque,
        ''' 2 card, 3 duplicata, 4 TEF-off, 5 other, 7 gift credit, 9 ticket.
        ''' </summary>
        <IgnorarPropriedade>
        Public Property ValoresPagosPorForma As Decimal() = New Decimal(9) {}
        Public Function Clone() As Object Implements ICloneable.Clone
            Using ms As New MemoryStream()
                Dim bf As New BinaryFormatter()
                bf.Serialize(ms, Me)
                ms.Position = 0
                Return bf.Deserialize(ms)
            End Using
        End Function
    End Class
End Namespace
