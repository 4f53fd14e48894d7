Public Class XmlHelper

    Public Shared Function RecuperarPathParaItemDeConfiguracao(item As String) As String

        Dim path = String.Empty

        ' Define o path dependendo se é uma propriedade simples ou listada por tipo.

        Dim partes = item.Split("_")

        ' The group is the text before the first underscore, so "TEF_SITEF_HabilitarPix" gives
        ' "TEF". Without an underscore the group is "Outros".
        If partes.Length >= 2 Then
            path = partes(0)
        Else
            path = "Outros"
        End If

        Return path

    End Function

End Class
