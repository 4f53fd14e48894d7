Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria

''' <summary>
''' The tables' database updater as the splash starts it: on MySql it takes the restaurant
''' models' version gate from mesaconfig, so their versioned columns are written and read.
''' </summary>
Partial Public Class InicioTests

    <Fact>
    Public Sub SplashAbreAsColunasVersionadasDasMesas()
        Dim conexao = StringConexaoFactory.GetDefaultStringConnectionMesas
        Dim configuracoes As New ControleMesaConfig(conexao)
        Dim configuracao = configuracoes.BuscarTodos().FirstOrDefault()
        If configuracao Is Nothing Then
            configuracoes.Inserir(New MesaConfig With {.VersaoBanco = 32})
        Else
            configuracao.VersaoBanco = 32
            configuracoes.Atualizar(configuracao)
        End If
        SQLCreator.VersaoBancoRestaurante = 0

        Using splash As New frmSplashWorker
            splash.Show()
            Application.DoEvents()
        End Using
        Assert.Equal(32, SQLCreator.VersaoBancoRestaurante)

        ' lancamento_guid came with version 27 of the tables' database.
        Dim itens As New ControleMesaItem(conexao)
        Dim item As New MesaItem With {.Descricao = "ITEM", .lancamento_guid = Guid.NewGuid().ToString("N")}
        Dim id = itens.Inserir(item)
        Assert.Equal(item.lancamento_guid, itens.BuscarById(id).lancamento_guid)
    End Sub

End Class
