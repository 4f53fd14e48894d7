' Stands in for a fiscal printer by turning the IECF calls into receipt printing and NFC-e or SAT
' cancellation. Report and receipt text is collected line by line in the Listatexto buffer by
' ImprimirLinhaRelatorio and ImprimirLinha, and is sent to the printer only when FecharRelatorio
' runs; AbrirGerencial and its variants clear that buffer first. Cancellation starts in
' CancelarCupom, which finds the order for the number reported by NumeroCupom and passes it to
' CancelarNFCe or CancelarSAT. Those paths end in RotinaCancelarPedido or in inline updates that
' save the order, return stock and print a receipt. A separate path reads return files from a
' folder and uses the buscaFoiOk flag to stop AguardarArquivo's polling loop. With Option Compare
' Text, every = and <> between strings in this file ignores case, for example the XML element-name
' tests and the "RECEB.DEBITOS" check.
Option Compare Text

Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.InteropServices
Imports CalraRio.Mireria.Fiscal.NFCeImpressora
Imports CalraRio.Mireria.Util
Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports PrintManager
Imports SAT.Api
Imports SAT.Api.Controller
Imports SAT.Api.Models
Imports SAT.Impressao
Imports Newtonsoft.Json
Imports System.Management

Namespace Fiscal.NFCeImpressora

    ''' <summary>
    ''' Many IECF members are empty or return fixed values, because this device keeps no fiscal
    ''' memory. Its only real state is the line buffer, the saved font size and the buscaFoiOk flag.
    ''' Code that changes one of these must follow the order the other members expect.
    ''' </summary>
    Public Class NFCeImpressora
        Implements [Interface].IECF
        Implements [Interface].IECF_INFORMACOES

        ''' <summary>
        ''' Created with the instance from the default remote connection string. In the code shown
        ''' it is used only to test, in CancelarCupom, whether the server is reachable.
        ''' </summary>
        Dim mDriver As New Global.Mireria.DataManager.Driver.Driver(Of Object)(Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto)
        ''' <summary>
        ''' Backing field for the ControlePedido property, which overwrites it on every read. It
        ''' never serves as a lasting cache.
        ''' </summary>
        Dim mControlePedido As ControlePedido
        ''' <summary>
        ''' Filled on first use by NumeroCupom through the NFCeParametros property and reused after
        ''' that.
        ''' </summary>
        Dim mNFCeParametros As ControleNFCeParametros

        ''' <summary>
        ''' FecharRelatorio saves BAR_ViasTamanhoFonte here before forcing size 7 for printing. The
        ''' success path and both error paths restore the value from this field.
        ''' </summary>
        Dim mTamanhoFontePadrao As Int64
        ''' <summary>
        ''' Shared, so handlers attach to the class and not to an instance. getFocus raises it when
        ''' a print job started by ImprimirAsync reports that it has finished.
        ''' </summary>
        Public Shared Event ImpresaoFinalizada()

        <DllImport("user32.dll", EntryPoint:="SetForegroundWindow")>
        Private Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
        End Function

        Public Sub AbrirCupomFiscal() Implements [Interface].IECF.AbrirCupomFiscal

        End Sub

        Public Sub AbrirCupomFiscal(ByVal cliente As Cliente) Implements [Interface].IECF.AbrirCupomFiscal

        End Sub

        ''' <summary>
        ''' Opens a text-mode print session only to trigger the cash drawer. Nothing from Listatexto
        ''' is printed or cleared.
        ''' </summary>
        Public Sub AbrirGaveta() Implements [Interface].IECF.AbrirGaveta
            Dim mPrint = New PrintManager.PrintManager.Impressao(Global.Mireria.Configuracao.Enuns.TipoImpressao.Texto)
            mPrint.AcionarGaveta()
        End Sub

        ''' <summary>
        ''' Starting any report or linked voucher only drops lines still buffered from an earlier
        ''' document. The overloads below ignore their arguments.
        ''' </summary>
        Public Sub AbrirGerencial() Implements [Interface].IECF.AbrirGerencial
            Listatexto.Clear()
        End Sub

        Public Sub AbrirGerencial(ByVal indice As Short) Implements [Interface].IECF.AbrirGerencial
            Listatexto.Clear()
        End Sub

        Public Sub AbrirGerencial(ByVal tipoGerencial As Tipos.Gerenciais) Implements [Interface].IECF.AbrirGerencial
            Listatexto.Clear()
        End Sub

        Public Sub AbrirPorta() Implements [Interface].IECF.AbrirPorta

        End Sub

        Public Sub AbrirVinculado(ByVal formaPagamento As String, ByVal valorFormaPagamento As Decimal, ByVal numeroCupom As String) Implements [Interface].IECF.AbrirVinculado
            Listatexto.Clear()
        End Sub

        Public Sub AcrescentarUmCentavo(Optional ByVal numeroItem As Long = 1) Implements [Interface].IECF.AcrescentarUmCentavo

        End Sub

        Public Sub AcrescentarValorItem(ByVal valor As Decimal) Implements [Interface].IECF.AcrescentarValorItem

        End Sub

        Public Sub AvancarPapel(ByVal linhas As Integer, Optional ByVal tipoDoc As Tipos.TipoRelatorio = Tipos.TipoRelatorio.Gerencial) Implements [Interface].IECF.AvancarPapel

        End Sub

        ''' <summary>
        ''' Finds the last emitted document and cancels it through NFC-e, SAT or both, depending on
        ''' the configuration. When vendaNaoSalva is True there is no stored order to cancel, so the
        ''' method returns at once.
        ''' </summary>
        Public Sub CancelarCupom(Optional ByVal vendaNaoSalva As Boolean = False) Implements [Interface].IECF.CancelarCupom
            If vendaNaoSalva Then
                Exit Sub
            End If

            Dim tipoImposto As String
            Dim SATNumeroCaixa As String

            ' The SAT checkout number plays the role of the series when SAT is enabled.
            ' tipoImposto only labels the "already cancelled" message.
            If MireriaConfig.SAT_Ativado Then
                SATNumeroCaixa = Global.Mireria.Configuracao.MireriaConfig.SAT_NumeroCaixa
                tipoImposto = "SAT"
            Else
                SATNumeroCaixa = MireriaConfig.NFCe_Serie
                tipoImposto = "NFC-e"
            End If
            ' This local shadows the ControlePedido property inside this method. The called
            ' CancelarNFCe and CancelarSAT still use the property, which may choose a different
            ' database.
            Dim ControlePedido As ControlePedido
            Dim mPedido As Pedido
            ' The remote database is used when the server answers and the local one otherwise.
            ' This choice applies only to the lookup below.
            If mDriver.TestarServidorOnline Then
                ControlePedido = New Global.Mireria.DataManager.Controle.ControlePedido(Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto)
            Else
                ControlePedido = New Global.Mireria.DataManager.Controle.ControlePedido(Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionLocal)
            End If
            ' The search uses series, number and store together. NumeroCupom is the last used
            ' number, not the next one. With NFCe_Numero 42 and a lower base number, NumeroCupom
            ' is 41, so the query looks for NFCe_NRO=41 in the configured series for the seller's
            ' store.
            mPedido = ControlePedido.BuscarByWhereComDependencias(String.Format("NFCe_Serie='{0}' AND NFCe_NRO={1} AND LojaOrigem='{2}'", SATNumeroCaixa, NumeroCupom, Sessao.VendedorLogado.Loja), False).FirstOrDefault
            If mPedido Is Nothing Then
                MessageBox.Show("Venda não localizada no banco de dados. Não foi possível fazer o cancelamento.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If mPedido.cancelado Then
                MessageBox.Show(String.Format("{0} está cancelado.", tipoImposto), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' The two flags are tested one after the other and are not exclusive. With both
            ' enabled, the NFC-e path runs first and the SAT path then receives the same order
            ' object.
            If MireriaConfig.NFCe_Ativado Then
                CancelarNFCe(mPedido)
            End If
            If MireriaConfig.SAT_Ativado Then
                CancelarSAT(mPedido)
            End If

        End Sub

        ''' <summary>
        ''' Sends a cancellation for the order's access key to the SAT device through the SAT API.
        ''' On success it marks the order cancelled, saves it, returns its stock and prints a
        ''' cancellation receipt.
        ''' </summary>
        Private Sub CancelarSAT(ByVal mPedido As Pedido)
            Try
                ' The request is built entirely from configuration: manufacturer, input and output
                ' folders, activation code and save folder. The last argument is passed as
                ' Nothing.
                Dim mReqSAT As New SAT.Api.Models.SATReq(MireriaConfig.SAT_Fabricante, MireriaConfig.SAT_DiretorioSalvamentoArquivosInput, MireriaConfig.SAT_DiretorioSalvamentoArquivosOutput, MireriaConfig.SAT_CodigoAtivacao, MireriaConfig.SAT_DiretorioSalvamentoArquivos, Nothing)
                Dim SATController As New SAT.Api.Controller.SATController(mReqSAT)
                Dim mSATReqCancVenda As New SATReqCancVenda
                mSATReqCancVenda.AssinaturaAC = MireriaConfig.SAT_AssinaturaAplicativo
                mSATReqCancVenda.Chave_CFe = mPedido.NFCe_Chave
                mSATReqCancVenda.NumeroDoCaixa = MireriaConfig.SAT_NumeroCaixa
                Dim mResposta = SATController.RealizarCancelamento(mSATReqCancVenda)

                ' Events gathered by the controller are shown to the user before success is
                ' checked, so they also appear when the cancellation fails.
                GerenciadorAvisosUsuarioSAT.ExibirAviso(SATController.EventosSEFAZ)

                ' The null-conditional yields Nothing when there is no response, and VB treats
                ' that like False, so a missing response takes the failure branch.
                If mResposta?.Sucesso Then
                    ' The order is saved through the ControlePedido property before stock is
                    ' returned. If the stock step fails, it only logs, and the order stays
                    ' cancelled.
                    mPedido.cancelado = True
                    mPedido.CancelamentoDataHora = Date.Now.ToString
                    mPedido.CancelamentoUsuario = ECF.NomeUsuarioCancelamento
                    ControlePedido.Atualizar(mPedido)
                    RotinaCancelarPedidoEstornarEstoque(mPedido)
                    Dim impressora As New Global.Mireria.PrintManager.Impressora(MireriaConfig.NFCe_Impressora, MireriaConfig.PMPorta, MireriaConfig.PMDLL_Modelo)
                    Dim impressaoSAT As New SAT.Impressao.ImpressaoSAT(impressora)
                    mResposta.TipoSat = Utils.SatUtils.GetTipoSat
                    ' On 58 mm paper the separator lines are shortened to 36 characters to fit the
                    ' narrower roll.
                    If MireriaConfig.NFCe_Imprimir_Bobina_58mm Then impressaoSAT.QtdCaractereLinhaSeparadora = 36
                    ' A print failure happens after the cancellation is already saved. The method
                    ' warns, logs and returns without the "Concluído" message, while the database
                    ' change is kept.
                    Try
                        impressaoSAT.ImprimirCancelamento(mResposta, Nothing)
                    Catch ex As Exception
                        MessageBox.Show(String.Format("Não foi possível realizar a impressão do cancelamento do CF-e, favor verifique a configuração da impressora.Erro: {0}", ex.Message), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        LogException.Main(ex, "", True)
                        Return
                    End Try
                    MessageBox.Show("Concluído.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    MessageBox.Show("Não foi possível realizar o cancelamento.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' Picks one of three routes. Type 9 orders that are neither Autorizado nor Cancelado are
        ''' cancelled only in the database, and their receivables are closed. Autorizado or
        ''' Cancelado orders go through the fiscal API. Every other status goes to
        ''' RotinaCancelarPedido, which loads the order again by number.
        ''' </summary>
        Private Sub CancelarNFCe(ByVal pedido As Pedido)
            If (pedido.NFCe_TipoEmissao = 9) AndAlso pedido.NFCe_Status <> StatusNFCe.Autorizado And pedido.NFCe_Status <> StatusNFCe.Cancelado Then
                pedido.cancelado = True
                pedido.CancelamentoDataHora = Date.Now.ToString
                pedido.CancelamentoUsuario = ECF.NomeUsuarioCancelamento
                ControlePedido.Atualizar(pedido)
                Utils.NFCeUtils.RotinaCancelamentoNFCeCancelarContasReceber(pedido)
                MessageBox.Show("Concluído.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                If (pedido.NFCe_Status = StatusNFCe.Autorizado Or pedido.NFCe_Status = StatusNFCe.Cancelado) Then
                    Dim newFileCreator As Object = New Global.Mireria.ApiFiscal.FileCreator
                    RotinaCancelamentoApiFiscal(pedido)
                Else
                    RotinaCancelarPedido()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Gets the API wrapper that matches the order's protocol version, sends the cancellation
        ''' and shows the message it returns. The "135" test reads pedido.NFCe_cStat after the call,
        ''' so it sees whatever value the call left on this object. RotinaCancelarPedido then loads
        ''' the order again by NumeroCupom and does not reuse this instance.
        ''' </summary>
        Private Sub RotinaCancelamentoApiFiscal(pedido As Pedido)
            Dim mApi = Utils.NFCeWrapper.GetApiWrapper(pedido.NFCe_ProtocoloVersao)
            Dim msg = mApi.CancelarNFCe(pedido)
            MessageBox.Show(msg, My.Settings.MSG_TituloAviso, MessageBoxButtons.OK, MessageBoxIcon.Information)
            If pedido.NFCe_cStat = "135" Then
                RotinaCancelarPedido()
                ' Sets the same flag that the file-polling loop waits on.
                buscaFoiOk = True
            Else
                buscaFoiOk = False
            End If

        End Sub

        ''' <summary>
        ''' Builds a new controller on every read. The offline flag picks the local or remote
        ''' connection string and the matching Local value. Each Atualizar call therefore follows
        ''' the offline flag as it stands at that moment.
        ''' </summary>
        Public ReadOnly Property ControlePedido As ControlePedido
            Get
                If Informacoes.SistemaOFFLINE Then
                    Dim mStringConexao As String = Global.Mireria.DataManager.Util.StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Local)
                    mControlePedido = New ControlePedido(mStringConexao) With {.Servidor = MireriaConfig.ServidorTipo, .Local = Enuns.TipoLocal.Local}
                Else
                    Dim mStringConexao As String = Global.Mireria.DataManager.Util.StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Remoto)
                    mControlePedido = New ControlePedido(mStringConexao) With {.Servidor = MireriaConfig.ServidorTipo, .Local = Enuns.TipoLocal.Remoto}
                End If
                Return mControlePedido
            End Get
        End Property

        ''' <summary>
        ''' Created once on first access and reused after that. Its connection string always comes
        ''' from the local type.
        ''' </summary>
        Public ReadOnly Property NFCeParametros As ControleNFCeParametros
            Get
                If mNFCeParametros Is Nothing Then
                    Dim mStringConexao As String = Global.Mireria.DataManager.Util.StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Local)
                    mNFCeParametros = New ControleNFCeParametros(mStringConexao) With {.Servidor = MireriaConfig.ServidorTipo, .Local = Enuns.TipoLocal.Remoto}
                End If
                Return mNFCeParametros
            End Get
        End Property

        ''' <summary>
        ''' Scans the Retorno subfolder of NFCe_PastaCNPJ over and over, handing every file to
        ''' BuscarRetorno. It stops only when one of BuscarRetorno's handlers sets buscaFoiOk, and
        ''' it clears the flag again so the next wait starts fresh. There is no pause between scans,
        ''' and the folder is read again on each pass.
        ''' </summary>
        Private Sub AguardarArquivo(ByVal chave As String)
            While True
                Dim mDirInfo = New System.IO.DirectoryInfo(System.IO.Path.Combine(MireriaConfig.NFCe_PastaCNPJ, "Retorno"))
                Dim mArquivos = mDirInfo.GetFiles
                For Each mArquivo In mArquivos
                    Try
                        BuscarRetorno(mArquivo.FullName, chave)
                    Catch ex As Exception
                        ' An exception escaping BuscarRetorno, for example from reading the folder
                        ' itself, ends the wait and reaches the caller.
                        Throw ex
                    End Try
                Next
                If buscaFoiOk Then
                    buscaFoiOk = False
                    Exit Sub
                End If
            End While

        End Sub
        ''' <summary>
        ''' Handles one return file, but only if its path contains the given key. Each file type is
        ''' chosen by its suffix. A locked file is skipped, which leaves it for the next scan.
        ''' Exceptions inside a handler are swallowed, so the file is not deleted and buscaFoiOk
        ''' stays False. A handler that succeeds deletes the file and sets buscaFoiOk.
        ''' </summary>
        Private Sub BuscarRetorno(ByVal arquivo As String, ByVal chave As String)

            Dim mBooEncontrado As Boolean = arquivo.Contains(chave)

            If Not mBooEncontrado Then Return


            ' The XML for a cancellation return is read three element levels below the root:
            ' children, then grandchildren, then their children. A cStat of "101" or "135" at that
            ' depth triggers RotinaCancelarPedido, and xMotivo is shown to the user.
            If arquivo.EndsWith("-ret-env-canc.xml") Then
                Try
                    If IsFileLocked(arquivo) Then Return
                    Dim mXML = XElement.Load(arquivo)
                    Dim listaXML = mXML.Elements
                    Dim lista = From e In listaXML.Elements
                    For Each elem In lista.Elements
                        If elem.Name.LocalName = "cStat" Then
                            If elem.Value = "101" Or elem.Value = "135" Then
                                RotinaCancelarPedido()
                            End If
                            Continue For
                        End If
                        If elem.Name.LocalName = "xMotivo" Then
                            MessageBox.Show(elem.Value, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Continue For
                        End If
                        If elem.Name.LocalName = "nProt" Then Continue For
                        If elem.Name.LocalName = "dhRecbto" Then Continue For
                    Next

                    DeletarArquivo(arquivo)
                    buscaFoiOk = True

                Catch ex As Exception
                    Exit Try

                End Try
            End If
            ' Error files are read in the system's default ANSI encoding and shown as they are.
            If arquivo.EndsWith("-ret-env-canc.err") Then
                Try
                    If IsFileLocked(arquivo) Then Return
                    Dim texto As String = System.IO.File.ReadAllText(arquivo, System.Text.Encoding.Default)
                    MessageBox.Show(texto, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    DeletarArquivo(arquivo)
                    buscaFoiOk = True

                Catch ex As Exception
                    Exit Try

                End Try
            End If

            ' The status cStat and xMotivo are taken from the root's direct children. Because
            ' mStatus is an Integer, a non-numeric cStat throws, the catch swallows it, and the
            ' file is left in place. If GetPedido finds no order or rejects the customer document,
            ' a blank Pedido collects the values, and it is saved only when its ID is above zero.
            If arquivo.EndsWith("-sit.xml") Then
                Try
                    If IsFileLocked(arquivo) Then Return
                    Dim mXML = XElement.Load(arquivo)
                    Dim listaXML = mXML.Elements
                    Dim lista = From e In listaXML.Elements
                    Dim mStatus As Integer
                    Dim mPedido = GetPedido()
                    If mPedido Is Nothing Then mPedido = New Pedido
                    For Each elem In listaXML
                        If elem.Name.LocalName = "cStat" Then
                            mStatus = elem.Value
                            mPedido.NFCe_cStat = mStatus
                            Continue For
                        End If
                        If elem.Name.LocalName = "xMotivo" Then
                            MessageBox.Show(elem.Value, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Continue For
                        End If
                    Next

                    ' Only status 100 copies the protocol, receipt time and digest value. These
                    ' are read three levels below the root, one level deeper than cStat.
                    If mStatus = 100 Then
                        'Salvar os dados do Retorno
                        For Each elem In lista.Elements
                            If elem.Name.LocalName = "nProt" Then
                                mPedido.NFCe_Protocolo = elem.Value
                            End If
                            If elem.Name.LocalName = "dhRecbto" Then
                                mPedido.NFCe_Data = elem.Value
                            End If
                            If elem.Name.LocalName = "digVal" Then
                                mPedido.NFCe_DigestValue = elem.Value
                            End If
                        Next
                        If mPedido.ID > 0 Then
                            ControlePedido.Atualizar(mPedido)
                        End If
                    End If
                    DeletarArquivo(arquivo)
                    buscaFoiOk = True

                Catch ex As Exception
                    Exit Try

                End Try
            End If
            If arquivo.EndsWith("-sit.err") Then
                Try
                    If IsFileLocked(arquivo) Then Return
                    Dim texto As String = System.IO.File.ReadAllText(arquivo, System.Text.Encoding.Default)
                    MessageBox.Show(texto, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    DeletarArquivo(arquivo)
                    buscaFoiOk = True

                Catch ex As Exception
                    Exit Try

                End Try
            End If
            ' Only xMotivo among the root's direct children is shown. Nothing is saved from this
            ' file.
            If arquivo.EndsWith("-sta.xml") Then
                Try
                    If IsFileLocked(arquivo) Then Return
                    Dim mXML = XElement.Load(arquivo)
                    Dim listaXML = mXML.Elements
                    For Each elem In listaXML
                        If elem.Name.LocalName = "xMotivo" Then
                            MessageBox.Show(elem.Value, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Continue For
                        End If

                    Next
                    DeletarArquivo(arquivo)
                    buscaFoiOk = True

                Catch ex As Exception
                    Exit Try

                End Try
            End If
            If arquivo.EndsWith("-sta.err") Then
                Try
                    If IsFileLocked(arquivo) Then Return
                    Dim texto As String = System.IO.File.ReadAllText(arquivo, System.Text.Encoding.Default)
                    MessageBox.Show(texto, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    DeletarArquivo(arquivo)
                    buscaFoiOk = True

                Catch ex As Exception
                    Exit Try

                End Try
            End If

        End Sub
        ''' <summary>
        ''' Writes an audit entry for a cancelled order. The cancelling user recorded on the order
        ''' takes precedence over the logged-in seller. For order 57 with no customer and a total of
        ''' 12.5, the message reads "Cancelou a Venda 57, Nome do Cliente CONSUMIDOR - Valor total:
        ''' 12.50". An ID of 0 leaves the number blank.
        ''' </summary>
        Private Sub LancarAuditoriaCancelamento(pedido As Pedido)
            Dim Nome As String
            If pedido.Cliente IsNot Nothing Then
                Nome = pedido.Cliente.NomeFantasia
            Else
                Nome = "CONSUMIDOR"
            End If
            Dim mUsuario As String = Sessao.VendedorLogado.Nome
            If Not String.IsNullOrEmpty(pedido.CancelamentoUsuario) Then mUsuario = pedido.CancelamentoUsuario
            Dim mMensagem As String = String.Format("Cancelou a Venda {0}, Nome do Cliente {1} - Valor total: {2}", IIf(pedido.ID > 0, pedido.ID, String.Empty), Nome, pedido.ValorTotal.ToString("0.00"))
            Global.CalraRio.Mireria.Util.Auditoria.Lancar(mMensagem, mUsuario)
        End Sub
        ''' <summary>
        ''' Loads the order by NFC-e series and NumeroCupom with no store filter, and tidies the
        ''' customer document on the loaded object without saving it. An invalid document shows a
        ''' warning and returns Nothing, so callers cannot tell that case apart from an order that
        ''' was not found.
        ''' </summary>
        Private Function GetPedido() As Pedido
            Dim mPedido As Pedido
            mPedido = ControlePedido.BuscarByWhereComDependencias(String.Format("NFCe_Serie='{0}' AND NFCe_NRO={1}", MireriaConfig.NFCe_Serie, NumeroCupom), False).FirstOrDefault
            If mPedido IsNot Nothing AndAlso mPedido.Cliente IsNot Nothing Then
                ' The CNPJ is cleared when it equals the literal in this test or when the
                ' customer's ID is 1. Those customers skip all the checks below.
                If (mPedido.Cliente.CNPJ = "00000000000000") Or (mPedido.Cliente.ID = 1) Then mPedido.Cliente.CNPJ = Nothing
                If Not String.IsNullOrEmpty(mPedido.Cliente.CNPJ) Then
                    ' Dots, dashes, slashes and spaces are removed before the length test. A
                    ' formatted CPF of 14 characters becomes 11 digits and goes to the CPF check,
                    ' and a formatted CNPJ of 18 characters becomes 14 digits and goes to the CNPJ
                    ' check. Any other length is rejected.
                    mPedido.Cliente.CNPJ = mPedido.Cliente.CNPJ.Replace("-", "").Replace(".", "").Replace("/", "").Replace(" ", "")
                    If (mPedido.Cliente.CNPJ.Length <> 11) And (mPedido.Cliente.CNPJ.Length <> 14) Then
                        MessageBox.Show("CNPJ/CPF com tamanho incorreto", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return Nothing
                    End If
                    If mPedido.Cliente.CNPJ.Length = 11 Then
                        If ValidadorCnpjCpf.CPF(mPedido.Cliente.CNPJ) = False Then
                            MessageBox.Show("CPF incorreto", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return Nothing
                        End If
                    End If
                    If mPedido.Cliente.CNPJ.Length = 14 Then
                        If ValidadorCnpjCpf.CNPJ(mPedido.Cliente.CNPJ) = False Then
                            MessageBox.Show("CNPJ incorreto", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return Nothing
                        End If
                    End If
                End If
            End If
            Return mPedido
        End Function

        ''' <summary>
        ''' Loads the order that RotinaCancelarPedido will cancel. Unlike CancelarCupom, this method
        ''' gives the NFC-e series priority when NFC-e is enabled, and it falls back to the SAT
        ''' checkout number only otherwise. It also filters by the seller's store.
        ''' </summary>
        Private Function GetPedidoCancelamento() As Pedido
            Dim mPedido As Pedido
            Dim serie As String
            If MireriaConfig.NFCe_Ativado Then
                serie = MireriaConfig.NFCe_Serie
            Else
                serie = MireriaConfig.SAT_NumeroCaixa
            End If
            mPedido = ControlePedido.BuscarByWhereComDependencias(String.Format("NFCe_Serie='{0}' AND NFCe_NRO={1}  AND LojaOrigem='{2}'", serie, NumeroCupom, Sessao.VendedorLogado.Loja), False).FirstOrDefault
            Return mPedido
        End Function

        ''' <summary>
        ''' Retries the delete every 200 ms, for at most 100 failed attempts, which is about 20
        ''' seconds. After that it gives up without error. A successful delete leaves on the first
        ''' pass through the loop.
        ''' </summary>
        Private Sub DeletarArquivo(caminho As String)
            Dim contador = 0
            While True
                If contador = 100 Then Exit Sub
                Try
                    System.IO.File.Delete(caminho)
                Catch ex As Exception
                    contador += 1
                    GoTo aguardar
                End Try
                Exit Sub
aguardar:
                Threading.Thread.Sleep(200)
            End While
        End Sub

        ''' <summary>
        ''' Tries an exclusive read-write open. Any IOException counts as locked, and this includes
        ''' a missing file, because FileNotFoundException derives from IOException. Other
        ''' exceptions, such as access denied, reach the caller.
        ''' </summary>
        Private Function IsFileLocked(ByVal [file] As String) As Boolean
            Try
                Using stream = New FileStream([file], FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                End Using
            Catch ex As IOException
                Return True
            End Try
            Return False
        End Function

        Public Sub CancelarItem(ByVal numeroItem As Integer) Implements [Interface].IECF.CancelarItem
        End Sub

        Public Sub CancelarItem() Implements [Interface].IECF.CancelarItem
        End Sub

        Public Sub ConfigurarRelatorios() Implements [Interface].IECF.ConfigurarRelatorios

        End Sub

        Public Sub EfetuarPagamento(ByVal forma As String, ByVal valor As Decimal) Implements [Interface].IECF.EfetuarPagamento

        End Sub

        Public Sub EmitirArquivoMFD(ByVal dataInicial As Date, ByVal dataFinal As Date) Implements [Interface].IECF.EmitirArquivoMFD

        End Sub

        Public Sub EmitirArquivoMFD(ByVal cooInicial As Integer, ByVal cooFinal As Integer) Implements [Interface].IECF.EmitirArquivoMFD

        End Sub

        Public Sub EmitirArquivoMFD(ByVal dataInicial As Date, ByVal dataFinal As Date, ByVal tipoDownload As Integer) Implements [Interface].IECF.EmitirArquivoMFD

        End Sub

        Public Sub EmitirArquivoMFD(ByVal cooInicial As Integer, ByVal cooFinal As Integer, ByVal tipoDownload As Integer) Implements [Interface].IECF.EmitirArquivoMFD

        End Sub

        Public Sub EmitirDAVGerencial(ByVal dados As System.Collections.ArrayList) Implements [Interface].IECF.EmitirDAVGerencial

        End Sub

        Public Sub EmitirEspelhoMFD(ByVal dataInicial As Date, ByVal dataFinal As Date) Implements [Interface].IECF.EmitirEspelhoMFD

        End Sub

        Public Sub EmitirEspelhoMFD(ByVal cooInicial As Integer, ByVal cooFinal As Integer) Implements [Interface].IECF.EmitirEspelhoMFD

        End Sub

        Public Sub EmitirIdentificacaoPAFECF() Implements [Interface].IECF.EmitirIdentificacaoPAFECF

        End Sub

        Public Sub EmitirLeituraX() Implements [Interface].IECF.EmitirLeituraX
            Return
        End Sub

        ''' <summary>
        ''' The Integer 1 is converted implicitly, so callers always receive the string "1".
        ''' </summary>
        Public Function ReceberLeituraX() As String Implements [Interface].IECF.ReceberLeituraX
            Return 1
        End Function

        Public Sub EmitirMeiosPagto(ByVal dataInicial As Date, ByVal dataFinal As Date) Implements [Interface].IECF.EmitirMeiosPagto

        End Sub

        Public Sub EmitirMemoriaFiscal(ByVal dataInicial As Date, ByVal dataFinal As Date, ByVal simples As Boolean, ByVal modo As Tipos.ImpressaoMF) Implements [Interface].IECF.EmitirMemoriaFiscal

        End Sub

        Public Sub EmitirMemoriaFiscal(ByVal crzInicial As Integer, ByVal crzFinal As Integer, ByVal simples As Boolean, ByVal modo As Tipos.ImpressaoMF) Implements [Interface].IECF.EmitirMemoriaFiscal

        End Sub

        Public Sub EmitirMemoriaFiscalAutomatica() Implements [Interface].IECF.EmitirMemoriaFiscalAutomatica

        End Sub

        Public Sub EmitirReducaoZ() Implements [Interface].IECF.EmitirReducaoZ
        End Sub

        ''' <summary>
        ''' Emiti um relatorio Gerencial com valor e a mensagem livre que será impressa
        ''' </summary>
        ''' <param name="valor"></param>
        ''' <param name="mensagem"></param>
        ''' <remarks></remarks>
        Public Sub EmitirSangria(ByVal valor As Decimal, ByVal mensagem As String) Implements [Interface].IECF.EmitirSangria
            ' Builds a fixed layout in the buffer and prints it with FecharRelatorio. The steps
            ' are: company name, address, tax ID, emission time, separator, amount, the message
            ' passed through DividirString with width 30, then a closing separator. The order
            ' matters, because FecharRelatorio prints and clears whatever AbrirGerencial left in
            ' the buffer.
            AbrirGerencial()
            ImprimirLinhaRelatorio(Sessao.EmpresaLogada.RazaoSocial, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(Sessao.EmpresaLogada.Endereco, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ' ImprimirLinhaRelatorio strips line breaks from its text, so a vbNewLine passed here
            ' never reaches the printer as a line break.
            ImprimirLinhaRelatorio(vbNewLine, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            Dim cpfcnpj = "CNPJ:"
            ' MEI companies get a label that accepts either a CPF or a CNPJ.
            If MireriaConfig.MEI_Ativado Then cpfcnpj = "CPF\CNPJ:"
            ImprimirLinhaRelatorio(String.Format("{0}{1}", cpfcnpj, Sessao.EmpresaLogada.CNPJ), True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(vbNewLine, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(String.Format("DT EMISSÃO:{0}", DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")), True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(vbNewLine, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(String.Format("------------------------------"), True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(vbNewLine, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ' The amount is written with two decimals. For example, 50 prints as "SANGRIA
            ' R$50.00", after the leading spaces.
            ImprimirLinhaRelatorio(String.Format("      SANGRIA      R${0}", valor.ToString("0.00")), True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(vbNewLine, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            For Each liEn As String In PrintManager.Util.Tools.DividirString(mensagem, 30)
                ImprimirLinhaRelatorio(liEn, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            Next
            ImprimirLinhaRelatorio(String.Format("------------------------------"), True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(vbNewLine, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            FecharRelatorio(Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial)
        End Sub

        Public Sub EmitirSintegra(ByVal dataInicial As Date, ByVal dataFinal As Date, Optional ByVal registro As Short = 0, Optional ByVal convenio As String = "1") Implements [Interface].IECF.EmitirSintegra

        End Sub

        ''' <summary>
        ''' Emiti um relatorio com um Suprimento da Caixa
        ''' </summary>
        ''' <param name="valor"></param>
        ''' <param name="mensagem"></param>
        ''' <remarks></remarks>
        Public Sub EmitirSuprimento(ByVal valor As Decimal, ByVal mensagem As String) Implements [Interface].IECF.EmitirSuprimento
            ' Same layout and buffer handling as EmitirSangria, with the SUPRIMENTO label in place
            ' of SANGRIA.
            AbrirGerencial()
            ImprimirLinhaRelatorio(Sessao.EmpresaLogada.RazaoSocial, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(Sessao.EmpresaLogada.Endereco, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(vbNewLine, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            Dim cpfcnpj = "CNPJ:"
            If MireriaConfig.MEI_Ativado Then cpfcnpj = "CPF\CNPJ:"
            ImprimirLinhaRelatorio(String.Format("{0}{1}", cpfcnpj, Sessao.EmpresaLogada.CNPJ), True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(vbNewLine, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(String.Format("DT EMISSÃO:{0}", DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")), True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(vbNewLine, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(String.Format("------------------------------"), True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(vbNewLine, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(String.Format("      SUPRIMENTO      R${0}", valor.ToString("0.00")), True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(vbNewLine, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            For Each liEn As String In PrintManager.Util.Tools.DividirString(mensagem, 30)
                ImprimirLinhaRelatorio(liEn, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            Next
            ImprimirLinhaRelatorio(String.Format("------------------------------"), True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ImprimirLinhaRelatorio(vbNewLine, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            FecharRelatorio(Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial)
        End Sub

        Public Sub EfetuarDescontoAcrescimoItem(ByVal item As String, ByVal ad As Tipos.ItemTipoOperacao, ByVal vp As Tipos.ItemFormaOperacao, ByVal valor As Decimal) Implements [Interface].IECF.EfetuarDescontoAcrescimoItem

        End Sub

        ''' <summary>
        ''' Fecha a Porta que foi aberta
        ''' </summary>
        ''' <remarks>Não é realizado nada, pois na impressora bobina não há necessidade para isso.</remarks>
        Public Sub FecharPorta() Implements [Interface].IECF.FecharPorta

        End Sub


        ''' <summary>
        ''' These delegate types exist so that FecharRelatorio can call ImprimirAsync through
        ''' BeginInvoke and EndInvoke.
        ''' </summary>
        Delegate Sub AsyncMethodCaller(ByVal mLista As List(Of LinhaImpressao))
        Delegate Sub AsyncMethodCallerLogo(ByVal mLista As List(Of LinhaImpressao), ByVal mImprimirLogo As Boolean)
        ''' <summary>
        ''' Prints the buffered lines with the vias font size forced to 7, and restores the saved
        ''' size afterwards, on success and on failure. An empty or missing buffer prints nothing,
        ''' but the size is still saved and restored. After a print attempt the buffer is always
        ''' replaced with a new empty list.
        ''' </summary>
        Public Sub FecharRelatorio(ByVal tipo As Tipos.TipoRelatorio) Implements [Interface].IECF.FecharRelatorio
            mTamanhoFontePadrao = MireriaConfig.BAR_ViasTamanhoFonte
            MireriaConfig.BAR_ViasTamanhoFonte = 7
            If Not Listatexto Is Nothing Then
                If Listatexto.Count > 0 Then
                    Try

                        Dim mCabecalho As Boolean = False
                        ' Only Conferencia reports can print the logo, and only when the
                        ' configuration asks for it. Every other type prints without it.
                        If tipo = Tipos.TipoRelatorio.Conferencia Then
                            mCabecalho = MireriaConfig.Bar_ImprimirLogomarcaConferencia
                        End If

                        Dim AsyncCallIMP As New AsyncMethodCallerLogo(AddressOf ImprimirAsync)
                        ' The call starts asynchronously, but the caller then blocks on the wait
                        ' handle until printing ends. EndInvoke rethrows any exception from
                        ' ImprimirAsync so that the catch below can handle it.
                        Dim result As IAsyncResult = AsyncCallIMP.BeginInvoke(Listatexto, mCabecalho, Nothing, Nothing)
                        result.AsyncWaitHandle.WaitOne()
                        AsyncCallIMP.EndInvoke(result)
                        result.AsyncWaitHandle.Close()
                    Catch ex As Exception
                        Listatexto = New List(Of LinhaImpressao)
                        MireriaConfig.BAR_ViasTamanhoFonte = mTamanhoFontePadrao
                        Throw ex
                    End Try
                    Listatexto = New List(Of LinhaImpressao)
                End If
            End If
            MireriaConfig.BAR_ViasTamanhoFonte = mTamanhoFontePadrao
        End Sub
        ''' <summary>
        ''' Opens a text-mode print session and attaches getFocus so that the shared
        ''' ImpresaoFinalizada event fires when the job completes. It prints the Listatexto field.
        ''' On error it clears the buffer and restores the font size before rethrowing to EndInvoke.
        ''' </summary>
        Private Sub ImprimirAsync(ByVal mLista As List(Of LinhaImpressao), ByVal mImprimirLogo As Boolean)
            Dim imp = New PrintManager.PrintManager.Impressao(Enuns.TipoImpressao.Texto)
            AddHandler imp.ImpressaoFinalizada, AddressOf getFocus
            Try

                imp.Imprimir(Listatexto, mImprimirLogo)

            Catch ex As Exception
                Listatexto = New List(Of LinhaImpressao)
                MireriaConfig.BAR_ViasTamanhoFonte = mTamanhoFontePadrao
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Turns the print session's completion event into the class-level ImpresaoFinalizada
        ''' event.
        ''' </summary>
        Private Sub getFocus()
            RaiseEvent ImpresaoFinalizada()
        End Sub
        ''' <summary>
        ''' Adiciona uma linha no relatorio com um determina mensagem
        ''' </summary>
        ''' <param name="texto">Menssagem que será impressa na linha do cupom</param>
        ''' <remarks></remarks>
        Public Sub ImprimirLinhaRelatorio(ByVal texto As String, Optional ByVal parteTexto As Boolean = True, Optional ByVal tipoDoc As Tipos.TipoRelatorio = Tipos.TipoRelatorio.Gerencial, Optional ByVal tipoFonteECF As Tipos.FonteECF.TipoFonte = Tipos.FonteECF.TipoFonte.Padrao) Implements [Interface].IECF.ImprimirLinhaRelatorio
            ' Removes CR+LF, lone CR and lone LF in turn so that every buffered entry is a single
            ' line. If the result is Nothing, nothing is added. The font size is 7 in graphic mode
            ' and 10 in text mode. Condensado has no FontStyle of its own, so it maps to Regular
            ' like Padrao. parteTexto and tipoDoc do not affect the result.
            Dim Linha = New LinhaImpressao
            Linha.Texto = Replace(texto, vbNewLine, String.Empty, , , vbTextCompare)
            Linha.Texto = Replace(Linha.Texto, vbCr, String.Empty, , , vbTextCompare)
            Linha.Texto = Replace(Linha.Texto, Chr(10), String.Empty, , , vbTextCompare)
            If Linha.Texto Is Nothing Then Exit Sub
            Dim mFormatacao = New FormatacaoLinhaImpressao
            Dim mTamanhoFonte As Integer = Integer.MinValue
            If Global.Mireria.Configuracao.MireriaConfig.PMTipoImpressao = Enuns.TipoImpressao.Grafico Then
                mTamanhoFonte = 7
            Else
                mTamanhoFonte = 10
            End If
            mFormatacao.Fonte = New Font("M+ 1m", mTamanhoFonte)
            Select Case tipoFonteECF
                Case Tipos.FonteECF.TipoFonte.Negrito
                    mFormatacao.Estilo = FontStyle.Bold
                Case Tipos.FonteECF.TipoFonte.Condensado
                    mFormatacao.Estilo = FontStyle.Regular
                Case Tipos.FonteECF.TipoFonte.Italico
                    mFormatacao.Estilo = FontStyle.Italic
                Case Else
                    mFormatacao.Estilo = FontStyle.Regular
            End Select
            Linha.Formatacao = mFormatacao
            Listatexto.Add(Linha)
        End Sub

        ''' <summary>
        ''' Adiciona uma linha no relatorio com uma determinada mensagem, sem parametros, é utilizado para impressão de relatorio não fiscal comum
        ''' </summary>
        ''' <param name="texto">Mensagem que será impressa na linha do cupom</param>
        ''' <remarks></remarks>
        Public Sub ImprimirLinha(ByVal texto As String, Optional tipoFonteECF As Tipos.FonteECF.TipoFonte = Tipos.FonteECF.TipoFonte.Padrao, Optional tamanhoFonte As Single = Nothing)
            ' Same line cleanup and styling as ImprimirLinhaRelatorio, plus an optional size. The
            ' default Nothing for a Single is 0, which keeps the mode default of 7 or 10. Any
            ' other value is converted to Integer with VB rounding to even, so 8.5 becomes 8 and
            ' 9.5 becomes 10.
            Dim Linha = New LinhaImpressao
            Linha.Texto = Replace(texto, vbNewLine, String.Empty, , , vbTextCompare)
            Linha.Texto = Replace(Linha.Texto, vbCr, String.Empty, , , vbTextCompare)
            Linha.Texto = Replace(Linha.Texto, Chr(10), String.Empty, , , vbTextCompare)
            If Linha.Texto Is Nothing Then Exit Sub
            Dim mFormatacao = New FormatacaoLinhaImpressao
            Dim mTamanhoFonte As Integer = Integer.MinValue
            If Global.Mireria.Configuracao.MireriaConfig.PMTipoImpressao = Enuns.TipoImpressao.Grafico Then
                mTamanhoFonte = 7
            Else
                mTamanhoFonte = 10
            End If
            If tamanhoFonte <> 0 Then mTamanhoFonte = tamanhoFonte

            mFormatacao.Fonte = New Font("M+ 1m", mTamanhoFonte)
            Select Case tipoFonteECF
                Case Tipos.FonteECF.TipoFonte.Negrito
                    mFormatacao.Estilo = FontStyle.Bold
                Case Tipos.FonteECF.TipoFonte.Condensado
                    mFormatacao.Estilo = FontStyle.Regular
                Case Tipos.FonteECF.TipoFonte.Italico
                    mFormatacao.Estilo = FontStyle.Italic
                Case Else
                    mFormatacao.Estilo = FontStyle.Regular
            End Select
            Linha.Formatacao = mFormatacao
            Listatexto.Add(Linha)
        End Sub

        ''' <summary>
        ''' Imprime o Recebimento que não é fiscal
        ''' </summary>
        ''' <param name="totalizador">Totalizador que será utilizado ou é recebimento ou é debitos, ajuda a alimentar o documento fiscal</param>
        ''' <param name="valor">Valor que esta sendo recebido</param>
        ''' <param name="forma">Forma de pagamento que será utilizada</param>
        ''' <param name="textoLivre">Texto que é livre, caso queira colocar uma mensagem</param>
        ''' <remarks></remarks>
        Public Sub ImprimirRecebimentoNaoFiscal(ByVal totalizador As String, ByVal valor As Decimal, ByVal forma As String, ByVal textoLivre As String) Implements [Interface].IECF.ImprimirRecebimentoNaoFiscal
            ' Wraps the header fields to the printer's own count of printable characters, not the
            ' fixed width of 30 used by EmitirSangria.
            AbrirGerencial()
            Dim impress = New PrintManager.PrintManager.Impressao(Global.Mireria.Configuracao.Enuns.TipoImpressao.Texto)
            Dim MaxCaracteres = impress.QuantidadeCaracteresImprimiveis
            For Each liEn As String In PrintManager.Util.Tools.DividirString(Sessao.EmpresaLogada.RazaoSocial, MaxCaracteres)
                ImprimirLinhaRelatorio(liEn, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            Next
            For Each liEn As String In PrintManager.Util.Tools.DividirString(Sessao.EmpresaLogada.Endereco, MaxCaracteres)
                ImprimirLinhaRelatorio(liEn, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            Next

            Dim cpfcnpj = "CNPJ:"
            If MireriaConfig.MEI_Ativado Then cpfcnpj = "CPF\CNPJ:"
            For Each liEn As String In PrintManager.Util.Tools.DividirString(String.Format("{0}{1}", cpfcnpj, Sessao.EmpresaLogada.CNPJ), MaxCaracteres)
                ImprimirLinhaRelatorio(liEn, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            Next

            For Each liEn As String In PrintManager.Util.Tools.DividirString(String.Format("DATA EMISSÃO:{0}", DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")), MaxCaracteres)
                ImprimirLinhaRelatorio(liEn, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            Next

            ImprimirLinhaRelatorio(String.Format("------------------------------"), True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            ' With Option Compare Text, "receb.debitos" in any casing also suppresses the amount
            ' line. Any other totalizer prints the payment form followed by the amount, for
            ' example "DINHEIRO R$10.00".
            If totalizador <> "RECEB.DEBITOS" Then
                ImprimirLinhaRelatorio(String.Format("{1} R${0}", valor.ToString("0.00"), forma), True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            End If
            ' textoLivre must not be Nothing. Splitting on CR leaves the LF of each CR+LF at the
            ' start of the next piece, and ImprimirLinhaRelatorio then removes it. For example,
            ' "A" & vbCrLf & "B" prints as "A" and "B".
            Dim lista As String() = textoLivre.Split(vbCr)
            For Each texto As String In lista
                ImprimirLinhaRelatorio(texto, True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            Next
            ImprimirLinhaRelatorio(String.Format("------------------------------"), True, Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial, Tipos.FonteECF.TipoFonte.Padrao)
            FecharRelatorio(Mireria.Fiscal.Tipos.TipoRelatorio.Gerencial)

        End Sub

        Public Sub IniciarFechamento(ByVal desconto As Decimal, ByVal acrescimo As Decimal, Optional ByVal itensDescontoAcrescimo As List(Of PedidoItem) = Nothing) Implements [Interface].IECF.IniciarFechamento
        End Sub

        Public Sub TerminarFechamento(ByVal msg As System.Collections.ArrayList, Optional ByVal cliente As Cliente = Nothing) Implements [Interface].IECF.TerminarFechamento

        End Sub

        Public Sub VenderItem(ByRef mercadoria As PedidoItem, ByVal quebraDecimal As Boolean) Implements [Interface].IECF.VenderItem

        End Sub

        Public Sub VerificarEstado() Implements [Interface].IECF.VerificarEstado

        End Sub

        Public Function VerificarStatusFiscal() As SituacaoFiscal Implements [Interface].IECF.VerificarStatusFiscal
            ' A fixed value, so callers always see this state from this device.
            Return SituacaoFiscal.ReducaoZPendenteEmVendas
        End Function

        Public Function VerificarStatusCupomFiscalAberto() As Boolean Implements [Interface].IECF.VerificarStatusCupomFiscalAberto
            Return False
        End Function

        ''' <summary>
        ''' Shared by every line adder and by FecharRelatorio. It is cleared by AbrirGerencial, by
        ''' AbrirVinculado and after each print.
        ''' </summary>
        Dim Listatexto As New List(Of LinhaImpressao)
        ''' <summary>
        ''' The path is computed once, when the instance is created, from the folder configured at
        ''' that moment.
        ''' </summary>
        Dim arquivo As String = MireriaConfig.PAF_PastaDemaisArquivos & "\prt.txt"
        ''' <summary>
        ''' Set by the handlers in BuscarRetorno and by RotinaCancelamentoApiFiscal. AguardarArquivo
        ''' reads it and resets it.
        ''' </summary>
        Dim buscaFoiOk As Boolean
        ''' <summary>
        ''' Rewrites the file from scratch, in upper case, breaking each line into 48-character
        ''' pieces. A 100-character line becomes lines of 48, 48 and 4 characters. The parameter
        ''' hides the field of the same name.
        ''' </summary>
        Private Sub CriarArquivo(ByVal Listatexto As System.Collections.ArrayList)
            System.IO.File.Delete(arquivo)
            Using writer As New System.IO.StreamWriter(arquivo, False, System.Text.Encoding.UTF8)
                For Each Linha As String In Listatexto
                    Do While Len(Linha) > 48
                        writer.WriteLine(Linha.Substring(0, 48).ToUpper)
                        Linha = Linha.Substring(48, Len(Linha) - 48)
                    Loop
                    writer.WriteLine(Linha.ToUpper)
                Next
            End Using
        End Sub

        Private Function GetImpressora() As String
            If MireriaConfig.NFCe_Impressora IsNot Nothing Then
                Return MireriaConfig.NFCe_Impressora
            ElseIf MireriaConfig.NFCe_Impressora = "" Then
                Return MireriaConfig.NFCe_Impressora
            Else
                Throw New Exception("Impressora não configurada, favor verificar a configuração da NFCe")
            End If
        End Function

        ''' <summary>
        ''' Reports the NFC-e number straight from the configuration. It is not adjusted the way
        ''' NumeroCupom is.
        ''' </summary>
        Public ReadOnly Property CCF As String Implements [Interface].IECF_INFORMACOES.CCF
            Get
                Return MireriaConfig.NFCe_Numero
            End Get
        End Property

        Public ReadOnly Property CDC As String Implements [Interface].IECF_INFORMACOES.CDC
            Get
                Dim strCDC As String = 1

                Return strCDC
            End Get
        End Property

        ''' <summary>
        ''' Twenty spaces trimmed, so the result is always an empty string.
        ''' </summary>
        Public ReadOnly Property CNPJUsuario As String Implements [Interface].IECF_INFORMACOES.CNPJUsuario
            Get
                Dim mCNPJUsuario As String = Space(20)
                Return mCNPJUsuario.Trim
            End Get
        End Property

        Public ReadOnly Property CRO As String Implements [Interface].IECF_INFORMACOES.CRO
            Get
                Dim mCRO As String = Space(4)
                Return mCRO
            End Get
        End Property

        Public ReadOnly Property CRZ As String Implements [Interface].IECF_INFORMACOES.CRZ
            Get
                Dim mCRZ As String = Space(4)
                Return mCRZ
            End Get
        End Property

        ''' <summary>
        ''' Not part of either interface. It ignores the report name and always returns "1".
        ''' </summary>
        Public ReadOnly Property CER(ByVal nomeGerencial As String) As String
            Get
                Dim CerStr As String = 1
                Return CerStr
            End Get
        End Property

        ''' <summary>
        ''' Returning Nothing from a Date property yields Date's default value, midnight on the
        ''' first day of year 1. The Hora* properties below pass this value along.
        ''' </summary>
        Public ReadOnly Property DadosReducaoZ As Modelos.PAF.Docs.ReducaoZ Implements [Interface].IECF_INFORMACOES.DadosReducaoZ
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property DataEmissaoRodape As Date Implements [Interface].IECF_INFORMACOES.DataEmissaoRodape
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property DataEmissaoZ As Date Implements [Interface].IECF_INFORMACOES.DataEmissaoZ
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Rebuilding the date from its parts drops the fraction of a second and leaves the Kind
        ''' unspecified. For example, 14:03:27.845 becomes 14:03:27.000.
        ''' </summary>
        Public ReadOnly Property DataHoraAtual As Date Implements [Interface].IECF_INFORMACOES.DataHoraAtual
            Get
                Dim agora As Date = Date.Now
                Dim ano As Integer = agora.Year
                Dim mes As Integer = agora.Month
                Dim dia As Integer = agora.Day
                Dim hora As Integer = agora.Hour
                Dim minuto As Integer = agora.Minute
                Dim segundo As Integer = agora.Second
                Dim DatHoraAtual As Date = New Date(ano, mes, dia, hora, minuto, segundo)
                Return DatHoraAtual
            End Get
        End Property

        Public ReadOnly Property DataInstalacaoSB As Date Implements [Interface].IECF_INFORMACOES.DataInstalacaoSB
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Moves with the clock; there is no stored movement date.
        ''' </summary>
        Public ReadOnly Property DataMovimento As Date Implements [Interface].IECF_INFORMACOES.DataMovimento
            Get
                Return DataHoraAtual
            End Get
        End Property

        Public ReadOnly Property DataMovimentoRZ As Date Implements [Interface].IECF_INFORMACOES.DataMovimentoRZ
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property GNF As String Implements [Interface].IECF_INFORMACOES.GNF
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property GrandeTotal As Decimal Implements [Interface].IECF_INFORMACOES.GrandeTotal
            Get
                Dim mGrandeTotal As Decimal = 0.0
                Return mGrandeTotal
            End Get
        End Property

        Public ReadOnly Property GRG As String Implements [Interface].IECF_INFORMACOES.GRG
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property HoraEmissaoRodape As Date Implements [Interface].IECF_INFORMACOES.HoraEmissaoRodape
            Get
                Return DataEmissaoRodape
            End Get
        End Property

        Public ReadOnly Property HoraEmissaoZ As Date Implements [Interface].IECF_INFORMACOES.HoraEmissaoZ
            Get
                Return DataEmissaoZ
            End Get
        End Property

        Public ReadOnly Property HoraInstalacaoSB As Date Implements [Interface].IECF_INFORMACOES.HoraInstalacaoSB
            Get
                Return DataInstalacaoSB
            End Get
        End Property

        ''' <summary>
        ''' Nothing for a Char is the null character, Chr(0).
        ''' </summary>
        Public ReadOnly Property IAT As Char Implements [Interface].IECF_INFORMACOES.IAT
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property InscricaoEstadualUsuario As String Implements [Interface].IECF_INFORMACOES.InscricaoEstadualUsuario
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property InscricaoMunicipal As String Implements [Interface].IECF_INFORMACOES.InscricaoMunicipal
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property MarcaECF As String Implements [Interface].IECF_INFORMACOES.MarcaECF
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property MFAdicional As String Implements [Interface].IECF_INFORMACOES.MFAdicional
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property ModeloECF As String Implements [Interface].IECF_INFORMACOES.ModeloECF
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' For NFC-e, returns the last used number: the larger of NumeroBaseEmissao and
        ''' NFCe_Numero, minus one, and never below 1. With a base of 500 and a config value of 120
        ''' it returns 499. With a base of 10 and 120 it returns 119. With both values at 1 it
        ''' returns 1. A parameter row must exist, because FirstOrDefault is used directly. SAT
        ''' returns its stored last emission, or 0 when that is empty, and with neither mode enabled
        ''' the result is 0.
        ''' </summary>
        Public ReadOnly Property NumeroCupom As String Implements [Interface].IECF_INFORMACOES.NumeroCupom
            Get


                If MireriaConfig.NFCe_Ativado Then

                    Dim mNumeroUltimaVenda As Int32
                    Dim mNFCEPrametros = (From e In NFCeParametros.BuscarTodos).FirstOrDefault
                    If mNFCEPrametros.NumeroBaseEmissao > MireriaConfig.NFCe_Numero Then
                        mNumeroUltimaVenda = mNFCEPrametros.NumeroBaseEmissao - 1
                    Else
                        mNumeroUltimaVenda = MireriaConfig.NFCe_Numero - 1

                    End If
                    mNFCEPrametros = Nothing
                    If (mNumeroUltimaVenda <= 0) Then
                        Return 1
                    Else
                        Return mNumeroUltimaVenda
                    End If
                ElseIf MireriaConfig.SAT_Ativado Then
                    If String.IsNullOrEmpty(MireriaConfig.SAT_NumeroUltimaEmissao) Then Return 0
                    Return MireriaConfig.SAT_NumeroUltimaEmissao
                Else
                    Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same value as NumeroCupom; there is no separate counter.
        ''' </summary>
        Public ReadOnly Property NumeroCupomFiscal As String Implements [Interface].IECF_INFORMACOES.NumeroCupomFiscal
            Get
                Return NumeroCupom
            End Get
        End Property

        Public ReadOnly Property NumeroCupomReducao As String Implements [Interface].IECF_INFORMACOES.NumeroCupomReducao
            Get
                Return NumeroCupom
            End Get
        End Property

        ''' <summary>
        ''' Goes through the network interfaces in the order the system lists them. It returns the
        ''' MAC address of the first one whose WMI PNPDeviceID contains "PCI" or "USB", in any case.
        ''' When none matches, it falls back to the computer name. WMI or network errors are
        ''' rethrown.
        ''' </summary>
        Public ReadOnly Property NumeroFabricacao As String Implements [Interface].IECF_INFORMACOES.NumeroFabricacao
            Get
                Try

                    Dim mAllnetwor = Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
                    For x As Integer = 0 To mAllnetwor.Length - 1
                        Dim mCurIn = mAllnetwor(x)
                        Dim mProp = GetPropriedadesPlacadeRede(mCurIn.Description)
                        For Each m In mProp
                            If "PNPDeviceID" = m.Name Then
                                Dim mValor = String.Empty
                                If Not String.IsNullOrEmpty(m.Value) Then mValor = m.Value
                                ' A property value of Nothing is turned into an empty string
                                ' first, so InStr always receives a string.
                                If InStr(mValor, "PCI", CompareMethod.Text) > 0 Or InStr(mValor, "USB", CompareMethod.Text) > 0 Then
                                    Return mCurIn.GetPhysicalAddress.ToString
                                End If
                            End If
                        Next
                    Next
                Catch ex As Exception
                    Throw ex
                End Try
                Return My.Computer.Name
            End Get
        End Property

        ''' <summary>
        ''' Reads every Win32_NetworkAdapter through WMI. It keeps all properties of each adapter
        ''' whose Name or Description occurs inside the given description. When several adapters
        ''' match, their properties are joined into one list, and NumeroFabricacao may match on any
        ''' of them.
        ''' </summary>
        Private Function GetPropriedadesPlacadeRede(ByVal NomePlacadeRede As String) As List(Of PropertyData)
            Dim mLista = New List(Of PropertyData)
            Using query As New ManagementObjectSearcher(String.Format("select * from Win32_NetworkAdapter ", NomePlacadeRede))
            Using resultados As ManagementObjectCollection = query.Get
            For Each m As ManagementObject In resultados
                If InStr(NomePlacadeRede, m("Name"), CompareMethod.Text) > 0 Or InStr(NomePlacadeRede, m("Description"), CompareMethod.Text) > 0 Then
                    For Each p In m.Properties
                        mLista.Add(p)
                    Next
                End If
            Next
            End Using
            End Using
            Return mLista
        End Function

        ''' <summary>
        ''' A fixed value, since this device keeps no sequence.
        ''' </summary>
        Public ReadOnly Property NumeroSequencial As Integer Implements [Interface].IECF_INFORMACOES.NumeroSequencial
            Get
                Return 1
            End Get
        End Property

        Public ReadOnly Property NumeroUsuario As Integer Implements [Interface].IECF_INFORMACOES.NumeroUsuario
            Get
                Return 1
            End Get
        End Property

        Public ReadOnly Property SubTotalCupomFiscal As Decimal Implements [Interface].IECF_INFORMACOES.SubTotalCupomFiscal
            Get
                Dim ValTotal As Decimal = 0.0
                Return ValTotal
            End Get
        End Property

        Public ReadOnly Property TipoECF As String Implements [Interface].IECF_INFORMACOES.TipoECF
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property VendaBrutaDiariaAnterior As Decimal Implements [Interface].IECF_INFORMACOES.VendaBrutaDiariaAnterior
            Get
                Dim VenBruDiaAnt As Decimal = 0.0
                Return VenBruDiaAnt
            End Get
        End Property

        Public ReadOnly Property VendaBrutaDiariaAtual As Decimal Implements [Interface].IECF_INFORMACOES.VendaBrutaDiariaAtual
            Get
                Dim VenBruDiaAtu As Decimal = 0.0
                Return VenBruDiaAtu
            End Get
        End Property

        Public ReadOnly Property VersaoSB As String Implements [Interface].IECF_INFORMACOES.VersaoSB
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' There is no separate cut command here; this prints and clears whatever is buffered, as a
        ''' Gerencial report.
        ''' </summary>
        Public Sub AcionarGilhotina() Implements [Interface].IECF.AcionarGilhotina
            FecharRelatorio(Tipos.TipoRelatorio.Gerencial)
        End Sub


        Public Sub CadastrarAliquota(ByVal icmsIss As String, ByVal valor As Decimal) Implements [Interface].IECF.CadastrarAliquota

        End Sub

        ''' <summary>
        ''' Runs only online. For each item it loads the product, adds the sold quantity back to its
        ''' stock and saves it. It then negates every item's quantity on the order object in place,
        ''' for example 3 becomes -3, and passes the items to BaixarEstoque. Errors are logged and
        ''' not rethrown, so products saved before a failure keep their new stock.
        ''' </summary>
        Private Sub RotinaCancelarPedidoEstornarEstoque(ByVal mPedido As Pedido)
            If mPedido.Itens Is Nothing Then Exit Sub
            If mPedido.Itens.Count > 0 Then
                Try
                    If Informacoes.SistemaOFFLINE = False Then
                        Dim mStringConexao As String = Global.Mireria.DataManager.Util.StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Remoto)
                        Dim mControle As New ControleMercadoria(mStringConexao) With {.Servidor = MireriaConfig.ServidorTipo, .Local = Enuns.TipoLocal.Remoto}
                        For I = 0 To mPedido.Itens.Count - 1
                            Dim mMercadoria As Mercadoria
                            mMercadoria = mControle.BuscarById(mPedido.Itens(I).MercadoriaID)
                            mMercadoria.Estoque += mPedido.Itens(I).Quantidade
                            mControle.Atualizar(mMercadoria)
                        Next
                        ' This changes the caller's order items, so any later step in the same
                        ' call chain sees negative quantities.
                        mPedido.Itens.ForEach(Function(item)
                                                  item.Quantidade = item.Quantidade * -1
                                                  Return True
                                              End Function)
                        Servicos.SalvarVendaTask.GetInstance().BaixarEstoque(Enuns.TipoLocal.Remoto, mPedido.Itens)
                    End If
                Catch ex As Exception
                    LogException.Main(ex, "", True)
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Loads the order again through GetPedidoCancelamento, which uses NumeroCupom and not the
        ''' caller's object. It then marks the order cancelled, saves it and writes the audit entry.
        ''' Stock and receivables are handled after that, and a cancellation receipt is printed
        ''' last.
        ''' </summary>
        Private Sub RotinaCancelarPedido()
            Dim pedido = GetPedidoCancelamento()
            If pedido Is Nothing Then
                MessageBox.Show("Venda não localizada", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            pedido.cancelado = True
            pedido.CancelamentoDataHora = Date.Now.ToString
            ' Set before LancarAuditoriaCancelamento, which prefers this user over the logged-in
            ' seller.
            pedido.CancelamentoUsuario = ECF.NomeUsuarioCancelamento
            pedido.NFCe_cStat = "135"
            ControlePedido.Atualizar(pedido)
            LancarAuditoriaCancelamento(pedido)
            ' Stock is returned before receivables are cancelled, so
            ' RotinaCancelamentoNFCeCancelarContasReceber receives items whose quantities have
            ' already been negated.
            RotinaCancelarPedidoEstornarEstoque(pedido)
            Utils.NFCeUtils.RotinaCancelamentoNFCeCancelarContasReceber(pedido)
            Dim documento As List(Of LinhaImpressao)
            Dim documentCabecalho As List(Of LinhaCabecalho)
            ' Declared As Object, so the CreateDocumentCancelamento call and the member reads
            ' below are late-bound and resolved only at run time.
            Dim docCreator As Object = New Global.Mireria.ApiFiscal.DocumentCreator.DocCreator(pedido, Sessao.EmpresaLogada)
            With docCreator
                .CreateDocumentCancelamento()
                documentCabecalho = .documentCabecalho
                documento = .document
            End With
            ' A generation type of 0 skips printing. The order stays cancelled in either case.
            If Not MireriaConfig.Impressoes_ComprovanteVendaTipoGeracao = 0 Then
                Dim imp = New PrintManager.PrintManager.Impressao(Enuns.TipoImpressao.Texto)
                imp.Imprimir(documento, documentCabecalho)
            End If

        End Sub

    End Class

End Namespace
