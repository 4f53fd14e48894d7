' A full-screen call panel that regularly reads order items marked ready on non-delivery tables
' from the bar database and shows the table IDs of the five latest, ordered by panel-call time. A
' timer starts a background worker. Its DoWork handler rebuilds the item list away from the UI
' thread, and its completion handler copies that list into one main box and four smaller boxes.
' The list field is the state shared by the two handlers. Data controllers are created on first
' use and then reused.
Imports CalraRio.Mireria.Bar.Impressoes
Imports Mireria
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util.Sessao

Public Class frmBarPainelChamada

#Region "Controle"
    Private mControleMesaConfig As ControleMesaConfig
    ''' <summary>
    ''' Creates the controller on the first call with the bar connection string, bar server type and
    ''' bar location, then returns the same instance on later calls; the three getters below follow
    ''' the same pattern.
    ''' </summary>
    Private Function GetControleMesaConfig() As ControleMesaConfig
        If mControleMesaConfig Is Nothing Then
            mControleMesaConfig = New ControleMesaConfig(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Bar))
            mControleMesaConfig.Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
            mControleMesaConfig.Local = Configuracao.Enuns.TipoLocal.Bar
        End If
        Return mControleMesaConfig
    End Function


    Private mControleMesa As DataManager.Controle.ControleMesa
    Private Function GetControleMesa() As DataManager.Controle.ControleMesa
        If mControleMesa Is Nothing Then
            mControleMesa = New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Bar))
            mControleMesa.Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
            mControleMesa.Local = Configuracao.Enuns.TipoLocal.Bar
        End If
        Return mControleMesa
    End Function


    Private mControleMesaItem As ControleMesaItem
    Private Function GetControleMesaItem() As ControleMesaItem
        If mControleMesaItem Is Nothing Then
            mControleMesaItem = New ControleMesaItem(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Bar))
            mControleMesaItem.Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
            mControleMesaItem.Local = Configuracao.Enuns.TipoLocal.Bar
        End If
        Return mControleMesaItem
    End Function

    ''' <summary>
    ''' Starts as an empty list, so a redraw before the first load finishes sees a count of zero and
    ''' blanks every box.
    ''' </summary>
    Private mListaItens As New List(Of MesaItem)
    Private Function GetItens() As List(Of MesaItem)
        ' Joins each table to its items and keeps only items whose Pronto flag is nonzero on
        ' tables whose Delivery flag is zero.
        Dim lista = GetControleMesaItem().BuscarByQuery( _
            "SELECT MesaItem.* " & _
            "FROM Mesa INNER JOIN MesaItem ON Mesa.ID = MesaItem.IDMesa " & _
            "WHERE (((Mesa.Delivery)=0) AND ((MesaItem.Pronto)<>0))")
        ' Attaches to each item the print sectors registered for its merchandise code, which the
        ' filter below depends on.
        lista.ForEach(
            Sub(e)
                e.ListaSetoresImpressao = GerenciadorSetoresImpressao.GetSetor(e.CodigoMercadoria)
            End Sub)
        ' Drops items with no print sector, so products not linked to any sector never reach the
        ' panel.
        lista = lista.Where(Function(e) e.ListaSetoresImpressao.Count > 0).ToList
        Return lista
    End Function

    Private mControleMesaItemAcomp As ControleMesaItemAcomp
    Private Function GetControleMesaItemAcomp() As ControleMesaItemAcomp
        If mControleMesaItemAcomp Is Nothing Then
            mControleMesaItemAcomp = New ControleMesaItemAcomp(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Bar))
            mControleMesaItemAcomp.Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
            mControleMesaItemAcomp.Local = Configuracao.Enuns.TipoLocal.Bar
        End If
        Return mControleMesaItemAcomp
    End Function

    Private mControleVendedor As ControleVendedor
    ''' <summary>
    ''' Unlike the bar controllers above, these use the company location with ServidorTipo and leave
    ''' Servidor and Local unset.
    ''' </summary>
    Private Function GetControleVendedor() As ControleVendedor
        If mControleVendedor Is Nothing Then _
            mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Empresa))
        Return mControleVendedor
    End Function

    Private mControleMercadoria As ControleMercadoria
    Private Function GetControleMercadoria() As ControleMercadoria
        If mControleMercadoria Is Nothing Then _
            mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Empresa))
        Return mControleMercadoria
    End Function

    Private mControleCliente As ControleCliente
    Private Function GetControleCliente() As ControleCliente
        If mControleCliente Is Nothing Then _
            mControleCliente = New ControleCliente(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Empresa))
        Return mControleCliente
    End Function

    Private mControleClienteFone As ControleClienteFone
    Private Function GetControleClienteFone() As ControleClienteFone
        If mControleClienteFone Is Nothing Then _
            mControleClienteFone = New ControleClienteFone(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Empresa))
        Return mControleClienteFone
    End Function

#End Region


    Private Sub AtualizarLista()
        ' Sorts newest call time first so index 0 is the most recent table, and replaces the field
        ' with a whole new list rather than editing the old one.
        mListaItens = GetItens.OrderByDescending(Function(items) items.DataHoraPainelChamada).ToList
    End Sub

    Private Sub AtualizarTela()
        ' Each condition checks that index n exists; with three items, txtID, ID1 and ID2 get
        ' items 0 to 2 while ID3 and ID4 are blanked.
        If mListaItens.Count > 0 Then
            txtID.Text = mListaItens.Item(0).IDMesa

            If (mListaItens.Count - 1) >= 1 Then
                ID1.Text = mListaItens.Item(1).IDMesa
            Else
                ID1.Text = String.Empty
            End If

            If (mListaItens.Count - 1) >= 2 Then
                ID2.Text = mListaItens.Item(2).IDMesa
            Else
                ID2.Text = String.Empty
            End If

            If (mListaItens.Count - 1) >= 3 Then
                ID3.Text = mListaItens.Item(3).IDMesa
            Else
                ID3.Text = String.Empty
            End If

            If (mListaItens.Count - 1) >= 4 Then
                ID4.Text = mListaItens.Item(4).IDMesa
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

    ''' <summary>
    ''' Runs on the worker thread, so it only rebuilds data and touches no controls.
    ''' </summary>
    Private Sub CarregarPedidosWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles CarregarPedidosWorker.DoWork
        AtualizarLista()
    End Sub

    ''' <summary>
    ''' Runs after DoWork ends and redraws from the field whether or not the load succeeded, since
    ''' e.Error is not read.
    ''' </summary>
    Private Sub CarregarPedidosWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles CarregarPedidosWorker.RunWorkerCompleted
        AtualizarTela()
    End Sub


    Private Sub TimerCarregarPedidos_Tick(sender As Object, e As EventArgs) Handles TimerCarregarPedidos.Tick
        ' Calling RunWorkerAsync while the worker is busy throws, so ticks that arrive during a
        ' slow load are skipped.
        If Not CarregarPedidosWorker.IsBusy Then CarregarPedidosWorker.RunWorkerAsync()
    End Sub

    Private Sub frmPainelChamada_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The caption follows the configured search mode, showing COMANDA or MESA.
        lbID.Text = IIf(Configuracao.MireriaConfig.Vendas_PesquisarPorComanda, "COMANDA", "MESA")
        ' Starts the first load at once instead of waiting for the first timer tick.
        CarregarPedidosWorker.RunWorkerAsync()
        Me.WindowState = FormWindowState.Maximized
        ' A failure while reading the logged-in company is ignored, so the form still opens and
        ' the label keeps its existing text.
        Try
            lbNomeEmpresa.Text = EmpresaLogada.RazaoSocial
        Catch ex As Exception

        End Try
    End Sub
End Class
