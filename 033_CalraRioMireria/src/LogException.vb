' Records exceptions by appending an entry to errorlog.txt in the LOG folder beside the executable
' and, unless told not to, sending the exception to Sentry. Main first makes sure the folder and
' file exist and moves an oversized log aside, then writes the entry, then reports it. ExibirLog
' opens the same file in Notepad.
Imports System.IO
Imports Sentry
Public Class LogException
    ''' <summary>
    ''' Built once, on first use of the class; every method reads and writes this one path.
    ''' </summary>
    Private Shared filePath As String = $"{Global.Mireria.Configuracao.Informacoes.PastaExecutavel()}\LOG\errorlog.txt"

    Public Shared Sub Main(ex As Exception, Optional msg As String = "", Optional telemetria As Boolean = True)
        ' Any failure while creating, writing or reporting lands in the empty Catch, so callers
        ' never get an exception from logging.
        Try
            'Criar arquivo log se não existir
            CriarArquivoLog()
            'Escrever o erro no arquivo de log
            ExcreverArquivoLog(ex, msg)
            'Enviar telemetria
            If telemetria Then
                EnviarTelemetria(ex)
            End If
        Catch ms_ex As Exception
        End Try
    End Sub

    Private Shared Sub ExcreverArquivoLog(ex As Exception, msg As String)
        Dim errorCounter As Integer? = Nothing
        Using errorFile As StreamWriter = New StreamWriter(filePath, True)
            errorFile.WriteLine("")
            errorFile.WriteLine("* * * * * * * *")
            ' IIf evaluates both arguments, so ex?.Message is read even when msg is used. If ex is
            ' Nothing and msg is empty, a blank line is written.
            errorFile.WriteLine(IIf(String.IsNullOrEmpty(msg), ex?.Message, msg))
            errorFile.WriteLine(ex?.StackTrace)
            ' When ex is Nothing the count is Nothing, and Nothing > 0 is not True, so the details
            ' block is skipped. Only the Data keys are written, not their values.
            errorCounter = ex?.Data.Keys?.Count
            If errorCounter > 0 Then
                errorFile.WriteLine("Detalhe do erro")
                errorFile.WriteLine("============================================")
                For Each str As String In ex.Data.Keys
                    errorFile.WriteLine(str)
                Next
                errorFile.WriteLine("============================================")
            End If
            errorFile.Write("As: ")
            errorFile.WriteLine(DateTime.Now)
            errorFile.Close()
        End Using
    End Sub


    Private Shared Sub CriarArquivoLog()
        Dim dir As String = Directory.GetParent(filePath).FullName
        If Not Directory.Exists(dir) Then
            Directory.CreateDirectory(dir)
        End If

        If File.Exists(filePath) Then
            Dim fi As FileInfo = New FileInfo(filePath)
            Dim fileSize As Long = fi.Length
            ' Above 2.5 MB (2,621,440 bytes) the log moves to errorlog_yyyy-MM-dd.txt. If that
            ' name already exists, the time of day is added to the name.
            If fileSize > (1024 * 1024) * 2.5 Then
                ' Replace swaps only the file name within the full path. Once the file is moved,
                ' the check below starts a fresh empty log.
                Dim destino As String = filePath.Replace("errorlog.txt", $"errorlog_{DateTime.Today.ToString("yyyy-MM-dd")}.txt")
                If File.Exists(destino) Then
                    destino = filePath.Replace("errorlog.txt", $"errorlog_{DateTime.Now.ToString("yyyy-MM-dd_HHmmss")}.txt")
                End If
                System.IO.File.Move(filePath, destino)
            End If

        End If

        If (Not File.Exists(filePath)) Then
            ' Create a file to write to.
            Dim createdFile As FileStream = New FileStream(filePath, FileMode.CreateNew)
            createdFile.Close()
        End If
    End Sub

    Public Shared Sub ExibirLog()
        Try
            Process.Start("notepad.exe", filePath)
        Catch ex As Exception
            Main(ex)
            MessageBox.Show(ex.Message, "Aviso", buttons:=System.Windows.Forms.MessageBoxButtons.OK, icon:=MessageBoxIcon.Error, defaultButton:=MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Shared Sub EnviarTelemetria(ex As Exception)
        Dim moduloApp As String = "Desconhecido"
        Dim pdvAppRoot As String = "pdv-app"
        Try
            ' Tenta pegar o método que chamou LogException.Main
            Dim frame As New StackFrame(2, True)
            ' Frame 2 skips EnviarTelemetria and Main to reach Main's caller. Without source file
            ' information, GetFileName gives Nothing and the caller's namespace is used as the
            ' module.
            Dim caller = frame.GetMethod()

            If caller?.DeclaringType IsNot Nothing Then
                Dim callerFilePath = frame.GetFileName()
                Dim callerDirectory = If(Not String.IsNullOrEmpty(callerFilePath), Path.GetDirectoryName(callerFilePath), Nothing)

                If Not String.IsNullOrEmpty(callerDirectory) Then
                    Dim index = callerDirectory.IndexOf(pdvAppRoot, StringComparison.OrdinalIgnoreCase)
                    If index >= 0 Then
                        ' Example: for C:\src\pdv-app\Vendas\Telas the index finds pdv-app and the
                        ' extra 1 skips the separator, giving Vendas\Telas. A directory that ends
                        ' in pdv-app makes Substring throw, and the Catch turns that into the
                        ' extraction-error text.
                        moduloApp = callerDirectory.Substring(index + pdvAppRoot.Length + 1)
                    Else
                        moduloApp = caller.DeclaringType.Namespace
                    End If
                Else
                    moduloApp = caller.DeclaringType.Namespace
                End If
            End If
        Catch
            moduloApp = "Erro ao extrair caminho"
        End Try

        ' The pushed scope keeps the module tag and Data extras on this one capture; disposing it
        ' restores the previous scope.
        Using SentrySdk.PushScope()
            SentrySdk.ConfigureScope(Sub(scope)
                                         scope.SetTag("module", moduloApp)
                                         If ex.Data.Keys?.Count > 0 Then
                                             For Each key As String In ex.Data.Keys
                                                 scope.SetExtra(key, ex.Data.Item(key)?.ToString)
                                             Next
                                         End If
                                     End Sub)
            SentrySdk.CaptureException(ex)
        End Using
    End Sub

End Class
