' Normalises free text by turning accented Latin letters into plain ASCII letters, deleting a set
' of punctuation and symbol characters, and replacing tabs and line feeds with spaces. One shared
' function builds an ordered list of replacement/pattern pairs. It applies each pair as a regular
' expression in turn, and each pass works on the output of the previous one.
Imports System.Text.RegularExpressions

Namespace PGWifi.Util
    Public Class Caracteres
        ''' <summary>
        ''' Returns the normalised copy of the text. For example, "Ação!" + tab + "10%" becomes
        ''' "Acao 10": ç→c and ã→a, ! and % are removed, and the tab becomes a space. Null input
        ''' makes Regex.Replace throw ArgumentNullException, and an empty string comes back empty.
        ''' </summary>
        Public Shared Function ReplaceCaracteres(texto As String) As String
            ' In each pair the Key is the replacement text and the Value is a regex pattern. The
            ' List keeps insertion order, and that order fixes the order of the passes.
            Dim exemplosNomes As List(Of KeyValuePair(Of String, String)) = New List(Of KeyValuePair(Of String, String))()
            exemplosNomes.Add(New KeyValuePair(Of String, String)("a", "á"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("a", "à"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("a", "ã"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("a", "â"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("a", "ä"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("a", "å"))
            ' Upper-case and lower-case forms are listed separately because the regexes are built
            ' without IgnoreCase.
            exemplosNomes.Add(New KeyValuePair(Of String, String)("A", "Ã"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("A", "Á"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("A", "À"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("A", "Â"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("A", "Ä"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("A", "Å"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("e", "é"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("e", "è"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("e", "ê"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("e", "ë"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("E", "É"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("E", "È"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("E", "Ê"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("E", "Ë"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("i", "í"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("i", "ì"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("i", "î"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("i", "ï"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("I", "Í"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("I", "Ì"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("I", "Î"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("I", "Ï"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("o", "ó"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("o", "ò"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("o", "õ"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("o", "ô"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("o", "ö"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("O", "Ó"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("O", "Ò"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("O", "Õ"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("O", "Ô"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("O", "Ö"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("u", "ú"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("u", "ù"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("u", "û"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("u", "ü"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("U", "Ú"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("U", "Ù"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("U", "Û"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("U", "Ü"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("c", "ç"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("C", "Ç"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("s", "š"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("S", "Š"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("z", "ž"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("Z", "Ž"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("y", "ý"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("y", "ÿ"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("Y", "Ÿ"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("Y", "Ý"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("d", "ð"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("D", "Ð"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("n", "ñ"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("N", "Ñ"))
            ' An empty Key deletes every match of the pattern.
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "!"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "£"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "%"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "¢"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "¨"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "&"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "="))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "§"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "´"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "{"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "ª"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "}"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "º"))
            ' Values are patterns, not literal characters. On its own, ^ matches only the start
            ' position and | matches empty strings, so those passes leave the text as it was; the
            ' character class in the last entry is what removes those characters.
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "^"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "~"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "|"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", """"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "'"))
            ' Tab and line feed each become one space. Carriage return is not listed, so a Windows
            ' line break ends up as a carriage return followed by a space.
            exemplosNomes.Add(New KeyValuePair(Of String, String)(" ", vbTab))
            exemplosNomes.Add(New KeyValuePair(Of String, String)(" ", vbLf))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", """"))
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", ChrW(&H83)))
            ' This final catch-all pass deletes any remaining ?, !, %, |, &, §, ^, [, ], ¨, +, –,
            ' *, =, ~, {, }, apostrophe, acute accent, backtick, ª, º, ¢ and £. Backslashes escape
            ' the brackets inside the class.
            exemplosNomes.Add(New KeyValuePair(Of String, String)("", "[?!%|&§^\[\]¨+\–\*=~{}'´`~ªº¢£]"))
            Dim expressao As Regex = Nothing

            ' Passes run in list order on the progressively rewritten string, so each pass sees
            ' the results of all earlier ones. A new Regex is built for every entry on every call.
            For Each texto1 In exemplosNomes
                expressao = New Regex(texto1.Value)
                texto = expressao.Replace(texto, texto1.Key)
            Next

            ' Returns the reassigned parameter; the caller's original string is unchanged because
            ' .NET strings are immutable.
            Return texto
        End Function
    End Class
End Namespace
