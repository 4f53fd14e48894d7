Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.DataManager.Controle
Imports CalraRio.Mireria.Util

Namespace Utils
    ''' <summary>The NFC-e routines of the till around 003's API.</summary>
    Public NotInheritable Class NFCeUtils

        ''' <summary>A cancelled sale leaves no receivables: its installments are removed.</summary>
        Public Shared Sub RotinaCancelamentoNFCeCancelarContasReceber(pedido As Pedido)
            If pedido Is Nothing OrElse pedido.ID = 0 Then Exit Sub
            Dim controle = ControleFactory(Of ContasReceber).GetLocal
            Dim cmd = controle.GetDriver().CreateCommand()
            cmd.CommandText = "DELETE FROM " & controle.NomeTabelaBase & " WHERE PedidoID = @PedidoID"
            Dim parametro = cmd.CreateParameter()
            parametro.ParameterName = "@PedidoID"
            parametro.Value = pedido.ID
            cmd.Parameters.Add(parametro)
            controle.GetDriver().ExecuteNoQuery(cmd)
        End Sub

        ''' <summary>True while RotinaEnvioNotasPendentes runs (the contingency worker does not start a second one).</summary>
        Public Shared mEnvioDeNotasPendentesEmAndamento As Boolean

        Private Const CSTAT_INUTILIZADA As String = "102"

        Private Shared Function GetControlePedido() As ControlePedido
            Return New ControlePedido(StringConexaoFactory.GetDefaultStringConnectionRemoto)
        End Function

        ''' <summary>
        ''' A cancellation is refused while receivables stand on the sale of this NFC-e number (the
        ''' terminal's series): True when there are some.
        ''' </summary>
        Public Shared Function RotinaCancelamentoNFCeVerificarContasReceber(numeroNFCe As Integer) As Boolean
            Dim pedido = GetControlePedido().BuscarAlternativo("NFCe_NRO = @numero AND NFCe_Serie = @serie",
                New Dictionary(Of String, Object) From {{"@numero", numeroNFCe}, {"@serie", CStr(MireriaConfig.NFCe_Serie)}}).FirstOrDefault()
            If pedido Is Nothing Then Return False
            Return ControleFactory(Of ContasReceber).GetLocal().BuscarAlternativo("PedidoID = @PedidoID",
                New Dictionary(Of String, Object) From {{"@PedidoID", pedido.ID}}).Count > 0
        End Function

#Region "Inutilização"

        ''' <summary>
        ''' A voiding needs the database (the voided numbers are kept there) and a reason: False,
        ''' with the operator told why, when either is missing.
        ''' </summary>
        Public Shared Function InutilizacaoValidar(justificativa As String) As Boolean
            If MireriaConfig.VersaoBanco >= 13 Then
                Dim servidor As New Global.Mireria.DataManager.Driver.Driver(Of Object)(StringConexaoFactory.GetDefaultStringConnectionRemoto)
                If Not servidor.TestarServidorOnline() Then
                    MessageBox.Show("Não é possível realizar a inutilização de faixa de númeração com a base de dados offline, favor verificar a conexão com o banco de dados.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
            If String.IsNullOrWhiteSpace(justificativa) Then
                MessageBox.Show("Informe a justificativa da inutilização.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' A range can be voided when it runs forward from 1, and none of its numbers is already
        ''' voided here or belongs to an authorized or cancelled note of the series; mensagem tells
        ''' why not (shown when exibirMensagem).
        ''' </summary>
        Public Shared Function InutilizacaoValidarIntervalo(numeroInicial As Integer, numeroFinal As Integer, serie As Integer, ByRef mensagem As String, exibirMensagem As Boolean) As Boolean
            mensagem = String.Empty
            If numeroInicial <= 0 OrElse numeroFinal < numeroInicial Then
                mensagem = "O número final deve ser maior ou igual ao número inicial, e ambos maiores que zero."
            Else
                For numero = numeroInicial To numeroFinal
                    If GetNotaInutilizadaSistema(numero, serie) Then
                        mensagem = String.Format("O número {0} da série {1} já está inutilizado.", numero, serie)
                        Exit For
                    End If
                Next
                If mensagem = String.Empty Then
                    Dim emitida = GetControlePedido().BuscarAlternativo("NFCe_NRO >= @inicial AND NFCe_NRO <= @final AND NFCe_Serie = @serie AND LojaOrigem = @loja AND NFCe_cStat IN ('100', '150', '135')",
                        New Dictionary(Of String, Object) From {{"@inicial", numeroInicial}, {"@final", numeroFinal}, {"@serie", CStr(serie)}, {"@loja", Sessao.VendedorLogado.Loja}}).FirstOrDefault()
                    If emitida IsNot Nothing Then mensagem = String.Format("O número {0} da série {1} pertence a uma NFC-e emitida (pedido {2}).", emitida.NFCe_NRO, serie, emitida.ID)
                End If
            End If
            If mensagem = String.Empty Then Return True
            If exibirMensagem Then MessageBox.Show(mensagem, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Function

        ''' <summary>
        ''' Voids the range at SEFAZ through 003's API; retorno holds its answer, erro the reason of a
        ''' refusal.
        ''' </summary>
        Public Shared Function InutilizarFaixa(numeroInicial As Integer, numeroFinal As Integer, serie As Integer, ByRef retorno As NFeManager.Integracao.Models.RetBase, justificativa As String, ByRef erro As String) As Boolean
            Dim mensagem = NFCeWrapper.GetApiWrapper(Nothing).InutilizarFaixa(numeroInicial, numeroFinal, serie, justificativa, retorno)
            If retorno IsNot Nothing AndAlso retorno.Autorizado AndAlso (retorno.ListaErros Is Nothing OrElse retorno.ListaErros.Count = 0) Then Return True
            erro = mensagem
            Return False
        End Function

        ''' <summary>
        ''' Records each voided number of the range (on the date given, else SEFAZ's); with
        ''' atualizarPedidos the store's sales that held those numbers are marked voided (cStat 102).
        ''' </summary>
        Public Shared Sub InutilizacaoLancarNFCe(numeroInicial As Integer, numeroFinal As Integer, serie As Integer, dataInutilizacao As String, retorno As NFeManager.Integracao.Models.RetBase, atualizarPedidos As Boolean)
            If MireriaConfig.VersaoBanco < 13 Then Exit Sub
            Dim data As Date
            If Not Date.TryParse(dataInutilizacao, data) Then data = If(retorno?.DataHoraRetornoSucesso, Date.Now)
            Dim controle As New ControleNFCeInutilizadas(StringConexaoFactory.GetDefaultStringConnectionRemoto)
            For numero = numeroInicial To numeroFinal
                controle.Inserir(New NFCeInutilizadas With {.Numero = numero, .Serie = serie, .Usuario_Codigo = Sessao.VendedorLogado.ID,
                    .Usuario_Nome = Sessao.VendedorLogado.Nome, .LojaOrigem = Sessao.VendedorLogado.Loja, .Data_Inutilizacao = data}, False)
            Next
            If Not atualizarPedidos Then Exit Sub
            Dim controlePedido = GetControlePedido()
            For Each pedido In controlePedido.BuscarAlternativo("NFCe_NRO >= @inicial AND NFCe_NRO <= @final AND NFCe_Serie = @serie AND LojaOrigem = @loja",
                    New Dictionary(Of String, Object) From {{"@inicial", numeroInicial}, {"@final", numeroFinal}, {"@serie", CStr(serie)}, {"@loja", Sessao.VendedorLogado.Loja}})
                pedido.NFCe_cStat = CSTAT_INUTILIZADA
                controlePedido.Atualizar(pedido)
            Next
        End Sub

        ''' <summary>True when this number of the series is recorded as voided for the user's store.</summary>
        Public Shared Function GetNotaInutilizadaSistema(numero As Integer, serie As Integer) As Boolean
            Dim controle As New ControleNFCeInutilizadas(StringConexaoFactory.GetDefaultStringConnectionRemoto)
            Return controle.BuscarAlternativo("Numero = @numero AND Serie = @serie AND LojaOrigem = @loja",
                New Dictionary(Of String, Object) From {{"@numero", numero}, {"@serie", serie}, {"@loja", Sessao.VendedorLogado.Loja}}).Count > 0
        End Function

#End Region

#Region "Envio de pendentes"

        ''' <summary>
        ''' Sends the notes issued in contingency (or refused since) to SEFAZ: the ones given, else
        ''' every pending note of the terminal's series and the user's store. Each one authorized is
        ''' saved with its protocol; a refusal keeps it pending with the reason in NFCe_MsgErro.
        ''' automatico (the contingency worker) shows nothing; answers one line per note.
        ''' </summary>
        Public Shared Function RotinaEnvioNotasPendentes(automatico As Boolean, pedidos As List(Of Pedido)) As List(Of String)
            Dim mensagens As New List(Of String)
            If mEnvioDeNotasPendentesEmAndamento Then Return mensagens
            mEnvioDeNotasPendentesEmAndamento = True
            Try
                If pedidos Is Nothing Then pedidos = GetNotasPendentes()
                For Each pedido In pedidos
                    Try
                        mensagens.Add(String.Format("Pedido {0}, NFC-e {1}: {2}", pedido.ID, pedido.NFCe_NRO, EnviarNotaPendente(pedido)))
                    Catch ex As Exception
                        LogException.Main(ex, "", True)
                        mensagens.Add(String.Format("Pedido {0}, NFC-e {1}: {2}", pedido.ID, pedido.NFCe_NRO, ex.Message))
                    End Try
                Next
            Finally
                mEnvioDeNotasPendentesEmAndamento = False
            End Try
            If Not automatico AndAlso mensagens.Count > 0 Then MessageBox.Show(String.Join(Environment.NewLine, mensagens), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return mensagens
        End Function

        ''' <summary>The pending notes (issued in contingency, not authorized) of the terminal's series and the user's store.</summary>
        Public Shared Function GetNotasPendentes() As List(Of Pedido)
            Return GetControlePedido().BuscarAlternativo("NFCe_TipoEmissao = 9 AND (cancelado IS NULL OR cancelado = 0) AND NFCe_Serie = @serie AND LojaOrigem = @loja AND (NFCe_cStat IS NULL OR NFCe_cStat NOT IN ('100', '150', '135', '102'))",
                New Dictionary(Of String, Object) From {{"@serie", CStr(MireriaConfig.NFCe_Serie)}, {"@loja", Sessao.VendedorLogado.Loja}})
        End Function

        ''' <summary>The saved sale's items (with their goods), payments (with their forms) and client, as the DANFE and the note need them.</summary>
        Public Shared Sub CarregarVendaCompleta(pedido As Pedido)
            Dim conexao = StringConexaoFactory.GetDefaultStringConnectionRemoto
            pedido.Itens = New ControlePedidoItem(conexao).BuscarByField("pedidoid", pedido.ID)
            pedido.Pagamentos = New ControlePedidoPagamento(conexao).BuscarByField("pedidoid", pedido.ID)
            For Each pagamento In pedido.Pagamentos
                pagamento.Tag = ControleFactory(Of FormaPagamento).GetLocal().BuscarByField("Descricao", pagamento.Descricao).FirstOrDefault()
            Next
            If pedido.ClienteID > 0 Then pedido.Cliente = ControleFactory(Of Cliente).GetLocal().BuscarById(pedido.ClienteID)
        End Sub

        ''' <summary>The SEFAZ's answer to the status query of the store's state ("107 - Serviço em Operação"), or why it failed.</summary>
        Public Shared Function ConsultarStatusServico() As String
            NFCeWrapper.GetApiWrapper(Nothing)
            Dim uf = CType(System.Enum.Parse(GetType(NFeManager.Integracao.Models.Enums.enumCodigoUFs), MireriaConfig.NFCe_UF.ToUpper()), NFeManager.Integracao.Models.Enums.enumCodigoUFs)
            Dim retorno = Global.ApiFiscalNFeManager.Emissao.Core.GetEmissor().ConsultarStatusServico(uf)
            If retorno.Autorizado AndAlso (retorno.ListaErros Is Nothing OrElse retorno.ListaErros.Count = 0) Then Return String.Format("{0} - {1}", retorno.CodigoSucesso, retorno.MensagemSucesso)
            Return String.Join(" ", retorno.ListaErros.Select(Function(e) e.Descricao))
        End Function

        ''' <summary>
        ''' The note rebuilt from the saved sale (its items, payments and contingency data, so the
        ''' same key) and sent to SEFAZ; answers SEFAZ's reason.
        ''' </summary>
        Private Shared Function EnviarNotaPendente(pedido As Pedido) As String
            Dim controle = GetControlePedido()
            CarregarVendaCompleta(pedido)
            ' The wrapper puts the issuer (the logged-in store) on 003's core.
            NFCeWrapper.GetApiWrapper(pedido.NFCe_ProtocoloVersao)
            Dim nota = Global.ApiFiscalNFeManager.Emissao.Core.GerarDocumentoFiscal(pedido)
            Dim retorno = Global.ApiFiscalNFeManager.Emissao.Core.GetEmissor().EnviarNF(nota, True)
            If retorno.Autorizado AndAlso (retorno.ListaErros Is Nothing OrElse retorno.ListaErros.Count = 0) Then
                pedido.NFCe_cStat = retorno.CodigoSucesso
                pedido.NFCe_Chave = retorno.ChaveAcesso
                pedido.NFCe_Protocolo = retorno.ProtocoloRetorno
                pedido.NFCe_ProtocoloInterno = retorno.ProtocoloRetorno & "_VERSAO_NFCE_4_00"
                pedido.NFCe_XML = retorno.XMLRetornoSucesso?.InnerXml
                pedido.NFCe_XML_Autorizado = retorno.XMLRetornoSucesso?.InnerXml
                If retorno.DataHoraRetornoSucesso.HasValue Then pedido.NFCe_Data = retorno.DataHoraRetornoSucesso.Value.ToString("yyyy-MM-ddTHH:mm:sszzz")
                pedido.NFCe_MsgErro = String.Empty
                controle.Atualizar(pedido)
                ' SEFAZ answers again: the till leaves contingency for normal emission (as 003's
                ' send form does, MudarParaEnvioNormal).
                MireriaConfig.NFCe_TipoEmissao = 1
                Return retorno.MensagemSucesso
            End If
            Dim motivo = String.Join(" ", If(retorno.ListaErros, New List(Of NFeManager.Integracao.Models.Erro)).Select(Function(e) e.Descricao))
            If String.IsNullOrEmpty(motivo) Then motivo = retorno.MensagemSucesso
            pedido.NFCe_MsgErro = motivo
            controle.Atualizar(pedido)
            Return motivo
        End Function

#End Region

    End Class

    ''' <summary>003's NFC-e API for the store logged in (one API serves every protocol version, 4.00).</summary>
    Public NotInheritable Class NFCeWrapper

        Public Shared Function GetApiWrapper(versao As String) As Global.ApiFiscalNFeManager.Wrapper
            Return New Global.ApiFiscalNFeManager.Wrapper(Sessao.EmpresaLogada)
        End Function

        Private ReadOnly mPedido As Pedido
        Private ReadOnly mEmpresa As Empresa
        Private ReadOnly mMesa As Mesa

        ''' <summary>The NFC-e of a table's sale (the remote table commands): the sale, its issuer and the table.</summary>
        Public Sub New(pedido As Pedido, empresa As Empresa, mesa As Mesa)
            mPedido = pedido
            mEmpresa = empresa
            mMesa = mesa
        End Sub

        ''' <summary>
        ''' Issues the sale's NFC-e through 003's send dialog (number, signing, SEFAZ, DANFE), the
        ''' table's number on it; the note's data stay on the sale. False when it was not issued.
        ''' </summary>
        Public Function Enviar() As Boolean
            If mPedido.NFCe_NRO = 0 Then mPedido.NFCe_NRO = MireriaConfig.NFCe_Numero
            If String.IsNullOrEmpty(mPedido.NFCe_Serie) Then mPedido.NFCe_Serie = CStr(MireriaConfig.NFCe_Serie)
            If mPedido.NFCe_TipoEmissao = 0 Then mPedido.NFCe_TipoEmissao = MireriaConfig.NFCe_TipoEmissao
            If mMesa IsNot Nothing AndAlso mPedido.Mesa = 0 Then mPedido.Mesa = mMesa.ID
            Using frm As New Global.ApiFiscalNFeManager.FormIteracaoServico(mPedido, mEmpresa, Sessao.MensagemAjudaHelper(), Guid.NewGuid.ToString(), True)
                If frm.ShowDialog() <> DialogResult.OK Then Return False
            End Using
            Return mPedido.NFCe_cStat = "100" OrElse (mPedido.NFCe_TipoEmissao = 9 AndAlso Not String.IsNullOrEmpty(mPedido.NFCe_Chave))
        End Function

    End Class
End Namespace
