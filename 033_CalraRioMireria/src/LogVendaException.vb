''' <summary>
''' Appends exception details to vendalog.txt in a LOG folder beside the executable, creating the
''' folder and file when they are missing. Before each write, a file larger than 2.5 MB is moved to
''' a dated name. Each entry holds the given message (or the exception message when none is given),
''' the stack trace, the keys of ex.Data without their values, a separator and the current time. Any
''' error raised while logging is caught and discarded, so callers never receive it. ExibirLog opens
''' the same file in Notepad; if that fails, it logs the error through LogException and shows it in
''' a message box.
''' </summary>
Public Class LogVendaException

    Private Shared path As String = Global.Mireria.Configuracao.Informacoes.PastaExecutavel() + "\LOG\vendalog.txt"

    Public Shared Sub Main(ex As Exception, Optional msg As String = "")
        Try
            Dim pastaLog As String = IO.Directory.GetParent(path).FullName
            If Not IO.Directory.Exists(pastaLog) Then
                IO.Directory.CreateDirectory(pastaLog)
            End If
            If IO.File.Exists(path) Then
                Dim meuLog As New IO.FileInfo(path)
                'tamanho em bytes
                'sendo 1MB = 1048576Bytes
                'Aqui vamos ter 2.5 MB = 1048576 * 2.5
                If meuLog.Length > 1048576 * 2.5 Then
                    ' Above 2,621,440 bytes the log is renamed to vendalog_yyyy-MM-dd.txt. A
                    ' later rotation on the same day gets a numbered name, vendalog_yyyy-MM-dd_N.txt.
                    Dim destino As String = path.Replace("vendalog.txt", "vendalog_" + DateTime.Today.ToString("yyyy-MM-dd") + ".txt")
                    Dim n As Integer = 1
                    While IO.File.Exists(destino)
                        destino = path.Replace("vendalog.txt", "vendalog_" + DateTime.Today.ToString("yyyy-MM-dd") + "_" + n.ToString() + ".txt")
                        n += 1
                    End While
                    IO.File.Move(path, destino)
                End If
            End If
            If Not IO.File.Exists(path) Then
                Dim meuArquivo As New IO.FileStream(path, System.IO.FileMode.CreateNew)
                meuArquivo.Close()
            End If

            Using meuArquivo2 As New IO.StreamWriter(path, True)
                meuArquivo2.WriteLine(IIf(String.IsNullOrEmpty(msg), ex.Message, msg))
                meuArquivo2.WriteLine(ex.StackTrace)
                meuArquivo2.WriteLine("Detalhe do erro")
                meuArquivo2.WriteLine("============================================")
                For Each itemDado As String In ex.Data.Keys
                    meuArquivo2.WriteLine(itemDado)
                Next
                meuArquivo2.WriteLine("============================================")
                meuArquivo2.Write("As: ")
                meuArquivo2.WriteLine(DateTime.Now)
                meuArquivo2.Close()
            End Using
        Catch ex2 As Exception
        End Try
    End Sub

    Public Shared Sub ExibirLog()
        Try
            Process.Start("notepad.exe", path)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Class
