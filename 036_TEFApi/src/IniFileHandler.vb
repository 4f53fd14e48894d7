Imports System.IO

''' <summary>
''' Reads and edits the INI file at filePath by line text. Only ReadAll tolerates a missing file;
''' the other methods rewrite the file or append to it.
''' </summary>
Public Class IniFileHandler
    Private filePath As String

    Public Sub New(ByVal iniFilePath As String)
        filePath = iniFilePath
    End Sub
    ''' <summary>
    ''' Lê todo o arquivo INI e retorna seu conteúdo como um dicionário aninhado.
    ''' Cada nível do dicionário representa uma seção, e dentro de cada seção,
    ''' as chaves e valores são armazenados conforme o arquivo INI.
    ''' </summary>
    ''' <returns>Um dicionário aninhado representando o conteúdo do arquivo INI.</returns>
    Public Function ReadAll() As Dictionary(Of String, Dictionary(Of String, String))
        Dim iniContent As New Dictionary(Of String, Dictionary(Of String, String))
        Dim currentSection As String = Nothing

        ' A missing file yields an empty dictionary rather than an exception.
        If File.Exists(filePath) Then
            For Each line As String In File.ReadLines(filePath)
                Dim trimmedLine As String = line.Trim()

                ' Trim("[", "]") strips every leading and trailing bracket, so both "[[A]]" and
                ' "[A]" name section "A".
                If trimmedLine.StartsWith("[") AndAlso trimmedLine.EndsWith("]") Then
                    ' Update current section
                    currentSection = trimmedLine.Trim("[", "]")

                    ' Repeated headers merge into one entry. Section names here are
                    ' case-sensitive, unlike the OrdinalIgnoreCase matching in the write methods.
                    If Not iniContent.ContainsKey(currentSection) Then
                        iniContent(currentSection) = New Dictionary(Of String, String)()
                    End If
                ElseIf Not String.IsNullOrWhiteSpace(trimmedLine) AndAlso trimmedLine.Contains("=") Then
                    ' The limit of 2 keeps any later '=' in the value: "Url=a=b" gives key "Url"
                    ' and value "a=b".
                    Dim parts As String() = trimmedLine.Split(New Char() {"="c}, 2) ' Split on first '=' character

                    ' Pairs before the first header are dropped. Lines starting with ';' that
                    ' contain '=' are still stored, with the ';' as part of the key.
                    If currentSection IsNot Nothing AndAlso parts.Length = 2 Then
                        Dim key As String = parts(0).Trim()
                        Dim value As String = parts(1).Trim()
                        ' When a key repeats within a section, the last value read is kept.
                        iniContent(currentSection)(key) = value
                    End If
                End If
            Next
        End If

        Return iniContent
    End Function
    ''' <summary>
    ''' Modifica o valor de uma chave em uma seção no arquivo INI.
    ''' Caso a chave exista na seção, o valor é atualizado; caso a seção não exista, ela é criada com a chave.
    ''' </summary>
    ''' <param name="section">A seção que contém a chave.</param>
    ''' <param name="key">A chave a ser modificada.</param>
    ''' <param name="newValue">O novo valor para a chave.</param>
    Public Sub ModifyValue(section As String, key As String, newValue As String)
        ' Unlike ReadAll, this throws when the file does not exist.
        Dim lines As String() = File.ReadAllLines(filePath)
        Dim isInTargetSection As Boolean = False
        Dim sectionDetected As Boolean = False
        Dim insertIndex As Integer = -1

        For i As Integer = 0 To lines.Length - 1
            Dim trimmedLine As String = lines(i).Trim()

            If trimmedLine.StartsWith("[") AndAlso trimmedLine.EndsWith("]") Then
                isInTargetSection = trimmedLine.Trim("[", "]").Equals(section, StringComparison.OrdinalIgnoreCase)

                If isInTargetSection Then
                    sectionDetected = True
                    insertIndex = i + 1
                End If
            ElseIf isInTargetSection AndAlso trimmedLine.Contains("=") AndAlso trimmedLine.Split(New Char() {"="c}, 2)(0).Trim().Equals(key, StringComparison.OrdinalIgnoreCase) Then
                ' Only the first matching line is replaced, and the rewritten line loses its
                ' original indentation.
                lines(i) = $"{key}={newValue}"
                File.WriteAllLines(filePath, lines)
                Exit Sub
            ElseIf isInTargetSection AndAlso Not String.IsNullOrWhiteSpace(trimmedLine) Then
                insertIndex = i + 1
            End If
        Next

        ' Text is appended only when no header matched the section. If the section exists without
        ' the key, the key is inserted after the last non-blank line of that section.
        If Not sectionDetected Then
            Using writer As IO.StreamWriter = File.AppendText(filePath)
                writer.WriteLine($"[{section}]")
                writer.WriteLine($"{key}={newValue}")
            End Using
        Else
            Dim updatedLines As New List(Of String)(lines)
            updatedLines.Insert(insertIndex, $"{key}={newValue}")
            File.WriteAllLines(filePath, updatedLines)
        End If
    End Sub
    ''' <summary>
    ''' Toggle the comment status of all keys within the specified INI section.
    ''' </summary>
    ''' <param name="section">The INI section to modify.</param>
    ''' <param name="comment">If True, will comment out keys. If False, will uncomment.</param>
    Public Sub ToggleComment(ByVal section As String, ByVal comment As Boolean)
        Dim lines As String() = File.ReadAllLines(filePath)
        Dim isInTargetSection As Boolean = False

        For i As Integer = 0 To lines.Length - 1
            Dim trimmedLine As String = lines(i).Trim()

            ' Detect start of the target section
            If trimmedLine.StartsWith("[") AndAlso trimmedLine.EndsWith("]") Then
                ' Toggle the flag based on whether we are entering the target section
                isInTargetSection = trimmedLine.Trim("[", "]").Equals(section, StringComparison.OrdinalIgnoreCase)
            ElseIf isInTargetSection AndAlso Not String.IsNullOrWhiteSpace(trimmedLine) Then
                ' TrimStart removes every leading ';', so ";;a=1" becomes "a=1". Comment lines in
                ' the section that are not key lines are uncommented too.
                If trimmedLine.StartsWith(";") Then
                    ' Line is commented out, remove the comment if we are not commenting
                    If Not comment Then
                        lines(i) = trimmedLine.TrimStart(";")
                    End If
                ElseIf trimmedLine.Contains("=") Then
                    ' Line is not commented, add comment if we are commenting
                    If comment Then
                        ' Lines that are already commented are handled above, so repeated calls
                        ' never stack ';'. The original indentation stays behind the ';'.
                        lines(i) = ";" & lines(i)
                    End If
                End If
            End If
        Next

        ' The file is rewritten even when no line changed.
        File.WriteAllLines(filePath, lines)
    End Sub
    ''' <summary>
    ''' Cria ou atualiza a seção de terminal fixo no arquivo INI com base nas configurações fornecidas pelo usuário.
    ''' Caso a seção de terminal fixo (no formato '00778001') já exista, ela será atualizada.
    ''' Caso exista a seção 'TERMFIXO' (000N0001), ela será renomeada para a seção de terminal fixo e atualizada.
    ''' Caso contrário, a seção de terminal fixo será criada no fim do arquivo.
    ''' As configurações fornecidas pelo usuário serão adicionadas ou atualizadas dentro da seção de terminal fixo.
    ''' </summary>
    ''' <param name="company">A empresa que será configurada na seção de terminal fixo.</param>
    ''' <param name="branch">A filial da empresa que será configurada na seção de terminal fixo.</param>
    ''' <param name="settings">Um dicionário contendo as configurações a serem adicionadas ou atualizadas na seção de terminal fixo.</param>
    Public Sub CreateOrUpdateDynamicSection(ByVal company As String, ByVal branch As String, ByVal settings As Dictionary(Of String, String))
        ' Company and branch are joined, then left-padded with zeros to eight characters: "77" and
        ' "8001" give "00778001". Longer results are not truncated.
        Dim dynamicSection As String = ($"{company}{branch}").PadLeft(8, "0"c)
        Dim termfixoSection As String = "000N0001"
        Dim lines As New List(Of String)(File.ReadAllLines(filePath))
        Dim isDynamicSectionPresent As Boolean = False
        Dim dynamicSectionIndex As Integer = -1
        For i As Integer = 0 To lines.Count - 1
            Dim trimmedLine As String = lines(i).Trim()
            If trimmedLine.StartsWith("[") AndAlso trimmedLine.EndsWith("]") Then
                ' The first header that matches either name ends the search.
                Dim currentSection As String = trimmedLine.Trim("["c, "]"c)
                If currentSection.Equals(dynamicSection, StringComparison.OrdinalIgnoreCase) Then
                    isDynamicSectionPresent = True
                    dynamicSectionIndex = i
                    Exit For
                ElseIf currentSection.Equals(termfixoSection, StringComparison.OrdinalIgnoreCase) Then
                    ' The "000N0001" section is renamed in place and keeps its existing keys.
                    lines(i) = $"[{dynamicSection}]"
                    isDynamicSectionPresent = True
                    dynamicSectionIndex = i
                    Exit For
                End If
            End If
        Next

        If isDynamicSectionPresent Then
            For Each kvp In settings
                Dim isKeyPresent As Boolean = False
                ' The scan starts after the header and stops at the next line beginning with '['.
                ' A key must start its line, with no indentation, to match.
                For i As Integer = dynamicSectionIndex + 1 To lines.Count - 1
                    If lines(i).StartsWith("[") Then Exit For

                    If lines(i).StartsWith($"{kvp.Key}=", StringComparison.OrdinalIgnoreCase) Then
                        lines(i) = $"{kvp.Key}={kvp.Value}"
                        isKeyPresent = True
                        Exit For
                    End If
                Next
                ' Each missing key is inserted directly under the header, so several missing keys
                ' end up in reverse order of the settings enumeration.
                If Not isKeyPresent Then lines.Insert(dynamicSectionIndex + 1, $"{kvp.Key}={kvp.Value}")
            Next
        Else
            ' The blank line separates the new section from the earlier content.
            lines.Add("")
            lines.Add($"[{dynamicSection}]")
            For Each kvp In settings
                lines.Add($"{kvp.Key}={kvp.Value}")
            Next
        End If

        File.WriteAllLines(filePath, lines)
    End Sub
End Class
