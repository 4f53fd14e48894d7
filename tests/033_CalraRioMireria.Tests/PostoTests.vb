Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Fiscal.Posto

''' <summary>
''' The fuel pumps: frmBicos reads the pending dispenses off the concentrator (stubs/companytec, its
''' queue file named by COMPANYTEC_ABASTECIMENTOS), keeps them in the local table and lists them.
''' </summary>
Partial Public Class InicioTests

    Private Shared Function FilaCompanytec(ParamArray linhas As String()) As String
        Dim arquivo = IO.Path.Combine(Pasta, "companytec-" & Guid.NewGuid().ToString("N") & ".txt")
        IO.Directory.CreateDirectory(Pasta)
        IO.File.WriteAllLines(arquivo, linhas)
        Environment.SetEnvironmentVariable("COMPANYTEC_ABASTECIMENTOS", arquivo)
        Return arquivo
    End Function

    <Fact>
    Public Sub BicosListaOAbastecimentoPendenteDaBomba()
        Dim conexao = StringConexaoFactory.GetDefaultStringConnectionLocal
        Dim bicos As New ControlePostoBico(conexao)
        Dim abastecimentos As New ControlePostoAbastecimento(conexao)
        bicos.Deletar("Bico = 37")
        abastecimentos.Deletar("Bico = 37")
        bicos.Inserir(New PostoBico With {.Bico = 37, .Bomba = 4, .CodigoMercadoria = 9001})
        Dim fila = FilaCompanytec("37;20.50;123.45;1000.00")
        Try
            Assert.Empty(Avisos(Sub()
                                    Using frm As New frmBicos
                                        frm.Show()
                                        Dim linha = frm.dgPendentes.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells("bico").Value) = 37)
                                        Assert.Equal(20.5D, CDec(linha.Cells("volume").Value))
                                        Assert.Equal(123.45D, CDec(linha.Cells("valor").Value))
                                        frm.dgPendentes.CurrentCell = linha.Cells("bico")
                                        Assert.Equal(9001, frm.AbastecimentoAtual.CodigoMercadoria)
                                        Assert.Equal(4, frm.AbastecimentoAtual.Bomba)
                                        Assert.Equal(979.5D, frm.AbastecimentoAtual.EncerranteInicial)
                                    End Using
                                End Sub))
            ' Read once: the concentrator's queue is empty and the dispense stays in the table.
            Assert.Empty(IO.File.ReadAllLines(fila))
            Assert.Single(abastecimentos.BuscarByField("Bico", 37))
        Finally
            bicos.Deletar("Bico = 37")
            abastecimentos.Deletar("Bico = 37")
        End Try
    End Sub

    <Fact>
    Public Sub BombaForaDoArAvisaEBicosListaOsJaLidos()
        Dim abastecimentos As New ControlePostoAbastecimento(StringConexaoFactory.GetDefaultStringConnectionLocal)
        abastecimentos.Deletar("Bico = 38")
        abastecimentos.Inserir(New PostoAbastecimento With {.Bico = 38, .Volume = 5D, .ValorTotal = 30D})
        Environment.SetEnvironmentVariable("COMPANYTEC_ABASTECIMENTOS", IO.Path.Combine(Pasta, "sem-concentrador.txt"))
        Try
            Dim erro = Assert.Throws(Of Exception)(Sub() Call New PostoCore().IniciarComunicacao())
            Assert.Equal("Não foi possível abrir o socket", erro.Message)
            Assert.True(erro.Data.Contains("CalraRio.Mireria.Fiscal.Posto.PostoCore.IniciarComunicacao"))

            Dim listados As Integer = 0
            Assert.Equal({"Aviso"}, Avisos(Sub()
                                               Using frm As New frmBicos
                                                   listados = frm.dgPendentes.Rows.Cast(Of DataGridViewRow)().Count(Function(r) CInt(r.Cells("bico").Value) = 38)
                                               End Using
                                           End Sub))
            Assert.Equal(1, listados)
        Finally
            abastecimentos.Deletar("Bico = 38")
        End Try
    End Sub

End Class
