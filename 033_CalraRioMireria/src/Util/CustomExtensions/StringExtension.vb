' String extensions for cleaning and fixed-width formatting. ReplaceCaracteres turns accented
' letters into plain ones, deletes punctuation and flattens tabs and line feeds. The lower and
' upper variants turn null or empty input into an empty string. The two Limited pad functions
' force text to an exact length by cutting or padding with spaces.
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions

Namespace Util.CustomExtensions

Module StringExtension

    ''' <summary>
    ''' Substitui caracteres acentuados por caracteres sem acento
    ''' </summary>
    ''' <returns>Texto alterado</returns>
    <Extension>
    Public Function ReplaceCaracteres(texto As String) As String
        ' Null and empty input both return an empty string, never Nothing.
        If String.IsNullOrEmpty(texto) Then Return String.Empty

        ' Rebuilt on every call and applied in order. Each accented letter becomes its plain
        ' letter, and the last pattern deletes punctuation. For example, "Ação!" becomes "Acao".
        Dim expressoesRegulares = New List(Of KeyValuePair(Of String, Regex)) From {
            New KeyValuePair(Of String, Regex)("a", New Regex("[áàãâäå]")),
            New KeyValuePair(Of String, Regex)("A", New Regex("[ÃÁÀÂÄÅ]")),
            New KeyValuePair(Of String, Regex)("e", New Regex("[éèêë]")),
            New KeyValuePair(Of String, Regex)("E", New Regex("[ÉÈÊË]")),
            New KeyValuePair(Of String, Regex)("i", New Regex("[íìîï]")),
            New KeyValuePair(Of String, Regex)("I", New Regex("[ÍÌÎÏ]")),
            New KeyValuePair(Of String, Regex)("o", New Regex("[óòõôö]")),
            New KeyValuePair(Of String, Regex)("O", New Regex("[ÓÒÕÔÖ]")),
            New KeyValuePair(Of String, Regex)("u", New Regex("[úùûü]")),
            New KeyValuePair(Of String, Regex)("U", New Regex("[ÚÙÛÜ]")),
            New KeyValuePair(Of String, Regex)("c", New Regex("ç")),
            New KeyValuePair(Of String, Regex)("C", New Regex("Ç")),
            New KeyValuePair(Of String, Regex)("s", New Regex("š")),
            New KeyValuePair(Of String, Regex)("S", New Regex("Š")),
            New KeyValuePair(Of String, Regex)("z", New Regex("ž")),
            New KeyValuePair(Of String, Regex)("Z", New Regex("Ž")),
            New KeyValuePair(Of String, Regex)("y", New Regex("[ýÿ]")),
            New KeyValuePair(Of String, Regex)("Y", New Regex("[ŸÝ]")),
            New KeyValuePair(Of String, Regex)("d", New Regex("ð")),
            New KeyValuePair(Of String, Regex)("D", New Regex("Ð")),
            New KeyValuePair(Of String, Regex)("n", New Regex("ñ")),
            New KeyValuePair(Of String, Regex)("N", New Regex("Ñ")),
            New KeyValuePair(Of String, Regex)("", New Regex("[!£%¢¨&=§´\{ª}º^~\/|\""'\[\?!%|&§^\[\]¨+\–\*=~{}'´`~ªº¢£]"))
        }

        For Each expressao As KeyValuePair(Of String, Regex) In expressoesRegulares
            texto = expressao.Value.Replace(texto, expressao.Key)
        Next

        ' Tabs and line feeds become spaces, and a carriage return is left as is. Backslashes are
        ' not in the punctuation pattern above, so they are removed here.
        texto = texto.Replace(vbTab, " ")
        texto = texto.Replace(vbLf, " ")
        texto = texto.Replace("\", "")

        ' Trim also removes spaces that came from tabs or line feeds at either end.
        Return texto.Trim()
    End Function

    <Extension>
    Public Function ToLowerSafe(texto As String) As String
        If String.IsNullOrEmpty(texto) Then Return String.Empty
        Return texto.ToLower()
    End Function

    <Extension>
    Public Function ToUpperSafe(texto As String) As String
        If String.IsNullOrEmpty(texto) Then Return String.Empty
        Return texto.ToUpper()
    End Function

    <Extension()>
    Public Function PadRightLimited(texto As String, length As Integer) As String
        If String.IsNullOrEmpty(texto) Then Return StrDup(length, Space(1))
        ' Longer text is cut from the right, e.g. "ABCDEF" with length 4 gives "ABCD", while "AB"
        ' gives "AB  ".
        If texto.Length > length Then Return texto.Substring(0, length)
        Return texto.PadRight(length)
    End Function

    <Extension()>
    Public Function PadLeftLimited(texto As String, length As Integer) As String
        If String.IsNullOrEmpty(texto) Then Return StrDup(length, Space(1))
        ' Truncation still keeps the leftmost characters, e.g. "ABCDEF" with length 4 gives
        ' "ABCD", while "AB" gives "  AB".
        If texto.Length > length Then Return texto.Substring(0, length)
        Return texto.PadLeft(length)
    End Function

End Module

End Namespace
