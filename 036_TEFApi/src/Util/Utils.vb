Namespace Util
    Public Class Utils
        ''' <summary>Runs acao on the thread that owns the control (the interactive forms' worker sets the entry box and the labels through it).</summary>
        Public Shared Sub InvokeAction(controle As Control, acao As Action)
            ' A control not shown yet has no handle, and Mono then answers InvokeRequired False on any
            ' thread: the nearest parent that has one is asked instead, as .NET does.
            While Not controle.IsHandleCreated AndAlso controle.Parent IsNot Nothing
                controle = controle.Parent
            End While
            If controle.InvokeRequired Then
                controle.Invoke(acao)
            Else
                acao()
            End If
        End Sub
    End Class
End Namespace
