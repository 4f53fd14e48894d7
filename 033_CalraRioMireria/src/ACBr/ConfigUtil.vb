' Reads and writes the PortaPinpad key in the [AbecsPinpad] section of ACBrLib.ini, a path
' relative to the working directory. The public pair converts between the bare port number that
' callers see and the COM-prefixed value kept in the file, with an empty value meaning disabled.
' The private pair do the line-by-line INI scan. Option Compare Text makes = comparisons
' case-insensitive, but Equals, StartsWith and Replace stay case-sensitive.
Option Compare Text

Namespace ACBr

Public Class ConfigUtil

    Public Shared Function GetPortaACBrLib() As String
        Dim porta As String
        porta = GetPortaACBrLib("ACBrLib.ini", "AbecsPinpad")

        ' A missing file, section or key, or an empty value, all read as DESABILITADO; otherwise
        ' "COM3" becomes "3".
        Return If(String.IsNullOrEmpty(porta), "DESABILITADO", porta.Replace("COM", ""))
    End Function

    Public Shared Sub SavePortaACBrLib(porta As String)
        Dim novaPorta As String = $"COM{porta}"
        ' Any casing of DESABILITADO stores an empty value, which reads back as DESABILITADO; "3"
        ' is stored as "COM3".
        novaPorta = If(porta = "DESABILITADO", "", novaPorta)
        EditarPortaACBrLib("ACBrLib.ini", "AbecsPinpad", novaPorta)
    End Sub

    Private Shared Function GetPortaACBrLib(iniPath As String, section As String) As String
        If Not IO.File.Exists(iniPath) Then
            Console.WriteLine("Arquivo INI não encontrado.")
            Return Nothing
        End If

        Dim linhas As String() = IO.File.ReadAllLines(iniPath)
        Dim secaoEncontrada As Boolean = False

        For Each linha As String In linhas
            If linha.Trim().Equals("[" & section & "]") Then
                secaoEncontrada = True
            ElseIf secaoEncontrada AndAlso linha.StartsWith("PortaPinpad=") Then
                Return linha.Split("="c)(1).Trim()
            ElseIf secaoEncontrada AndAlso linha.StartsWith("[") Then
                ' Nova seção encontrada, interromper busca
                Exit For
            End If
        Next

        Return Nothing ' Parâmetro não encontrado
    End Function


    Private Shared Sub EditarPortaACBrLib(iniPath As String, section As String, porta As String)
        If Not IO.File.Exists(iniPath) Then
            Console.WriteLine("Arquivo INI não encontrado.")
            Return
        End If

        Dim linhas As List(Of String) = IO.File.ReadAllLines(iniPath).ToList()
        Dim secaoEncontrada As Boolean = False
        Dim linhaAtualizada As Boolean = False

        For i As Integer = 0 To linhas.Count - 1
            If linhas(i).Trim().Equals("[" & section & "]") Then
                secaoEncontrada = True
            ElseIf secaoEncontrada AndAlso linhas(i).StartsWith("PortaPinpad=") Then
                linhas(i) = "PortaPinpad=" & porta
                linhaAtualizada = True
                Exit For
            ElseIf secaoEncontrada AndAlso linhas(i).StartsWith("[") Then
                ' Nova seção encontrada, interromper busca
                Exit For
            End If
        Next

        ' When the section exists but lacks the key, the key is inserted directly after the
        ' header; a missing section leaves the lines unchanged before they are rewritten.
        If secaoEncontrada AndAlso Not linhaAtualizada Then
            ' Adiciona o parâmetro na seção encontrada
            linhas.Insert(linhas.FindIndex(Function(l) l.Trim().Equals("[" & section & "]")) + 1, "PortaPinpad=" & porta)
        End If

        'salvar as alterações no arquivo INI
        IO.File.WriteAllLines(iniPath, linhas)

        Console.WriteLine("Porta salva com sucesso.")
    End Sub
End Class
End Namespace
