Imports DorvoTia.Lib.Core
Imports DorvoTia.Lib.Core.ApiProviders
Imports Mireria
Imports Mireria.Configuracao
Imports Mireria.DataManager

Namespace BriveVo.Requests
Public Class ApiVendedores

    Public Shared Function GetVendedores(Optional nome As String = Nothing) As List(Of DataManager.Modelo.Vendedor)
        Dim manager = DorvoTia.Lib.Core.ApiManager.Create()
        Dim provider As BriveVoProvider = manager.UseProvider(Of BriveVoProvider)(MireriaConfig.BRIVEVO_Config, MireriaConfig.BrivevoTimeout)

        ' A timestamp is sent only when a local seller is already linked (BriveVoUsuarioID >
        ' 0). Otherwise it is empty.
        Dim vendedoresIntegrados = DataManager.Util.ControleFactory(Of Modelo.Vendedor).GetLocal().BuscarByWhere("[BriveVoUsuarioID]>0")
        Dim newtimestamp As String = If(vendedoresIntegrados.Count() > 0, MireriaConfig.BRIVEVO_FuncionariosTimeStamp, String.Empty)
        Dim vendedores As List(Of DataManager.Modelo.Vendedor) = provider.Employees.GetEmployees(newtimestamp, Nothing, Nothing, nome)
        ' GetEmployees takes the timestamp by reference and hands back the server's sync time,
        ' which is stored for the next call.
        MireriaConfig.BRIVEVO_FuncionariosTimeStamp = newtimestamp

        Return vendedores
    End Function

End Class
End Namespace
