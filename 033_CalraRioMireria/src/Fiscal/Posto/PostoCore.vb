' Gives callers one entry point to the pump controller by forwarding each public method, via
' reflection, to the method of the same name on a fresh Companytec. GetInstancia creates a new
' instance for every call, so no instance state is carried from IniciarComunicacao into later
' calls. Each wrapper unwraps TargetInvocationException to surface the controller's own exception.
' It also adds a key "<full type name>.<method>" to that exception's Data before rethrowing.
Imports Mireria.DataManager.Modelo

Namespace Fiscal.Posto
Public Class PostoCore

    ''' <summary>
    ''' Declared as Object, so Invocar depends only on what this returns.
    ''' </summary>
    Private Function GetInstancia() As Object
        Return New Core.Companytec
    End Function

    Private Sub Invocar(metodo As String)

        Dim instancia = GetInstancia()
        ' Companytec does not override ToString, so this yields its full type name. Type.GetType
        ' then resolves that name in the calling assembly.
        Dim minhaClasse As Type = Type.GetType(instancia.ToString)

        ' No arguments are passed. Any exception thrown inside the target arrives wrapped in
        ' TargetInvocationException.
        minhaClasse.InvokeMember(metodo, System.Reflection.BindingFlags.InvokeMethod, Nothing, instancia, Nothing)

    End Sub

    Private Sub Invocar(metodo As String, ByRef retorno As Object)

        Dim instancia = GetInstancia()
        Dim minhaClasse As Type = Type.GetType(instancia.ToString)

        ' Overwrites whatever the caller passed in with the invoked method's return value.
        retorno = minhaClasse.InvokeMember(metodo, System.Reflection.BindingFlags.InvokeMethod, Nothing, instancia, Nothing)

    End Sub

    Public Sub IniciarComunicacao()
        Try

            ' The current method's name is the target name. Renaming this method or its Companytec
            ' counterpart breaks the match at run time.
            Invocar(System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Catch ex As System.Reflection.TargetInvocationException

            Dim chave As String = String.Format("{0}.{1}", ToString(), System.Reflection.MethodInfo.GetCurrentMethod.Name)
            ' Data.Add throws ArgumentException if the same key is already present on the
            ' exception.
            ex.InnerException.Data.Add(chave, chave)

            Throw ex.InnerException

        Catch ex As Exception
            Dim chave As String = String.Format("{0}.{1}", ToString(), System.Reflection.MethodInfo.GetCurrentMethod.Name)
            ex.Data.Add(chave, chave)

            Throw ex

        End Try
    End Sub

    Public Sub FecharComunicacao()
        Try

            Invocar(System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Catch ex As System.Reflection.TargetInvocationException

            Dim chave As String = String.Format("{0}.{1}", ToString(), System.Reflection.MethodInfo.GetCurrentMethod.Name)
            ex.InnerException.Data.Add(chave, chave)

            Throw ex.InnerException

        Catch ex As Exception
            Dim chave As String = String.Format("{0}.{1}", ToString(), System.Reflection.MethodInfo.GetCurrentMethod.Name)
            ex.Data.Add(chave, chave)

            Throw ex

        End Try
    End Sub

    Public Function GetAbastecimentos() As List(Of PostoAbastecimento)
        Try
            Dim list As New List(Of PostoAbastecimento)

            ' The empty list is replaced by Companytec.GetAbastecimentos' result when the call
            ' succeeds.
            Invocar(System.Reflection.MethodInfo.GetCurrentMethod.Name, list)

            Return list

        Catch ex As System.Reflection.TargetInvocationException

            Dim chave As String = String.Format("{0}.{1}", ToString(), System.Reflection.MethodInfo.GetCurrentMethod.Name)
            ex.InnerException.Data.Add(chave, chave)

            Throw ex.InnerException

        Catch ex As Exception
            Dim chave As String = String.Format("{0}.{1}", ToString(), System.Reflection.MethodInfo.GetCurrentMethod.Name)
            ex.Data.Add(chave, chave)

            Throw ex

        End Try
    End Function


End Class
End Namespace
