Namespace Utils.ImportadorVendasLog
    ''' <summary>
    ''' The sales-log import that frmMenuFiscal2 opens on Ctrl+Alt+U: Importar sends the local sales
    ''' not yet in the server's log (Core2.EnviarLog), with ImportandoVendas on meanwhile so that
    ''' EnvioPedidoBgWorker does not send them at the same time.
    ''' </summary>
    Public Class frmImportadorVendasLogPainel
        Inherits Form

        Private WithEvents btnImportar As New Button With {.Text = "Importar", .Dock = DockStyle.Bottom}
        Private ReadOnly lblStatus As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

        Public Sub New()
            Text = "Importar log de vendas"
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(360, 120)
            Controls.Add(lblStatus)
            Controls.Add(btnImportar)
        End Sub

        Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
            btnImportar.Enabled = False
            ImportadorVendasLogUtils.ImportandoVendas = True
            Try
                Call New Util.Redundancia.Core2().EnviarLog()
                lblStatus.Text = "Log de vendas importado."
            Catch ex As Exception
                LogException.Main(ex)
                lblStatus.Text = ex.Message
            Finally
                ImportadorVendasLogUtils.ImportandoVendas = False
                btnImportar.Enabled = True
            End Try
        End Sub
    End Class
End Namespace
