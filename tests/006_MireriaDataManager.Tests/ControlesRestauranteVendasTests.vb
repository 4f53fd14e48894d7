Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

''' <summary>
''' The controllers 033 reaches through ControleFactory or by name: a row written is read back by the
''' query the program runs.
''' </summary>
Partial Public Class DataManagerTests

    Private Shared Function Marca() As String
        Return "T" & Guid.NewGuid().ToString("N").Substring(0, 12)
    End Function

    <Fact>
    Public Sub UsuarioDoBancoDeMesasGravadoComoOCopiadorGrava()
        ' BaseComparer/BaseCopia copy each seller into mesausuario with Inserir(modelo, False).
        Dim controle As New ControleMesaUsuario(StringConexaoFactory.GetDefaultStringConnectionMySql())
        Dim nome = Marca()
        controle.Inserir(New MesaUsuario With {.Codigo = 7, .Nome = nome, .Senha = "1", .TipoViaImpressao = 2, .HabilitarGarcom = 1}, False)
        Try
            Dim lido = controle.BuscarByWhere($"Nome = '{nome}'").Single()
            Assert.Equal(7, lido.Codigo)
            Assert.Equal(1, lido.HabilitarGarcom)
        Finally
            controle.Deletar($"Nome = '{nome}'")
        End Try
    End Sub

    <Fact>
    Public Sub ControleFactoryAchaOsNovosControlesELeOQueGravam()
        Dim configuracao = ControleFactory(Of ConfiguracaoGeral).GetLocal()
        Assert.IsType(Of ControleConfiguracaoGeral)(configuracao)
        Dim modulo = Marca()
        Dim id = configuracao.Inserir(New ConfiguracaoGeral With {.ModuloApp = modulo, .VersaoMemoriaRestaurante = 2, .tabela_preco_empresa = True})
        Try
            Dim lida = configuracao.BuscarByWhere($"ModuloApp = '{modulo}'").Single()
            Assert.Equal(2, lida.VersaoMemoriaRestaurante)
            Assert.True(lida.tabela_preco_empresa)
        Finally
            configuracao.Deletar($"ID = {id}")
        End Try

        ' The BriveVo sync keeps the service's ids (Inserir(item, True)) and finds the kind by Tipo.
        Dim tipo = Marca()
        Dim formas = ControleFactory(Of BriveVoFormaPagamento).GetLocal()
        Dim tipos = ControleFactory(Of BriveVoTipoPagamento).GetLocal()
        Dim idForma = 900000 + New Random().Next(99999)
        formas.Inserir(New BriveVoFormaPagamento With {.ID = idForma, .Nome = "PIX", .Tipo = tipo, .atalho_numero = 3}, True)
        tipos.Inserir(New BriveVoTipoPagamento With {.Tipo = tipo, .Descricao = "Pix", .PDV_Exibir = True, .ParcelasLimite = 1})
        Try
            Assert.Equal(3, formas.BuscarById(idForma).atalho_numero)
            Dim tipoLido = tipos.BuscarByWhere($"Tipo='{tipo}'").Single()
            Assert.True(tipoLido.PDV_Exibir)
            Assert.Equal(idForma, formas.BuscarByWhere($"Tipo='{tipoLido.Tipo}'").Single().ID)
        Finally
            formas.Deletar($"Tipo='{tipo}'")
            tipos.Deletar($"Tipo='{tipo}'")
        End Try
    End Sub

    <Fact>
    Public Sub NomesAlternativosNaoViramColunas()
        ' The delivery screens write Bairro.Bairro and query by Bairro.Campos; the column is tl.
        Dim controle = ControleFactory(Of Bairro).GetLocal()
        Dim nome = Marca()
        Dim id = controle.Inserir(New Bairro With {.Bairro = nome, .TaxaEntrega = 4.5D})
        Try
            Dim lido = controle.BuscarByWhere($"{Bairro.Campos.Bairro} = '{nome}' AND {Bairro.Campos.TaxaEntrega} > 0").Single()
            Assert.Equal(nome, lido.tl)
        Finally
            controle.Deletar($"ID = {id}")
        End Try

        ' The sale-line names of other screens (Cores, Tam, QuantidadeVendida) land in the line's own columns.
        Dim itens = ControleFactory(Of PedidoItem).GetLocal()
        Dim cor = Marca()
        Dim idItem = itens.Inserir(New PedidoItem With {.Cores = cor, .Tam = "G", .QuantidadeVendida = 2D, .DescontoPercentual = 0.1D})
        Try
            Dim item = itens.BuscarByWhere($"Cor = '{cor}'").Single()
            Assert.Equal("G", item.Tamanho)
            Assert.Equal(2D, item.Quantidade)
            Assert.Equal(0.1D, item.DescontoPercentual)
        Finally
            itens.Deletar($"ID = {idItem}")
        End Try
    End Sub

    <Fact>
    Public Sub BuscarByQuerySemConsultaTrazATabelaDeProdutos()
        ' The autocomplete reloads the products with BuscarByQuery(Nothing) after the copy.
        Dim controle As ControleMercadoria = ControleFactory(Of Mercadoria).GetLocal()
        Dim descricao = Marca()
        Dim id = controle.Inserir(New Mercadoria With {.Descricao = descricao})
        Try
            Dim tabela = controle.BuscarByQuery(Nothing)
            Assert.Contains(tabela.Rows.Cast(Of DataRow)(), Function(r) descricao.Equals(r("Descricao")))
            Assert.Equal(1, controle.BuscarByQuery($"SELECT ID FROM A_CAIXA_MERCADORIAS WHERE Descricao = '{descricao}'").Rows.Count)
        Finally
            controle.Deletar($"ID = {id}")
        End Try
    End Sub
End Class
