Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

''' <summary>
''' Jobs of the data layer against the MariaDB that .ci/run starts (databases mireria_test and
''' mireria_copia, loaded with 006_MireriaDataManager/src/Schema/mireria.sql).
''' </summary>
Public Class DataManagerTests

    Private Shared ReadOnly Pasta As String = IO.Path.Combine(IO.Path.GetTempPath(), "mireria006-" & Guid.NewGuid().ToString("N"))

    ''' <summary>The settings go to a mireria.xml of this run's own (Mono's LocalApplicationData).</summary>
    Shared Sub New()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Pasta)
        ProvedorConfiguracao.PATH_COMPATIBILIDADEV1 = IO.Path.Combine(Pasta, "compartilhado", "mireria.xml")
    End Sub

    Public Sub New()
        MireriaConfig.ServidorTipo = TipoServidor.MySql
        MireriaConfig.BAR_TipoBanco = TipoServidor.MySql
        MireriaConfig.Mobilidade_Servidor = "127.0.0.1"
        MireriaConfig.Mobilidade_ServidorDatabase = "mireria_test"
        MireriaConfig.Mobilidade_ServidorUsuario = "mireria"
        MireriaConfig.Mobilidade_ServidorSenha = "mireria"
        SQLCreator.VersaoBanco = Versionamento.VersaoBanco.v90
    End Sub

    Private Shared Function NovoVendedor() As Vendedor
        Return New Vendedor With {.Nome = "T" & Guid.NewGuid().ToString("N").Substring(0, 12), .Loja = "LOJA 1", .PermissaoAlterarVendaFaturada = True}
    End Function

    <Fact>
    Public Sub InserirAtualizarDeletarPeloControleFactory()
        Dim controle = ControleFactory(Of Vendedor).GetLocal()
        Assert.IsType(Of ControleVendedor)(controle)
        Dim vendedor = NovoVendedor()

        Dim id = controle.Inserir(vendedor)
        Assert.True(id > 0)
        Dim lido = controle.BuscarById(id)
        Assert.Equal(vendedor.Nome, lido.Nome)
        Assert.True(lido.PermissaoAlterarVendaFaturada)
        Assert.Equal(id, controle.BuscarByWhere($"Nome = '{vendedor.Nome}'").Single().ID)

        lido.Loja = "LOJA 2"
        Assert.Equal(1, controle.Atualizar(lido))
        Assert.Equal("LOJA 2", controle.BuscarById(id).Loja)

        Assert.Equal(1, controle.Deletar($"ID = {id}"))
        Assert.Null(controle.BuscarById(id))
    End Sub

    ''' <summary>A promotion whose flag for today was left unset doesn't hold today (the price read doesn't throw).</summary>
    <Fact>
    Public Sub PromocaoSemMarcaNoDiaDeHojeNaoVale()
        Dim m As New Mercadoria With {.PromocaoAtiva = True, .DiaDomingo = True, .DiaSegunda = True, .DiaTerca = True,
            .DiaQuarta = True, .DiaQuinta = True, .DiaSexta = True, .DiaSabado = True}
        Dim dias = {"DiaDomingo", "DiaSegunda", "DiaTerca", "DiaQuarta", "DiaQuinta", "DiaSexta", "DiaSabado"}
        GetType(Mercadoria).GetProperty(dias(CInt(Date.Now.DayOfWeek))).SetValue(m, Nothing)
        Assert.False(m.EmPromocao())
    End Sub

    ''' <summary>A seller whose usuario came from the back office as a JSON object is cloned with its own copy of it.</summary>
    <Fact>
    Public Sub CloneDeVendedorComUsuarioDoRemoto()
        Dim vendedor = NovoVendedor()
        vendedor.Usuario = Newtonsoft.Json.Linq.JObject.Parse("{""id"":7,""pdv_key"":""1234""}")
        Dim copia = DirectCast(vendedor.Clone(), Vendedor)
        Assert.Equal(vendedor.Nome, copia.Nome)
        Assert.Equal(7, CInt(DirectCast(copia.Usuario, Newtonsoft.Json.Linq.JObject)("id")))
        Assert.NotSame(vendedor.Usuario, copia.Usuario)
    End Sub

    ''' <summary>A module configuration and a group's add-on are cloned into copies of their own.</summary>
    <Fact>
    Public Sub CloneDeConfiguracaoDeModuloEDeAdicional()
        Dim configuracao As New AlrarelModulosConfiguracoes With {.CNPJ = "11222333000181", .Configuracao_Json = "{}"}
        Dim copiaConfiguracao = DirectCast(configuracao.Clone(), AlrarelModulosConfiguracoes)
        Assert.NotSame(configuracao, copiaConfiguracao)
        Assert.Equal("11222333000181", copiaConfiguracao.CNPJ)
        Dim adicional As New GrupoAdicional With {.grupo_id = "7", .QuantidadeLimite = 2}
        Dim copiaAdicional = DirectCast(adicional.Clone(), GrupoAdicional)
        Assert.NotSame(adicional, copiaAdicional)
        Assert.Equal(2, copiaAdicional.QuantidadeLimite)
    End Sub

    ''' <summary>An item's description comes with its translations keyed by language, as a menu's title does.</summary>
    <Fact>
    Public Sub CardapioUberEatsLeATraducaoDaDescricao()
        Dim cardapio = Newtonsoft.Json.JsonConvert.DeserializeObject(Of UberEatsCardapio)(
            "{""items"":[{""id"":""1"",""description"":{""translations"":{""en"":""Grilled cheese""}}}]}")
        Assert.Equal("Grilled cheese", cardapio.items(0).description.translations.en)
    End Sub

    <Fact>
    Public Sub CopiarToLocalLevaAsLinhasParaOutraConexao()
        Dim vendedor = NovoVendedor()
        Dim origem = ControleFactory(Of Vendedor).GetLocal()
        vendedor.ID = origem.Inserir(vendedor)
        Try
            MireriaConfig.Mobilidade_ServidorDatabase = "mireria_copia"
            Assert.True(origem.CopiarToLocal($"Nome = '{vendedor.Nome}'"))

            Dim destino = ControleFactory(Of Vendedor).GetLocal()
            Dim copia = destino.BuscarByField("Nome", vendedor.Nome).Single()
            Assert.Equal(vendedor.ID, copia.ID)
            Assert.True(copia.PermissaoAlterarVendaFaturada)
            destino.Deletar($"ID = {vendedor.ID}")
        Finally
            origem.Deletar($"ID = {vendedor.ID}")
        End Try
    End Sub

    <Fact>
    Public Sub ColunaAcimaDaVersaoDoBancoFicaDeFora()
        Dim controle = ControleFactory(Of Vendedor).GetLocal()
        Dim vendedor = NovoVendedor()

        ' PermissaoAlterarVendaFaturada exists from V23 on.
        SQLCreator.VersaoBanco = Versionamento.VersaoBanco.V22
        Assert.DoesNotContain("Vendas_AlterarDadosAposFaturado", SQLCreator.CriarSelectSql(controle.NomeTabelaBase, vendedor, controle.GetDriver().StringConexao).ToString)
        Dim id = controle.Inserir(vendedor)
        Try
            SQLCreator.VersaoBanco = Versionamento.VersaoBanco.V23
            Assert.False(controle.BuscarById(id).PermissaoAlterarVendaFaturada)
        Finally
            controle.Deletar($"ID = {id}")
        End Try
    End Sub

    <Fact>
    Public Sub CacheSdfPassaPeloSqlServerCompact()
        Dim mysql = StringConexaoFactory.GetDefaultStringConnectionMySql()
        MireriaConfig.ServidorTipo = TipoServidor.SQAZure
        Dim cache = StringConexaoFactory.GetDefaultStringConnectionLocal()
        Assert.Contains("dados.sdf", cache)
        Dim driverCache = GenericDriver.Criar(cache)
        Assert.IsType(Of Driver.Core.SqlServer)(driverCache)
        Assert.True(driverCache.CreateOrUpdateTableFromModel("A_CAIXA_VENDEDORES", GetType(Vendedor), 90, 0))

        Dim origem As New ControleVendedor(mysql)
        Dim vendedor = NovoVendedor()
        vendedor.ID = origem.Inserir(vendedor)
        Try
            Assert.True(origem.CopiarToLocal($"Nome = '{vendedor.Nome}'"))
            Dim lido = ControleFactory(Of Vendedor).GetLocal().BuscarByWhere($"Nome = '{vendedor.Nome}'").Single()
            Assert.Equal(vendedor.ID, lido.ID)
            Assert.Equal("LOJA 1", lido.Loja)
            Assert.True(lido.PermissaoAlterarVendaFaturada)
        Finally
            origem.Deletar($"ID = {vendedor.ID}")
        End Try
    End Sub

    ''' <summary>A SQL Server text that logs in by user and password goes to SQL Server, not to the Compact file.</summary>
    <Fact>
    Public Sub ServidorComUsuarioESenhaUsaOSqlServer()
        Dim driver = GenericDriver.Criar("Data Source=127.0.0.1,1;User ID=sa;Password=senha;Connect Timeout=1")
        Assert.IsType(Of SqlClient.SqlConnection)(driver.CreateCommand().Connection)
        Assert.Throws(Of SqlClient.SqlException)(Function() driver.GetDataTable("SELECT 1"))
    End Sub

    ''' <summary>A table copied from the Compact file to SQL Server goes to the server (no server here: the login fails).</summary>
    <Fact>
    Public Sub CopiaDoCompactParaSqlServerVaiAoServidor()
        Dim servidor = "Data Source=127.0.0.1,1;User ID=sa;Password=senha;Connect Timeout=1"
        Assert.Throws(Of SqlClient.SqlException)(Function() GenericDriver.Criar("Data Source=dados.sdf").Copiar(New DataTable("A_CAIXA_VENDEDORES"), servidor))
    End Sub

    ''' <summary>A model with no key column (the Compact stand-in runs no IDENTITY inside CREATE TABLE).</summary>
    Public Class Anotacao
        Public Property Texto As String
        Public Property Valor As Decimal
    End Class

    ''' <summary>A table the Compact file lacks is created from its model (the CREATE had no parentheses and carried ADD COLUMN).</summary>
    <Fact>
    Public Sub CompactCriaTabelaQueNaoExiste()
        Dim motor = DirectCast(GenericDriver.Criar("Data Source=dados.sdf"), Driver.Core.SqlServer)
        Dim tabela = "T" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Assert.True(motor.CreateOrUpdateTableFromModel1(tabela, GetType(Anotacao), 90))
        Assert.True(motor.CheckIfTableExists(tabela))
    End Sub

    <Fact>
    Public Sub EscolhasSemDestinoLancamExcecao()
        Assert.Throws(Of ArgumentException)(Function() StringConexaoFactory.GetStringConexao(TipoServidor.MySql, TipoLocal.Cache))
        MireriaConfig.BAR_TipoBanco = TipoServidor.SQLSERVER
        Assert.Throws(Of NotSupportedException)(Function() StringConexaoFactory.GetDefaultStringConnectionMesas())
    End Sub
End Class
