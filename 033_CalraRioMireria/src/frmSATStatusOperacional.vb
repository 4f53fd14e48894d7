' Shows a SAT device's operational status in a form, from a SATResposta handed to the constructor.
' The Load handler does all the work: on success it turns the compact date strings into formatted
' text, maps the numeric operation state to a label, and copies the remaining status fields into
' the controls as they are. On failure it warns the user and closes with Cancel.
Option Compare Text

Imports SAT.Api.Models

Public Class frmSATStatusOperacional
    Private mStatus As SATResposta

    ''' <summary>
    ''' Private, so the form can only be created through the overload below, which always supplies a
    ''' status.
    ''' </summary>
    Private Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal mStatus As SATResposta)
        Me.New()
        Me.mStatus = mStatus
    End Sub

    ''' <summary>
    ''' Reads digits by position: 0-3 are the year, 4-5 the month and 6-7 the day, giving midnight
    ''' for an 8-character value.
    ''' </summary>
    Private Function GetDataFromString(ByVal stringDate As String) As DateTime
        If (stringDate.Length = 8) Then
            Return New DateTime(CInt(stringDate.Substring(0, 4)), CInt(stringDate.Substring(4, 2)), CInt(stringDate.Substring(6, 2)))
        Else
            ' Any other length needs at least 14 characters, with 8-13 read as hour, minute and
            ' second; shorter input makes Substring throw, and non-digits make CInt throw.
            Return New DateTime(CInt(stringDate.Substring(0, 4)), CInt(stringDate.Substring(4, 2)), CInt(stringDate.Substring(6, 2)), CInt(stringDate.Substring(8, 2)), CInt(stringDate.Substring(10, 2)), CInt(stringDate.Substring(12, 2)))
        End If
    End Function

    Private Sub frmSATStatusOperacional_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If mStatus.Sucesso Then

            ' In these format strings, "/" and ":" are replaced by the current culture's date and
            ' time separators.
            DataCertificadoEmissao.Text = GetDataFromString(mStatus.Status_Operacional.DataCertificadoEmissao).ToString("dd/MM/yyyy")
            DataCertificadoValidade.Text = GetDataFromString(mStatus.Status_Operacional.DataCertificadoValidade).ToString("dd/MM/yyyy")
            DataHoraUltimaCFe.Text = GetDataFromString(mStatus.Status_Operacional.DataHoraUltimaCFe).ToString("dd/MM/yyyy HH:mm:ss")
            DataHoraUltimaComunicacaoSefaz.Text = GetDataFromString(mStatus.Status_Operacional.DataHoraUltimaComunicacaoSefaz).ToString("dd/MM/yyyy HH:mm:ss")

            Dim estado_operacao_sat = mStatus.Status_Operacional.EstadoOperacaoSAT
            ' Only codes 0 to 3 are mapped; any other value leaves the label's existing text
            ' unchanged.
            If (estado_operacao_sat = "0") Then
                EstadoOperacaoSAT.Text = "Desbloqueado"
            ElseIf estado_operacao_sat = "1" Then
                EstadoOperacaoSAT.Text = "Bloqueio Sefaz"
            ElseIf estado_operacao_sat = "2" Then
                EstadoOperacaoSAT.Text = "Bloqueio Contribuinte"
            ElseIf estado_operacao_sat = "3" Then
                EstadoOperacaoSAT.Text = "Bloqueio"
            End If

            LanDNS1.Text = mStatus.Status_Operacional.LanDNS1
            LanDNS2.Text = mStatus.Status_Operacional.LanDNS2
            LanGateway.Text = mStatus.Status_Operacional.LanGateway
            LanIP.Text = mStatus.Status_Operacional.LanIP
            LanMAC.Text = mStatus.Status_Operacional.LanMAC
            LanMask.Text = mStatus.Status_Operacional.LanMask
            ListaFinal.Text = mStatus.Status_Operacional.ListaFinal
            ListaInicial.Text = mStatus.Status_Operacional.ListaInicial
            MemoriaTrabalhoTotal.Text = mStatus.Status_Operacional.MemoriaTrabalhoTotal
            MemoriaTrabalhoUsada.Text = mStatus.Status_Operacional.MemoriaTrabalhoUsada
            NivelBateria.Text = mStatus.Status_Operacional.NivelBateria
            NumeroSerie.Text = mStatus.Status_Operacional.NumeroSerie
            StatusLan.Text = mStatus.Status_Operacional.StatusLan
            TipoLan.Text = mStatus.Status_Operacional.TipoLan
            UltimoCFeSat.Text = mStatus.Status_Operacional.UltimoCFeSat
            VersaoLayout.Text = mStatus.Status_Operacional.VersaoLayout
            VersaoSoftwareBasico.Text = mStatus.Status_Operacional.VersaoSoftwareBasico
        Else
            ' Closing from Load with DialogResult set to Cancel lets a ShowDialog caller detect
            ' the failure.
            MessageBox.Show(Me, "Não foi possivel conectar ao CFe SAT", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
            DialogResult = DialogResult.Cancel
            Close()
        End If
    End Sub

    Private Sub VersaoLayout_Click(sender As Object, e As EventArgs) Handles VersaoLayout.Click

    End Sub
End Class
