' Keeps a small AES-encrypted XML settings file for the ECF, holding a serial number, a grand
' total (GT) and an MD5 value, and prints two management reports on the ECF. Each Salvar method
' reads the whole file, decodes Base64, decrypts with the shared chave and vetor pair, edits every
' ECF element, then encrypts, encodes and overwrites the file. The Ler methods follow the same
' read path and return one value. When the file is not Base64 or not XML, RestaurarArquivoConfig
' rewrites it with blank defaults, and every saver except SalvarMD5 then calls itself again. The
' report methods print through the ECF singleton and then record an R06 entry built from the
' printer's counters.
Imports System.IO
Imports System.Security
Imports System.Security.Cryptography
Imports System.Xml
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Modelos.PAF
Imports Mireria.DataManager.Modelo
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Factory
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.DAO
Imports Mireria.DataManager.ModeloPAF
Imports Mireria.Controles
Imports Mireria.DataManager.Util

Namespace Util
    Partial Public Class PAFCore

#Region " Atributos "
        ''' <summary>
        ''' Key and IV are shared by every PAFCore instance and used for every read and write of the
        ''' config file, so a file written under one pair decrypts only under that same pair.
        ''' </summary>
        Private Shared chave As Byte()
        Private Shared vetor As Byte()
#End Region

