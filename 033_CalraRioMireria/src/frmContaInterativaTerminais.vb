' Edits the active terminal IDs stored as a JSON integer array in
' MireriaConfig.PGWifi_ListaTerminaisAtivos, one grid row per ID. Loading fills the grid from that
' setting; saving reads each committed row's first cell back as integers, rejects text or repeats,
' then writes the JSON and closes with OK.
Imports Newtonsoft.Json
Imports Mireria.Configuracao

Public Class frmContaInterativaTerminais
    Private Sub btnRemover_Click(sender As Object, e As EventArgs) Handles btnRemover.Click
        If dgDispositivos.RowCount > 0 Then
            If dgDispositivos.SelectedCells.Count > 0 Then
                ' The grid's trailing new-entry row is skipped; only the first selected cell's row
                ' goes.
                If Not dgDispositivos.Rows(dgDispositivos.SelectedCells(0).RowIndex).IsNewRow Then
                    dgDispositivos.Rows.Remove(dgDispositivos.Rows(dgDispositivos.SelectedCells(0).RowIndex))
                End If
            End If
        End If
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Dim mLista As New List(Of Integer)

        For Each Dispositivo As DataGridViewRow In dgDispositivos.Rows
            If Not Dispositivo.IsNewRow Then
                Try
                    ' An empty cell becomes 0; text such as "ab" throws and aborts the save
                    ' unwritten.
                    mLista.Add(CInt(Dispositivo.Cells(0).Value))
                Catch ex As InvalidCastException
                    MessageBox.Show(Me, "Informe apenas números nos dispositivos", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
            End If
        Next

        If Not ValidarLista(mLista) Then
            MessageBox.Show(Me, "Não podem ser adicionados dispositivos repetidos", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MireriaConfig.PGWifi_ListaTerminaisAtivos = JsonConvert.SerializeObject(mLista)
            ' This closes the modal form; error paths leave it open.
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Function ValidarLista(mLista As List(Of Integer)) As Boolean
        Dim bRet As Boolean = True

        ' Counting each distinct value's occurrences: [3,5,3] gives 3 twice, so False; an empty
        ' list passes.
        For Each d In (From mLst In mLista Select mLst).Distinct
            If (From f In mLista Where f = d).Count > 1 Then
                bRet = False
            End If
        Next

        Return bRet
    End Function

    Private Sub frmContaInterativaTerminais_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not String.IsNullOrEmpty(MireriaConfig.PGWifi_ListaTerminaisAtivos) Then
            For Each mId As Integer In JsonConvert.DeserializeObject(Of List(Of Integer))(MireriaConfig.PGWifi_ListaTerminaisAtivos)
                dgDispositivos.Rows.Add(mId)
            Next
        End If
    End Sub
End Class
