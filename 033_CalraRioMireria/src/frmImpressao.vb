' Sends table or coupon items to the sector printers through GerenciadorSetoresImpressao, using a
' form that does its work in Load and then closes itself. The constructors turn their input into
' one list of MesaItem: table items are used as given, while PedidoItem entries become new
' MesaItem objects keyed by the coupon number. When BAR_ImpressaoASync is on, the constructors
' instead save the items as unprinted, and Load closes without printing unless ForcarImpressao was
' set before the form was shown. The printing manager's ImpressaoFinalizada is relayed through
' SetFocus as this form's own event, and FormClosed unsubscribes and clears the state.
Option Compare Text

Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Public Class frmImpressao

#Region "Atributos"

    Private lockMesasLivres As Object = New Object
    Private mMesa As Mesa
    Private mMesaItem As MesaItem
    Private mListaMesaItem As List(Of MesaItem)
    Private mVendaItem As PedidoItem
    Private mTipoImpressora As TipoImpressoraRestaurante
    Private mListaImpressoes As List(Of System.Text.StringBuilder) ''' Lista de impressões por setores
    Private mListaImpressaoSetor As New List(Of ImpressaoSetor) ''' Variável interna para identificar o número do setor da impressão
    Private mImpressora As String
    Private mAtendente As String
    ''' <summary>
    ''' Prefix label for the identifier, kept as "Mesa: " for table items and replaced by "NR.Cupom:
    ''' " in both PedidoItem constructors.
    ''' </summary>
    Private mCampo As String = "Mesa: "
    Private mID As String
    Private mGerarBuffer As Boolean = False
    Private mReImpressao As Boolean
    Private mComandaEletronica As Boolean = False
    Private mObservacao As String
    Private mIDAuxiliar As Integer
    Private mVendaPelaMesa As Boolean
    Private mMesaBuscada As Boolean
#End Region

#Region "Events"
    Public Event ImpressaoFinalizada()
    ''' <summary>
    ''' Must be assigned before the form loads, because ImprimirBuffer reads it. Thanks to Option
    ''' Compare Text, the check against "BALCÃO" also matches a value such as "balcão".
    ''' </summary>
    Public Property mOrigemImpressao() As String
#End Region


