' Fills a grid with the ID and status of each operation in TEF.Util.FechamentoMesasSolicitados, on
' load and when Atualizar is clicked. Cancelar raises the shared CancelarOperacao event with the
' selected row's ID unless its status is "Em Execucao", which Option Compare Text matches
' case-insensitively.
Option Compare Text

Imports CalraRio.Mireria.TEF

Public Class frmStatusFechamento
    ''' <summary>
    ''' Being Shared, handlers attach to the class itself and receive cancellations from every
    ''' instance of the form.
    ''' </summary>
    Public Shared Event CancelarOperacao(ByVal mID As Integer)
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub CarregarFechamentos()
        ' Clearing first stops repeated refreshes from duplicating rows, and leaves the grid empty
        ' when the list is Nothing.
        Me.dgListaFechamentos.Rows.Clear()

        If TEF.Util.FechamentoMesasSolicitados Is Nothing Then
            Exit Sub
        End If

        For Each item As TEF.Util.Operacao In TEF.Util.FechamentoMesasSolicitados
            Me.dgListaFechamentos.Rows.Add(item.ID, item.Status)
        Next
    End Sub

    Private Sub frmFechamentoInterativoStatus_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        CarregarFechamentos()
    End Sub

    Private Sub btnAtualizar_Click(sender As System.Object, e As System.EventArgs) Handles btnAtualizar.Click
        CarregarFechamentos()
    End Sub

    Private Sub btnCancelarFechamentos_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        If dgListaFechamentos.SelectedRows.Count > 0 Then
            Dim idMesaToCancelar As String = dgListaFechamentos.SelectedRows(0).Cells(0).Value.ToString
            Dim status As String = dgListaFechamentos.SelectedRows(0).Cells(1).Value.ToString

            If status <> "Em Execucao" Then
                ' Only the first selected row is used, and its ID is converted back from text.
                RaiseEvent CancelarOperacao(CInt(idMesaToCancelar))
            Else
                MessageBox.Show(Me, "So operações sem conexão podem ser canceladas", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else

        End If
    End Sub
End Class