#Region "Arquivo Config ECF"

        ''' <summary>
        ''' Does nothing when PAF_Habilita is off. Otherwise it sets NumeroSerie on each ECF
        ''' element, with SetElementValue creating the child when it is absent, and rewrites the
        ''' whole file.
        ''' </summary>
        Public Sub SalvarNumeroSerie(ByVal numeroSerie As String)
            Try
                If (MireriaConfig.PAF_Habilita = False) Then
                    Exit Sub
                End If
                ' The whole file is read as one Base64 string, and Convert.FromBase64String
                ' ignores the trailing line break left by WriteLine. An empty file yields an empty
                ' byte array, which the decrypt helper rejects with ArgumentNullException; that
                ' exception is rethrown, not restored.
                Dim sr As New StreamReader(Informacoes.ArquivoConfigPAF_ECF)
                Dim linha As String = sr.ReadToEnd
                sr.Close()
                sr.Dispose()

                linha = DecryptStringFromBytes_AES(Convert.FromBase64String(linha), chave, vetor)

                Dim config As XElement = XElement.Parse(linha)
                ' If the root has no ECF element the loop does nothing and the file is rewritten
                ' with the same content.
                Dim cpns = From ecfConfig In config.Elements("ECF") Select ecfConfig

                For Each cpn As XElement In cpns
                    cpn.SetElementValue("NumeroSerie", numeroSerie)
                Next
                linha = config.ToString
                Dim encrypted As Byte() = EncryptStringToBytes_AES(linha, chave, vetor)
                Dim sCriptografado = Convert.ToBase64String(encrypted)
                ' A StreamWriter opened on a path overwrites the file, so afterwards it holds only
                ' the new Base64 line.
                Dim sw As New StreamWriter(Informacoes.ArquivoConfigPAF_ECF)
                sw.WriteLine(sCriptografado)
                sw.Close()
                sw.Dispose()
            Catch ex As XmlException
                ' Reached when the file is not Base64 (FormatException) or decrypts to text that
                ' is not XML (XmlException). The restored file holds blank defaults, and the serial
                ' number passed in is then stored in it.
                RestaurarArquivoConfig()
                ' The restored file is valid Base64 and XML, so this second pass parses it and
                ' stores the serial number.
                SalvarNumeroSerie(numeroSerie)
            Catch ex As FormatException
                RestaurarArquivoConfig()
                SalvarNumeroSerie(numeroSerie)
            Catch ex As Exception
                ' A CryptographicException from a wrong key or damaged cipher text, IO errors and
                ' the like are not restored and reach the caller.
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Copies Informacoes.MD5 into every ECF element. It runs regardless of PAF_Habilita, and
        ''' after a restore it does not retry, so the restored file keeps a blank MD5.
        ''' </summary>
        Public Sub SalvarMD5()
            Try
                Dim sr As New StreamReader(Informacoes.ArquivoConfigPAF_ECF)
                Dim linha As String = sr.ReadToEnd
                sr.Close()
                sr.Dispose()
                linha = DecryptStringFromBytes_AES(Convert.FromBase64String(linha), chave, vetor)

                Dim config As XElement = XElement.Parse(linha)
                Dim cpls = From ecfConfig In config.Elements("ECF") Select ecfConfig
                For Each cpl As XElement In cpls
                    cpl.SetElementValue("MD5", Informacoes.MD5)
                Next
                linha = config.ToString
                Dim encrypted As Byte() = EncryptStringToBytes_AES(linha, chave, vetor)
                Dim sCriptografado = Convert.ToBase64String(encrypted)
                Dim sw As New StreamWriter(Informacoes.ArquivoConfigPAF_ECF)
                sw.WriteLine(sCriptografado)
                sw.Close()
                sw.Dispose()
            Catch ex As XmlException
                RestaurarArquivoConfig()
            Catch ex As FormatException
                RestaurarArquivoConfig()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Skipped when PAF_Habilita is off. It stores gt.ToString, which formats with the current
        ''' culture, and LerGTAtual parses that back with CDec under the current culture, so both
        ''' calls need the same regional settings.
        ''' </summary>
        Public Sub SalvarGTAtual(ByVal gt As Decimal)
            Try
                If (MireriaConfig.PAF_Habilita = False) Then
                    Exit Sub
                End If
                Dim sr As New StreamReader(Informacoes.ArquivoConfigPAF_ECF)
                Dim linha As String = sr.ReadToEnd
                sr.Close()
                sr.Dispose()

                linha = DecryptStringFromBytes_AES(Convert.FromBase64String(linha), chave, vetor)

                Dim config = XElement.Parse(linha)
                Dim cpms = From ecfConfig In config.Elements("ECF") Select ecfConfig
                For Each cpm As XElement In cpms
                    cpm.SetElementValue("GT", gt.ToString)
                Next

                linha = config.ToString
                Dim encrypted As Byte() = EncryptStringToBytes_AES(linha, chave, vetor)
                Dim sCriptografado = Convert.ToBase64String(encrypted)
                Dim sw As New StreamWriter(Informacoes.ArquivoConfigPAF_ECF)
                sw.WriteLine(sCriptografado)
                sw.Close()
                sw.Dispose()
            Catch ex As XmlException
                RestaurarArquivoConfig()
                SalvarGTAtual(gt)
            Catch ex As FormatException
                RestaurarArquivoConfig()
                SalvarGTAtual(gt)
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Same update as SalvarNumeroSerie but without the PAF_Habilita check.
        ''' </summary>
        Public Sub SalvarSerie(ByVal serie As String)
            Try
                Dim sr As New StreamReader(Informacoes.ArquivoConfigPAF_ECF)
                Dim linha As String = sr.ReadToEnd
                sr.Close()
                sr.Dispose()
                linha = DecryptStringFromBytes_AES(Convert.FromBase64String(linha), chave, vetor)
                Dim config As XElement = XElement.Parse(linha)
                Dim cpns = From ecfConfig In config.Elements("ECF") Select ecfConfig
                For Each cpn As XElement In cpns
                    cpn.SetElementValue("NumeroSerie", serie)
                Next
                linha = config.ToString
                Dim encrypted As Byte() = EncryptStringToBytes_AES(linha, chave, vetor)
                Dim sCriptografado = Convert.ToBase64String(encrypted)
                Dim sw As New StreamWriter(Informacoes.ArquivoConfigPAF_ECF)
                sw.WriteLine(sCriptografado)
                sw.Close()
                sw.Dispose()
            Catch ex As XmlException
                RestaurarArquivoConfig()
                SalvarSerie(serie)
            Catch ex As FormatException
                RestaurarArquivoConfig()
                SalvarSerie(serie)
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Builds the default document: a Config root with one ECF element holding an empty
        ''' NumeroSerie, GT "0,00", an empty MD5 and a Restaurado attribute stamped with the current
        ''' local time. It is encrypted and written the same way as in the savers, replacing
        ''' whatever the file held.
        ''' </summary>
        Private Sub RestaurarArquivoConfig()
            Try
                Dim config As New XElement("Config", New XElement("ECF", New XElement("NumeroSerie", ""),
                                                                  New XElement("GT", "0,00"),
                                                                  New XElement("MD5", ""), New XAttribute("Restaurado", DateTime.Now.ToString)))
                Dim linha As String = config.ToString
                Dim encrypted As Byte() = EncryptStringToBytes_AES(linha, chave, vetor)
                Dim sCriptografado = Convert.ToBase64String(encrypted)
                Dim sw As New StreamWriter(Informacoes.ArquivoConfigPAF_ECF)
                sw.WriteLine(sCriptografado)
                sw.Close()
                sw.Dispose()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' When PAF_Habilita is off, Return Nothing yields 0D, the Decimal default. Otherwise it
        ''' walks every ECF/GT element and returns the last value converted with CDec, or 0 when
        ''' there is none; for example, a restored file's "0,00" gives 0D.
        ''' </summary>
        Public Function LerGTAtual() As Decimal
            Try
                If (MireriaConfig.PAF_Habilita = False) Then
                    Return Nothing
                End If
                Dim sr As New StreamReader(Informacoes.ArquivoConfigPAF_ECF)
                Dim linha As String = sr.ReadToEnd
                sr.Close()
                sr.Dispose()

                linha = DecryptStringFromBytes_AES(Convert.FromBase64String(linha), chave, vetor)


                Dim config As XElement = XElement.Parse(linha)
                Dim _gt As Decimal
                Dim cpos = From gtConfig In config.<ECF>.<GT> Select gtConfig
                For Each cpo As XElement In cpos
                    _gt = CDec(cpo.Value)
                Next
                Return _gt
            Catch ex As XmlException
                ' Only XML failures get the support message. A non-Base64 file raises
                ' FormatException, which the general catch rethrows, so reading never restores the
                ' file.
                Throw New XmlException("O arquivo de configuração do ECF está danificado." & vbCrLf & "Contate o suporte.")
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Returns the value of the first ECF/NumeroSerie element found, or "" when none exists. It
        ''' has no PAF_Habilita check.
        ''' </summary>
        Public Function LerSerie() As String
            Try
                Dim sr As New StreamReader(Informacoes.ArquivoConfigPAF_ECF)
                Dim linha As String = sr.ReadToEnd
                sr.Close()
                sr.Dispose()
                linha = DecryptStringFromBytes_AES(Convert.FromBase64String(linha), chave, vetor)
                Dim config As XElement = XElement.Parse(linha)
                Dim cpps = From serieConfig In config.<ECF>.<NumeroSerie> Select serieConfig
                For Each cpp As XElement In cpps
                    Return cpp.Value
                Next
                Return ""
            Catch ex As XmlException
                Throw New XmlException("O arquivo de configuração do ECF está danificado." & vbCrLf & "Contate o suporte.")
            Catch ex As Exception
                Throw ex
            End Try
        End Function

