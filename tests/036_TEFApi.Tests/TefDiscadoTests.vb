Imports Mireria.DataManager.ModeloTEF
Imports TefDiscadoHost
Imports TEFApi
Imports TEFApi.Client.Configuracao
Imports TEFApi.Util.Backup

''' <summary>TEF discado: the API exchanges intpos.001 files with the manager program's stand-in.</summary>
Public Class TefDiscadoTests
    Implements IDisposable

    Shared Sub New()
        AbrirTela()
    End Sub

    Private ReadOnly mPasta As String = PastaTemporaria()
    Private ReadOnly mGerenciador As GerenciadorPadrao
    Private ReadOnly mApi As Api

    Public Sub New()
        BackupWrapper.Pasta = Path.Combine(mPasta, "backup")
        mGerenciador = New GerenciadorPadrao(Path.Combine(mPasta, "req"), Path.Combine(mPasta, "resp"))
        mApi = New Api(New ClientApiConfig(Path.Combine(mPasta, "resp"), Path.Combine(mPasta, "req"), "Loja Exemplo", "Loja Exemplo Ltda", "1.0", TipoViaTEF.Diferenciada))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mGerenciador.Dispose()
    End Sub

    Private Function VendaConfirmada(valor As Decimal) As TransacaoTD
        Dim venda = mApi.Autorizar(valor, "000123")
        Assert.Equal("0", venda.Status)
        Assert.True(mApi.Confirmar(venda))
        Return venda
    End Function

    <Fact>
    Public Sub VendaAprovadaVoltaComComprovanteEFicaPendenteAteConfirmar()
        Dim venda = mApi.Autorizar(12.5D, "000123")

        Assert.Equal("0", venda.Status)
        Assert.Equal(12.5D, venda.Valor)
        Assert.Equal("000123", venda.CupomVinculado)
        Assert.False(String.IsNullOrEmpty(venda.NSU))
        Assert.False(String.IsNullOrEmpty(venda.CodigoAutorizacao))
        Assert.Contains("VALOR R$ 12,50", venda.ViaCliente.Cast(Of String)())
        Assert.Equal("VIA ESTABELECIMENTO", venda.ViaEstabelecimento(0))
        Assert.Equal("0", venda.Trailer)
        Assert.Contains("012-000 = " & venda.NSU, venda.ArquivoResposta)
        Assert.True(mApi.ExistemTransacoesPendentes())

        mApi.Confirmar(venda)
        Assert.False(mApi.ExistemTransacoesPendentes())
        Dim requisicao = mGerenciador.Requisicoes.First()
        Assert.Equal("CRT", requisicao("000-000"))
        Assert.Equal("000000001250", requisicao("003-000"))
        Assert.Equal("Loja Exemplo - 1.0", requisicao("701-000"))
        Assert.Equal("CNF", mGerenciador.Requisicoes.Last()("000-000"))
    End Sub

    <Fact>
    Public Sub CancelamentoDeVendaConfirmada()
        Dim venda = VendaConfirmada(40D)

        Dim cancelamento = mApi.Cancelar(venda)

        Assert.Equal("0", cancelamento.Status)
        Assert.Equal(venda.NSU, cancelamento.NSUTransacaoCancelada)
        Assert.Equal("0", cancelamento.Trailer)
        Assert.Contains("NSU ORIGINAL: " & venda.NSU, cancelamento.LinhasComprovante.Cast(Of String)())
        ' Cancelled once: the manager no longer knows the sale.
        Assert.NotEqual("0", mApi.Cancelar(venda).Status)
    End Sub

    <Fact>
    Public Sub AdministrativoResumeAsVendasConfirmadas()
        VendaConfirmada(10D)
        VendaConfirmada(5.25D)

        Dim adm = mApi.Administrativo()

        Assert.Equal("0", adm.Status)
        Assert.Equal("0", adm.Trailer)
        Assert.Equal({"RESUMO DE VENDAS", "VENDAS: 2", "TOTAL R$ 15,25"}, adm.LinhasComprovante.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub GerenciadorParadoEhErro()
        mGerenciador.Dispose()
        Dim cliente As New Client.ClientApi(Client.ClientApi.Config) With {.TempoStatus = TimeSpan.FromSeconds(1)}

        Dim erro = Assert.Throws(Of Exception)(Sub() cliente.Autorizar(1D))

        Assert.Equal("Gerenciador Padrão não está ativo.", erro.Message)
        Assert.False(File.Exists(Path.Combine(mPasta, "req", "intpos.001")))
        Assert.False(cliente.GetAtivo())
    End Sub

End Class
