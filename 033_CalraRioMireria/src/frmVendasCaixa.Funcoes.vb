' Code for the sale screen's secondary actions, split out of the form class. The lookup dialogs
' (quick search, price search, fuel pumps) write a code and sometimes a quantity into txtCodigo
' and txtQuantidade and set mCodigoPesquisado. AtualizarCadastros checks the connection and any
' refresh already running before it starts AdicionarNovosCadastros on a thread kept on
' frmPrincipal. The item discount dialog rewrites one line of Mercadorias. SuspenderVenda turns
' the uncancelled lines into a pre-sale order, saves it, prints it, and then closes or resets the
' form. The key and focus handlers keep input on the code box and decide between closing the sale,
' opening a search or looking up an item.
Option Compare Text

Imports System.Runtime.InteropServices
Imports AlrarelQueroBonus.Api.Request.Modelos
Imports CalraRio.Mireria.FechamentoVenda
Imports CalraRio.Mireria.DB.Util
Imports System.Linq.Expressions
Imports CalraRio.Mireria.Utilidades
Imports CalraRio.Mireria.UI.Box
Imports CalraRio.Mireria.Interfaces
Imports CalraRio.Mireria.Gerenciais.State
Imports Newtonsoft.Json
Imports CalraRio.Mireria.Controles
Imports AlrarelMobile.Lib.AlrarelMobile.Mobile.Modelo
Imports CalraRio.Mireria.BriveVo.Requests
Imports CalraRio.Mireria.Servicos
Imports CalraRio.Mireria.Utils.Promocao
Imports RestSharp
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices.ComTypes
Imports CalraRio.Mireria.Dashboard.Request.Modelos
Imports Mireria.Configuracao
Imports Mireria.DataManager

Partial Public Class frmVendasCaixa
    Inherits System.Windows.Forms.Form