#End Region

#Region "PROCEDIMENTOS GERAIS PAF"
        ''' <summary>
        ''' Pads on the right with spaces or cuts to exactly tamanho characters. Example: with
        ''' tamanho 5, "abc" becomes "abc  " and "abcdefg" becomes "abcde"; a string of equal length
        ''' goes through Substring and comes back whole. A Nothing str throws.
        ''' </summary>
        Public Function FormatarTamanhoString(ByVal tamanho As Integer, ByVal str As String) As String
            If (str.Length < tamanho) Then
                str = str + Space(tamanho - str.Length)
            Else
                str = str.Substring(0, tamanho)
            End If
            Return str
        End Function
#End Region

#Region " Criptografia "
        ''' <summary>
        ''' Returns Rijndael cipher text using its defaults of a 128-bit block, CBC mode and PKCS7
        ''' padding. Empty text is rejected, so every caller passes serialized XML.
        ''' </summary>
        Private Function EncryptStringToBytes_AES(ByVal plainText As String, ByVal Key() As Byte, ByVal IV() As Byte) As Byte()

            ' Check arguments.
            If plainText Is Nothing OrElse plainText.Length <= 0 Then
                Throw New ArgumentNullException("plainText")
            End If

            If Key Is Nothing OrElse Key.Length <= 0 Then
                Throw New ArgumentNullException("Key")
            End If

            If IV Is Nothing OrElse IV.Length <= 0 Then
                Throw New ArgumentNullException("IV")
            End If

            Dim rijAlg As RijndaelManaged = Nothing
            Dim msEncrypt As MemoryStream = Nothing
            ' Create a RijndaelManaged object
            ' with the specified key and IV.
            Try
                rijAlg = New RijndaelManaged()
                ' Setting Key throws CryptographicException unless it is 16, 24 or 32 bytes long,
                ' and the IV must be 16 bytes to match the block size.
                rijAlg.Key = Key
                rijAlg.IV = IV

                Dim encryptor As ICryptoTransform = rijAlg.CreateEncryptor(rijAlg.Key, rijAlg.IV)

                ' Create the streams used for encryption.
                msEncrypt = New MemoryStream()
                ' The CryptoStream must be disposed before ToArray below, because disposing
                ' flushes the final padded block into msEncrypt. MemoryStream.ToArray still works
                ' after the stream is closed.
                Using csEncrypt As New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)
                    Using swEncrypt As New StreamWriter(csEncrypt)
                        'Write all data to the stream.
                        swEncrypt.Write(plainText)
                    End Using
                End Using

            Finally
                ' Clear the RijndaelManaged object.
                If Not rijAlg Is Nothing Then
                    rijAlg.Clear()
                End If
            End Try

            ' Return the encrypted bytes from the memory stream.
            Return msEncrypt.ToArray()

        End Function
        ''' <summary>
        ''' Reverses EncryptStringToBytes_AES with the same key, IV and defaults. A wrong key or
        ''' altered bytes normally fail at padding removal with a CryptographicException, which the
        ''' callers do not treat as a reason to restore.
        ''' </summary>
        Private Function DecryptStringFromBytes_AES(ByVal cipherText() As Byte, ByVal Key() As Byte, ByVal IV() As Byte) As String

            ' Check arguments.
            If cipherText Is Nothing OrElse cipherText.Length <= 0 Then
                Throw New ArgumentNullException("cipherText")
            End If

            If Key Is Nothing OrElse Key.Length <= 0 Then
                Throw New ArgumentNullException("Key")
            End If

            If IV Is Nothing OrElse IV.Length <= 0 Then
                Throw New ArgumentNullException("IV")
            End If

            Dim rijAlg As RijndaelManaged = Nothing
            Dim plaintext As String = Nothing
            ' Create a RijndaelManaged object
            ' with the specified key and IV.
            Try
                rijAlg = New RijndaelManaged()
                rijAlg.Key = Key
                rijAlg.IV = IV

                ' Create a decrytor
                Dim decryptor As ICryptoTransform = rijAlg.CreateDecryptor(rijAlg.Key, rijAlg.IV)

                ' Create the streams used for decryption. 
                Using msDecrypt As New MemoryStream(cipherText)
                    Using csDecrypt As New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Read)

                        Using srDecrypt As New StreamReader(csDecrypt)

                            ' Read the decrypted bytes from the decrypting stream
                            ' and place them in a string.
                            plaintext = srDecrypt.ReadToEnd()

                        End Using
                    End Using
                End Using

            Finally
                ' Clear the RijndaelManaged object.
                If Not rijAlg Is Nothing Then
                    rijAlg.Clear()
                End If
            End Try

            Return plaintext

        End Function
