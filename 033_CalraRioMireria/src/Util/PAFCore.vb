' Validates and records fiscal printer (ECF) data for the PAF registers. ValidarR1 checks the
' stored R01 identity and product stock dates against the remote database. SalvarRegistroR01
' inserts an R01 row built from configuration, developer information and the current company.
' CapturarDadosR02 builds an R02 reading from the ECF instance. CapturarDadosRegistrosR runs the
' R02 capture and then the R03 capture. Because of Option Compare Text, string comparisons with <>
' in this file ignore case.
Option Compare Text

Imports System.Globalization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports Alrarel.ComprovanteMultichannel.Modelos
Imports Alrarel.ComprovanteMultichannel.Modelos.PAF
Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.ModeloPAF
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Fiscal


Namespace Util
 Partial Public Class PAFCore

#Region " Registro PAF 01 - Informaçoes sobre ECF "
    ''' <summary>
    ''' Returns False if the first PAFECF_R01 row has a different manufacture number, ECF type or
    ''' user CNPJ, or if any product's PAF_DataEstoque differs from its DataEstoque. When the table
    ''' has no rows, the identity checks are skipped and only the stock-date test applies.
    ''' </summary>
    Private Function ValidarR1(ByVal numeroFaricacao As String, ByVal tipoECF As String, ByVal CNPJUsuario As String) As Boolean
        Try

            Dim driver As New Driver(Of R01)(StringConexaoFactory.GetDefaultStringConnectionRemoto)

            Dim dt = driver.GetDataTable("SELECT * FROM PAFECF_R01")
            Dim rows = dt.Rows
            If rows.Count > 0 Then
                If numeroFaricacao <> rows(0).Item("NumeroFabricacao") Then Return False
                If tipoECF <> rows(0).Item("TipoECF") Then Return False
                If CNPJUsuario <> rows(0).Item("CNPJUsuario") Then Return False
            End If


            dt = driver.GetDataTable("SELECT Sum(IIf([PAF_DataEstoque]<>[DataEstoque],1,0)) AS Diferenca FROM [Cadastro de mercadorias]")
            rows = dt.Rows
            If rows.Count > 0 Then
                If Not IsDBNull(rows(0).Item("Diferenca")) AndAlso Int(rows(0).Item("Diferenca")) > 0 Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Max over an empty table still returns one row holding NULL, so rows(0) exists. In that case
    ''' the function returns Nothing, which is the default value of DateTime.
    ''' </summary>
    Private Function getDataEstoque() As DateTime
        Dim driver As New Driver(Of R01)(StringConexaoFactory.GetDefaultStringConnectionRemoto)

        'posicionar no último registro do cadastro de mercadorias e busca a ultima data de estoque salva.
        Dim dt = driver.GetDataTable("SELECT Max([Cadastro de mercadorias].DataEstoque) AS DataEstoque FROM [Cadastro de mercadorias]")
        Dim rows = dt.Rows
        If Not IsDBNull(rows(0)("DataEstoque")) AndAlso rows(0)("DataEstoque") <> Nothing Then
            Return CDate(rows(0)("DataEstoque"))
        End If

        Return Nothing
    End Function
    ''' <summary>
    ''' CapturarDadosR02 catches and reports its own errors. A failure there does not stop
    ''' CapturarDadosR03 from running.
    ''' </summary>
    Public Sub CapturarDadosRegistrosR()
        Try
            CapturarDadosR02()
            CapturarDadosR03()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Errors here are logged, with the method name added to ex.Data, and are not rethrown. A
    ''' failed insert therefore does not stop the caller.
    ''' </summary>
    Public Sub SalvarRegistroR01()
        Try

            Dim formato = New CultureInfo("pt-BR", False).DateTimeFormat

            Dim driver As New Driver(Of R01)(StringConexaoFactory.GetDefaultStringConnectionRemoto)
            Dim cmd As IDbCommand = driver.CreateCommand()

            Dim reg As New R01()

            reg.Tipo = "R01"
            reg.NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroFabricacao
            reg.MFAdicional = MireriaConfig.PAF_ECF_MFAdicional
            reg.TipoECF = MireriaConfig.PAF_ECF_Tipo
            reg.MarcaECF = MireriaConfig.PAF_ECF_Marca
            reg.ModeloECF = MireriaConfig.PAF_ECF_Modelo
            reg.VersaoSB = MireriaConfig.PAF_ECF_SW_Versao
            ' The fixed patterns give zero-padded digits with no separators: eight for the date
            ' and six for the time.
            reg.DataInstalacaoSB = MireriaConfig.PAF_ECF_SW_Data.ToString("yyyyMMdd", formato)
            reg.HoraInstalacaoSB = MireriaConfig.PAF_ECF_SW_Hora.ToString("HHmmss", formato)
            reg.NumeroSequencialECF = MireriaConfig.PAF_ECF_NumeroSequencial
            reg.CNPJDesenvolvedora = Informacoes.CNPJ()
            reg.IEDesenvolvedora = Informacoes.InscricaoEstadual
            reg.IMDesenvolvedora = Informacoes.InscricaoMunicipal
            reg.DenominacaoDesenvolvedora = Informacoes.Denominacao
            reg.NomePAFECF = Informacoes.NomePAF_ECF
            reg.VersaoPAFECF = Informacoes.Versao
            ' Removes the "MD-5: " prefix so that only the hash text is stored.
            reg.CodigoMD5 = Informacoes.MD5.Replace("MD-5: ", "")

            ' If a seller is logged in, the store and company data come from the session.
            ' Otherwise they come from the first company in the local database. If that list is
            ' empty, the three fields stay unset.
            If Sessao.VendedorLogado IsNot Nothing Then
                reg.LojaOrigem = Sessao.VendedorLogado.Loja
                reg.CNPJUsuario = Sessao.EmpresaLogada.CNPJ
                reg.IEUsuario = Sessao.EmpresaLogada.IE
            Else
                Dim strConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Local)
                Dim cont As New ControleEmpresa(strConexao)
                cont.Servidor = MireriaConfig.ServidorTipo
                Dim lista = cont.BuscarTodos
                If Not lista.Count < 1 Then
                    reg.LojaOrigem = lista(0).Nome
                    reg.CNPJUsuario = lista(0).CNPJ
                    reg.IEUsuario = lista(0).IE
                End If

            End If


            ' Fills cmd with an insert of reg into PAFECF_R01. The next line runs it on the same
            ' driver.
            SQLCreator.ConfigurarComandoParaInserirModelo(reg, cmd, "PAFECF_R01")

            driver.ExecuteNoQuery(cmd)

        Catch ex As Exception
            Dim methodName = String.Format("{0}.{1}", Me.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name)
            ex.Data.Add(methodName, methodName)
            LogException.Main(ex, , True)
        End Try
    End Sub

#End Region

#Region " Registro PAF 02 - Leitura de Memória Fiscal "
    ''' <summary>
    ''' Errors are logged and shown in a message box, not rethrown. This lets the capture sequence
    ''' in CapturarDadosRegistrosR continue.
    ''' </summary>
    Private Sub CapturarDadosR02()
        Try

            Dim formato = New CultureInfo("pt-BR", False).DateTimeFormat

            Dim reg As New R02()

            reg.Tipo = "R02"
            reg.NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroFabricacao
            reg.MFAdicional = MireriaConfig.PAF_ECF_MFAdicional
            reg.ModeloECF = FormatarTamanhoString(20, MireriaConfig.PAF_ECF_Modelo.Trim)
            reg.NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario
            ' The counters are converted to Integer and padded to six digits, so a counter of 42
            ' becomes "000042".
            reg.CRZ = CInt(ECF.GetInstancia.CRZ).ToString("000000")
            reg.COO = CInt(ECF.GetInstancia.NumeroCupomReducao).ToString("000000")
            reg.CRO = CInt(ECF.GetInstancia.CRO).ToString("000000")
            reg.DataMovimento = ECF.GetInstancia.DataMovimentoRZ.ToString("yyyyMMdd", formato)
            reg.DataEmissao = ECF.GetInstancia.HoraEmissaoZ.ToString("yyyyMMdd", formato)
            reg.HoraEmissao = ECF.GetInstancia.HoraEmissaoZ.ToString("HHmmss", formato)
            ' Multiplying by 100 turns the amount into cents, padded to 14 digits. For example,
            ' 123.45 becomes 12345, which becomes "00000000012345".
            reg.VendaBrutaDiaria = (ECF.GetInstancia.VendaBrutaDiariaAnterior * 100).ToString("00000000000000")
            reg.ValorGrandeTotalFinal = ECF.GetInstancia.GrandeTotal
            ' ToShortDateString uses the current culture, unlike the fixed pt-BR patterns used
            ' above.
            reg.DataReferencia = ECF.GetInstancia.DataMovimentoRZ.ToShortDateString
            If Sessao.VendedorLogado IsNot Nothing Then reg.LojaOrigem = Sessao.VendedorLogado.Loja
            reg.ParametroECFIncidenciaDescontoISSQN = "N"

            InserirRegistroR(reg)

        Catch ex As Exception
            LogException.Main(ex, , True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

  End Class
End Namespace
