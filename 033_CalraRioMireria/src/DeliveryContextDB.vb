' Groups the data controllers for delivery work behind one object. Each controller is created the
' first time its property is read, then cached in a private field until Refresh clears all of
' them. Delivery, item, sub-item, payment, print-manager and table-config controllers come from
' the factory's GetMesas source. Customer, phone, seller, product, group, neighborhood and
' observation controllers come from GetLocal. The constructor runs first and copies the database
' version from the first table-config record into the shared SQLCreator.VersaoBancoRestaurante
' setting, before any property can be read.
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Public Class DeliveryContextDB
    ''' <summary>
    ''' Each field stays Nothing until its property is first read. Refresh sets it back to Nothing,
    ''' so the next read builds a new controller.
    ''' </summary>
    Private _delivery As ControleDelivery
    Private _deliveryItens As ControleDeliveryItem
    Private _deliverySubItem As ControleDeliverySubItem
    Private _deliveryPagamentos As ControleDeliveryPagamento
    Private _clientes As ControleCliente
    Private _clienteFones As ControleClienteFone
    Private _vendedores As ControleVendedor
    Private _produtos As ControleMercadoria
    Private _produtosLoja As ControleMercadoriaLoja
    Private _grupos As ControleGrupo
    Private _bairros As ControleBairro
    Private _observacoes As ControleRestauranteObservacao
    Private _gerenciadorImpressao As ControleGerenciadorImpressao
    Private _mesaConfig As ControleMesaConfig

    Public Sub New()
        ' If no table-config record exists, FirstOrDefault returns Nothing and reading VersaoBanco
        ' throws, so the object cannot be constructed. The controller built here is not kept in
        ' _mesaConfig; the MesaConfig property creates and caches its own.
        Global.Mireria.DataManager.SQLCreator.VersaoBancoRestaurante = ControleFactory(Of MesaConfig).GetMesas.BuscarTodos.FirstOrDefault.VersaoBanco
    End Sub

    Public ReadOnly Property Delivery As ControleDelivery
        Get
            ' The first read builds the controller from the GetMesas source, and later reads
            ' return that same instance until Refresh. Every property below follows this pattern.
            If _delivery Is Nothing Then _delivery = ControleFactory(Of DataManager.Modelo.Delivery).GetMesas()
            Return _delivery
        End Get
    End Property

    Public ReadOnly Property DeliveryItens As ControleDeliveryItem
        Get
            If _deliveryItens Is Nothing Then _deliveryItens = ControleFactory(Of DeliveryItem).GetMesas()
            Return _deliveryItens
        End Get
    End Property

    Public ReadOnly Property DeliveryItemAdicionais As ControleDeliverySubItem
        Get
            If _deliverySubItem Is Nothing Then _deliverySubItem = ControleFactory(Of DeliverySubItem).GetMesas()
            Return _deliverySubItem
        End Get
    End Property

    Public ReadOnly Property DeliveryPagamentos As ControleDeliveryPagamento
        Get
            If _deliveryPagamentos Is Nothing Then _deliveryPagamentos = ControleFactory(Of DeliveryPagamento).GetMesas()
            Return _deliveryPagamentos
        End Get
    End Property

    Public ReadOnly Property Clientes As ControleCliente
        Get
            ' From here through Observacoes, controllers come from GetLocal instead of GetMesas.
            ' Customer and product data is therefore read through a different factory source than
            ' the delivery records.
            If _clientes Is Nothing Then _clientes = ControleFactory(Of Cliente).GetLocal()
            Return _clientes
        End Get
    End Property

    Public ReadOnly Property ClienteFones As ControleClienteFone
        Get
            If _clienteFones Is Nothing Then _clienteFones = ControleFactory(Of ClienteFone).GetLocal()
            Return _clienteFones
        End Get
    End Property

    Public ReadOnly Property Vendedores As ControleVendedor
        Get
            If _vendedores Is Nothing Then _vendedores = ControleFactory(Of Vendedor).GetLocal()
            Return _vendedores
        End Get
    End Property

    Public ReadOnly Property Produtos As ControleMercadoria
        Get
            If _produtos Is Nothing Then _produtos = ControleFactory(Of Mercadoria).GetLocal()
            Return _produtos
        End Get
    End Property

    Public ReadOnly Property ProdutosLoja As ControleMercadoriaLoja
        Get
            If _produtosLoja Is Nothing Then _produtosLoja = ControleFactory(Of MercadoriaLoja).GetLocal()
            Return _produtosLoja
        End Get
    End Property

    Public ReadOnly Property Grupos As ControleGrupo
        Get
            If _grupos Is Nothing Then _grupos = ControleFactory(Of Grupo).GetLocal()
            Return _grupos
        End Get
    End Property

    Public ReadOnly Property Bairros As ControleBairro
        Get
            If _bairros Is Nothing Then _bairros = ControleFactory(Of Bairro).GetLocal()
            Return _bairros
        End Get
    End Property

    Public ReadOnly Property Observacoes As ControleRestauranteObservacao
        Get
            If _observacoes Is Nothing Then _observacoes = ControleFactory(Of RestauranteObservacao).GetLocal()
            Return _observacoes
        End Get
    End Property

    Public ReadOnly Property GerenciadorImpressao As ControleGerenciadorImpressao
        Get
            ' The print manager goes back to the GetMesas source, the same one the delivery
            ' records use.
            If _gerenciadorImpressao Is Nothing Then _gerenciadorImpressao = ControleFactory(Of GerenciadorImpressao).GetMesas()
            Return _gerenciadorImpressao
        End Get
    End Property

    Public ReadOnly Property MesaConfig As ControleMesaConfig
        Get
            ' This instance is cached, unlike the one used once in the constructor.
            If _mesaConfig Is Nothing Then _mesaConfig = ControleFactory(Of MesaConfig).GetMesas
            Return _mesaConfig
        End Get
    End Property

    ''' <summary>
    ''' Clears every cached controller, so each property builds a new one on its next read. It does
    ''' not repeat the version lookup from New, so SQLCreator.VersaoBancoRestaurante keeps the value
    ''' set at construction.
    ''' </summary>
    Public Sub Refresh()
        _delivery = Nothing
        _deliveryItens = Nothing
        _deliverySubItem = Nothing
        _deliveryPagamentos = Nothing
        _clientes = Nothing
        _clienteFones = Nothing
        _vendedores = Nothing
        _produtos = Nothing
        _produtosLoja = Nothing
        _grupos = Nothing
        _bairros = Nothing
        _observacoes = Nothing
        _gerenciadorImpressao = Nothing
        _mesaConfig = Nothing
    End Sub
End Class
