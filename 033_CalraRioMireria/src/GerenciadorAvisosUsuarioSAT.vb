Imports SAT.Api.Controller

''' <summary>The SEFAZ notices the SAT reported (SATController.EventosSEFAZ), shown to the operator once each.</summary>
Public NotInheritable Class GerenciadorAvisosUsuarioSAT

    Public Shared Sub ExibirAviso(eventos As List(Of EventosSAT))
        If eventos Is Nothing Then Exit Sub
        For Each evento In eventos.Where(Function(e) Not e.Concluido AndAlso Not String.IsNullOrEmpty(e.MensagemEvento)).ToList()
            MessageBox.Show($"{evento.DataHoraEvento:dd/MM/yyyy HH:mm} - {evento.MensagemEvento}", "Aviso SEFAZ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            evento.Concluido = True
        Next
    End Sub

End Class
