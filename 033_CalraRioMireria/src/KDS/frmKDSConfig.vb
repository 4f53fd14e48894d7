' Edits the kitchen display settings in a dialog. On load, the stored configuration values are
' copied into the controls, and a grid is built with one row per distinct display panel taken from
' the print-sector JSON. Each row is checked if it appears in the saved panel JSON. The grid's
' dirty-state handler commits each checkbox click at once, so the save routine reads current
' values. Saving requires at least one checked row, writes the checked rows back as JSON along
' with the other settings, and closes with DialogResult.Yes. Toggling "mark all" rebuilds the grid
' with every row set to that checkbox's state.
Option Compare Text

Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.KDS.ViewModels
Imports Mireria.Configuracao
Imports Newtonsoft.Json

Namespace KDS
Public Class frmKDSConfig
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Dim setoresSelecionados = RecuperarSetoresSelecionados(dgvPainelKDS)

        If IsNothing(setoresSelecionados) Then
            MessageBox.Show("Selecione pelo menos um setor.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The collector always returns a list, so the real "nothing selected" case is an empty
        ' list.
        If Not setoresSelecionados.Any() Then
            MessageBox.Show("Selecione pelo menos um setor.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Only checked rows are stored, so the same JSON later decides which rows start checked.
        MireriaConfig.KDS_PainelKDS = JsonConvert.SerializeObject(setoresSelecionados)
        ' CInt needs the combo text to be numeric; "15" becomes 15, and non-numeric text throws
        ' before the later settings are written.
        MireriaConfig.KDS_SegundosParaAtualizacaoDoPainel = CInt(cboSegundosParaAtualizacaoDoPainel.Text)
        MireriaConfig.KDS_AtualizacaoAutomaticaDoPainel = chkAtualizacaoAutomaticaDoPainel.Checked
        MireriaConfig.KDS_QuantidadeDePedidosPorPagina = CInt(cboLayoutTiles.Text)
        MireriaConfig.KDS_ExibirOrigemPedido = chkExibirOrigemPedido.Checked
        MireriaConfig.KDS_ExibirNomeCliente = chkExibirNomeCliente.Checked
        MireriaConfig.KDS_HabilitarBipeParaNovosPedidos = chkHabilitarBipe.Checked

        ' Yes tells the caller that the settings were saved rather than cancelled.
        DialogResult = DialogResult.Yes
        Close()
    End Sub

    Private Sub frmKDSConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cboSegundosParaAtualizacaoDoPainel.Text = MireriaConfig.KDS_SegundosParaAtualizacaoDoPainel
        chkAtualizacaoAutomaticaDoPainel.Checked = MireriaConfig.KDS_AtualizacaoAutomaticaDoPainel
        cboLayoutTiles.Text = MireriaConfig.KDS_QuantidadeDePedidosPorPagina
        chkExibirOrigemPedido.Checked = MireriaConfig.KDS_ExibirOrigemPedido
        chkExibirNomeCliente.Checked = MireriaConfig.KDS_ExibirNomeCliente
        chkHabilitarBipe.Checked = MireriaConfig.KDS_HabilitarBipeParaNovosPedidos

        PopularComboSetoresKDS()
    End Sub

    Private Sub PopularComboSetoresKDS(Optional usarMarcarTodos As Boolean = False)
        Dim setoresImpressaoString = MireriaConfig.BAR_SetoresImpressao
        Dim setoresModel = JsonConvert.DeserializeObject(Of List(Of RestauranteSetor))(setoresImpressaoString)
        Dim setores As New List(Of String)
        ' Under VB string rules, Nothing equals "", so sectors with a missing panel name are
        ' skipped as well as blank ones.
        setores.AddRange(setoresModel.Where(Function(s) s.kds_painel <> "").Select(Function(s) s.kds_painel).Distinct().ToList)

        Dim setoresKDSSelecionados = JsonConvert.DeserializeObject(Of List(Of KDSSetoresPainelViewModel))(MireriaConfig.KDS_PainelKDS)
        Dim setoresPainelList As New List(Of KDSSetoresPainelViewModel)
        For Each setor In setores
            ' An empty saved list checks every panel. With saved [Cozinha] and panels Cozinha and
            ' Bar, only Cozinha is checked. Option Compare Text makes this match ignore case.
            Dim selecionado = setoresKDSSelecionados.Any(Function(s) s.Setor = setor) Or setoresKDSSelecionados.Count = 0
            ' In "mark all" mode the saved selection is ignored, and every row takes the checkbox
            ' state.
            If usarMarcarTodos Then selecionado = chkMarcarTodosSetores.Checked
            setoresPainelList.Add(New KDSSetoresPainelViewModel With {
                .Selecionado = selecionado,
                .Setor = setor
            })
        Next

        With dgvPainelKDS
            .DataSource = setoresPainelList
            .AllowUserToAddRows = False
            .AllowUserToResizeRows = False
            ' Column 1 holds the panel name and is made read-only, so only the checkbox column can
            ' be edited.
            .Columns(1).ReadOnly = True
            .RowHeadersVisible = False
            .ColumnHeadersVisible = False

            .DefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
            .GridColor = Color.Gray

            .RowTemplate.Height = 20

            .Width = 270
            .Columns(0).Width = 30
            .Columns(1).Width = 220

            .DefaultCellStyle.Font = New Font("Tahoma", 8)
            .DefaultCellStyle.ForeColor = Color.Black

            .DefaultCellStyle.SelectionBackColor = Color.LightBlue
            .DefaultCellStyle.SelectionForeColor = Color.Black
        End With

    End Sub

    ''' <summary>
    ''' A checkbox cell stays dirty until focus leaves it. Committing here makes a click count at
    ''' once, even when Save is pressed right after.
    ''' </summary>
    Private Sub cboPainelKDS_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvPainelKDS.CurrentCellDirtyStateChanged
        If dgvPainelKDS.IsCurrentCellDirty Then
            dgvPainelKDS.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Function RecuperarSetoresSelecionados(dataGridView As DataGridView) As List(Of KDSSetoresPainelViewModel)
        Dim setoresSelecionados As New List(Of KDSSetoresPainelViewModel)
        For Each linha As DataGridViewRow In dataGridView.Rows
            If Not linha.IsNewRow Then
                ' Convert.ToBoolean turns a Nothing cell value into False, so such rows are
                ' treated as unchecked.
                Dim selecionado As Boolean = Convert.ToBoolean(linha.Cells("Selecionado").Value)
                If selecionado Then
                    Dim setor As New KDSSetoresPainelViewModel With {
                        .Selecionado = selecionado,
                        .Setor = Convert.ToString(linha.Cells("Setor").Value)
                    }
                    setoresSelecionados.Add(setor)
                End If
            End If
        Next
        Return setoresSelecionados
    End Function

    Private Sub chkMarcarTodosSetores_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcarTodosSetores.CheckedChanged
        ' Rebuilding the grid replaces any individual checks the user made before toggling.
        PopularComboSetoresKDS(True)
    End Sub
End Class
End Namespace
