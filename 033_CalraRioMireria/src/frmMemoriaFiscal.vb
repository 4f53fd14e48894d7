Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Fiscal.Tipos
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

''' <summary>
''' The PAF-ECF reports' period picker: the menu that opens it sets cbTipo to the report and shows
''' the fields that report takes; Confirmar issues it on the fiscal printer or to its file, for the
''' period given by date (DATA) or by counter (CRZ for the fiscal memory, COO for the MFD).
''' </summary>
Public Class frmMemoriaFiscal

    Private ReadOnly Property PorData As Boolean
        Get
            Return cbTipoIntervalo.Text = String.Empty OrElse cbTipoIntervalo.Text = "DATA"
        End Get
    End Property

    Private ReadOnly Property Impressao As Boolean
        Get
            Return cbModo.Text <> "ARQUIVO"
        End Get
    End Property

    Private Sub frmMemoriaFiscal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If cbTipoIntervalo.SelectedIndex < 0 AndAlso cbTipoIntervalo.Items.Count > 0 Then cbTipoIntervalo.SelectedIndex = 0
        MostrarIntervalo()
    End Sub

    Private Sub cbTipoIntervalo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTipoIntervalo.SelectedIndexChanged
        MostrarIntervalo()
    End Sub

    Private Sub MostrarIntervalo()
        dtpInicial.Visible = PorData
        dtpFinal.Visible = PorData
        nudInicial.Visible = Not PorData
        nudFinal.Visible = Not PorData
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Try
            Cursor = Cursors.WaitCursor
            Emitir()
            MessageBox.Show("Concluído.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            DialogResult = DialogResult.OK
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub Emitir()
        Dim dataInicial = dtpInicial.Value.Date
        Dim dataFinal = dtpFinal.Value.Date
        Dim inicial = CInt(nudInicial.Value)
        Dim final = CInt(nudFinal.Value)
        Dim ecf = Fiscal.ECF.GetInstancia()
        Select Case cbTipo.Text.ToUpperInvariant()
            Case "COMPLETA", "SIMPLES"
                Dim simples = cbTipo.Text.ToUpperInvariant() = "SIMPLES"
                Dim modo = If(Impressao, ImpressaoMF.Documento, ImpressaoMF.Arquivo)
                If PorData Then ecf.EmitirMemoriaFiscal(dataInicial, dataFinal, simples, modo) Else ecf.EmitirMemoriaFiscal(inicial, final, simples, modo)
            Case "ESPELHO"
                If PorData Then ecf.EmitirEspelhoMFD(dataInicial, dataFinal) Else ecf.EmitirEspelhoMFD(inicial, final)
            Case "ARQUIVO"
                If PorData Then ecf.EmitirArquivoMFD(dataInicial, dataFinal) Else ecf.EmitirArquivoMFD(inicial, final)
            Case "MEIOS PAGTO"
                ecf.EmitirMeiosPagto(dataInicial, dataFinal)
            Case "SINTEGRA"
                ecf.EmitirSintegra(dataInicial, dataFinal, 0, cbConvenio.Text)
            Case "VENDAS"
                Util.PAFCore.GetInstancia.GerarArquivoVendasPeriodo(dataInicial, dataFinal, cbLayout.Text)
            Case "MOVIMENTO", "REGISTROS PAF-ECF"
                Dim arquivo = Util.PAFCore.GetInstancia.GerarArquivoRegistroPAFECF(cbECF.Text, dataInicial, dataFinal.ToShortDateString)
                If arquivo = String.Empty Then Throw New Exception("O arquivo não foi gerado.")
            Case "DAVS"
                Dim lista As New ArrayList
                Util.PAFCore.GetInstancia.DAVGetDadosRelatorio(dataInicial, dataFinal, cbFiltroDav.Text, lista)
                If Impressao Then
                    If lista.Count > 1 Then ecf.EmitirDAVGerencial(lista)
                Else
                    Dim arquivo = IO.Path.Combine(MireriaConfig.PAF_PastaDemaisArquivos, "DAV.txt")
                    IO.Directory.CreateDirectory(MireriaConfig.PAF_PastaDemaisArquivos)
                    IO.File.WriteAllLines(arquivo, lista.Cast(Of String))
                    Util.EAD.AssinaturaEAD.AssinarArquivo(arquivo)
                End If
            Case "ENCERRANTES"
                EmitirEncerrantes(ecf)
            Case Else
                Throw New Exception("Selecione o tipo do relatório.")
        End Select
    End Sub

    ''' <summary>
    ''' The pump meters: for each nozzle with dispenses kept, its first and last meter reading and
    ''' the litres in between, on the "controle de encerrantes" management report.
    ''' </summary>
    Private Sub EmitirEncerrantes(ecf As Fiscal.ECF)
        Dim abastecimentos = ControleFactory(Of PostoAbastecimento).GetLocal().BuscarTodos()
        ecf.AbrirGerencial(Gerenciais.ControleEncerrantes)
        ecf.ImprimirLinhaRelatorio(vbCrLf & "BICO  ENC. INICIAL   ENC. FINAL     LITROS" & vbCrLf, False, TipoRelatorio.Gerencial, FonteECF.TipoFonte.Padrao)
        For Each bico In abastecimentos.GroupBy(Function(f) f.Bico).OrderBy(Function(g) g.Key)
            ecf.ImprimirLinhaRelatorio(CStr(bico.Key).PadRight(6) & bico.Min(Function(f) f.EncerranteInicial).ToString("0.00").PadLeft(12) & bico.Max(Function(f) f.EncerranteFinal).ToString("0.00").PadLeft(13) & bico.Sum(Function(f) f.Volume).ToString("0.00").PadLeft(11) & vbCrLf, False, TipoRelatorio.Gerencial, FonteECF.TipoFonte.Padrao)
        Next
        ecf.FecharRelatorio(TipoRelatorio.Gerencial)
    End Sub

End Class