#Region "Construtors"
    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Private mControleMesa As DataManager.Controle.ControleMesa
    ''' <summary>
    ''' Created lazily on first use with the Bar connection string for the configured database type,
    ''' then cached so later calls on this form reuse the same controller.
    ''' </summary>
    Private Function GetControleMesa() As DataManager.Controle.ControleMesa
        If mControleMesa Is Nothing Then
            mControleMesa = New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Bar))
            mControleMesa.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesa.Local = Enuns.TipoLocal.Bar
        End If

        Return mControleMesa
    End Function

    Private mControleMesaitem As ControleMesaItem
    ''' <summary>
    ''' Same lazy, cached setup as GetControleMesa, but for the item controller used to save items
    ''' as unprinted in background mode.
    ''' </summary>
    Private Function GetControleMesaItem() As ControleMesaItem
        If mControleMesaitem Is Nothing Then
            mControleMesaitem = New ControleMesaItem(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Bar))
            mControleMesaitem.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesaitem.Local = Enuns.TipoLocal.Bar
        End If

        Return mControleMesaitem
    End Function

    ''' <summary>
    ''' Single-item constructor. When no table is passed, it loads the table by the item's IDMesa
    ''' and sets mMesaBuscada, which ImprimirBuffer later uses to treat a "BALCÃO" origin as a table
    ''' sale.
    ''' </summary>
    Public Sub New(ByVal Item As MesaItem, ByVal Atendente As String, Optional ByVal gerarBuffer As Boolean = False, Optional ByVal reimpressao As Boolean = False, Optional comandaEletronica As Boolean = False, Optional ByVal mesa As Mesa = Nothing)
        Me.New()

        If mesa Is Nothing Then
            mesa = GetControleMesa().BuscarById(Item.IDMesa)
            mMesaBuscada = True

        End If
        Me.mMesa = mesa
        Me.mComandaEletronica = comandaEletronica
        Me.mReImpressao = reimpressao

        ' In background printing mode the item is only flagged as unprinted and saved through
        ' ControleMesaItem. Only the item list and attendant are kept, for a forced print.
        If MireriaConfig.BAR_ImpressaoASync Then
            Item.Impresso = False
            GetControleMesaItem.Atualizar(Item)
            Me.mAtendente = Atendente
            Me.mListaMesaItem = New List(Of MesaItem)
            Me.mListaMesaItem.Add(Item)
        Else
            If mesa IsNot Nothing Then Me.mIDAuxiliar = mesa.IDAuxiliar
            Me.mMesaItem = Item
            Me.mMesaItem.IDMesa = Item.IDMesa
            Me.mMesaItem.IDAuxiliar = Item.IDAuxiliar
            Me.mMesaItem.Acompanhamentos = Item.Acompanhamentos
            Me.mMesaItem.CodigoMercadoria = Item.CodigoMercadoria
            Me.mMesaItem.Observacao = Item.Observacao
            Me.mMesaItem.QuantidadeVendida = Item.QuantidadeVendida
            ' The service percentage comes from the current session rather than from the incoming
            ' item.
            Me.mMesaItem.PercentualServico = Util.Sessao.GetTaxaServico
            Me.mMesaItem.PrecoVendido = Item.PrecoVendido
            Me.mMesaItem.AtendenteItem = Item.AtendenteItem
            Me.mMesaItem.AtendenteItemNome = Item.AtendenteItemNome
            Me.mMesaItem.NumeroChamada = Item.NumeroChamada
            Me.mMesaItem.BarClienteNome = Item.BarClienteNome
            Me.mMesaItem.ListaSetoresImpressao = Item.ListaSetoresImpressao
            Me.mMesaItem.GUIDItem = Item.GUIDItem
            Me.mMesaItem.pedido_sequencia = Item.pedido_sequencia
            Me.mAtendente = Atendente
            If mesa IsNot Nothing Then
                ' The registration time becomes the table's opening time. If no table was found,
                ' the current time is used, formatted as dd/MM/yyyy HH:mm:ss.
                Me.mMesaItem.DataHoraRegistro = mesa.DataHoraAbertura
            Else
                Me.mMesaItem.DataHoraRegistro = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
            End If
            Me.mGerarBuffer = gerarBuffer
            Me.mListaMesaItem = New List(Of MesaItem)
            Me.mListaMesaItem.Add(Me.mMesaItem)
        End If

    End Sub

    ''' <summary>
    ''' List constructor. When mesa is not passed, ListaItens must hold at least one item:
    ''' FirstOrDefault on an empty list gives Nothing, and reading IDMesa from it throws. Unlike the
    ''' single-item constructor, it does not set mMesaBuscada.
    ''' </summary>
    Public Sub New(ByVal ListaItens As List(Of MesaItem), ByVal Atendente As String, Optional ByVal gerarBuffer As Boolean = False, Optional ByVal reimpressao As Boolean = False, Optional comandaEletronica As Boolean = False, Optional ByVal mesa As Mesa = Nothing)
        Me.New()
        If mesa Is Nothing Then
            mesa = GetControleMesa().BuscarById(ListaItens.FirstOrDefault.IDMesa)

        End If
        Me.mMesa = mesa
        Me.mComandaEletronica = comandaEletronica
        Me.mReImpressao = reimpressao

        Me.mListaMesaItem = ListaItens

        If MireriaConfig.BAR_ImpressaoASync Then
            ' In background mode, every item in the list is flagged unprinted and saved one by
            ' one; the attendant is not stored in this branch.
            For Each item In ListaItens
                item.Impresso = False
                GetControleMesaItem.Atualizar(item)
            Next
        Else
            ' Only the first item of the list gets the table's IDAuxiliar context and the
            ' registration time; the other items keep their own values.
            Me.mMesaItem = Me.mListaMesaItem.FirstOrDefault
            Me.mAtendente = Atendente
            If mesa IsNot Nothing Then
                Me.mIDAuxiliar = mesa.IDAuxiliar
                Me.mMesaItem.DataHoraRegistro = mesa.DataHoraAbertura
            Else
                Me.mMesaItem.DataHoraRegistro = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
            End If
            Me.mGerarBuffer = gerarBuffer

        End If
    End Sub

    ''' <summary>
    ''' Builds a single MesaItem from an order item. The coupon number is stored in IDMesa, and
    ''' mVendaPelaMesa is always set to True on this path.
    ''' </summary>
    Public Sub New(ByVal VendaItem As PedidoItem, ByVal Atendente As String, ByVal numeroCupom As String, Optional ByVal impressoraPadrao As TipoImpressoraRestaurante = TipoImpressoraRestaurante.Cozinha, Optional comandaEletronica As Boolean = False)
        Me.New()
        mVendaPelaMesa = True
        mTipoImpressora = impressoraPadrao

        Try
            mComandaEletronica = comandaEletronica
            mCampo = "NR.Cupom: "
            Me.mVendaItem = VendaItem
            Me.mAtendente = Atendente
            Me.mMesaItem = New MesaItem
            Me.mMesaItem.IDMesa = numeroCupom
            Me.mMesaItem.CodigoMercadoria = Me.mVendaItem.MercadoriaID
            Me.mMesaItem.Descricao = Me.mVendaItem.Mercadoria.Descricao
            Me.mMesaItem.PercentualServico = Util.Sessao.GetTaxaServico
            Me.mMesaItem.PrecoVendido = Convert.ToDouble(Me.mVendaItem.Preco)
            Me.mMesaItem.QuantidadeVendida = Convert.ToDouble(Me.mVendaItem.Quantidade)
            Me.mMesaItem.DataHoraRegistro = Me.mVendaItem.DataHoraDigitacao
            Me.mMesaItem.Observacao = Me.mVendaItem.ObservacaoItem
            Me.mMesaItem.AtendenteItemNome = Atendente
            Me.mMesaItem.NumeroChamada = mVendaItem.NumeroChamada
            Me.mMesaItem.Acompanhamentos = Me.mVendaItem.Acompanhamentos
            Me.mMesaItem.AdicionalMesaItemGUID = Me.mVendaItem.AdicionalMesaItemGUID
            Me.mMesaItem.BarClienteNome = Me.mVendaItem.BarClienteNome
            Me.mMesaItem.GUIDItem = Me.mVendaItem.ChaveSMobileItem
            Me.mListaMesaItem = New List(Of MesaItem)
            Me.mListaMesaItem.Add(Me.mMesaItem)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The parameter mVendaPelaMesa shadows the field, so Me. is needed to assign the field. Each
    ''' order item becomes a new MesaItem. An empty ListaItens leaves an empty print list, and after
    ''' the loop mVendaItem and mMesaItem point to the last item.
    ''' </summary>
    Public Sub New(ByVal ListaItens As List(Of PedidoItem), ByVal Atendente As String, ByVal numeroCupom As String, Optional ByVal impressoraPadrao As TipoImpressoraRestaurante = TipoImpressoraRestaurante.Cozinha, Optional comandaEletronica As Boolean = False, Optional ByVal mVendaPelaMesa As Boolean = False)
        Me.New()
        mTipoImpressora = impressoraPadrao
        Me.mVendaPelaMesa = mVendaPelaMesa
        Try

            Me.mListaMesaItem = New List(Of MesaItem)
            For Each VendaItem In ListaItens
                mComandaEletronica = comandaEletronica
                mCampo = "NR.Cupom: "
                Me.mVendaItem = VendaItem
                Me.mAtendente = Atendente
                Me.mMesaItem = New MesaItem
                Me.mMesaItem.IDMesa = numeroCupom
                Me.mMesaItem.CodigoMercadoria = Me.mVendaItem.MercadoriaID
                Me.mMesaItem.Descricao = Me.mVendaItem.Mercadoria.Descricao
                Me.mMesaItem.PercentualServico = Util.Sessao.GetTaxaServico
                Me.mMesaItem.PrecoVendido = Convert.ToDouble(Me.mVendaItem.Preco)
                Me.mMesaItem.QuantidadeVendida = Convert.ToDouble(Me.mVendaItem.Quantidade)
                Me.mMesaItem.DataHoraRegistro = Me.mVendaItem.DataHoraDigitacao
                Me.mMesaItem.Observacao = Me.mVendaItem.ObservacaoItem
                Me.mMesaItem.AtendenteItemNome = Atendente
                Me.mMesaItem.NumeroChamada = mVendaItem.NumeroChamada
                Me.mMesaItem.Acompanhamentos = Me.mVendaItem.Acompanhamentos
                Me.mMesaItem.Adicionais = Me.mVendaItem.Adicionais
                Me.mMesaItem.AdicionalMesaItemGUID = Me.mVendaItem.AdicionalMesaItemGUID
                Me.mMesaItem.GUIDItem = Me.mVendaItem.ChaveSMobileItem
                Me.mMesaItem.pedido_sequencia = Me.mVendaItem.pedido_sequencia
                Me.mListaMesaItem.Add(Me.mMesaItem)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Methods"

    Public Function GetObservacao() As String
        Return Me.mObservacao
    End Function

    ''' <summary>
    ''' PrepararReport calls Run, which calls ImprimirBuffer, so all printing starts from this one
    ''' chain triggered by Load.
    ''' </summary>
    Private Sub PrepararReport()
        Run()
    End Sub

    Private Sub Run()

        Me.ImprimirBuffer()

    End Sub

    ''' <summary>
    ''' Subscribes before the background-mode check and before ImprimirSetores, so a finish raised
    ''' during the call is already caught. The subscription stays in place even on the early exit
    ''' until FormClosed removes it.
    ''' </summary>
    Private Sub ImprimirBuffer()
        'Envia para cozinha e para bar
        AddHandler Bar.Impressoes.GerenciadorSetoresImpressao.ImpressaoFinalizada, AddressOf SetFocus
        ' Background mode without a forced print sends nothing here, since the constructors
        ' already saved the items as unprinted.
        If MireriaConfig.BAR_ImpressaoASync And ForcarImpressao = False Then
            Exit Sub
        End If

        If mMesaBuscada AndAlso mOrigemImpressao = "BALCÃO" Then
            mVendaPelaMesa = True
        End If
        Bar.Impressoes.GerenciadorSetoresImpressao.ImprimirSetores(Me.mListaMesaItem, mVendaPelaMesa, mOrigemImpressao)

    End Sub

    ''' <summary>
    ''' Brings this form to the front and re-raises the printing manager's finish as this form's own
    ''' ImpressaoFinalizada for whoever holds the form.
    ''' </summary>
    Private Sub SetFocus()
        Me.Focus()
        RaiseEvent ImpressaoFinalizada()
    End Sub

    ''' <summary>
    ''' Load both decides and performs the work: background mode closes at once unless forced;
    ''' otherwise the print runs synchronously and the form closes right after.
    ''' </summary>
    Private Sub frmImpressao_Load(sender As Object, e As EventArgs) Handles Me.Load
        If MireriaConfig.BAR_ImpressaoASync And ForcarImpressao = False Then
            Me.Close()
            Exit Sub
        End If
        PrepararReport()
        Me.Close()
    End Sub

    Private Sub frmImpressao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Removing the handler stops later finishes from calling SetFocus on this closed form. It
        ' must match the AddressOf SetFocus used in ImprimirBuffer.
        RemoveHandler Bar.Impressoes.GerenciadorSetoresImpressao.ImpressaoFinalizada, AddressOf SetFocus

        ' Drops references to the table, items and buffers and resets the printer type to Bar, so
        ' a closed form holds no order data.
        Me.mMesa = Nothing
        Me.mMesaItem = Nothing
        If Me.mListaMesaItem IsNot Nothing Then
            Me.mListaMesaItem.Clear()
            Me.mListaMesaItem = Nothing
        End If
        Me.mVendaItem = Nothing
        Me.mTipoImpressora = TipoImpressoraRestaurante.Bar
        If Me.mListaImpressoes IsNot Nothing Then
            Me.mListaImpressoes.Clear()
            Me.mListaImpressoes = Nothing
        End If
        If Me.mListaImpressaoSetor IsNot Nothing Then
            Me.mListaImpressaoSetor.Clear()
            Me.mListaImpressaoSetor = Nothing
        End If
        Me.mImpressora = Nothing
        Me.mAtendente = Nothing
        Me.mID = Nothing
        Me.mObservacao = Nothing
        Me.mOrigemImpressao = Nothing
    End Sub
#End Region

#Region "Structs"
    ''' <summary>
    ''' Pairs a text buffer with the number of the sector it is meant for.
    ''' </summary>
    Private Structure ImpressaoSetor
        Dim Texto As System.Text.StringBuilder
        Dim Setor As Int32
    End Structure
#End Region

#Region "Print Manager"
    ''' <summary>
    ''' When True, printing goes ahead even with BAR_ImpressaoASync on. Both Load and ImprimirBuffer
    ''' check it, so it has to be set before the form is shown.
    ''' </summary>
    Public Property ForcarImpressao As Boolean
    Dim mPrintManager As PrintManager.PrintManager.Impressao

#End Region
End Class
