' Lets the operator pick a pending fuel dispense from a grid and hand it back to the calling
' screen. On construction and on each refresh, dispenses are read from the pump concentrator and
' stored locally, then every stored dispense is reloaded into mListaAbast and copied row by row
' into dgPendentes. The grid's "id" column is the only link back to that list, so the list and the
' grid must be rebuilt together. Confirm closes with OK only when a row is selected, and Cancel
' closes with Cancel.
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.Fiscal.Posto
Imports System.Windows.Forms
Imports Mireria.DataManager.Persistencia

Public Class frmBicos

    Private mListaAbast As List(Of PostoAbastecimento)
    Private mBicoFoiSelecionado As Boolean = False


    Public ReadOnly Property AbastecimentoAtual As PostoAbastecimento
        Get
            If Me.dgPendentes.CurrentRow Is Nothing Then Return Nothing
            ' The cell holds an Object that is converted implicitly to Integer.
            Dim ID As Integer = Me.dgPendentes.CurrentRow.Cells("id").Value
            Return GetAbastecimentoSelecionado(ID)
        End Get
    End Property

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        mListaAbast = New List(Of PostoAbastecimento)
        InicializarBicos()
    End Sub


    Private Sub RetornarTelaVenda()
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub InicializarBicos()
        ' The pump is read before the database so that newly read dispenses already appear in the
        ' grid.
        AtualizarBicosDaBomba()
        AtualizarBicosDoBanco()
    End Sub
    Private Sub AtualizarBicosDaBomba()
        Try
            Dim mPosto As New PostoCore()
            ' Communication is closed before it is opened, so each refresh starts on a new
            ' connection.
            mPosto.FecharComunicacao()
            mPosto.IniciarComunicacao()
            Dim mAbastecimentos = mPosto.GetAbastecimentos()
            Dim mConttrols = Me.Controls
            ' Each dispense read off the concentrator is kept in the local table, with the product and
            ' pump of its nozzle, until it is sold.
            For Each mAbastecimento In mAbastecimentos
                Dim mBico = Global.Mireria.DataManager.Util.ControleFactory(Of PostoBico).GetLocal().BuscarByField("Bico", mAbastecimento.Bico).FirstOrDefault()
                ' If the nozzle is not in the local nozzle table, the dispense is stored without a
                ' pump or product code.
                If mBico IsNot Nothing Then mAbastecimento.Bomba = mBico.Bomba : mAbastecimento.CodigoMercadoria = mBico.CodigoMercadoria
                Global.Mireria.DataManager.Util.ControleFactory(Of PostoAbastecimento).GetLocal().Inserir(mAbastecimento)
            Next
        Catch ex As Exception
            ' The error is not rethrown, so the grid is still reloaded from the database.
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub AtualizarBicosDoBanco()
        mListaAbast.Clear()
        mListaAbast.AddRange(Global.Mireria.DataManager.Util.ControleFactory(Of PostoAbastecimento).GetLocal().BuscarTodos())
        Me.dgPendentes.Rows.Clear()
        ' Rows were just cleared, so the n-th added row has index n.
        Dim mrow As Integer = 0
        For Each mAbastecimento In mListaAbast
            Me.dgPendentes.Rows.Add()
            Me.dgPendentes.Rows(mrow).Cells("id").Value = mAbastecimento.ID
            Me.dgPendentes.Rows(mrow).Cells("bico").Value = mAbastecimento.Bico
            Me.dgPendentes.Rows(mrow).Cells("volume").Value = mAbastecimento.Volume
            Me.dgPendentes.Rows(mrow).Cells("valor").Value = mAbastecimento.ValorTotal
            Me.dgPendentes.Rows(mrow).Cells("descricao").Value = mAbastecimento.Combustivel
            mrow += 1
        Next
    End Sub
    Private Function GetAbastecimentoSelecionado(id As Integer) As PostoAbastecimento
        ' Single throws if no entry, or more than one, has this ID.
        Return (From i In mListaAbast Where i.ID = id Select i).Single

    End Function
    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        If (AbastecimentoAtual Is Nothing) Then Return
        RetornarTelaVenda()
    End Sub

    Private Sub btnAtualizarBombas_Click(sender As Object, e As EventArgs) Handles btnAtualizarBombas.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            InicializarBicos()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
