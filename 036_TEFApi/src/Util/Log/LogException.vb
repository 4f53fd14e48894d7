Imports System.IO

Namespace Util.Log
    ''' <summary>The TEF log: one dated line per message in TEFApi.log beside the assembly.</summary>
    Public Class LogException
        Private Shared ReadOnly mTrava As New Object

        Public Shared Property Arquivo As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TEFApi.log")

        Public Shared Sub Main(mensagem As String)
            SyncLock mTrava
                File.AppendAllText(Arquivo, $"{DateTime.Now:yyyy-MM-dd HH:mm:ss} {mensagem}{Environment.NewLine}")
            End SyncLock
        End Sub
    End Class
End Namespace
