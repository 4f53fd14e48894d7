' Resolves TEF card transactions left pending. If the TEF API reports pending transactions, they
' are copied into a list. If any is flagged Confirmada, the whole list is finalized and the
' operator is asked to reprint the receipt, with the NSUs shown. Otherwise each transaction is
' rejected and the operator is told to keep the receipt. GetTEFApi is called again for each step.
Imports CalraRio

Namespace Inicializar
Public Class InicialTef
    Public Shared Sub TEFApiOperacoesPendentes()
        ' The null-conditional call yields Nothing when no API is returned, and If treats that as
        ' False, so nothing happens.
        If (Mireria.TEF.Util.GetTEFApi()?.ExistemTransacoesPendentes())
            Dim mTransacoesPendentes As New List(Of Global.Mireria.DataManager.ModeloTEF.TransacaoTD)
            mTransacoesPendentes.AddRange(Mireria.TEF.Util.GetTEFApi().GetTransacoesPendentes())
            
            ' In both branches, one confirmed transaction is enough to finalize every pending
            ' transaction in the list.
            If mTransacoesPendentes.Count > 1 Then
                If mTransacoesPendentes.Where(Function(f) f.Confirmada).Count > 0 Then
                    TEFApiOperacoesPendentesComConfirmacao(mTransacoesPendentes)
                Else
                    TEFApiOperacoesPendentesSemConfirmacao(mTransacoesPendentes)
                End If
            Else
                ' A single pending transaction is finalized only when its Confirmada flag is set,
                ' and rejected otherwise.
                If mTransacoesPendentes.Where(Function(f) f.Confirmada).Count > 0 Then
                    TEFApiOperacoesPendentesComConfirmacao(mTransacoesPendentes)
                Else
                    TEFApiOperacoesPendentesSemConfirmacao(mTransacoesPendentes)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finalizar receives the whole list at once. With several transactions each NSU appears on its
    ''' own line, and with one the NSU is shown inline.
    ''' </summary>
    Private Shared Sub TEFApiOperacoesPendentesComConfirmacao(ByVal mTransacoesPendentes As List(Of Global.Mireria.DataManager.ModeloTEF.TransacaoTD))
        Mireria.TEF.Util.GetTEFApi().Finalizar(mTransacoesPendentes)
        If mTransacoesPendentes.Count > 1 Then
            Dim mNSUs As String = String.Empty
            For Each transacao In mTransacoesPendentes
                mNSUs &= vbNewLine & $"NSU:{transacao.NSU}"
            Next
            MessageBox.Show($"Última transação TEF foi efetuada. Favor reimprimir o Cupom. Caso Cielo utilizar apenas 6 últimos dígitos.{mNSUs}", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            MessageBox.Show($"Transação TEF efetuada. Favor reimprimir último cupom. Caso Cielo utilizar apenas 6 últimos dígitos. NSU:  {mTransacoesPendentes.First.NSU}", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Each transaction is rejected separately through NaoConfirmar, followed by a single warning.
    ''' </summary>
    Private Shared Sub TEFApiOperacoesPendentesSemConfirmacao(ByVal mTransacoesPendentes As List(Of Global.Mireria.DataManager.ModeloTEF.TransacaoTD))
        For Each transacao In mTransacoesPendentes
            Mireria.TEF.Util.GetTEFApi().NaoConfirmar(transacao)
        Next
        MessageBox.Show("Última transação TEF não foi  efetuada. Favor reter o Cupom.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

End Class
End Namespace
