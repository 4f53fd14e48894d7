' Lists payment terminals in a grid and lets the user pick one whose status is idle. On load and
' on each refresh, every index from 0 to the count given to the constructor minus one is queried
' through PGW_CheckStatus. Each result either updates the row whose column 0 holds that index or
' adds a new row, with columns 0 to 3 holding index, model, MAC and status text. Confirming
' rereads the first selected row's index, queries it again, and sets DialogResult to OK only when
' that terminal is idle; the caller then reads IDTerminalSelecionado.
Imports TEFApi.PGWifi.Enums

Public Class frmSelecionarDispositivo
    ''' <summary>
    ''' One query result: the index, model, MAC, a display text for the status, and the raw status
    ''' value used for validation.
    ''' </summary>
    Private Structure Dispositivo
        Dim Indice As Integer
        Dim Modelo As String
        Dim MAC As String
        Dim Status As String
        Dim StatusEnun As PGW_Status
    End Structure

    Public Property IDTerminalSelecionado As Integer

    ''' <summary>
    ''' Only builds the controls; code outside the form must use the overload that supplies the
    ''' terminal count.
    ''' </summary>
    Private Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(mQuantidadeTerminais As Integer)
        Me.New()
        Me.mQuantidadeTerminais = mQuantidadeTerminais
    End Sub

    ''' <summary>
    ''' With zero or a negative count, the loop in CarregarTerminais never runs and the grid stays
    ''' empty.
    ''' </summary>
    Private mQuantidadeTerminais As Integer
    Private Sub CarregarTerminais()
        For i = 0 To mQuantidadeTerminais - 1
            LancarTerminal(GetStatusTerminal(i))
        Next
    End Sub
    Private Sub LancarTerminal(mDispositivo As Dispositivo)
        ' Rows are matched on the index in column 0, so a refresh rewrites existing rows instead
        ' of adding duplicates; refreshing with 3 terminals still leaves 3 rows.
        Dim linhas = From linha As DataGridViewRow In dgListaDispositivos.Rows
                     Where linha.Cells(0).Value = mDispositivo.Indice

        If linhas.Count > 0 Then
            linhas(0).Cells(1).Value = mDispositivo.Modelo
            linhas(0).Cells(2).Value = mDispositivo.MAC
            linhas(0).Cells(3).Value = mDispositivo.Status
        Else
            dgListaDispositivos.Rows.Add(mDispositivo.Indice,
                                         mDispositivo.Modelo,
                                         mDispositivo.MAC,
                                         mDispositivo.Status)
        End If
    End Sub

    Private Function GetStatusTerminal(numeroTerminal As Integer) As Dispositivo
        Dim Terminal As New Dispositivo
        Terminal.Indice = numeroTerminal
        Dim mStatus As PGW_Status
        Dim mRetorno As PGW_Retorno
        Dim mModelo As String = ""
        Dim mMAC As String = ""
        ' CUShort raises an OverflowException for values outside 0 to 65535. The fields below are
        ' taken from the variables as they stand after this call.
        PGWifi.Declaracoes.PGW_CheckStatus(CUShort(numeroTerminal), mStatus, mModelo, mMAC, mRetorno)
        Terminal.Modelo = mModelo
        Terminal.MAC = mMAC

        ' On success nothing is shown. Any other code shows a message box, but the method still
        ' builds the status text and returns the terminal.
        Select Case mRetorno
            Case PGWifi.Enums.PGW_Retorno.PGWRET_OK


            Case Else
                Select Case mRetorno
                    Case PGWifi.Enums.PGW_Retorno.PGWRET_INVPARAM
                        MessageBox.Show(Me, String.Format("Erro na execução do metodo {0}. Erro {1}", "PGW_Init", "Parâmetro inválido passado à função"), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case PGWifi.Enums.PGW_Retorno.PGWRET_SOCKETERR
                        MessageBox.Show(String.Format("Erro na execução do metodo {0}. Erro {1}", "PGW_Init", "Não foi possível iniciar a escuta das portas TCP definidas"), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case PGWifi.Enums.PGW_Retorno.PGWRET_WRITEERR
                        MessageBox.Show(String.Format("Erro na execução do metodo {0}. Erro {1}", "PGW_Init", "Não foi possível utilizar o diretório informado."), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case Else
                        MessageBox.Show(String.Format("Erro na execução do metodo {0}. Erro {1}", "PGW_Init", mRetorno.ToString), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
        End Select

        ' This text is kept when mStatus matches none of the four cases below.
        Terminal.Status = "Disponivel"
        Select Case mStatus
            Case PGWifi.Enums.PGW_Status.PGWSTAT_BUSY
                Terminal.Status = "Terminal conectado, porém ocupado."
            Case PGWifi.Enums.PGW_Status.PGWSTAT_IDLE
                Terminal.Status = "Terminal conectado e aguardando comandos."
            Case PGWifi.Enums.PGW_Status.PGWSTAT_NOCONN
                Terminal.Status = "Terminal não conectado."
            Case PGWifi.Enums.PGW_Status.PGWSTAT_NOLISTEN
                Terminal.Status = "Terminal fora da faixa definida em PGW_Init."
        End Select

        ' The raw value is stored so that validation compares the enum rather than the display
        ' text.
        Terminal.StatusEnun = mStatus
        Return Terminal
    End Function
    Private Function ValidarTerminalSelecionado(mTerminal As Integer) As Boolean
        ' The status is queried again rather than read from the grid, so a terminal that changed
        ' since the last refresh is judged by its current state.
        If GetStatusTerminal(mTerminal).StatusEnun = PGW_Status.PGWSTAT_IDLE Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub frmSelecionarDispositivo_Load(sender As Object, e As EventArgs) Handles Me.Load
        CarregarTerminais()
    End Sub

    Private Sub dgListaDispositivos_SelectionChanged(sender As Object, e As EventArgs) Handles dgListaDispositivos.SelectionChanged

    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        ' With no rows or no selected row, the click does nothing.
        If dgListaDispositivos.RowCount > 0 Then
            If dgListaDispositivos.SelectedRows.Count > 0 Then
                ' The property is set before validation, so after a rejected choice it holds that
                ' index while DialogResult is not OK.
                IDTerminalSelecionado = dgListaDispositivos.SelectedRows(0).Cells(0).Value
                If ValidarTerminalSelecionado(IDTerminalSelecionado) Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    MessageBox.Show(Me, "Não é possível realizar a operação no terminal selecionado, favor selecione outro.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End If
    End Sub

    Private Sub btnAtualizar_Click(sender As Object, e As EventArgs) Handles btnAtualizar.Click
        CarregarTerminais()
    End Sub
End Class
