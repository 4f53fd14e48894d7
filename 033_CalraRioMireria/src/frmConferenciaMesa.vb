' Prints a non-fiscal table-check slip for an open restaurant table through the fiscal printer's
' management report, and records that slip's counter on the table. The confirm button calls
' ImprimirConferencia, which loads the open table entered in FiltroMesa through GetMesa and
' GetControladorMesas. It then opens a management report and prints the customer data, totals and
' one aligned line per item before closing the report. When the PAF-ECF option is on, it saves an
' R06 record with the printer's counters. Finally it stores the report's COO on the table and
' saves the table to the server database.
Imports Mireria.DataManager.Controle
Imports Mireria.Repositorio
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager
Imports Mireria.DataManager.Util
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports CalraRio.Mireria.Modelos.ECF
Imports Mireria.DataManager.ModeloPAF
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Modelos.PAF
Public Class frmConferenciaMesa

    Private Const MENSAGEM_CONFERENCIA As String = "AGUARDE A EMISSÃO DO CUPOM FISCAL"
    ''' <summary>
    ''' Column header sized to match the item lines built in ImprimirConferencia: 23 characters of
    ''' description, 6 of quantity, " x ", 7 of price, " = ", then the total.
    ''' </summary>
    Private Const CABECALHO_ITENS As String = "DESC                   QTD    X PRECO   =  TOTAL"


