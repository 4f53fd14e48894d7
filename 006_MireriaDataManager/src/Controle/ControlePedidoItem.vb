Imports Mireria.Config
Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControlePedidoItem
    Inherits ControleBase(Of PedidoItem)

    Private mcontroleMercadoria As ControleMercadoria
    Private Const NOME_TABELA As String = "A_CAIXA_VENDA_ITEM"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)


    End Sub

    ' tratamento da conexão aberta / fechada do controle de mercadoria
    ' Busca o produto das mercadorias cacheadas (a aplicação deve garantir o pré carregamento dos produtos)

    Private Function GetControleMercadoria() As ControleMercadoria
        If mcontroleMercadoria Is Nothing Then
            mcontroleMercadoria = New ControleMercadoria(mStringConexao)

            'instrui o controle a não abrir e fechar conexões com o banco de dados (performance!)
            mcontroleMercadoria.ManterConexaoAberta = True
        End If
        Return mcontroleMercadoria
    End Function

    Public Shadows Function BuscarByField(ByVal field As String, ByVal filter As Object) As List(Of PedidoItem)
        Dim mercadoria As Mercadoria
        Dim listaRemover As New List(Of PedidoItem)

        Dim ListaPedidoItem As List(Of PedidoItem) = MyBase.BuscarByField(field, filter)

        'FAZ O JOIN COM MERCADORIA NA MARRA... MAIS RÁPIDO QUE FAZER UM JOIN SQL
        'Lembre-se que a mercadoria vem do cache
        ListaPedidoItem.All(Function(p)

                                mercadoria = GetControleMercadoria.BuscarById(p.MercadoriaID)
                                If Not mercadoria Is Nothing Then
                                    p.Mercadoria = mercadoria
                                Else
                                    If p.MercadoriaID = 0 Then
                                        listaRemover.Add(p)
                                    Else
                                        ' quando utilizamos mercadorias do cache, é obrigatório chamarmos o buscar Cadastros, permitindo que o cache seja preenchido
                                        Throw New Exception(String.Format("A mercadoria de código {0} não foi encontrada no cache. Execute Atualizar Cadastros", p.MercadoriaID))
                                    End If

                                End If


                                Return True
                            End Function)

        If listaRemover.Count > 0 Then
            For Each i As PedidoItem In listaRemover
                ListaPedidoItem.Remove(i)

            Next
        End If


        Return ListaPedidoItem
    End Function

    Public Shadows Function BuscarById(ByVal id As Integer) As PedidoItem
        Dim pedidoitem As PedidoItem = MyBase.BuscarById(id)

        Dim controleMercadoria As New ControleMercadoria(mStringConexao)
        pedidoitem.Mercadoria = controleMercadoria.BuscarById(pedidoitem.MercadoriaID)

        Return pedidoitem
    End Function

    Public Shadows Function BuscarByWhereComDependencias(ByVal where As String) As List(Of PedidoItem)
        Dim mercadoria As Mercadoria
        Dim ListaPedidoItem As List(Of PedidoItem) = MyBase.BuscarByWhere(where)

        'FAZ O JOIN COM MERCADORIA NA MARRA... MAIS RÁPIDO QUE FAZER UM JOIN SQL
        Dim controleMercadoria As New ControleMercadoria(mStringConexao)
        ListaPedidoItem.All(Function(p)
                                mercadoria = controleMercadoria.BuscarById(p.MercadoriaID)
                                If Not mercadoria Is Nothing Then
                                    p.Mercadoria = controleMercadoria.BuscarById(p.MercadoriaID)
                                Else
                                    ' quando utilizamos mercadorias do cache, é obrigatório chamarmos o buscar Cadastros, permitindo que o cache seja preenchido
                                    Throw New Exception(String.Format("A mercadoria de código {0} não foi encontrada no cache. Execute Atualizar Cadastros", p.MercadoriaID))
                                End If


                                Return True
                            End Function)


        Return ListaPedidoItem
    End Function

End Class
End Namespace
