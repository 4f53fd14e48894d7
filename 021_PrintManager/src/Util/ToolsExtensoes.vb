Imports System.Runtime.CompilerServices

Namespace Util
    ''' <summary>
    ''' Tools.DividirString as an extension of String (texto.DividirString(n)), the form 002's
    ''' receipt layouts call.
    ''' </summary>
    Public Module ToolsExtensoes
        <Extension()>
        Public Function DividirString(texto As String, caracteresPorLinha As Integer) As List(Of String)
            Return Tools.DividirString(texto, caracteresPorLinha)
        End Function
    End Module
End Namespace
