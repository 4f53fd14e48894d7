Imports System.IO
Imports System.Text

Namespace Kernel

    ''' <summary>
    ''' Writes keys of INI files ([Section] / Key=Value lines), such as cliSiTef.ini and the
    ''' fiscal printers' configuration files.
    ''' </summary>
    Public Class Profile

        ''' <summary>
        ''' Sets chave=valor in [secao] of arquivo. Section and key names match without regard to
        ''' case. A missing file, section or key is created; other lines are kept as they are.
        ''' </summary>
        Public Shared Sub Escrever(secao As String, chave As String, valor As String, arquivo As String)
            ' Latin-1 keeps every byte of an ANSI file as it was.
            Dim codificacao As Encoding = Encoding.GetEncoding("iso-8859-1")
            Dim linhas As New List(Of String)
            If File.Exists(arquivo) Then linhas.AddRange(File.ReadAllLines(arquivo, codificacao))

            Dim novaLinha As String = chave & "=" & valor
            Dim naSecao As Boolean = False
            Dim fimSecao As Integer = -1

            For i As Integer = 0 To linhas.Count - 1
                Dim linha As String = linhas(i).Trim()
                If linha.StartsWith("[") AndAlso linha.EndsWith("]") Then
                    If naSecao Then Exit For
                    naSecao = String.Equals(linha.Substring(1, linha.Length - 2).Trim(), secao, StringComparison.OrdinalIgnoreCase)
                    If naSecao Then fimSecao = i + 1
                ElseIf naSecao Then
                    Dim igual As Integer = linha.IndexOf("="c)
                    If igual > 0 AndAlso String.Equals(linha.Substring(0, igual).Trim(), chave, StringComparison.OrdinalIgnoreCase) Then
                        linhas(i) = novaLinha
                        File.WriteAllLines(arquivo, linhas, codificacao)
                        Return
                    End If
                    If linha.Length > 0 Then fimSecao = i + 1
                End If
            Next

            If fimSecao >= 0 Then
                linhas.Insert(fimSecao, novaLinha)
            Else
                linhas.Add("[" & secao & "]")
                linhas.Add(novaLinha)
            End If

            Dim pasta As String = Path.GetDirectoryName(arquivo)
            If Not String.IsNullOrEmpty(pasta) AndAlso Not Directory.Exists(pasta) Then Directory.CreateDirectory(pasta)
            File.WriteAllLines(arquivo, linhas, codificacao)
        End Sub

    End Class

End Namespace
