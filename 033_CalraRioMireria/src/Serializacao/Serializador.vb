Imports System.IO
Imports Newtonsoft.Json
Imports Mireria.DataManager.Modelo

Namespace Serializacao.Binaria

    ''' <summary>
    ''' The sale in progress, kept on this terminal's disk each time the sale screen sums it up
    ''' (frmVendasCaixa.CalcularVenda, NFC-e on): after a crash frmPrincipal's start reopens it.
    ''' An emptied sale leaves nothing to recover.
    ''' </summary>
    Public Module Serializador

        Private ReadOnly Pasta As String = Path.Combine(Global.Mireria.Configuracao.Informacoes.PastaExecutavel(), "VendaEmAndamento")
        Private ReadOnly ArquivoMercadorias As String = Path.Combine(Pasta, "mercadorias.json")
        Private ReadOnly ArquivoCliente As String = Path.Combine(Pasta, "cliente.json")
        Private ReadOnly Opcoes As New JsonSerializerSettings With {.ReferenceLoopHandling = ReferenceLoopHandling.Ignore}

        Public Sub Salvar(mercadorias As List(Of PedidoItem))
            Gravar(ArquivoMercadorias, mercadorias)
        End Sub

        Public Sub Salvar(cliente As Cliente)
            Gravar(ArquivoCliente, cliente)
        End Sub

        ''' <summary>
        ''' True when a sale with items was left on disk.
        ''' </summary>
        Public Function Validou() As Boolean
            Dim mercadorias = GetMercadorias()
            Return mercadorias IsNot Nothing AndAlso mercadorias.Count > 0
        End Function

        Public Function GetMercadorias() As List(Of PedidoItem)
            Return Ler(Of List(Of PedidoItem))(ArquivoMercadorias)
        End Function

        Public Function GetCliente() As Cliente
            Return Ler(Of Cliente)(ArquivoCliente)
        End Function

        Private Sub Gravar(arquivo As String, valor As Object)
            Try
                If valor Is Nothing Then
                    File.Delete(arquivo)
                    Return
                End If
                Directory.CreateDirectory(Pasta)
                File.WriteAllText(arquivo, JsonConvert.SerializeObject(valor, Opcoes))
            Catch ex As Exception
                LogException.Main(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Nothing when there is no file or it cannot be read (a crash in the middle of a write).
        ''' </summary>
        Private Function Ler(Of T As Class)(arquivo As String) As T
            Try
                If Not File.Exists(arquivo) Then Return Nothing
                Return JsonConvert.DeserializeObject(Of T)(File.ReadAllText(arquivo), Opcoes)
            Catch ex As Exception
                LogException.Main(ex)
                Return Nothing
            End Try
        End Function

    End Module

End Namespace
