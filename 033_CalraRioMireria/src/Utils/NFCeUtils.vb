Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util

Namespace Utils
    ''' <summary>The NFC-e routines of the till around 003's API.</summary>
    Public NotInheritable Class NFCeUtils

        ''' <summary>A cancelled sale leaves no receivables: its installments are removed.</summary>
        Public Shared Sub RotinaCancelamentoNFCeCancelarContasReceber(pedido As Pedido)
            If pedido Is Nothing OrElse pedido.ID = 0 Then Exit Sub
            Dim controle = ControleFactory(Of ContasReceber).GetLocal
            Dim cmd = controle.GetDriver().CreateCommand()
            cmd.CommandText = "DELETE FROM " & controle.NomeTabelaBase & " WHERE PedidoID = @PedidoID"
            Dim parametro = cmd.CreateParameter()
            parametro.ParameterName = "@PedidoID"
            parametro.Value = pedido.ID
            cmd.Parameters.Add(parametro)
            controle.GetDriver().ExecuteNoQuery(cmd)
        End Sub

    End Class

    ''' <summary>003's NFC-e API for the store logged in (one API serves every protocol version, 4.00).</summary>
    Public NotInheritable Class NFCeWrapper

        Public Shared Function GetApiWrapper(versao As String) As Global.ApiFiscalNFeManager.Wrapper
            Return New Global.ApiFiscalNFeManager.Wrapper(Sessao.EmpresaLogada)
        End Function

    End Class
End Namespace
