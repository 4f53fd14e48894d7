Namespace Util
    Public Class Utils
        ''' <summary>Runs acao on the thread that owns the control (the interactive forms' worker sets the entry box through it).</summary>
        Public Shared Sub InvokeAction(controle As Control, acao As Action)
            If controle.InvokeRequired Then
                controle.Invoke(acao)
            Else
                acao()
            End If
        End Sub
    End Class
End Namespace