#Region " PROPRIEDADES PRIVADAS "
    ''' <summary>
    ''' Builds a new controller bound to the server database of the configured bar database type on
    ''' every call; nothing is cached between calls.
    ''' </summary>
    Private Function GetControladorMesas() As DataManager.Controle.ControleMesa
        Dim caminhoDB = StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Servidor)
        Dim controlador As New DataManager.Controle.ControleMesa(caminhoDB)
        controlador.Servidor = MireriaConfig.BAR_TipoBanco
        controlador.Local = TipoLocal.Servidor
        Return controlador
    End Function

    ''' <summary>
    ''' Returns Nothing when the table number has no rows or only closed rows, so callers treat
    ''' Nothing as "no activity".
    ''' </summary>
    Private Function GetMesa() As Mesa
        ' Integer.Parse throws on empty or non-numeric text; the exception reaches
        ' btnConfimar_Click, which shows its message.
        Dim numero As Integer = Integer.Parse(FiltroMesa.Text)
        Dim listaMesas = GetControladorMesas.BuscarByField("NumeroMesa", numero)
        If listaMesas Is Nothing Then Return Nothing
        If listaMesas.Count = 0 Then Return Nothing
        ' The same number can match several table records, and only the first one not yet closed
        ' is used.
        Dim retorno = listaMesas.Where(Function(p) p.MesaFechada = False).FirstOrDefault
        If retorno Is Nothing OrElse retorno.MesaFechada Then Return Nothing

        ' Stamps the current session service rate on every item of the returned table.
        For Each item In retorno.Itens
            item.PercentualServico = Sessao.GetTaxaServico
        Next
        Return retorno
    End Function

    Public Sub ImprimirConferencia()
        ' Tracks whether the management report is open, so the Catch block closes it only when
        ' AbrirGerencial has already succeeded.
        Dim relatorioAberto As Boolean = False
        Try
            Dim mesa = GetMesa()
            If mesa Is Nothing Then

                MessageBox.Show("A mesa selecionada não possui movimentação!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            Dim itens = GetMesa.Itens
            ' The printed total is the sum of ValorItem over every item of the table, computed
            ' once before printing.
            Dim subtotal = (From i In itens Select i).Sum(Function(f) f.ValorItem)

            ECF.GetInstancia.AbrirGerencial(Tipos.Gerenciais.ConferenciaMesa)
            relatorioAberto = True

            ' The text comparison ignores case, so any printer model whose name contains
            ' "restaurante" prints "SEM VALOR FISCAL" instead of the waiting message.
            If InStr(MireriaConfig.TEF_ModeloImpressora.ToString(), "RESTAURANTE", CompareMethod.Text) > 0 Then
                ECF.GetInstancia.ImprimirLinhaRelatorio(vbCrLf + "SEM VALOR FISCAL" + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            Else
                ECF.GetInstancia.ImprimirLinhaRelatorio(vbCrLf + "AGUARDE A EMISSÃO DO CUPOM FISCAL" + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            End If

            If GetMesa.TemCliente Then
                ECF.GetInstancia.ImprimirLinhaRelatorio("Nome:" + GetMesa.NomeCliente + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
                If GetMesa.DadosEntrega IsNot Nothing Then
                    ' Expects delivery data as "address|district|phone"; with fewer than three
                    ' parts the indexing below throws, and the open report is closed by the Catch
                    ' block.
                    Dim dadosEntrega = GetMesa.DadosEntrega.Split("|"c)
                    ECF.GetInstancia.ImprimirLinhaRelatorio("End.:" + dadosEntrega(0) + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
                    ECF.GetInstancia.ImprimirLinhaRelatorio("Bairro:" + dadosEntrega(1) + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
                    ECF.GetInstancia.ImprimirLinhaRelatorio("Fone:" + dadosEntrega(2) + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
                End If
            End If

            ECF.GetInstancia.ImprimirLinhaRelatorio("------------------------------------------------" + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ECF.GetInstancia.ImprimirLinhaRelatorio("MESA: " & GetMesa().ID & vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ECF.GetInstancia.ImprimirLinhaRelatorio("VALOR TOTAL A PAGAR: " + subtotal.ToString("0.00") + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            If MireriaConfig.Modulos_HabilitarBar10PorCento = True And GetMesa.NaoCobrar10 = False Then
                ' Adds the service rate as a percentage of ValorTotal, e.g. 50.00 with a rate of
                ' 10 prints 55.00.
                ECF.GetInstancia.ImprimirLinhaRelatorio("VALOR TOTAL A PAGAR COM 10%: " + (
                                                        Convert.ToDouble(GetMesa.ValorTotal) * (1 + Sessao.GetTaxaServico / 100)).ToString("0.00") + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            End If
            ECF.GetInstancia.ImprimirLinhaRelatorio("------------------------------------------------" + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ECF.GetInstancia.ImprimirLinhaRelatorio(CABECALHO_ITENS + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ECF.GetInstancia.ImprimirLinhaRelatorio("------------------------------------------------" + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            Dim linha As String = String.Empty
            Dim subtotalCalc As Decimal = 0
            For Each item In GetMesa.Itens
                ' Cuts the description to 22 characters and pads it to 23, e.g. "COCA" gets 19
                ' spaces, so the columns line up under CABECALHO_ITENS.
                linha = linha + Strings.Left(item.Descricao, 22) + Space(23 - Len(Strings.Left(item.Descricao, 22)))
                linha = linha + item.QuantidadeVendida.ToString + Space(6 - item.QuantidadeVendida.ToString.Length)
                linha = linha + " x "
                linha = linha + item.PrecoVendido.ToString("0.00") + Space(7 - item.PrecoVendido.ToString("0.00").Length)
                linha = linha + " = "
                linha = linha + item.ValorItem.ToString("0.00")
                ECF.GetInstancia.ImprimirLinhaRelatorio(linha + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
                If item.Cancelado = True Then
                    ECF.GetInstancia.ImprimirLinhaRelatorio("cancelado" + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)

                End If
                If item.NumeroMesaOrigem > 0 Then
                    ECF.GetInstancia.ImprimirLinhaRelatorio("Transf. da Mesa " & item.NumeroMesaOrigem & vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
                End If
                ' Resets the buffer so each item prints on its own line.
                linha = String.Empty
                subtotalCalc += Truncar.ValorECF(item.ValorItem)
            Next

            ECF.GetInstancia.ImprimirLinhaRelatorio("------------------------------------------------" + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            If MireriaConfig.Modulos_HabilitarBar10PorCento = True And GetMesa.NaoCobrar10 = False Then

                ECF.GetInstancia.ImprimirLinhaRelatorio("VALOR POR PESSOA COM 10%: " + (
                                                        subtotal * (1 + Sessao.GetTaxaServico / 100)).ToString("0.00") + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            End If
            ECF.GetInstancia.ImprimirLinhaRelatorio("------------------------------------------------" + vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ' The report must be closed before the PAF record and the table's COO are read from
            ' the printer.
            ECF.GetInstancia.FecharRelatorio(Tipos.TipoRelatorio.Gerencial)
            relatorioAberto = False
            ' The R06 record logs the management report just printed, with its counters formatted
            ' as fixed-width digit strings, e.g. a GNF of "123" becomes "000123".
            If MireriaConfig.HabilitarPAFECF Then
                Dim R06 As New ModeloPAF.R06
                R06.COO = ECF.GetInstancia.NumeroCupom
                R06.GNF = Integer.Parse(ECF.GetInstancia.GNF).ToString("000000")
                R06.GRG = Integer.Parse(ECF.GetInstancia.GRG).ToString("000000")
                R06.CDC = "0000"
                R06.Denominacao = Docs.TipoDocumentos.RG.ToString
                R06.DataFinalEmissao = ECF.GetInstancia.DataEmissaoRodape.ToString("yyyyMMdd")
                R06.HoraFinalEmissao = ECF.GetInstancia.HoraEmissaoRodape
                R06.DataReferencia = ECF.GetInstancia.DataMovimento
                R06.NumeroFabricacao = ECF.GetInstancia.NumeroFabricacao
                R06.MFAdicional = ECF.GetInstancia.MFAdicional
                R06.ModeloECF = ECF.GetInstancia.ModeloECF
                R06.NumeroUsuario = ECF.GetInstancia.NumeroUsuario.ToString("00")
                R06.LojaOrigem = Sessao.EmpresaLogada.Nome
                PAFCore.GetInstancia.SalvarRegistroR06(R06)
            End If
            ' Saves the report's COO on the table as six digits and persists the table through a
            ' new server controller.
            mesa.COOGerencial = CInt(ECF.GetInstancia.NumeroCupom).ToString("000000")
            GetControladorMesas.Atualizar(mesa)

        Catch ex As Exception
            If relatorioAberto Then ECF.GetInstancia.FecharRelatorio(Tipos.TipoRelatorio.Gerencial)
            ' Rethrows after the cleanup so the caller's handler can show the error.
            Throw ex
        End Try
    End Sub

#End Region


#Region " BOTOES CLICK "
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any failure while printing is shown in an error box and the form stays open.
    ''' </summary>
    Private Sub btnConfimar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfimar.Click
        Try
            ImprimirConferencia()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
