Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace Visao.Impressao
''' <summary>
''' The partial cash report (Caixa Parcial). Only what the sangria alert asks is here: the cash
''' register the logged operator has open.
''' </summary>
Public Class CaixaParcial

    ''' <summary>
    ''' The operator's open register in the logged store, the one opened last when there are
    ''' several; Nothing when none is open.
    ''' </summary>
    Public Shared Function GetCaixaAtual() As CaixaRegistro
        Dim parametros As New Dictionary(Of String, Object) From {
            {"@loja", Util.Sessao.VendedorLogado.Loja},
            {"@operador", Util.Sessao.VendedorLogado.ID}}
        Dim abertos = ControleFactory(Of CaixaRegistro).GetServer.BuscarAlternativo("LojaOrigem = @loja AND Operador = @operador AND Fechado = 0", parametros)
        Return abertos.OrderByDescending(Function(c) c.DataAbertura).FirstOrDefault()
    End Function

End Class
End Namespace
