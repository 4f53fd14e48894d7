' Loads Pedido rows through the generic base controller, then fills each order's related data
' (Cliente, Itens, Pagamentos and, in one method, Vendedor) by querying child controllers with the
' order's ID or foreign key. The child controllers share this instance's connection string. The
' private Get methods create them lazily, so one ControlePedido reuses a single instance of each
' across calls, while BuscarTodos builds fresh item and payment controllers for every order. Flags
' on the overloads decide whether the fill step runs. The async variant starts one task per order
' and waits for all of them before returning.
Imports System.Threading.Tasks
Imports System.Text
Imports Mireria.DataManager.Modelo
Imports System.Data.SqlClient

Namespace Controle
Public Class ControlePedido
    Inherits ControleBase(Of Pedido)

    ''' <summary>
    ''' Each of these stays Nothing until its matching Get method first runs; after that, the method
    ''' keeps returning the same instance.
    ''' </summary>
    Private mcontroleCliente As ControleCliente
    Private mcontroleItens As ControlePedidoItem
    Private mcontrolePagamento As ControlePedidoPagamento
    Private mcontroleVendedor As ControleVendedor
    Private Const NOME_TABELA As String = "A_CAIXA_VENDA"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

    Public Shadows Function BuscarTodos() As List(Of Pedido)
        ' Each order costs two more queries here, one for items and one for payments, so 50 orders
        ' mean 100 extra round trips. Cliente is left as the base query loaded it.
        Dim lista As List(Of Pedido) = MyBase.BuscarTodos()

        For Each registro As Pedido In lista
            'PREENCHER OS ITENS DO PEDIDO
            Dim controleItem As New ControlePedidoItem(mStringConexao)
            registro.Itens = controleItem.BuscarByField("pedidoid", registro.ID)

            'PREENCHER PAGAMENTOS
            Dim controlePagamento As New ControlePedidoPagamento(mStringConexao)
            registro.Pagamentos = controlePagamento.BuscarByField("pedidoid", registro.ID)

        Next

        Return lista
    End Function

    ''' <summary>
    ''' Sends the SQL text unchanged to the driver and returns the raw DataTable, without mapping
    ''' rows to Pedido or loading any related data.
    ''' </summary>
    Public Function BuscarByQuery(ByVal strSQL As String) As DataTable
        Dim strSQLC As New StringBuilder

        strSQLC.Append(strSQL)

        Return GetDriver.GetDataTable(strSQLC.ToString)


    End Function

    ''' <summary>
    ''' Creates the controller only on first use; every later call returns that same instance, built
    ''' with mStringConexao.
    ''' </summary>
    Private Function GetControleCliente() As ControleCliente
        If mcontroleCliente Is Nothing Then
            mcontroleCliente = New ControleCliente(mStringConexao)
        End If
        Return mcontroleCliente
    End Function

    Private Function GetControlePedidoItem() As ControlePedidoItem
        If mcontroleItens Is Nothing Then
            mcontroleItens = New ControlePedidoItem(mStringConexao)
        End If
        Return mcontroleItens
    End Function

    Private Function GetControlePedidoPagamento() As ControlePedidoPagamento
        If mcontrolePagamento Is Nothing Then
            mcontrolePagamento = New ControlePedidoPagamento(mStringConexao)
        End If
        Return mcontrolePagamento
    End Function

    Private Function GetControleVendedor() As ControleVendedor
        If mcontroleVendedor Is Nothing Then
            mcontroleVendedor = New ControleVendedor(mStringConexao)
        End If
        Return mcontroleVendedor
    End Function


    ''' <summary>
    ''' Unlike the two-argument overload, this always loads dependencies. Cliente ends up Nothing
    ''' when no row matches the ID, through FirstOrDefault.
    ''' </summary>
    Public Shadows Function BuscarByWhere(ByVal where As String) As List(Of Pedido)
        Dim lista As List(Of Pedido) = MyBase.BuscarByWhere(where)

        ' All serves as a loop here: it stops at the first False, so the lambda must return True
        ' to reach every order and fill it in place.
        lista.All(Function(p)
                      p.Cliente = GetControleCliente.BuscarByWhere(String.Format("ID={0}", p.ClienteID)).FirstOrDefault()
                      p.Itens = GetControlePedidoItem.BuscarByWhere(String.Format("{0}={1}", "pedidoid", p.ID))
                      p.Pagamentos = GetControlePedidoPagamento.BuscarByField("pedidoid", p.ID)
                      Return True
                  End Function)

        Return lista
    End Function
    ''' <summary>
    ''' When SemComplementos is True, the bare rows from the base query are returned; when False, it
    ''' behaves like the one-argument overload.
    ''' </summary>
    Public Shadows Function BuscarByWhere(ByVal where As String, ByVal SemComplementos As Boolean) As List(Of Pedido)
        Dim lista As List(Of Pedido) = MyBase.BuscarByWhere(where)

        If Not SemComplementos Then
            lista.All(Function(p)
                          p.Cliente = GetControleCliente.BuscarByWhere(String.Format("ID={0}", p.ClienteID)).FirstOrDefault()
                          p.Itens = GetControlePedidoItem.BuscarByWhere(String.Format("{0}={1}", "pedidoid", p.ID))
                          p.Pagamentos = GetControlePedidoPagamento.BuscarByField("pedidoid", p.ID)
                          Return True
                      End Function)
        End If


        Return lista
    End Function

    ''' <summary>
    ''' Whatever its name suggests, ignorarItens True skips every dependency, not just Itens. False
    ''' also loads Vendedor by VendedorID, which no other method in this class fills.
    ''' </summary>
    Public Function BuscarByWhereComDependencias(ByVal where As String, ByVal ignorarItens As Boolean) As List(Of Pedido)
        Dim lista As List(Of Pedido) = MyBase.BuscarByWhere(where)

        If Not ignorarItens Then
            lista.All(Function(p)
                          p.Cliente = GetControleCliente.BuscarById(p.ClienteID)
                          p.Itens = GetControlePedidoItem.BuscarByField("pedidoid", p.ID)
                          p.Pagamentos = GetControlePedidoPagamento.BuscarByField("pedidoid", p.ID)

                          p.Vendedor = GetControleVendedor().BuscarById(p.VendedorID)
                          Return True
                      End Function)
        End If


        Return lista
    End Function

    'Obtem um pedido manualmente para fazer uma procarga assincrona
    Private Function NaoAwaitableGetPedido(ByVal where As String) As List(Of Pedido)
        ' Calls the base BuscarByWhere rather than this class's Shadows overloads, so the orders
        ' come back with no related data.
        Return MyBase.BuscarByWhere(where)
    End Function

    'Preenche todas as propriedades, porém de uma forma assincrona
    Public Async Function BuscarByWhereAsync(ByVal where As String, ByVal comCliente As Boolean, ByVal comItens As Boolean, ByVal comPagamentos As Boolean) As Task(Of List(Of Pedido))
        'OBTEM A LISTA
        Dim lista = Await Task.Run(Function() NaoAwaitableGetPedido(where))

        ' With all three flags False, no task is created and the bare list is returned.
        If comCliente OrElse comItens OrElse comPagamentos Then
            'Realiza uma task auxiliar que preencherá Cliente, As Vendas e pagamentos de forma assincrona
            '1. Cliente
            '2. Itens
            '3. Pagamentos
            Dim tasks As New List(Of Task)
            For Each p As Pedido In lista

                ' One task per order: for example, 3 orders with only comItens set start 3 tasks,
                ' each running a single items query. Inside a task the lookups run one after
                ' another, while different orders proceed concurrently and share the controller
                ' instances held in the fields.
                tasks.Add(Task.Run(
                Async Function()
                    If comCliente Then
                        p.Cliente = Await Task.Run(
                        Function() As Cliente
                            Return GetControleCliente.BuscarByWhere(String.Format("ID={0}", p.ClienteID)).FirstOrDefault()
                        End Function)
                    End If

                    '----------------------------------------
                    '            ITENS DE VENDA
                    '----------------------------------------
                    If comItens Then
                        p.Itens = Await Task.Run(
                        Function() As List(Of PedidoItem)
                            Return GetControlePedidoItem.BuscarByWhere(String.Format("pedidoid={0}", p.ID))
                        End Function)
                    End If


                    '----------------------------------------
                    '            PAGAMENTOS
                    '----------------------------------------
                    If comPagamentos Then
                        p.Pagamentos = Await Task.Run(
                        Function() As List(Of Pagamento)
                            Return GetControlePedidoPagamento().BuscarByField("pedidoid", p.ID)
                        End Function)
                    End If
                End Function))
            Next

            'Execução da de todas as tasks
            Await Task.WhenAll(tasks)
        End If

        ' The orders are the same objects from the first query, filled in place once WhenAll has
        ' completed.
        Return lista
    End Function


End Class
End Namespace
