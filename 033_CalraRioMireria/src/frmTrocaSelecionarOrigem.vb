' Dialog that shows a caller-supplied list of records in a grid and returns the ID of the row the
' user picks. The constructor stores the list. The Load handler fills the grid with date, origin
' and ID columns and relabels the origin column according to configuration flags. The save button
' copies the ID from the first selected row into OrigemSelecionada.
Imports System.Windows.Forms
Imports Mireria.Configuracao

Public Class frmTrocaSelecionarOrigem

    Public Structure OrigemRegistro
        Public Data As String
        Public Origem As String
        Public ID As Long
    End Structure

    Private mListaOrigens As List(Of OrigemRegistro)

    Public Property OrigemSelecionada As String

    Public Sub New(listOrigens As List(Of OrigemRegistro))
        Me.InitializeComponent()
        Me.mListaOrigens = listOrigens
    End Sub

    Private Sub frmTrocaSelecionarOrigem_Load(sender As Object, e As EventArgs) Handles Me.Load

        For Each l In Me.mListaOrigens
            ' The column order here must match Cells(2) in btnSalvar_Click, which reads the ID
            ' back.
            Me.dgOrigem.Rows.Add(l.Data, l.Origem, l.ID)
        Next

        If MireriaConfig.NFCe_Ativado Then
            Me.origem.HeaderText = "Série"
        ElseIf MireriaConfig.MEI_Ativado Then
            Me.Text = "Selecione o registro"
            Me.lbDescricao.Text = "Selecione um dos registros na lista"
            Me.origem.HeaderText = "Número do Caixa"
        Else
            Me.origem.HeaderText = "Origem"
        End If
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        If Me.dgOrigem.SelectedRows.Count = 0 Then
            If MireriaConfig.MEI_Ativado Then

                MessageBox.Show("Favor, selecione um dos registros na lista",
                                "Aviso",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)

                Return
            End If

            MessageBox.Show("Favor, selecionar uma das origens da lista",
                            "Aviso",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)

            Return
        End If

        ' The Long ID is stored as a string, and setting DialogResult closes a form opened with
        ' ShowDialog.
        Me.OrigemSelecionada = Me.dgOrigem.SelectedRows(0).Cells(2).Value
        Me.DialogResult = DialogResult.OK

    End Sub
End Class
