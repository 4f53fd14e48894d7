Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util

''' <summary>
''' "Pedidos no Cache": the sales made while the server could not be reached and still waiting in
''' the terminal (with the error of their last send, Pedido.CacheErro), and a resend. With the
''' online back office they wait in the terminal's database (IntegracaoBriveVoWorker); otherwise in
''' the cache database (Redundancia.Core2).
''' </summary>
Public Class frmCacheErro
    Inherits Form

    Public dgPedidos As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    Public WithEvents btnReenviar As New Button With {.Text = "Reenviar", .Width = 100, .Dock = DockStyle.Right}
    Public WithEvents btnFechar As New Button With {.Text = "Fechar", .Width = 100, .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Pedidos no Cache"
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        ClientSize = New Size(640, 360)
        Dim rodape As New Panel With {.Dock = DockStyle.Bottom, .Height = 36, .Padding = New Padding(4)}
        rodape.Controls.AddRange({btnReenviar, btnFechar})
        Controls.Add(dgPedidos)
        Controls.Add(rodape)
        CancelButton = btnFechar
    End Sub

    Private Shared ReadOnly Property Online As Boolean
        Get
            Return MireriaConfig.ServidorTipo = Enuns.TipoServidor.Alrarel_ONLINE
        End Get
    End Property

    Private Function GetPedidosNoCache() As List(Of Pedido)
        If Online Then Return DB.Util.IntegracaoBriveVoWorker.GetInstancia.GetPedidosEnviar(True)
        If StringConexaoFactory.GetDefaultStringConnectionCacheTemporario() = StringConexaoFactory.GetDefaultStringConnectionRemoto() Then Return New List(Of Pedido)
        Return ControleFactory(Of Pedido).GetCacheTemporario().BuscarTodos()
    End Function

    Private Sub Carregar()
        Try
            dgPedidos.DataSource = GetPedidosNoCache().Select(Function(p) New With {
                .Pedido = p.ID,
                .Data = p.HoraVenda.ToString("dd/MM/yyyy HH:mm"),
                .NFCe = p.NFCe_NRO,
                .Valor = p.ValorTotal.ToString("N2"),
                .Erro = p.CacheErro}).ToList()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        btnReenviar.Enabled = dgPedidos.RowCount > 0
    End Sub

    Private Sub frmCacheErro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Carregar()
    End Sub

    Private Sub btnReenviar_Click(sender As Object, e As EventArgs) Handles btnReenviar.Click
        Cursor = Cursors.WaitCursor
        Dim enviado As Boolean
        Try
            If Online Then
                enviado = DB.Util.IntegracaoBriveVoWorker.GetInstancia.EnviarPedidos(True)
            Else
                enviado = New Util.Redundancia.Core2().Enviar()
            End If
        Finally
            Cursor = Cursors.Default
        End Try
        Carregar()
        If enviado AndAlso dgPedidos.RowCount = 0 Then
            MessageBox.Show(Me, "Concluído.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(Me, "Não foi possível enviar todos os pedidos para o servidor.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

End Class
