' Tracks how much cash is in the register so the operator can be warned when a cash withdrawal
' (sangria) is due, and adds that warning to a badge count together with push notifications.
' InicializarValorEspecie and InicializarValorCaixa query the database for the open register's
' date and seed the two running totals, mValorVenda from cash sales and mValorCaixa from cash
' ledger entries. AtualizarVenda and AtualizarCaixa then add later amounts and mark the withdrawal
' message unread again. HaAlertaSangria compares the sum of both totals with the configured limit,
' and GetBadgeCount adds the notification count to it. All of this state lives on the one shared
' instance returned by Instance. Under Option Compare Text, every = comparison between strings
' here ignores case.
Option Compare Text

Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Util
Imports Mireria.DataManager.Modelo
Imports Mireria.Configuracao
Imports CalraRio.Mireria.Utils.Inicializar.MemoryCache

Namespace Inicializar.Alerta
Public Class AlertaManager

    Private Enum mTipoFiltroAlerta
        Caixa
        Venda
    End Enum

    ''' <summary>
    ''' Created on the first call to Instance, so every caller reads and updates the same totals.
    ''' </summary>
    Private Shared alerta As AlertaManager
    ''' <summary>
    ''' Stays False until a total is first set. After that, AtualizarVenda adds to the total instead
    ''' of replacing it.
    ''' </summary>
    Private mVendaIniciado As Boolean
    Private mValorVenda As Double
    Private mCaixaIniciado As Boolean
    Private mValorCaixa As Double

    Public Shared Function Instance() As AlertaManager
        If alerta Is Nothing Then alerta = New AlertaManager
        Return alerta
    End Function

    ''' <summary>
    ''' If InicializarValorEspecie never ran (WEB_API server, alert disabled or offline), the first
    ''' call sets the total and later calls add to it: 50 and then 20 give 70. Each change clears
    ''' Outros_MsgLidaSangria, so the withdrawal message counts as unread again.
    ''' </summary>
    Public Sub AtualizarVenda(ByVal valor As Double)
        If Not mVendaIniciado Then
            mValorVenda = valor
            mVendaIniciado = True
        Else
            mValorVenda += valor
        End If
        MireriaConfig.Outros_MsgLidaSangria = False
    End Sub

    ''' <summary>
    ''' Works the same way as AtualizarVenda, but for the register ledger total, and it also resets
    ''' the read flag.
    ''' </summary>
    Public Sub AtualizarCaixa(ByVal valor As Double)
        If Not mCaixaIniciado Then
            mValorCaixa = valor
            mCaixaIniciado = True
        Else
            mValorCaixa += valor
        End If
        MireriaConfig.Outros_MsgLidaSangria = False
    End Sub

    ''' <summary>
    ''' The Id is always 1. The timestamp joins the culture's short date and short time with " às ".
    ''' </summary>
    Friend Function GetSangriaMensagem() As AlertaMensagem
        Return New AlertaMensagem() With {
            .Id = 1,
            .Mensagem = "Olá, você já possui um valor no caixa suficiente para realizar uma sangria!",
            .Prioridade = AlertaMensagem.TiposAlerta.Aviso,
            .NomeIcone = "Aviso",
            .DataHoraDisplay = Now.ToShortDateString & " às " & Now.ToShortTimeString
        }
    End Function

    ''' <summary>
    ''' Any exception while reading the current register falls back to today's date, so the queries
    ''' still run for a date.
    ''' </summary>
    Private Function GetDataCaixaAberto() As Date
        Try
            Return Visao.Impressao.CaixaParcial.GetCaixaAtual.DataAbertura
        Catch ex As Exception
            Return Date.Today
        End Try
    End Function

    ''' <summary>
    ''' Replaces mValorVenda with the sum of cash payments on non-cancelled orders for the open
    ''' register's date and the current series. It returns early for a WEB_API server, a disabled
    ''' alert or offline mode, and then the totals stay as they were.
    ''' </summary>
    Public Sub InicializarValorEspecie()
        If MireriaConfig.ServidorTipo = Enuns.TipoServidor.WEB_API Then Exit Sub
        If Not MireriaConfig.Modulos_AtivarAlertaSangria Then Exit Sub
        If Informacoes.SistemaOFFLINE Then Exit Sub

        Dim hj = GetDataCaixaAberto()
        Dim vFiltro As Object = GetFiltroSerie(mTipoFiltroAlerta.Venda)
        Dim vSql = GetFiltroAlerta(mTipoFiltroAlerta.Venda)
        ' Each database needs its own date literal: MSSQL takes 'dd/MM/yyyy', Access takes
        ' #MM/dd/yyyy# and MySql 'yyyy-MM-dd'.
        Select Case MireriaConfig.ServidorTipo
            Case Enuns.TipoServidor.MSSQL
                vSql = String.Format(vSql, "'" & hj.ToString("dd/MM/yyyy") & "'", vFiltro)
            Case Enuns.TipoServidor.ACCESS
                vSql = String.Format(vSql, "#" & hj.ToString("MM/dd/yyyy") & "#", vFiltro)
            Case Enuns.TipoServidor.MySql
                vSql = String.Format(vSql, "'" & hj.ToString("yyyy-MM-dd") & "'", vFiltro)
        End Select


        ' The cast gives access to BuscarByWhereComDependencias. The loop below reads each order's
        ' Pagamentos.
        Dim vControlePedido = CType(ControleFactory(Of Pedido).GetServer, ControlePedido)
        Dim vLista As List(Of Pedido) = vControlePedido.BuscarByWhereComDependencias(vSql, False)
        Dim vVenda As Double = 0
        For Each vPedido As Pedido In vLista
            For Each pagamento In vPedido.Pagamentos
                ' Each payment's description is matched to a cached payment form and stored in
                ' Tag. A payment counts only when its description is a registered form and also
                ' equals ESPÉCIE, with case ignored.
                pagamento.Tag = GetTagPagamento(pagamento.Descricao)
                If pagamento.Tag Is Nothing Then Continue For
                Dim tagPagamento As FormaPagamento = CType(pagamento.Tag, FormaPagamento)
                If tagPagamento.Descricao = "ESPÉCIE" Then
                    vVenda += CType(pagamento.ValorPago, Double)
                End If
            Next
        Next
        ' The total is overwritten, not added to, so any amounts passed to AtualizarVenda before
        ' this call are discarded.
        mValorVenda = vVenda
        mVendaIniciado = True
    End Sub

    ''' <summary>
    ''' In the templates, {0} is the date literal built by the caller and {1} is the series, quoted
    ''' as text. The Venda filter excludes cancelled sales, and the Caixa filter keeps only ESPÉCIE
    ''' ledger entries.
    ''' </summary>
    Private Function GetFiltroAlerta(ByVal tipoFiltro As mTipoFiltroAlerta) As String
        Dim vSql As String = Nothing
        Select Case tipoFiltro
            Case mTipoFiltroAlerta.Venda
                vSql = "DataVenda={0} AND NFCe_Serie='{1}' AND  Cancelado=0"
            Case mTipoFiltroAlerta.Caixa
                vSql = "Data={0} AND SerieECF='{1}' AND Tipo='ESPÉCIE'"
        End Select
        Return vSql
    End Function

    ''' <summary>
    ''' For Caixa this returns the ECF manufacturing number. For Venda it starts from NFCe_Serie,
    ''' which the SAT cash number replaces when SAT or MFE is on, and MEI's sequential number
    ''' replaces last. For example, series 1 with SAT_NumeroCaixa "3" and MEI off gives 3.
    ''' </summary>
    Private Function GetFiltroSerie(ByVal tipoFiltro As mTipoFiltroAlerta) As Object
        If tipoFiltro = mTipoFiltroAlerta.Caixa Then
            Return MireriaConfig.PAF_ECF_NumeroFabricacao
        End If
        Dim serie As Integer = MireriaConfig.NFCe_Serie
        Select Case tipoFiltro
            Case mTipoFiltroAlerta.Venda
                If MireriaConfig.SAT_Ativado Or MireriaConfig.SAT_MFE Then
                    serie = CInt(MireriaConfig.SAT_NumeroCaixa)
                End If
                If MireriaConfig.MEI_Ativado Then
                    serie = MireriaConfig.PAF_ECF_NumeroSequencial
                End If
        End Select
        Return serie
    End Function

    ''' <summary>
    ''' Marks the notifications and the withdrawal message as read. The next AtualizarVenda or
    ''' AtualizarCaixa call clears this flag again.
    ''' </summary>
    Friend Sub SetMensagensLidas()
        OneSignalController.Instance.SetMsgRead()
        MireriaConfig.Outros_MsgLidaSangria = True
    End Sub

    ''' <summary>
    ''' Sets mValorCaixa to the net of the day's cash entries, entrada minus saida. Entries of 100/0
    ''' and 0/30 give 70. An empty result sums to 0. The sum is a Decimal and is stored as a Double.
    ''' </summary>
    Public Sub InicializarValorCaixa()
        If MireriaConfig.ServidorTipo = Enuns.TipoServidor.WEB_API Then Exit Sub
        If Not MireriaConfig.Modulos_AtivarAlertaSangria Then Exit Sub
        If Informacoes.SistemaOFFLINE Then Exit Sub

        Dim hj = GetDataCaixaAberto()
        Dim vFiltro As Object = GetFiltroSerie(mTipoFiltroAlerta.Caixa)
        Dim vSql = GetFiltroAlerta(mTipoFiltroAlerta.Caixa)
        Select Case MireriaConfig.ServidorTipo
            Case Enuns.TipoServidor.MSSQL
                vSql = String.Format(vSql, "'" & hj.ToString("dd/MM/yyyy") & "'", vFiltro)
            Case Enuns.TipoServidor.ACCESS
                vSql = String.Format(vSql, "#" & hj.ToString("MM/dd/yyyy") & "#", vFiltro)
            Case Enuns.TipoServidor.MySql
                vSql = String.Format(vSql, "'" & hj.ToString("yyyy-MM-dd") & "'", vFiltro)
        End Select
        Dim vLista As List(Of CaixaLancamento) = ControleFactory(Of CaixaLancamento).GetServer.BuscarByWhere(vSql)
        Dim vCaixa As Decimal = vLista.Sum(Function(c) c.ValorEntrada - c.ValorSaida)
        mValorCaixa = vCaixa
        mCaixaIniciado = True
    End Sub

    ''' <summary>
    ''' Returns the first cached payment form whose description matches, with case ignored, or
    ''' Nothing when none matches.
    ''' </summary>
    Private Function GetTagPagamento(ByVal filtro As String) As FormaPagamento
        Dim vLista As List(Of FormaPagamento) = MemoryCacheManager(Of FormaPagamento).GetItem
        Dim filtrados = From f In vLista
                        Where f.Descricao = filtro
                        Select f
        If filtrados.Count = 0 Then Return Nothing
        Return filtrados(0)
    End Function

    ''' <summary>
    ''' A limit of 0 or a disabled module means no alert. Otherwise, sales 300 plus register 250
    ''' against a limit of 500 gives 550 &gt;= 500, so True. A total equal to the limit also alerts.
    ''' </summary>
    Public Function HaAlertaSangria() As Boolean
        Dim valorLimite As Double = MireriaConfig.Modulos_ValorAlertaSangria
        If valorLimite = 0 Then Return False
        If Not MireriaConfig.Modulos_AtivarAlertaSangria Then Return False
        Dim vValorEmCaixa = mValorVenda + mValorCaixa
        Console.WriteLine($"Valor em caixa {vValorEmCaixa:C}")
        Console.WriteLine($"Valor limite {valorLimite:C}")
        If vValorEmCaixa >= valorLimite Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Adds one for an active withdrawal alert, then the number of notifications. The segment
    ''' filter is set before CheckIfHasNew is called.
    ''' </summary>
    Public Function GetBadgeCount() As Integer
        Dim vResultado As Integer = 0

        '---- MIRERIA ----'
        If HaAlertaSangria() Then vResultado += 1

        '---- BRIVEVO ----'
        OneSignalController.Instance.SetSegmentFilter(BuildSegments)
        OneSignalController.Instance.CheckIfHasNew()
        vResultado += OneSignalController.Instance.Notifications.Count

        Return vResultado
    End Function

    ''' <summary>
    ''' NFCE and NFCE CE are mutually exclusive and depend on NFCe_MFE_CE_Ativada. ECF is added only
    ''' when MEI, NFCe, SAT and MFE are all off. The logged company's UF and city are always
    ''' appended last, so NFCe alone yields NFCE, then "UF …" and "CDD …".
    ''' </summary>
    Private Function BuildSegments() As List(Of String)
        Dim vLista As List(Of String) = New List(Of String)
        If MireriaConfig.MEI_Ativado Then
            vLista.Add("MEI")
        End If

        If MireriaConfig.NFCe_Ativado And Not MireriaConfig.NFCe_MFE_CE_Ativada Then
            vLista.Add("NFCE")
        End If

        If MireriaConfig.NFCe_Ativado And MireriaConfig.NFCe_MFE_CE_Ativada Then
            vLista.Add("NFCE CE")
        End If

        If MireriaConfig.SAT_Ativado Or MireriaConfig.SAT_MFE Then
            vLista.Add("SAT/MFE")
        End If

        If Not MireriaConfig.MEI_Ativado And Not MireriaConfig.NFCe_Ativado And Not MireriaConfig.SAT_Ativado And Not MireriaConfig.SAT_MFE Then
            vLista.Add("ECF")
        End If

        If MireriaConfig.IFOOD_Ativado Then vLista.Add("IFOOD")
        If MireriaConfig.ServidorTipo = Enuns.TipoServidor.WEB_API Then vLista.Add("BRIVEVO")
        If MireriaConfig.TEF_Interativo_Ativado Then vLista.Add("SITEF")

        vLista.Add($"UF {Mireria.Util.Sessao.EmpresaLogada.UF}")
        vLista.Add($"CDD {Mireria.Util.Sessao.EmpresaLogada.Cidade}")


        Return vLista
    End Function
End Class

''' <summary>
''' Holds one alert's data. Id is a String property, so the 1 assigned in GetSangriaMensagem is
''' stored as "1".
''' </summary>
Public Class AlertaMensagem

    Public Enum TiposAlerta
        Aviso = 5
        Erro = 10
        Novidade = 20
    End Enum

    Public Property Id As String
    Public Mensagem, Titulo, MensagemCurta, NomeIcone As String
    ''' <summary>
    ''' Holds a TiposAlerta value (5, 10 or 20) as a number.
    ''' </summary>
    Public Prioridade As Int16
    Public DataHoraDisplay As String

End Class


End Namespace
