Option Compare Text

Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports CertManager
Imports Newtonsoft.Json
Imports AlraRelSistemas.SWCSExtension.ApiNFeManager
Imports CalraRio.Mireria.DataContracts.Cliente
Imports CalraRio.Mireria.DataContracts.DadosGeraisDTO
Imports CalraRio.Mireria.DataContracts.Fornecedor
Imports CalraRio.Mireria.DataContracts.Fornecedor.Conversor
Imports CalraRio.Mireria.DataContracts.Icms
Imports CalraRio.Mireria.DataContracts.Ipi
Imports CalraRio.Mireria.DataContracts.PIS
Imports CalraRio.Mireria.DataContracts.Produto
Imports Mireria.DataManager.ModeloPAF
Imports Mireria.Configuracao
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Modelos.DFe
Imports CalraRio.Mireria.Modelos.DFe.PIS
Imports CalraRio.Mireria.Modelos.Outros
Imports CalraRio.Mireria.Modelos.PAF
Imports CalraRio.Mireria.Modelos.PAF.Docs
Imports CalraRio.Mireria.Modelos.SAT
Imports CalraRio.Mireria.Util.PAF

Namespace Util
Partial Public Class PAFCore

    ''' <summary>
    ''' Writes the day's partial totals as R03 records in PAFECF_R03. There is one record per S or T
    ''' tax totalizer from the reduction Z data. Then there is one record each for F, FS, I, IS, N,
    ''' NS, OFNF, DT, DS, AT, AS, Can-T and Can-S. Every record takes the logged-in seller's store,
    ''' none when no seller is logged in.
    ''' </summary>
    Private Sub CapturarDadosR03()
        Try
            Dim R03 As R03
            ' This single read feeds the loop and the F to NS records. The records from OFNF on
            ' use the second read further down.
            Dim dadosReducao = ECF.GetInstancia.DadosReducaoZ
            ' para cada valor da Tributacao do ECF, grava um No R03
            For Each item As ReducaoZTributos In dadosReducao.Tributos
                ' soh os sub Totais importantes
                If item.Tipo.Substring(0, 1) <> "S" And item.Tipo.Substring(0, 1) <> "T" Then Continue For
                ' Option Compare Text makes the filter above compare without case, so a Tipo
                ' starting with "s" or "t" also gets here. An empty or Nothing Tipo throws in
                ' Substring before this point, and the Catch then ends the whole capture.
                ' CRZ below is zero-padded to six digits, so CRZ 42 gives "000042".
                ' TotalizadorParcial is the two-digit index followed by the whole Tipo, so index 3
                ' with Tipo "T1800" gives "03T1800".
                R03 = New R03
                ' ValorAcumulado below is the value in cents, padded to 13 digits: 123.45 gives
                ' 12345 and "0000000012345". The format rounds any fraction left in the product.
                R03.Tipo = "R03"
                '  2. Número de Fabricação ECF (ver abaixo);
                R03.NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroFabricacao

                '  4. Modelo do equipamento ECF, conforme tabela da ABICOMP (TABELA A.1 de http://www.abicomp.org.br/_tabela/Download/1465584869_TabelaAnexo_A1_A6_PAF-ECF.xlsx)
                '  3. MF Adicional ECF;
                R03.MFAdicional = MireriaConfig.PAF_ECF_MFAdicional

                '  5. Tipo do equipamento ECF, código ECF;
                '  6. Marca do equipamento ECF, código ECF;

                '  7. Número de ordem sequencial do usuário do PAF-ECF perante o ECF;
                R03.NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario
                ' DataReferencia here and in every record below comes from ToShortDateString,
                ' which follows the current culture, and is read back as a date in that culture.
                R03.ModeloECF = MireriaConfig.PAF_ECF_Modelo


                '  8. CRZ (contador de ordem de operação);
                R03.CRZ = CInt(dadosReducao.CRZ).ToString("000000")

                '  9. Totalizador Parcial:
                R03.TotalizadorParcial = item.Indice.ToString("00") & item.Tipo.Substring(0, 1) & item.Tipo.Substring(1)

                ' 10. Valor acumulado no totalizador parcial, com duas casas decimais;
                R03.ValorAcumulado = (CDbl(item.Valor) * 100).ToString("0000000000000")
                ' 11. Data a que se refere o movimento de totalizadores parciais;
                R03.DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString
                ' 12. Número da loja - Campo 32

                R03.LojaOrigem = Sessao.VendedorLogado?.Loja
                InserirRegistroR(R03)
            Next
            ' The fixed totalizers follow, one record each, built from the counter and value pairs
            ' of the reduction Z data. The value is scaled to cents and formatted to 13 digits,
            ' and the format rounds any fraction left rather than cutting it off: 10.5 gives
            ' "0000000001050". With a one-character counter, "F" plus the counter plus five spaces
            ' is seven characters. The OFNF, DT and Can-T labels below are padded to that same
            ' width.
            Dim r03ArmazenarCampos As New R03() With {
                .Tipo = "R03",
                .NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie,
                .MFAdicional = MireriaConfig.PAF_ECF_MFAdicional,
                .ModeloECF = MireriaConfig.PAF_ECF_Modelo,
                .NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario,
                .CRZ = CInt(dadosReducao.CRZ).ToString("000000"),
                .TotalizadorParcial = "F" & dadosReducao.F_Contador & Space(5),
                .ValorAcumulado = (dadosReducao.F_Valor * 100).ToString("0000000000000"),
                .DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString,
                .LojaOrigem = Sessao.VendedorLogado?.Loja
            }
            InserirRegistroR(r03ArmazenarCampos)

            r03ArmazenarCampos = New R03() With {
                .Tipo = "R03",
                .NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie,
                .MFAdicional = MireriaConfig.PAF_ECF_MFAdicional,
                .ModeloECF = MireriaConfig.PAF_ECF_Modelo,
                .NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario,
                .CRZ = CInt(dadosReducao.CRZ).ToString("000000"),
                .TotalizadorParcial = "FS" & dadosReducao.FS_Contador & Space(4),
                .ValorAcumulado = (dadosReducao.FS_Valor * 100).ToString("0000000000000"),
                .DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString,
                .LojaOrigem = Sessao.VendedorLogado?.Loja
            }
            InserirRegistroR(r03ArmazenarCampos)

            r03ArmazenarCampos = New R03() With {
                .Tipo = "R03",
                .NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie,
                .MFAdicional = MireriaConfig.PAF_ECF_MFAdicional,
                .ModeloECF = MireriaConfig.PAF_ECF_Modelo,
                .NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario,
                .CRZ = CInt(dadosReducao.CRZ).ToString("000000"),
                .TotalizadorParcial = "I" & dadosReducao.I_Contador & Space(5),
                .ValorAcumulado = (dadosReducao.I_Valor * 100).ToString("0000000000000"),
                .DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString,
                .LojaOrigem = Sessao.VendedorLogado?.Loja
            }
            InserirRegistroR(r03ArmazenarCampos)

            '       Isenção de ISSN

            r03ArmazenarCampos = New R03() With {
                .Tipo = "R03",
                .NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie,
                .MFAdicional = MireriaConfig.PAF_ECF_MFAdicional,
                .ModeloECF = MireriaConfig.PAF_ECF_Modelo,
                .NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario,
                .CRZ = CInt(dadosReducao.CRZ).ToString("000000"),
                .TotalizadorParcial = "IS" & dadosReducao.IS_Contador & Space(4),
                .ValorAcumulado = (dadosReducao.IS_Valor * 100).ToString("0000000000000"),
                .DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString,
                .LojaOrigem = Sessao.VendedorLogado?.Loja
            }
            InserirRegistroR(r03ArmazenarCampos)


            r03ArmazenarCampos = New R03() With {
                .Tipo = "R03",
                .NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie,
                .MFAdicional = MireriaConfig.PAF_ECF_MFAdicional,
                .ModeloECF = MireriaConfig.PAF_ECF_Modelo,
                .NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario,
                .CRZ = CInt(dadosReducao.CRZ).ToString("000000"),
                .TotalizadorParcial = "N" & dadosReducao.N_Contador & Space(5),
                .ValorAcumulado = (dadosReducao.N_Valor * 100).ToString("0000000000000"),
                .DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString,
                .LojaOrigem = Sessao.VendedorLogado?.Loja
            }
            InserirRegistroR(r03ArmazenarCampos)


            r03ArmazenarCampos = New R03() With {
                .Tipo = "R03",
                .NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie,
                .MFAdicional = MireriaConfig.PAF_ECF_MFAdicional,
                .ModeloECF = MireriaConfig.PAF_ECF_Modelo,
                .NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario,
                .CRZ = CInt(dadosReducao.CRZ).ToString("000000"),
                .TotalizadorParcial = "NS" & dadosReducao.NS_Contador & Space(4),
                .ValorAcumulado = (dadosReducao.NS_Valor * 100).ToString("0000000000000"),
                .DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString,
                .LojaOrigem = Sessao.VendedorLogado?.Loja
            }
            InserirRegistroR(r03ArmazenarCampos)

            ' Reads DadosReducaoZ again. From here on, CRZ, OFNF, the discounts, the surcharges
            ' and the cancellations all take their values from this read.
            dadosReducao = ECF.GetInstancia.DadosReducaoZ
            ' Unlike the other records, this value passes through Convert.ToInt32. It rounds
            ' halves to the even neighbour, so 1000.5 becomes 1000 and 1001.5 becomes 1002. It
            ' throws OverflowException above 2,147,483,647 cents.
            r03ArmazenarCampos = New R03() With {
                .Tipo = "R03",
                .NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie,
                .MFAdicional = MireriaConfig.PAF_ECF_MFAdicional,
                .ModeloECF = MireriaConfig.PAF_ECF_Modelo,
                .NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario,
                .CRZ = CInt(dadosReducao.CRZ).ToString("000000"),
                .TotalizadorParcial = "OFNF" & Space(3),
                .ValorAcumulado = Convert.ToInt32((dadosReducao.OperacoesNaoFiscais * 100)).ToString("0000000000000"),
                .DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString,
                .LojaOrigem = Sessao.VendedorLogado?.Loja
            }
            InserirRegistroR(r03ArmazenarCampos)
            ' DT, DS, AT, AS, Can-T and Can-S carry no counter and are padded with spaces to seven
            ' characters. The T labels take the ICMS discount, surcharge or cancellation value,
            ' and the S labels take the ISSQN one.
            r03ArmazenarCampos = New R03() With {
                .Tipo = "R03",
                .NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie,
                .MFAdicional = MireriaConfig.PAF_ECF_MFAdicional,
                .ModeloECF = MireriaConfig.PAF_ECF_Modelo,
                .NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario,
                .CRZ = CInt(dadosReducao.CRZ).ToString("000000"),
                .TotalizadorParcial = "DT" & Space(5),
                .ValorAcumulado = (dadosReducao.DescontoICMS * 100).ToString("0000000000000"),
                .DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString,
                .LojaOrigem = Sessao.VendedorLogado?.Loja
            }
            InserirRegistroR(r03ArmazenarCampos)

            r03ArmazenarCampos = New R03() With {
                .Tipo = "R03",
                .NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie,
                .MFAdicional = MireriaConfig.PAF_ECF_MFAdicional,
                .ModeloECF = MireriaConfig.PAF_ECF_Modelo,
                .NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario,
                .CRZ = CInt(dadosReducao.CRZ).ToString("000000"),
                .TotalizadorParcial = "DS" & Space(5),
                .ValorAcumulado = (dadosReducao.DescontoISSQN * 100).ToString("0000000000000"),
                .DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString,
                .LojaOrigem = Sessao.VendedorLogado?.Loja
            }
            InserirRegistroR(r03ArmazenarCampos)

            r03ArmazenarCampos = New R03() With {
                .Tipo = "R03",
                .NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie,
                .MFAdicional = MireriaConfig.PAF_ECF_MFAdicional,
                .ModeloECF = MireriaConfig.PAF_ECF_Modelo,
                .NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario,
                .CRZ = CInt(dadosReducao.CRZ).ToString("000000"),
                .TotalizadorParcial = "AT" & Space(5),
                .ValorAcumulado = (dadosReducao.AcrescimoICMS * 100).ToString("0000000000000"),
                .DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString,
                .LojaOrigem = Sessao.VendedorLogado?.Loja
            }
            InserirRegistroR(r03ArmazenarCampos)

            r03ArmazenarCampos = New R03() With {
                .Tipo = "R03",
                .NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie,
                .MFAdicional = MireriaConfig.PAF_ECF_MFAdicional,
                .ModeloECF = MireriaConfig.PAF_ECF_Modelo,
                .NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario,
                .CRZ = CInt(dadosReducao.CRZ).ToString("000000"),
                .TotalizadorParcial = "AS" & Space(5),
                .ValorAcumulado = (dadosReducao.AcrescimoISSQN * 100).ToString("0000000000000"),
                .DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString,
                .LojaOrigem = Sessao.VendedorLogado?.Loja
            }
            InserirRegistroR(r03ArmazenarCampos)

            r03ArmazenarCampos = New R03() With {
                .Tipo = "R03",
                .NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie,
                .MFAdicional = MireriaConfig.PAF_ECF_MFAdicional,
                .ModeloECF = MireriaConfig.PAF_ECF_Modelo,
                .NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario,
                .CRZ = CInt(dadosReducao.CRZ).ToString("000000"),
                .TotalizadorParcial = "Can-T" & Space(2),
                .ValorAcumulado = (dadosReducao.CancelamentoICMS * 100).ToString("0000000000000"),
                .DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString,
                .LojaOrigem = Sessao.VendedorLogado?.Loja
            }
            InserirRegistroR(r03ArmazenarCampos)

            r03ArmazenarCampos = New R03() With {
                .Tipo = "R03",
                .NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie,
                .MFAdicional = MireriaConfig.PAF_ECF_MFAdicional,
                .ModeloECF = MireriaConfig.PAF_ECF_Modelo,
                .NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario,
                .CRZ = CInt(dadosReducao.CRZ).ToString("000000"),
                .TotalizadorParcial = "Can-S" & Space(2),
                .ValorAcumulado = (dadosReducao.CancelamentoISSQN * 100).ToString("0000000000000"),
                .DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString,
                .LojaOrigem = Sessao.VendedorLogado?.Loja
            }
            InserirRegistroR(r03ArmazenarCampos)

        Catch ex As Exception
            ' A failure here is only logged and shown, so the caller never sees an exception.
            ' Nothing in this method removes records inserted before the failure, and a rerun
            ' tries to insert them again.
            LogException.Main(ex)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
End Class
End Namespace