#Region "Calculo da Venda"

    ''' <summary>
    ''' Opens the quick search. On OK it copies the chosen quantity and then the merchandise code
    ''' into the form, and flags both fields as filled by the user. The dialog is closed and
    ''' disposed on both branches.
    ''' </summary>
    Private Sub ConsultarPrecoRapido()
        ' The form is disposed at the end of every call, so it is rebuilt here with the current
        ' perfilPreco on the next call.
        If frmPesqRapida.IsDisposed Then
            frmPesqRapida = New frmPesquisaRapida(perfilPreco)
        End If
        frmPesqRapida.Reset(Nothing)
        If frmPesqRapida.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            mCodigoPesquisado = True
            _usuarioAlterouQuantidade = True
            txtQuantidade.Text = frmPesqRapida.QuantidadeMercadoria
            txtCodigo.Text = frmPesqRapida.IDMercadoria
            txtCodigo.Focus()
            frmPesqRapida.Close()
            frmPesqRapida.Dispose()
        Else
            frmPesqRapida.Close()
            frmPesqRapida.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Opens the shared price search so the chosen item is launched in the sale. On OK only the
    ''' code is written back. The quantity box is left as it was.
    ''' </summary>
    Private Sub AbrirPesquisaPreco()
        ' If the configured search type matches none of the three cases below, tipoPesquisa keeps
        ' its enum's default value.
        Dim tipoPesquisa As frmPesquisa.TipoPesquisa
        frmPesq.LancarItemNaVenda = True

        Dim valor As String = txtCodigo.Text

        Select Case MireriaConfig.Vendas_TipoPesquisa
            Case Global.Mireria.Configuracao.Modelos.Tipos.TipoPesquisa.CODIGO
                tipoPesquisa = frmPesquisa.TipoPesquisa.CODIGO
            Case Global.Mireria.Configuracao.Modelos.Tipos.TipoPesquisa.CodigoBarras
                tipoPesquisa = frmPesquisa.TipoPesquisa.CODIGO_BARRAS
            Case Global.Mireria.Configuracao.Modelos.Tipos.TipoPesquisa.REFERENCIA
                tipoPesquisa = frmPesquisa.TipoPesquisa.REFERENCIA
        End Select

        ' The typed text is passed as the initial search only when initial focus is Referencia or
        ' Descricao. Other focus settings open the dialog empty.
        Select Case MireriaConfig.Vendas_FocoInicialPesquisa
            Case Global.Mireria.Configuracao.Modelos.Tipos.FocoInicial.Referencia,
                 Global.Mireria.Configuracao.Modelos.Tipos.FocoInicial.Descricao
                frmPesq.SetPesquisaInicial(New frmPesquisa.PesquisaInicial With {.Tipo = tipoPesquisa, .ValorPesquisado = valor})
        End Select

        If frmPesq.ShowDialog() = Windows.Forms.DialogResult.OK Then
            mCodigoPesquisado = True
            txtCodigo.Text = frmPesq.Codigo
            txtCodigo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns at once unless the fuel-station module is on. On OK the current fueling supplies the
    ''' code and the volume as quantity, and it is kept in mAbast.
    ''' </summary>
    Private Sub IniciarModoPosto()
        If Not MireriaConfig.Modulos_AtivarModoPosto Then Return

        Dim frmBicosPosto As New frmBicos()
        If (frmBicosPosto.ShowDialog(Me) = DialogResult.OK) Then
            mCodigoPesquisado = True
            txtCodigo.Text = frmBicosPosto.AbastecimentoAtual.CodigoMercadoria
            txtQuantidade.Text = frmBicosPosto.AbastecimentoAtual.Volume
            txtCodigo.Focus()
            mAbast = frmBicosPosto.AbastecimentoAtual
            ' A synthetic Enter goes through txtCodigo_KeyUp. With a non-empty code the close-sale
            ' branch there is skipped and PesquisarItem launches the item, so the operator does
            ' not have to press Enter.
            txtCodigo_KeyUp(Me, New KeyEventArgs(Keys.Enter))
        End If
    End Sub

    ''' <summary>
    ''' Runs on the thread that AtualizarCadastros starts. After refreshing every cache, it re-reads
    ''' each sale line's merchandise by ID and copies NCM and Comb_cProdANP onto the line. Lines
    ''' already entered then carry the refreshed fiscal fields. Any exception in the refresh or the
    ''' lookups shows one warning. Both paths end by calling Abort on
    ''' frmPrincipal.atualizarCadastrosThread, the thread started for this method.
    ''' </summary>
    Private Sub AdicionarNovosCadastros()
        Try
            CacheUtil.AtualizarTodos(False)
            For Each pedidoItem In mMercadorias
                Dim mercadoria As Modelo.Mercadoria = ControleMercadoria.BuscarById(pedidoItem.MercadoriaID)
                pedidoItem.Mercadoria.NCM = mercadoria.NCM
                pedidoItem.Mercadoria.Comb_cProdANP = mercadoria.Comb_cProdANP
            Next

            ' Set only after a successful refresh. While it is True, txtCodigo_KeyUp does not
            ' close the sale when Enter is pressed on an empty code box.
            SupressEnter = True
            MessageBox.Show("Atualização dos Cadastros Concluída.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Catch ex As Exception
            MessageBox.Show("Não foi possivel atualizar os cadastros.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
        frmPrincipal.atualizarCadastrosThread.Abort()
    End Sub

    ''' <summary>
    ''' For the BriveVo server type this asks the singleton connectivity worker. Every other type
    ''' builds a driver on the default remote connection string and tests it. AtualizarCadastros
    ''' uses the result to decide whether to start a refresh.
    ''' </summary>
    Private Function TestarConexaoBanco() As Boolean
        If MireriaConfig.ServidorTipo = Enuns.TipoServidor.BriveVo Then
            Dim WorkerMonitor As CalraRio.Mireria.Inicializar.BriveVo.VerificarConectividadeBriveVoWorker
            WorkerMonitor = CalraRio.Mireria.Inicializar.BriveVo.VerificarConectividadeBriveVoWorker.GetInstancia
            Return WorkerMonitor.BriveVoOnLine()
        Else
            Dim driverRemoto As Global.Mireria.DataManager.Driver.Driver(Of Object) = New Global.Mireria.DataManager.Driver.Driver(Of Object)(Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto())
            Return driverRemoto.TestarServidorOnline()
        End If
    End Function

    ''' <summary>
    ''' The steps run in order: test the connection, refuse while an earlier refresh thread IsAlive,
    ''' ask for confirmation, and only then start a new thread. The thread reference is kept on
    ''' frmPrincipal rather than on this form.
    ''' </summary>
    Private Sub AtualizarCadastros()
        Dim tentar As Boolean = TestarConexaoBanco()
        If (Not tentar) Then
            MessageBox.Show("Não foi possível conectar ao banco de dados, favor verificar a conexão com o servidor!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If


        If Not IsNothing(frmPrincipal.atualizarCadastrosThread) Then
            If (frmPrincipal.atualizarCadastrosThread.IsAlive) Then
                MessageBox.Show("Existe uma atualização de cadastro sendo realizada no momento, aguarde até que a mesma seja finalizada.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If
        End If

        ' Button2 is the default, so pressing Enter answers No and no refresh starts.
        If (MessageBox.Show("Atualizar cadastros?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) Then
            atualizadoCadastros = True
            frmPrincipal.atualizarCadastrosThread = New Threading.Thread(AddressOf AdicionarNovosCadastros)
            frmPrincipal.atualizarCadastrosThread.Start()
        End If


    End Sub
    ''' <summary>
    ''' When a supervisor password is required, the dialog must return OK. The supervisor's login
    ''' name then replaces the logged seller's name in the audit text, while the audit entry's user
    ''' argument stays the logged seller. The discount dialog opens only for the listed ECF models
    ''' or when NFCe, SAT or MEI is on, and never with an empty item list.
    ''' </summary>
    Private Sub AbrirDescontoItem()
        Dim nomeUsuario As String = Util.Sessao.VendedorLogado.Nome
        If MireriaConfig.Vendas_SolicitarSenhaDesconto Then
            Dim frmSenha As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES)
            If frmSenha.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return
            nomeUsuario = frmSenha.cbLogin.Text

        End If


        If MireriaConfig.TEF_ModeloImpressora = Global.Mireria.Configuracao.Fiscal.Modelos.Modelo.MODELO_ECF_PATY _
                Or MireriaConfig.TEF_ModeloImpressora = Global.Mireria.Configuracao.Fiscal.Modelos.Modelo.MODELO_ECF_BEMATECH _
                Or MireriaConfig.NFCe_Ativado _
                Or MireriaConfig.SAT_Ativado _
                Or MireriaConfig.MEI_Ativado Then

            Dim frmDescontoItem As frmDescontoAcrescimoItem
            Dim pedidoItem As Modelo.PedidoItem

            If Mercadorias.Count = 0 Then
                Exit Sub
            End If

            frmDescontoItem = New frmDescontoAcrescimoItem(Mercadorias)

            ' On OK, the query below must find exactly one uncancelled line with the dialog's
            ' Indice. Otherwise Single throws, and nothing in this method catches it.
            If frmDescontoItem.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The dialog answers the line number; cancelled lines are never chosen.
                pedidoItem = (From item As Modelo.PedidoItem In Mercadorias Where item.Indice = frmDescontoItem.Indice And Not item.Cancelado).Single

                Dim DescontoItemTotal As Decimal = 0

                ' Desconto is a discount on the whole line, spread per unit. With PrecoBruto 10,
                ' Quantidade 4 and Desconto 6, Preco becomes 10 - 1.5 = 8.5. A Quantidade of zero
                ' makes this Decimal division throw.
                pedidoItem.Preco = pedidoItem.PrecoBruto - (frmDescontoItem.Desconto / pedidoItem.Quantidade)
                AtualizarTotalItem(pedidoItem)


                ' A negative Desconto is a surcharge. With Desconto -4 on 4 units of 10, Preco
                ' becomes 11.
                If (frmDescontoItem.Desconto < 0) Then

                    ' Continuing the example: AcrescimoPercentual = 4 / (10 * 4) * 100 = 10.
                    pedidoItem.AcrescimoPercentual = (-frmDescontoItem.Desconto / (pedidoItem.PrecoBruto * pedidoItem.Quantidade)) * 100
                End If

                ' The amount logged is per unit. It is 1.5 in the example above, not the line's 6.
                DescontoItemTotal += frmDescontoItem.Desconto / pedidoItem.Quantidade

                ' IndexOf finds the same edited object, so the write-back keeps that list slot on
                ' it.
                Dim index = Mercadorias.IndexOf(pedidoItem)
                If pedidoItem IsNot Nothing Then
                    Mercadorias(index) = pedidoItem
                    Util.Auditoria.Lancar(String.Format("Um desconto no valor de R${0} foi concedido no item {1} pelo usuário {2} na nf {3}", DescontoItemTotal, pedidoItem.DescricaoItem, nomeUsuario, mECF.NumeroCupom), Util.Sessao.VendedorLogado.Nome)

                End If

                ' Both run after the line is written back, so the listing and the sale total use
                ' the new price.
                ListarItensDescontarItens()
                CalcularVenda()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the title-bar text with shortcut hints. The ALT + M hint names Comanda or Mesa by
    ''' configuration. The search label is renamed only in REFERENCIA mode and otherwise keeps its
    ''' designer text.
    ''' </summary>
    Private Sub DefinirLegendaFormulario()
        Dim texto = "Mireria - Vendas | F6 - Atualizar Cadastros | F7 - Detalhar Descontos | F9 - Suspender Venda"
        If MireriaConfig.Modulos_HabilitarBar Then
            texto &= String.Format(" | ALT + M - Carregar {0}", IIf(MireriaConfig.Vendas_PesquisarPorComanda, "Comanda", "Mesa"))
        End If
        barraTitulo.Titulo = texto
        If MireriaConfig.Vendas_TipoPesquisa = Global.Mireria.Configuracao.Modelos.Tipos.TipoPesquisa.REFERENCIA Then
            lbCodigoPesquisa.Text = "Referencia"
        End If
    End Sub

    ''' <summary>
    ''' The form is shifted 3 pixels up and left and grown by 3, which pushes its left and top
    ''' borders off the screen. A 1920x1040 working area at 0,0 gives Left -3, Top -3, Width 1923
    ''' and Height 1043. Maximize is hidden because the form already fills the area.
    ''' </summary>
    Private Sub SetDimenssoesForm()
        Me.Left = Screen.PrimaryScreen.WorkingArea.Left - 3
        Me.Top = Screen.PrimaryScreen.WorkingArea.Top - 3
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width + 3
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height + 3
        barraTitulo.VisibleMaximizar = False
    End Sub

    ''' <summary>
    ''' Created on first use with the local connection string for the configured server type, then
    ''' reused on later calls.
    ''' </summary>
    Private Function GetControlePostoBico() As Global.Mireria.DataManager.Controle.ControlePostoBico
        If IsNothing(mControlePostoBico) Then
            Dim strConn = Global.Mireria.DataManager.Util.StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Global.Mireria.Configuracao.Enuns.TipoLocal.Local)
            mControlePostoBico = New Global.Mireria.DataManager.Controle.ControlePostoBico(strConn)
        End If
        Return mControlePostoBico
    End Function

    ''' <summary>
    ''' Stores the current sale as a suspended pre-sale. The order is marked cancelled and sealed
    ''' and gets a new pre-sale number. It is sent through the API for the BriveVo server or
    ''' inserted locally, then handed to SalvarVendaTask for the remote store. After that, the
    ''' pre-sale it came from is cancelled, a receipt is printed, and the form closes or resets.
    ''' </summary>
    Private Sub SuspenderVenda()

        ' Suspension is refused while the closing form is open, so a sale in payment cannot be
        ' suspended.
        If Application.OpenForms("frmVendasCaixaFechamento") IsNot Nothing Then
            Exit Sub
        End If

        If IsNothing(mMercadorias) Then
            MessageBox.Show("Ops, nenhuma venda foi iniciada para suspender!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            If mMercadorias.Any = False Then
                MessageBox.Show("Ops, nenhuma venda foi iniciada para suspender!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                If MessageBox.Show("Deseja suspender a venda?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
                Dim controlPedido As New Global.Mireria.DataManager.Controle.ControlePedido(Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto)
                Dim controlePedidoItem As New Global.Mireria.DataManager.Controle.ControlePedidoItem(Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto)
                Dim pedidoAImprimir = New Modelo.Pedido

                ' Client ID 1 is used when no client is chosen or the chosen one has an ID of 0 or
                ' less.
                If mCliente IsNot Nothing AndAlso mCliente.ID > 0 Then
                    pedidoAImprimir.Cliente = mCliente
                Else
                    pedidoAImprimir.Cliente = GetControleCliente.BuscarById(1)
                End If

                ' Cancelled lines are left out. The totals and percentages below use only these
                ' lines.
                Dim itensPedido As List(Of Modelo.PedidoItem) = mMercadorias.Where(Function(i) i.Cancelado = False).ToList

                ' The seller is looked up locally by codigoVendedor. If none is found, the
                ' session's seller is used.
                Dim vendedor As Modelo.Vendedor = Global.Mireria.DataManager.Util.ControleFactory(Of Modelo.Vendedor).GetLocal.BuscarById(Me.codigoVendedor)
                If IsNothing(vendedor) Then
                    vendedor = Util.Sessao.VendedorLogado
                End If

                ' The text is appended to msgCupomFiscal, not replaced. IDs "3" and "7" add "
                ' Venda ref. as Mesas:3, 7." and a service fee above zero is appended after that.
                If Not IsNothing(mListaIDsMesasLancadas) AndAlso mListaIDsMesasLancadas.Count > 0 Then
                    msgCupomFiscal &= String.Format(vbNewLine & " Venda ref. as {0}:", IIf(MireriaConfig.Vendas_PesquisarPorComanda, "Comandas", "Mesas"))

                    For Each IdMesa As String In mListaIDsMesasLancadas
                        If IdMesa Is mListaIDsMesasLancadas.Last Then
                            msgCupomFiscal &= IdMesa & "."
                        Else
                            msgCupomFiscal &= IdMesa & ", "
                        End If
                    Next

                    If mTotalTaxaServicoMesasLancadas > 0 Then
                        msgCupomFiscal &= String.Format("Taxa de Serviço: R$ {0}", mTotalTaxaServicoMesasLancadas.ToString("0.00"))
                    End If
                End If

                ' The order discount is the quantity promotion plus the tables' discount, plus a
                ' combo discount on non-bar lines when GetAplicarDescontoCompo allows it.
                ' PossuiPromocao is set only when the sum is above zero.
                Dim desconto As Decimal = PromocaoUtils.PromocaoQuantidade(Mercadorias) + mDescontoMesasLancadas
                Dim descontoCombo As Decimal = 0

                If GetAplicarDescontoCompo(pedidoAImprimir) Then
                    descontoCombo = PromocaoUtils.AplicarPromocaoCombo(Mercadorias.Where(Function(d) d.Bar = False).ToList)
                End If

                desconto = desconto + descontoCombo
                pedidoAImprimir.BloquearDecontoPedido = GetBloquearDescontoPedido(Mercadorias)
                pedidoAImprimir.EntregadorCodigo = mEntregadorCodigo
                pedidoAImprimir.Mensagem = msgCupomFiscal
                pedidoAImprimir.DescontoValor = desconto
                If desconto > 0 Then
                    pedidoAImprimir.PossuiPromocao = True
                End If

                pedidoAImprimir.CodigoIndicador = mIndicador
                pedidoAImprimir.ComissaoIndicador = mComissaoIndicador
                Global.Mireria.Configuracao.Modelos.Tipos.TabelaPrecoConversor.TryParse(Me.perfilPreco, pedidoAImprimir.TipoPrecoVenda)

                ' Mesa and NumeroComanda both take the first launched ID, which is Nothing when
                ' the list is empty.
                If mListaIDsMesasLancadas IsNot Nothing Then
                    pedidoAImprimir.Mesa = mListaIDsMesasLancadas.FirstOrDefault
                    pedidoAImprimir.NumeroComanda = mListaIDsMesasLancadas.FirstOrDefault
                End If

                pedidoAImprimir.ClienteID = pedidoAImprimir.Cliente.ID
                pedidoAImprimir.Vendedor = vendedor
                pedidoAImprimir.VendedorID = vendedor.ID
                ' The suspended copy is saved already cancelled, with a cancellation stamp, and
                ' sealed. It gets a fresh Chave GUID, and all user fields come from the session.
                pedidoAImprimir.cancelado = True
                pedidoAImprimir.CancelamentoDataHora = Now
                pedidoAImprimir.CancelamentoUsuario = Util.Sessao.VendedorLogado.Nome
                pedidoAImprimir.LojaOrigem = Util.Sessao.EmpresaLogada.Nome
                pedidoAImprimir.HoraVenda = Now
                pedidoAImprimir.Lacrar = True
                pedidoAImprimir.LancamentoUsuario = Util.Sessao.VendedorLogado.Nome
                pedidoAImprimir.LancamentoDataHora = Now
                pedidoAImprimir.UsuarioCaixa = Util.Sessao.VendedorLogado.Nome
                pedidoAImprimir.UsuarioCaixaCod = Util.Sessao.VendedorLogado.ID
                pedidoAImprimir.Turno = (Util.Sessao.VendedorLogado.Turno)
                pedidoAImprimir.IntegracaoCaixaId = Util.Sessao.VendedorLogado.IntegracaoCaixaId
                pedidoAImprimir.Chave = Guid.NewGuid.ToString
                pedidoAImprimir.BriveVoLancamentoUsuarioID = vendedor.BriveVoUsuarioID

                ' The pre-sale number is taken before saving and is copied onto pedidoModel later,
                ' so whichever object is saved and printed carries it.
                pedidoAImprimir.PreVendaNumero = VendaRecuperarService.GetProximoNumeroPreVenda()

                ' Later checks win. SAT beats MEI, MEI beats NFCe, and NFCe beats the PAF ECF
                ' serial. With NFCe and MEI on, the value is PAF_ECF_NumeroSequencial. Turning SAT
                ' on as well gives NFCe_Serie.
                Dim serieEquipamento As String = MireriaConfig.PAF_ECF_NumeroSerie
                If MireriaConfig.NFCe_Ativado Then serieEquipamento = MireriaConfig.NFCe_Serie
                If MireriaConfig.MEI_Ativado Then serieEquipamento = MireriaConfig.PAF_ECF_NumeroSequencial
                If MireriaConfig.SAT_Ativado Then serieEquipamento = MireriaConfig.NFCe_Serie

                ' Only the BriveVo server keeps the full timestamp and the NFCe series.
                ' Otherwise the sale date is truncated to the day and the ECF manufacturing serial
                ' is used.
                If MireriaConfig.ServidorTipo = Enuns.TipoServidor.BriveVo Then
                    pedidoAImprimir.DataVenda = Now
                    pedidoAImprimir.NFCe_Serie = serieEquipamento
                Else
                    pedidoAImprimir.DataVenda = Now.Date
                    pedidoAImprimir.SerieECF = MireriaConfig.PAF_ECF_NumeroFabricacao
                End If

                ' This is set whatever the server type, unlike the two series fields above.
                pedidoAImprimir.SAT_EquipamentoSerie = serieEquipamento


                ' Lines without a price table inherit the order's. TemPromocao is only ever set to
                ' True here, never reset to False.
                For Each pedidoitem In itensPedido

                    If IsNothing(pedidoitem.TipoPrecoItem) Or String.IsNullOrEmpty(pedidoitem.TipoPrecoItem) Then
                        pedidoitem.TipoPrecoItem = pedidoAImprimir.TipoPrecoVenda
                    End If

                    If pedidoitem.Mercadoria.PromocaoPreco > 0 Then
                        pedidoitem.TemPromocao = True
                    End If

                Next

                pedidoAImprimir.Itens = itensPedido
                pedidoAImprimir.Pagamentos = New List(Of Modelo.Pagamento)
                ' The order's totals are stored values: the lines' sum before the order discount.
                pedidoAImprimir.ValorSubTotal = itensPedido.Sum(Function(i) i.Total)
                pedidoAImprimir.ValorTotal = pedidoAImprimir.ValorSubTotal

                ' With a subtotal of 200 and a discount of 10, the order gets 5 and each line gets
                ' 0.05, a fraction rather than a percentage. A zero subtotal makes the division
                ' throw, before the Try below.
                pedidoAImprimir.DescontoPercentual = (desconto / pedidoAImprimir.ValorTotal) * 100

                For Each pedidoitem In pedidoAImprimir.Itens
                    pedidoitem.DescontoPercentual = pedidoAImprimir.DescontoPercentual / 100
                Next

                Try
                    ' The name "sat" is true for the BriveVo server type. It is not tied to
                    ' SAT_Ativado. It picks remote API submission over the local insert below.
                    Dim sat As Boolean = MireriaConfig.ServidorTipo = Enuns.TipoServidor.BriveVo
                    Dim id As Integer = 0
                    Dim pedidoModel As New Modelo.Pedido

                    ' On API success pedidoModel is the same object as pedidoAImprimir. On failure
                    ' it stays the empty new Pedido with ID 0.
                    If sat Then
                        Dim sucesso As Boolean = ApiPedidos.EnviarPedido(pedidoAImprimir, Nothing, Nothing, Util.Sessao.EmpresaLogada, Nothing, Nothing, Nothing)
                        If sucesso Then
                            pedidoModel = pedidoAImprimir
                        End If
                    End If

                    '' Salvar pre venda no Banco Local

                    If Not sat Then

                        ' The local path gives the order a new ChaveSMobile GUID. Only an ID above
                        ' 0 from Inserir counts as success.
                        pedidoAImprimir.ChaveSMobile = Guid.NewGuid.ToString
                        id = controlPedido.Inserir(pedidoAImprimir, False)
                        If id > 0 Then
                            pedidoAImprimir.ID = id
                            pedidoModel = pedidoAImprimir
                        End If
                    End If

                    ' On the failure paths pedidoModel is the empty Pedido. Its client is then
                    ' fetched from the server by its own ClienteID.
                    If IsNothing(pedidoModel.Cliente) Then
                        pedidoModel.Cliente = Global.Mireria.DataManager.Util.ControleFactory(Of Modelo.Cliente).GetServer.BuscarById(pedidoModel.ClienteID)

                    End If

                    ' When pedidoModel is pedidoAImprimir, these assignments change that same
                    ' object.
                    pedidoModel.PreVendaNumero = pedidoAImprimir.PreVendaNumero
                    pedidoModel.Itens = itensPedido
                    pedidoModel.Pagamentos = New List(Of Modelo.Pagamento)

                    Dim modelFiscal = pedidoModel
                    ' ID stays 0 on the BriveVo path and when the local insert returns no ID.
                    ' In both cases the filled pedidoAImprimir is what gets saved remotely and
                    ' printed.
                    If pedidoModel.ID = 0 Then
                        ' empurar o pedido aimprimir, preVendaNumero
                        modelFiscal = pedidoAImprimir
                    End If

                    ' Runs after the API send or local insert, with the remote location and the
                    ' sat flag. It gets the populated order even when that step failed.
                    SalvarVendaTask.GetInstance().SalvarVendaBancoDados(modelFiscal, Global.Mireria.Configuracao.Enuns.TipoLocal.Remoto, sat)

                    ' The pre-sale this sale came from, PreVendaOrigemID, is cancelled only after
                    ' the new suspended copy has been handed off for saving.
                    VendaRecuperarService.CancelarPreVendaSuspensaAsync(PreVendaOrigemID)

                    ' A printing failure is reported on its own. It does not undo the suspension
                    ' or stop the form from closing or resetting.
                    Try

                        VendaRecuperarService.ImprimirComprovantePreVenda(modelFiscal)
                    Catch ex As Exception
                        MessageBox.Show("A venda foi suspensa, mas não foi possível imprimir o comprovante.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try


                    ' Because of Option Compare Text, this string test ignores case. Any value
                    ' other than "VENDA DIRETA" closes the form. That value clears the sale and
                    ' starts over with an empty client.
                    If (MireriaConfig.Vendas_AbrirAposFinalizar <> "VENDA DIRETA") Then
                        Me.Close()
                    Else
                        Clean()
                        mCliente = New Modelo.Cliente
                        Me.AtualizarCliente()
                    End If

                Catch ex As Exception
                    ' Covers failures in the send, insert, save and pre-sale cancellation. The
                    ' exception is logged after the message.
                    MessageBox.Show("Ops, não conseguimos suspender esta venda!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    LogException.Main(ex, "", True)
                End Try

            End If
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Both promotion buttons share one routine. True adds quantity to the item and False removes
    ''' it.
    ''' </summary>
    Private Sub btnPromocaoAdicionar_Click(sender As Object, e As EventArgs) Handles btnPromocaoAdicionar.Click
        AdicionarOuNaoQuantidadeNoItem(True)
    End Sub

    Private Sub btnPromocaoRemover_Click(sender As Object, e As EventArgs) Handles btnPromocaoRemover.Click
        AdicionarOuNaoQuantidadeNoItem(False)
    End Sub

    ''' <summary>
    ''' Enter on an empty code box closes the sale when the total is above zero and SupressEnter is
    ''' False. With quick search on, grid search off, and a type other than REFERENCIA, a code
    ''' starting with a letter opens the merchandise search. Everything else goes to PesquisarItem,
    ''' and any error is shown in a message box.
    ''' </summary>
    Private Sub txtCodigo_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCodigo.KeyUp
        Try
            If e.KeyCode = Keys.Enter AndAlso Not SupressEnter AndAlso String.IsNullOrEmpty(txtCodigo.Text) AndAlso ValorVenda > 0 Then
                FecharVenda(Nothing, 0)
                Return
            End If

            If MireriaConfig.Vendas_PesquisaRapida Then
                If Not MireriaConfig.Modulos_PesquisaNaGrade AndAlso MireriaConfig.Vendas_TipoPesquisa <> Global.Mireria.Configuracao.Modelos.Tipos.TipoPesquisa.REFERENCIA Then
                    ' CChar takes the first character, so "A123" opens the search while "123"
                    ' falls through to PesquisarItem.
                    If Char.IsLetter(CChar(txtCodigo.Text)) Then
                        e.Handled = True
                        AbrirTelaPesquisaMercadoria(txtCodigo.Text, True)
                        Return
                    End If
                End If
            End If

            PesquisarItem(sender, e)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Typing is filtered only when grid search and quick search are both off. Even then only
    ''' CODIGO mode restricts keys, and barcode and reference modes accept any key.
    ''' </summary>
    Private Sub txtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigo.KeyPress
        If MireriaConfig.Modulos_PesquisaNaGrade Then Return
        If MireriaConfig.Vendas_PesquisaRapida Then Return

        Select Case MireriaConfig.Vendas_TipoPesquisa
            Case Global.Mireria.Configuracao.Modelos.Tipos.TipoPesquisa.CODIGO
                e.Handled = BloquerDigitacao(e, txtCodigo.Text)
            Case Global.Mireria.Configuracao.Modelos.Tipos.TipoPesquisa.CodigoBarras
            Case Global.Mireria.Configuracao.Modelos.Tipos.TipoPesquisa.REFERENCIA
        End Select
    End Sub

    ''' <summary>
    ''' The total and volumes boxes hand focus straight back to the code box, so the user cannot
    ''' edit them.
    ''' </summary>
    Private Sub txtTotal_Enter(sender As Object, e As EventArgs) Handles txtTotal.Enter
        txtCodigo.Focus()
    End Sub

    Private Sub txtVolumes_Enter(sender As Object, e As EventArgs) Handles txtVolumes.Enter
        txtCodigo.Focus()
    End Sub

    ''' <summary>
    ''' Every typed key is swallowed. The quantity text is set from code, for example by
    ''' ConsultarPrecoRapido and IniciarModoPosto.
    ''' </summary>
    Private Sub txtQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQuantidade.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtCodigo_Leave(sender As Object, e As EventArgs) Handles txtCodigo.Leave
        ' Focus is held on the code field unless per-item price tables are enabled, or the manual
        ' fuel mode takes a fuel's value in the price box.
        If MireriaConfig.Vendas_TabelaPrecoItem OrElse MireriaConfig.Modulos_ModoPostoManual Then Return
        txtCodigo.Focus()
    End Sub

End Class
