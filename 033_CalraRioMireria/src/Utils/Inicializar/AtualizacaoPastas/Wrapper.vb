' Runs a folder-update package if one sits beside the executable: it starts the package, waits
' until no process with its name remains, then deletes the package so later starts skip the
' update.
Option Compare Text

Imports System.IO
Imports System.Threading
Imports Mireria.Configuracao

Namespace Utils.Inicializar.AtualizacaoPastas
    Public Class Wrapper
        Private Const UPDATE_FOLDER_PACKAGE As String = "updatefolders.exe"
        Private Const UPDATE_FOLDER_PROCESS As String = "updatefolders"

        Public Shared Sub Atualizar()
            If ChecarAtualizacaoPendente() Then AtualizarPastas()
        End Sub

        Private Shared Function ChecarAtualizacaoPendente() As Boolean
            Dim pathExec As String = Informacoes.PastaExecutavel
            Dim pathFileSilent As String = Path.Combine(pathExec, UPDATE_FOLDER_PACKAGE)
            If File.Exists(pathFileSilent) Then
                Return True
            End If
            Return False
        End Function

        Private Shared Sub AtualizarPastas()
            Dim pathFileSilent As String = Path.Combine(Informacoes.PastaExecutavel, UPDATE_FOLDER_PACKAGE)
            Process.Start(pathFileSilent)
            ' Option Compare Text makes this name match case-insensitive. The check repeats every
            ' second with no time limit and blocks the calling thread meanwhile.
            While Process.GetProcesses.ToList.Where(Function(f) f.ProcessName = UPDATE_FOLDER_PROCESS).Count > 0
                Thread.Sleep(1000)
            End While
            File.Delete(pathFileSilent)
        End Sub
    End Class
End Namespace
