Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.DB.Util

''' <summary>
''' A cash register sent to the server with its entries (CacheUtil), and what CryptoUtils encrypts
''' read back.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>
    ''' A terminal whose server is its own SQL CE file (the server type SqlCe): the register is not
    ''' found there by its opening time and is inserted anew, under another ID than its local one.
    ''' </summary>
    <Fact>
    Public Sub CaixaEnviadoAoServidorLevaSeusLancamentos()
        MireriaConfig.ServidorTipo = TipoServidor.SqlCe
        Try
            Dim conexao = StringConexaoFactory.GetDefaultStringConnectionLocal()
            Dim driver = GenericDriver.Criar(conexao)
            driver.CreateOrUpdateTableFromModel(New ControleCaixaRegistro(conexao).NomeTabelaBase, GetType(CaixaRegistro), 90, 0)
            driver.CreateOrUpdateTableFromModel(New ControleCaixaRegistroDigitacao(conexao).NomeTabelaBase, GetType(CaixaRegistroDigitacao), 90, 0)
            Dim caixas As New ControleCaixaRegistro(conexao)
            Dim lancamentos As New ControleCaixaRegistroDigitacao(conexao)
            caixas.Deletar()
            lancamentos.Deletar()
            Dim caixa As New CaixaRegistro With {.DataAbertura = New Date(2024, 3, 5, 8, 0, 0), .Turno = "MANHA", .Operador = 7, .Fechado = True}
            caixa.ID = caixas.Inserir(caixa)
            lancamentos.Inserir(New CaixaRegistroDigitacao With {.Registro = caixa.ID, .Pagamento = "DINHEIRO", .ValorInformado = 150})
            lancamentos.Inserir(New CaixaRegistroDigitacao With {.Registro = caixa.ID, .Pagamento = "CARTAO", .ValorInformado = 80})

            Assert.True(New CacheUtil().AtualizarCaixaRegistro())

            Dim enviado = caixas.BuscarTodos().Single(Function(c) c.ID <> caixa.ID)
            Dim enviados = lancamentos.BuscarByWhere($"Registro={enviado.ID}")
            Assert.Equal({"CARTAO", "DINHEIRO"}, enviados.Select(Function(l) l.Pagamento).OrderBy(Function(p) p).ToArray())
            Assert.Equal(230.0, enviados.Sum(Function(l) l.ValorInformado))
        Finally
            MireriaConfig.ServidorTipo = TipoServidor.MySql
        End Try
    End Sub

    <Fact>
    Public Sub CryptoUtilsDecifraOQueCifrou()
        Dim cifrado = Utils.Cryptography.CryptoUtils.Crypt("senha do caixa")
        Assert.Equal("senha do caixa", Utils.Cryptography.CryptoUtils.Decrypt(cifrado))
    End Sub

End Class
