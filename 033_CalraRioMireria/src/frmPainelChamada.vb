' Shows a full-screen call panel of the latest orders. Each timer tick, a background worker
' fetches every record through a controller created on first use and sorts the records newest
' first by Data into a shared list. When the worker completes, the UI thread copies the first five
' Pedido values into txtID and ID1 to ID4. The load handler starts the first fetch itself.
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util


Public Class frmPainelChamada

    ''' <summary>
    ''' The worker thread replaces this list whole, and the completion handler reads it on the UI
    ''' thread.
    ''' </summary>
    Private mListaItens As New List(Of PainelChamadaRegistro)
    Private mControlePainelChamadaRegistro As ControlePainelChamadaRegistro

    ''' <summary>
    ''' Created on first use and reused for every later fetch, which runs on the worker thread.
    ''' </summary>
    Private Function GetControlePainelChamadaRegistro() As ControlePainelChamadaRegistro
        If (mControlePainelChamadaRegistro Is Nothing) Then mControlePainelChamadaRegistro = New ControlePainelChamadaRegistro(StringConexaoFactory.GetDefaultStringConnectionLocal)
        Return mControlePainelChamadaRegistro
    End Function

    Private Sub AtualizarLista()
        ' Newest record first, so index 0 is the latest order and goes to txtID.
        mListaItens = (GetItens).OrderByDescending(Function(items) items.Data).ToList
    End Sub

    Private Function GetItens() As List(Of PainelChamadaRegistro)
        Return GetControlePainelChamadaRegistro.BuscarTodos
    End Function

    Private Sub AtualizarTela()
        ' With 3 records, txtID, ID1 and ID2 get indexes 0 to 2, and ID3 and ID4 are cleared; an
        ' empty list clears all five.
        If (mListaItens.Count > 0) Then
            txtID.Text = mListaItens(0).Pedido
            If (mListaItens.Count - 1 >= 1) Then
                ID1.Text = mListaItens(1).Pedido
            Else
                ID1.Text = String.Empty
            End If

            If (mListaItens.Count - 1 >= 2) Then
                ID2.Text = mListaItens(2).Pedido
            Else
                ID2.Text = String.Empty
            End If

            If (mListaItens.Count - 1 >= 3) Then
                ID3.Text = mListaItens(3).Pedido
            Else
                ID3.Text = String.Empty
            End If

            If (mListaItens.Count - 1 >= 4) Then
                ID4.Text = mListaItens(4).Pedido
            Else
                ID4.Text = String.Empty
            End If
        Else
            txtID.Text = String.Empty
            ID1.Text = String.Empty
            ID2.Text = String.Empty
            ID3.Text = String.Empty
            ID4.Text = String.Empty
        End If
    End Sub

    Private Sub CarregarPedidosWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles CarregarPedidosWorker.DoWork
        AtualizarLista()
    End Sub

    Private Sub CarregarPedidosWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles CarregarPedidosWorker.RunWorkerCompleted
        AtualizarTela()
    End Sub

    Private Sub TimerCarregarPedidos_Tick(sender As Object, e As EventArgs) Handles TimerCarregarPedidos.Tick
        ' Skips the tick while a fetch is still running, since RunWorkerAsync throws when the
        ' worker is busy.
        If Not (CarregarPedidosWorker.IsBusy) Then
            CarregarPedidosWorker.RunWorkerAsync()
        End If
    End Sub

    Private Sub frmPainelChamada_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbID.Text = "PEDIDO"
        CarregarPedidosWorker.RunWorkerAsync()
        Me.WindowState = FormWindowState.Maximized
        Try
            ' Any exception while reading the logged company is swallowed, so the label keeps its
            ' designer text.
            lbNomeEmpresa.Text = CalraRio.Mireria.Util.Sessao.EmpresaLogada.RazaoSocial
        Catch ex As Exception

        End Try

    End Sub
End Class
