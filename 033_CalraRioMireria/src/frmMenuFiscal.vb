' Menu of fiscal reports and files. Each button either runs one action directly or opens a preset
' dialog. Direct actions call the printer object held in mECF, or PAFCore, between a wait cursor
' and a Finally that restores it. Failures are logged and shown in a message box. Most report
' buttons reuse frmMemoriaFiscal and set its combo boxes' items, text, enabled and visible states
' before ShowDialog, so one dialog serves many report kinds. On Load, the table and fuel-station
' buttons are enabled or disabled from configuration flags.
Imports CalraRio.Mireria.Fiscal
Imports Mireria.Configuracao
Public Class frmMenuFiscal
    ''' <summary>
    ''' Read once when the form is constructed and kept in a field, so it is not read again after
    ''' ECF.SetInstancia runs in btnD1_Click.
    ''' </summary>
    Dim mECF As ECF = ECF.GetInstancia()

    ''' <summary>
    ''' Only disables; when the bar module is enabled, both buttons keep whatever state the designer
    ''' gave them.
    ''' </summary>
    Private Sub BloquearFuncoesMesas()
        If Not MireriaConfig.Modulos_HabilitarBar Then
            btnMesasAberta.Enabled = False
            btnTransfMesa.Enabled = False
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        MyBase.Dispose()
        Me.Close()
    End Sub

    Private Sub btnLeituraX_Click(sender As System.Object, e As System.EventArgs) Handles btnLeituraX.Click

        Try
            ' The cache check runs before the wait cursor is set and before the reading. If it
            ' throws, the catch logs it and no X reading is issued.
            Dim checarEnviarCache As New CalraRio.Mireria.Util.Redundancia.Core()
            checarEnviarCache.ChecarEnviarCache()

            ' Set inside the Try so the Finally puts the cursor back to default whether the
            ' reading succeeds or fails.
            Cursor = Cursors.WaitCursor

            mECF.EmitirLeituraX()

            MessageBox.Show("Concluído", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Cursor = Cursors.Default
        End Try


    End Sub

    Private Sub btnSangria_Click(sender As System.Object, e As System.EventArgs)
        Dim oFrm As New frmAliquota
        ' The Tag string is the only thing that differs between the sangria and suprimento
        ' handlers; both open the same frmAliquota dialog.
        oFrm.Tag = "SANGRIA"
        oFrm.ShowDialog()

    End Sub

    Private Sub btnSuprimento_Click(sender As System.Object, e As System.EventArgs)
        Dim oFrm As New frmAliquota
        oFrm.Tag = "SUPRIMENTO"
        oFrm.ShowDialog()
    End Sub

    Private Sub btnMemoriaFiscal_Click(sender As System.Object, e As System.EventArgs) Handles btnMemoriaFiscal.Click

        Dim oFrm As New frmMemoriaFiscal
        ' The type list is replaced with two choices and COMPLETA is preselected. The mode is
        ' fixed to printing and locked, so the user picks only the type and interval.
        oFrm.cbTipo.Enabled = True
        oFrm.cbTipo.Items.Clear()
        oFrm.cbTipo.Items.Add("COMPLETA")
        oFrm.cbTipo.Items.Add("SIMPLES")

        oFrm.cbTipo.Text = "COMPLETA"
        oFrm.cbModo.Text = "IMPRESSÃO"
        oFrm.cbModo.Enabled = False
        oFrm.ShowDialog()

    End Sub

    Private Sub btnCancelarCupom_Click(sender As System.Object, e As System.EventArgs)

        Try
            Cursor = Cursors.WaitCursor
            mECF.CancelarCupom(False)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Cursor = Cursors.Default
        End Try


    End Sub

    Private Sub btnEspelho_Click(sender As System.Object, e As System.EventArgs) Handles btnEspelho.Click
        Dim oFrm As New frmMemoriaFiscal
        ' Same pattern as the other single-type reports: clear the list, add one item, select it
        ' by Text and disable the combo so the type cannot change. The interval can be chosen by
        ' DATA or by COO.
        oFrm.cbTipo.Items.Clear()
        oFrm.cbTipo.Items.Add("ESPELHO")
        oFrm.cbTipo.Text = "ESPELHO"
        oFrm.cbTipo.Enabled = False
        oFrm.cbTipoIntervalo.Items.Clear()
        oFrm.cbTipoIntervalo.Items.Add("DATA")
        oFrm.cbTipoIntervalo.Items.Add("COO")
        oFrm.ShowDialog()
    End Sub

    Private Sub btnSintegra_Click(sender As System.Object, e As System.EventArgs)
        Dim oFrm As New frmMemoriaFiscal
        ' The interval list gets only DATA, so this report cannot be ranged by COO.
        oFrm.cbTipo.Items.Clear()
        oFrm.cbTipo.Items.Add("SINTEGRA")
        oFrm.cbTipo.Text = "SINTEGRA"
        oFrm.cbTipo.Enabled = False
        oFrm.cbTipoIntervalo.Items.Clear()
        oFrm.cbTipoIntervalo.Items.Add("DATA")
        oFrm.ShowDialog()
    End Sub

    Private Sub btnMemoriaFiscalSimples_Click(sender As System.Object, e As System.EventArgs) Handles btnMemoriaFiscalSimples.Click
        Dim oFrm As New frmMemoriaFiscal
        ' Unlike the other handlers, the item list is not cleared here. The combo keeps whatever
        ' items frmMemoriaFiscal loads, and only its text is forced to SIMPLES and locked.
        oFrm.cbTipo.Text = "SIMPLES"
        oFrm.cbTipo.Enabled = False

        oFrm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Wired to btnArqMFD despite the handler name; it opens the dialog preset to ARQUIVO with DATA
    ''' or COO intervals.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles btnArqMFD.Click
        Dim oFrm As New frmMemoriaFiscal
        oFrm.cbTipo.Items.Clear()
        oFrm.cbTipo.Items.Add("ARQUIVO")
        oFrm.cbTipo.Text = "ARQUIVO"
        oFrm.cbTipo.Enabled = False
        oFrm.cbTipoIntervalo.Items.Clear()
        oFrm.cbTipoIntervalo.Items.Add("DATA")
        oFrm.cbTipoIntervalo.Items.Add("COO")
        oFrm.ShowDialog()
    End Sub

    Private Sub btnMeiosPagto_Click(sender As Object, e As EventArgs) Handles btnMeiosPagto.Click
        Dim oFrm As New frmMemoriaFiscal
        oFrm.cbTipo.Items.Clear()
        oFrm.cbTipo.Items.Add("MEIOS PAGTO")
        oFrm.cbTipo.Text = "MEIOS PAGTO"
        oFrm.cbTipo.Enabled = False
        oFrm.cbTipoIntervalo.Items.Clear()
        oFrm.cbTipoIntervalo.Items.Add("DATA")
        oFrm.ShowDialog()
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles btnIdentPAFECF.Click

        Try
            ' The wait cursor covers the whole call; the success message appears only if
            ' EmitirIdentificacaoPAFECF returns without throwing.
            Cursor = Cursors.WaitCursor
            mECF.EmitirIdentificacaoPAFECF()
            MessageBox.Show("Concluído.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnTabProd_Click(sender As System.Object, e As System.EventArgs) Handles btnTabProd.Click
        Try
            Dim oFrm As New frmMemoriaFiscal
            oFrm.cbTipo.Items.Clear()
            oFrm.cbTipo.Items.Add("Registros PAF-ECF")
            oFrm.cbTipo.Text = "Registros PAF-ECF"
            oFrm.cbTipo.Enabled = False
            oFrm.cbModo.Enabled = False
            oFrm.cbTipoIntervalo.Items.Clear()
            oFrm.cbTipoIntervalo.Items.Add("DATA")
            oFrm.cbTipo.Visible = False
            oFrm.lbTipo.Visible = False
            oFrm.cbFiltroDav.Visible = True
            oFrm.lbFiltroDav.Text = "Estoque"
            oFrm.lbFiltroDav.Visible = True
            oFrm.cbFiltroDav.Text = "TODOS"
            oFrm.ShowDialog()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnMovimentoECF_Click(sender As System.Object, e As System.EventArgs) Handles btnMovimentoECF.Click
        Dim oFrm As New frmMemoriaFiscal
        oFrm.cbTipo.Items.Clear()
        oFrm.cbTipo.Items.Add("MOVIMENTO")
        oFrm.cbTipo.Text = "MOVIMENTO"
        oFrm.cbTipo.Enabled = False
        oFrm.cbTipoIntervalo.Items.Clear()
        oFrm.cbTipoIntervalo.Items.Add("DATA")
        ' The mode controls are hidden and the ECF selector is shown. Its one added entry is the
        ' configured serial number, which is also selected.
        oFrm.cbModo.Visible = False
        oFrm.lbModo.Visible = False
        oFrm.lbECF.Visible = True
        oFrm.cbECF.Visible = True
        oFrm.cbECF.Items.Add(MireriaConfig.PAF_ECF_NumeroSerie)
        oFrm.cbECF.Text = MireriaConfig.PAF_ECF_NumeroSerie
        oFrm.ShowDialog()
    End Sub

    Private Sub btnEstoque_Click(sender As System.Object, e As System.EventArgs) Handles btnEstoque.Click
        Try
            Dim objEstoque As New frmEstoque()
            Dim confirma As DialogResult = objEstoque.ShowDialog()
            ' Cancel returns before the cursor changes; the Finally still runs and resets it. Any
            ' other dialog result continues to file generation.
            If confirma = DialogResult.Cancel Then
                Return
            End If
            ' Read after the dialog has closed. A form shown with ShowDialog is hidden, not
            ' disposed, so its controls can still be read.
            Dim filtro As String = objEstoque.txtFiltro.Text
            Cursor = Cursors.WaitCursor
            Util.PAFCore.GetInstancia().GerarArquivoEstoque(filtro)

            ' The path in the message is built from the configured folder plus a fixed name. With
            ' the folder C:\PAF, for example, it reads C:\PAF\Estoque.txt.
            MessageBox.Show("Concluído." & vbNewLine & "Arquivo gerado na pasta: " & MireriaConfig.PAF_PastaDemaisArquivos & "\Estoque.txt", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnVendasPeriodo_Click(sender As System.Object, e As System.EventArgs) Handles btnVendasPeriodo.Click
        Dim oFrm As New frmMemoriaFiscal
        oFrm.cbTipo.Items.Clear()
        oFrm.cbTipo.Items.Add("VENDAS")
        oFrm.cbTipo.Text = "VENDAS"
        oFrm.cbTipo.Enabled = False
        oFrm.cbModo.Visible = False
        oFrm.lbModo.Visible = False
        oFrm.cbTipoIntervalo.Items.Clear()
        oFrm.cbTipoIntervalo.Items.Add("DATA")
        oFrm.lbLayout.Visible = True
        oFrm.cbLayout.Visible = True

        oFrm.cbLayout.Text = "SPED"
        oFrm.ShowDialog()
    End Sub

    Private Sub btnTabIndice_Click(sender As System.Object, e As System.EventArgs) Handles btnTabIndice.Click
        Try
            Cursor = Cursors.WaitCursor
            ' Called as a shared member, not through GetInstancia as the other PAFCore actions
            ' are.
            Util.PAFCore.GerarTabelaIndiceProducao()

            ' As with the stock file, the path is composed here from configuration, not returned
            ' by the generator.
            MessageBox.Show("Arquivo gravado em: " + MireriaConfig.PAF_PastaDemaisArquivos + "\TABELA_INDICE_PRODUCAO.txt", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnDAV_Click(sender As System.Object, e As System.EventArgs) Handles btnDAV.Click
        Dim oFrm As New frmMemoriaFiscal
        oFrm.cbTipo.Items.Clear()
        oFrm.cbTipo.Items.Add("DAVs")
        oFrm.cbTipo.Text = "DAVs"
        oFrm.cbTipo.Enabled = False

        ' Unlike the sales and movement reports, the mode stays selectable for DAVs.
        oFrm.cbModo.Enabled = True

        oFrm.cbTipoIntervalo.Items.Clear()
        oFrm.cbTipoIntervalo.Items.Add("DATA")

        oFrm.cbTipo.Visible = False
        oFrm.lbTipo.Visible = False

        oFrm.cbFiltroDav.Visible = True
        oFrm.lbFiltroDav.Visible = True
        oFrm.cbFiltroDav.Text = "TODOS"
        oFrm.ShowDialog()
    End Sub

    Private Sub frmMenuFiscal_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Handled takes AltF4's return value, so the key is suppressed from further handling when
        ' that call returns True.
        e.Handled = DigitacaoTeclas.AltF4(e, String.Empty)
    End Sub

    Private Sub frmMenuFiscal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BloquearFuncoesMesas()
        ' Assigned rather than only disabled, so both fuel-station buttons follow the flag in
        ' either direction.
        btnAbasPendentes.Enabled = MireriaConfig.Modulos_AtivarModoPosto
        btnEncerrantes.Enabled = MireriaConfig.Modulos_AtivarModoPosto
    End Sub

    Private Sub btnMesasAberta_Click(sender As Object, e As EventArgs) Handles btnMesasAberta.Click
        Try
            Cursor = Cursors.WaitCursor
            ' The error branch uses a warning icon, whereas the printer-command handlers above use
            ' an error icon.
            Util.PAFCore.GetInstancia.ImprimirMesasAbertas()
            MessageBox.Show("Concluído", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnTransfMesa_Click(sender As Object, e As EventArgs) Handles btnTransfMesa.Click
        Try
            Cursor = Cursors.WaitCursor
            Util.PAFCore.GetInstancia.ImprimirTransfenciasMesas()

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnEncerrantes_Click(sender As Object, e As EventArgs) Handles btnEncerrantes.Click
        Dim oFrm As New frmMemoriaFiscal
        oFrm.cbTipo.Items.Clear()
        oFrm.cbTipo.Items.Add("ENCERRANTES")
        oFrm.cbTipo.Text = "ENCERRANTES"
        oFrm.cbTipo.Enabled = False

        ' Same layout as the DAV preset, except that the filter combo is not shown.
        oFrm.cbModo.Enabled = True

        oFrm.cbTipoIntervalo.Items.Clear()
        oFrm.cbTipoIntervalo.Items.Add("DATA")

        oFrm.cbTipo.Visible = False
        oFrm.lbTipo.Visible = False
        oFrm.ShowDialog()
    End Sub

    Private Sub btnConferenciaMesas_Click(sender As Object, e As EventArgs) Handles btnConferenciaMesas.Click
        Dim oFrm As New frmConferenciaMesa
        ' Shown non-modally, so this handler returns at once and the menu stays usable while the
        ' table check is open.
        oFrm.Show()
    End Sub

    Private Sub btnParametrosdeConfiguracao_Click(sender As Object, e As EventArgs) Handles btnParametrosdeConfiguracao.Click
        Try
            Cursor = Cursors.WaitCursor
            Util.PAFCore.GetInstancia.ImprimirConfiguracao()
            MessageBox.Show("Concluído", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub frmMenuFiscal_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
    End Sub

    ''' <summary>The pending dispenses of the pumps (frmBicos).</summary>
    Private Sub btnAbasPendentes_Click(sender As Object, e As EventArgs) Handles btnAbasPendentes.Click
        ' Using disposes the dialog after it closes. Passing Me makes this menu its owner.
        Using frm As New frmBicos
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnD1_Click(sender As Object, e As EventArgs)
        ' The concurrency flag is cleared and the instance reset before the sales dialog opens.
        ' The flag is set back to True and the reset repeated after the modal dialog closes, so
        ' the change lasts only while it is open.
        Util.PAFCore.AtivarConcomitancia = False
        ECF.SetInstancia()

        Dim frm As New frmVendasCaixa

        frm.ShowDialog()

        Util.PAFCore.AtivarConcomitancia = True
        ECF.SetInstancia()
    End Sub
End Class