#End Region

#Region "Imprimir Configuracao/Mesas Abertas"

        ''' <summary>
        ''' Keeps only mesas whose MesaFechada is False.
        ''' </summary>
        Private Function FilterByMesaAberta(ByVal mesa As Mesa) As Boolean
            If (mesa.MesaFechada) Then
                Return False
            End If
            Return True
        End Function
        ''' <summary>
        ''' Prints a management report of open tables with a positive total, then records an R06
        ''' entry for that report.
        ''' </summary>
        Public Sub ImprimirMesasAbertas()
            'CABEÇALHO
            Dim cabecalho = "MESA       DATA       HORA       TOTAL"

            Dim controle As DataManager.Controle.ControleMesa
            Dim strConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Transacao)
            controle = New DataManager.Controle.ControleMesa(strConexao)
            controle.Servidor = MireriaConfig.BAR_TipoBanco
            controle.Local = Enuns.TipoLocal.Transacao
            ' BuscarTodos loads every mesa from the transaction database, and the open-table
            ' filter runs in memory.
            Dim mesas As List(Of Mesa) = controle.BuscarTodos().Where(AddressOf FilterByMesaAberta).ToList

            ECF.GetInstancia().AbrirGerencial(Tipos.Gerenciais.MesasAbertas)
            ECF.GetInstancia().ImprimirLinhaRelatorio(vbCrLf & cabecalho & vbCrLf, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)

            ' Open tables with a ValorTotal of 0 or less are not printed.
            For Each mesa As Mesa In mesas.Where(Function(m) m.ValorTotal > 0D)
                ' Fixed columns line up with the header: the ID is padded to 11 characters, so ID
                ' 7 becomes "7" plus 10 spaces, then come the short date, one space, HH:mm, six
                ' spaces and the total with two decimals.
                Dim item = CStr(mesa.ID) & Space(11 - mesa.ID.ToString.Length) & mesa.DataHoraAbertura.ToShortDateString & Space(1) & mesa.DataHoraAbertura.ToString("HH:mm") & Space(6) & mesa.ValorTotal.ToString("0.00") & vbCrLf
                ECF.GetInstancia().ImprimirLinhaRelatorio(item, False, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            Next

            ECF.GetInstancia().FecharRelatorio(Tipos.TipoRelatorio.Gerencial)

            'REGISTRO R06
            Dim r06 As New R06
            ' The counters are read after FecharRelatorio, so they describe the report just
            ' closed. GNF and GRG are parsed and zero-padded to six digits, so "42" becomes
            ' "000042", and a non-numeric value makes Integer.Parse throw.
            r06.COO = ECF.GetInstancia().NumeroCupom
            r06.GNF = Integer.Parse(ECF.GetInstancia().GNF).ToString("000000")
            r06.GRG = Integer.Parse(ECF.GetInstancia().GRG).ToString("000000")
            r06.CDC = "0000"
            r06.Denominacao = Docs.TipoDocumentos.RG.ToString
            r06.DataFinalEmissao = ECF.GetInstancia().DataEmissaoRodape.ToString("yyyyMMdd")
            r06.HoraFinalEmissao = ECF.GetInstancia().HoraEmissaoRodape
            r06.DataReferencia = ECF.GetInstancia().DataMovimento
            r06.NumeroFabricacao = ECF.GetInstancia().NumeroFabricacao
            r06.MFAdicional = ECF.GetInstancia().MFAdicional
            r06.ModeloECF = ECF.GetInstancia().ModeloECF
            r06.NumeroUsuario = ECF.GetInstancia.NumeroUsuario.ToString("00")
            r06.LojaOrigem = Sessao.EmpresaLogada.Nome
            GetInstancia.SalvarRegistroR06(r06)
        End Sub
        ''' <summary>
        ''' Prints the configured PAF_Perfil in a one-line management report and records R06 the
        ''' same way as ImprimirMesasAbertas.
        ''' </summary>
        Public Sub ImprimirConfiguracao()
            Try
                ECF.GetInstancia().AbrirGerencial(Tipos.Gerenciais.Configuracao)
                ECF.GetInstancia().ImprimirLinhaRelatorio(String.Format("ESSE PAF-ECF ESTA CONFIGURADO PARA O PERFIL={0}" & vbCrLf, MireriaConfig.PAF_Perfil), True, Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
                ECF.GetInstancia().FecharRelatorio(Tipos.TipoRelatorio.Gerencial)
                'REGISTRO R06
                Dim r06 As New R06
                r06.COO = ECF.GetInstancia().NumeroCupom
                r06.GNF = Integer.Parse(ECF.GetInstancia().GNF).ToString("000000")
                r06.GRG = Integer.Parse(ECF.GetInstancia().GRG).ToString("000000")
                r06.CDC = "0000"
                r06.Denominacao = Docs.TipoDocumentos.RG.ToString
                r06.DataFinalEmissao = ECF.GetInstancia().DataEmissaoRodape.ToString("yyyyMMdd")
                r06.HoraFinalEmissao = ECF.GetInstancia().HoraEmissaoRodape
                r06.DataReferencia = ECF.GetInstancia().DataMovimento
                r06.NumeroFabricacao = ECF.GetInstancia().NumeroFabricacao
                r06.MFAdicional = ECF.GetInstancia().MFAdicional
                r06.ModeloECF = ECF.GetInstancia().ModeloECF
                r06.NumeroUsuario = ECF.GetInstancia.NumeroUsuario.ToString("00")
                r06.LojaOrigem = Sessao.EmpresaLogada.Nome
                GetInstancia.SalvarRegistroR06(r06)
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' True only for an open mesa where RecebeuTransferencia is true. And evaluates both sides,
        ''' so RecebeuTransferencia runs even for closed mesas.
        ''' </summary>
        Private Function FilterByMesaTransferida(ByVal mesa As Mesa) As Boolean
            If mesa.RecebeuTransferencia() And Not mesa.MesaFechada Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' A nonzero NumeroMesaOrigem marks the item as moved from another table.
        ''' </summary>
        Private Function FilterByItemTransferido(ByVal mesaItem As MesaItem) As Boolean
            If (mesaItem.NumeroMesaOrigem <> 0) Then
                Return True
            Else
                Return False
            End If
        End Function
#End Region


    End Class
End Namespace
