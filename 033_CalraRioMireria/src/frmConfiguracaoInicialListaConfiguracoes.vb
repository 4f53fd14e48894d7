' Shows initial-configuration rows in a grid so the user can pick one, as a modal dialog. The
' constructor fills a sortable binding list and binds it to the grid. Confirming copies the
' selected row's configuration into Configuracao and returns OK, while the cancel and close
' buttons both return No.
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.ViewModels.Configuracao.ConfiguracaoInicial
Imports CalraRio.Mireria.ViewModels.Util.DataGrid

Public Class frmConfiguracaoInicialListaConfiguracoes
    Private listaConfiguracoesBidingSource As SortableBindingList(Of LinhaListaConfiguracaoInicial)

    ''' <summary>
    ''' Stays Nothing unless a row is confirmed.
    ''' </summary>
    Public Property Configuracao As ECFConfig

    Public Sub New(listaConfiguracoes As List(Of LinhaListaConfiguracaoInicial))
        listaConfiguracoesBidingSource = New SortableBindingList(Of LinhaListaConfiguracaoInicial)

        ' This call is required by the designer.
        InitializeComponent()

        ' Runs after InitializeComponent because the grid is created there.
        PopularDataGrid(listaConfiguracoes)
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        ' Needs a selected row; without one the dialog stays open.
        If dgConfiguracoes.SelectedRows.Count = 0 Then Return
        Dim linha = DirectCast(dgConfiguracoes.SelectedRows(0).DataBoundItem, LinhaListaConfiguracaoInicial)
        Configuracao = linha.Configuracao

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click, btnFechar.Click
        Me.DialogResult = DialogResult.No
        Me.Close()
    End Sub

    Private Sub PopularDataGrid(lista As List(Of LinhaListaConfiguracaoInicial))
        ' Clearing first makes a repeated call replace the rows instead of appending to them.
        listaConfiguracoesBidingSource.Clear()
        lista.ForEach(Sub(linha)
                          listaConfiguracoesBidingSource.Add(linha)
                      End Sub)

        dgConfiguracoes.DataSource = New BindingSource(listaConfiguracoesBidingSource, Nothing)
        ' The layout is applied after binding so that the generated columns already exist.
        LinhaGridUtil(Of LinhaListaConfiguracaoInicial).DefineColumnsLayout(dgConfiguracoes)
    End Sub
End Class
