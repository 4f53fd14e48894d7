' Drives the table grid of the bar screen: it loads the tiles of the current page, registers items
' keyed in against the open table, and refreshes the item list, totals and tile flags after each
' change. CarregarMesas clears the page's tiles and marks those with open tables in the database.
' RegistrarItemWorker validates the typed product and quantity, records the item, then calls
' AtualizarExibicaoMesa, which passes the same Mesa on to the list, total, counter and
' control-enabling routines. The methods share _numeroMesaAtual, listaMesas, codigoPesquisa and
' emTransferencia, and while emTransferencia is set the item list is not refreshed. Option Compare
' Text makes the string comparisons here, including the item origin match, case-insensitive.
Option Compare Text

Imports Dep
Imports NFeManager.Integracao
Imports PrintManager
Imports RestSharp
Imports SAT.Impressao
Imports SAT.Impressao.SAT
Imports Mireria.AcbrLib.PinPad.Ingenico
Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Modelo.NFeManager
Imports Mireria.DataManager.Modelo.View
Imports Mireria.Entities
Imports Mireria.ExceptionManager
Imports Mireria.Fiscal
Imports Mireria.Fiscal.ECF
Imports Mireria.Forms
Imports Mireria.Forms.Touch
Imports Mireria.Forms.Touch.dlgTeclado
Imports Mireria.IntegracaoSAT
Imports Mireria.Lib.FreeImage
Imports Mireria.Lib.FreeImage.FreeImageAPI.Metadata
Imports Mireria.NFe.Serialization
Imports Mireria.NFe.Util
Imports Mireria.Reports
Imports Mireria.Utils
Imports Mireria.View
Imports Mireria.View.Bar.Touch
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Util
Imports ToggleSwitch
''' <summary>
''' ATENÇÃO MESA COM NÚMERO 0 NÃO EXISTE
''' </summary>
Partial Public Class frmBar
    Inherits Form


    ''' <summary>
    ''' Set to True by both exception handlers of RegistrarItemWorker when registering an item
    ''' fails.
    ''' </summary>
    Private LiberarFoco As Boolean

    ''' <summary>
    ''' Iterated by SetEstadoMesas and VerificaComandaUsada; SetEstadoMesas expects exactly one tile
    ''' on pnlPrincipal per entry ID.
    ''' </summary>
    Private listaMesas As List(Of Mesa)

    ''' <summary>
    ''' Table number that RegistrarItemWorker reloads from the database before it handles any key.
    ''' </summary>
    Private _numeroMesaAtual As Integer


    ''' <summary>
    ''' SetTotalizadorMesas marks the tile with this ID as Transferindo.
    ''' </summary>
    Private numeroMesaDestino As Integer
    ''' <summary>
    ''' While True, AtualizarExibicaoMesa and AtualizarExibicaoMesas skip the item-list refresh.
    ''' </summary>
    Private emTransferencia As Boolean
    ''' <summary>
    ''' Product code being sold. Enter needs it to be numeric, and F12 needs it to be non-empty. It
    ''' is cleared after a registration that leaves rows in the grid.
    ''' </summary>
    Private codigoPesquisa As String

    ''' <summary>
    ''' Copied from the typed quantity on Enter and set back to 1 after a registration that leaves
    ''' rows in the grid.
    ''' </summary>
    Private mQuantidadeBalanca As Decimal
    ''' <summary>
    ''' Reset to 0 after each registration.
    ''' </summary>
    Private mPrecoBalanca As Decimal
    ''' <summary>
    ''' Parsed from txtQuantidade on Enter, after the numeric and 9999 checks.
    ''' </summary>
    Private quantidadeVendida As Decimal
    ''' <summary>
    ''' Fallback last table number, used when the page's last tile has ID 0.
    ''' </summary>
    Private intervaloMesaFinal As Integer

    ''' <summary>
    ''' Set to True before several validation messages and in the general error handler.
    ''' </summary>
    Private mSuprimirTeclas As Boolean

    Friend WithEvents txtObservacaoItem As TextBox
    Friend WithEvents pnlPrincipal As Panel
    Friend WithEvents txtAtendenteItem As TextBox
    Friend WithEvents txtObsPedido As TextBox
    Friend WithEvents txtTara As TextBox


#Region " MESAS "

    ''' <summary>
    ''' Carrega as mesas na primeira execução do programa
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CarregarMesas(Optional ByVal zerarMesa As Boolean = True, Optional ByVal reportarProgresso As Boolean = False)

        ' Any failure shows the error and closes the form, so a load error ends the bar screen.
        Try

            ' Input is disabled and the grid is detached while tiles load; the grid is bound again
            ' only after the loop succeeds.
            SetFocoInicialLancamento()
            txtPesquisarMercadoria.Enabled = False
            txtQuantidade.Enabled = False
            MesaItensDataGridView.DataSource = Nothing
            MesaItensDataGridView.Refresh()

            ExibirItensAtualizarControles(True, Nothing, True, Nothing)
            If zerarMesa Then
                ' With zerarMesa, every tile from position 1 to MESAS_POR_PAGINA loses all six
                ' flags, so tiles of tables closed since the last load end up blank. Tiles of open
                ' tables are flagged again below.
                For i As Integer = 1 To MESAS_POR_PAGINA

                    GetControleMesa(i, False).Bloqueado = False
                    GetControleMesa(i, False).TempoExcedido = False
                    GetControleMesa(i, False).Alertar = False
                    GetControleMesa(i, False).Transferindo = False
                    GetControleMesa(i, False).EmAtendimento = False
                    GetControleMesa(i, False).PossuiNotificacao = False
                Next
            End If


            ' The range runs from the first tile's ID to the last tile's ID; for example, tiles 21
            ' to 40 query GetIntervaloMesas(21, 40). The local variable hides the field and falls
            ' back to it only when the last tile has ID 0.
            Dim intervaloMesaFinal As Integer = GetControleMesa(MESAS_POR_PAGINA, False).ID
            If intervaloMesaFinal = 0 Then intervaloMesaFinal = Me.intervaloMesaFinal
            Dim primeiraMesa As Long = GetControleMesa(1, False).ID
            Dim mesas As List(Of Mesa) = GetIntervaloMesas(CInt(primeiraMesa), intervaloMesaFinal)

            For Each mesa In mesas


                ' Here the tile is looked up with True and the table's ID, while the reset loop
                ' passes a 1-based position with False.
                Dim quadroMesa = GetControleMesa(mesa.ID, True)

                quadroMesa.EmAtendimento = True
                quadroMesa.Bloqueado = mesa.Lacrar

                ' A table counts as idle only when the time since its last order is strictly
                ' greater than Modulos_MesaOciosa; an equal value is not idle.
                If mesa.TempoDoUltimoPedido > MireriaConfig.Modulos_MesaOciosa Then
                    quadroMesa.TempoExcedido = True
                Else
                    quadroMesa.TempoExcedido = False
                End If
                If MireriaConfig.BAR_HabilitarTaNoMenu Then
                    ' The tile shows a notification when any item of the table is unconfirmed and
                    ' its origin text equals the description of the restaurant free-service
                    ' origin.
                    quadroMesa.PossuiNotificacao = GetControleMesaItem().BuscarByWhere($"IdMesa={mesa.ID}").Where(Function(i) i.lancamento_confirmado = False And i.lancamento_origem = Enumeradores.Util.GetEnumDescription(Enuns.Origem_Pedido.LivreAtendimento_Restaurante)).Any()

                End If
            Next

            MesaItensDataGridView.DataSource = MesaItensBindingSource

        Catch ex As Exception
            Utils.MsgUtils.MsgErro(ex)
            Me.Close()
        End Try

    End Sub

    Private Sub SetEstadoMesas()

        ' Single throws InvalidOperationException when no tile or more than one tile has the
        ' table's ID. That exception ends the loop and is discarded, so the remaining tables keep
        ' their old state.
        Try
            For Each objMesa In listaMesas
                Dim quadroMesa = pnlPrincipal.Controls.OfType(Of ControleMesa).Where(Function(c) c.ID = objMesa.ID).Select(Function(c As ControleMesa) c).Single
                quadroMesa.Bloqueado = objMesa.Lacrar
                ' Alerts when every item is cancelled with a non-zero product code. For example,
                ' three cancelled items with codes 5, 7 and 9 give 3 = 3 and alert, while one
                ' cancelled item with code 0 makes the counts differ. Alertar is never cleared
                ' here.
                If objMesa.Itens.Count > 0 And objMesa.Itens.Count = objMesa.Itens.Where(Function(f) f.Cancelado).Count(Function(f) f.CodigoMercadoria <> 0) Then
                    quadroMesa.Alertar = True
                End If
            Next
        Catch ioEx As InvalidOperationException

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Private Sub RegistrarItemWorker(ByVal e As KeyEventArgs)
        ' The table is re-read before each key, outside the Try. If it no longer exists, the user
        ' is told and a new table is opened instead.
        Dim mesa As Mesa = GetControleMesa().BuscarById(_numeroMesaAtual)
        Try
            'Verifica se mesa ainda existe
            If mesa Is Nothing Then
                MessageBox.Show("Mesa já foi finalizada, você deve abrir uma nova.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                AcaoAbrirMesa(Me, Nothing, Nothing)
                Exit Sub
            End If

            ' salvar o item
            If (e.KeyCode = Keys.Enter) Then

                ' A quantity that is not numeric or is over 9999 ends the handler without any
                ' message.
                If Not IsNumeric(txtQuantidade.Text) Then Exit Sub
                If CDec(txtQuantidade.Text) > 9999 Then Exit Sub

                Dim tara As Decimal
                Decimal.TryParse(Me.txtTara.Text, tara)

                quantidadeVendida = CDec(txtQuantidade.Text)

                mQuantidadeBalanca = Me.quantidadeVendida

                Dim IDatendente As Long
                Dim nome As String

                If IsNumeric(codigoPesquisa) Then

                    ' The checks run in order, and the first failure exits: product not found,
                    ' zero price without side items (pizza products skip this check), deactivated,
                    ' delivery fee, not for sale, service lacking a service code while NFC-e is
                    ' on, excluded from the handheld, and a quantity too small for
                    ' weight-converted items.
                    Dim mercadoria = GetControleMercadoria().BuscarById(CInt(codigoPesquisa))
                    If mercadoria Is Nothing Then
                        mSuprimirTeclas = True
                        MessageBox.Show("Mercadoria não localizada", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If Not mercadoria.Restaurante_Pizza Then
                        If mercadoria.PrecoVenda = 0 And Not mercadoria.TemAcompanhamento Then
                            mSuprimirTeclas = True
                            MessageBox.Show("A mercadoria não pode ser vendida. O preço está zerado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    End If
                    If mercadoria.Desativado Then
                        MessageBox.Show("A mercadoria selecionada desativada", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If mercadoria.TaxaEntrega Then
                        MessageBox.Show("A mercadoria selecionada está configurada como taxa de entrega, a mesma não pode ser vendida", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If mercadoria.NaoVender Then
                        MessageBox.Show("A mercadoria selecionada está marcada no cadastro como não vender.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If mercadoria.IsServico Then
                        If MireriaConfig.NFCe_Ativado Then
                            If String.IsNullOrEmpty(mercadoria.ItemListaServico) Then
                                MessageBox.Show("Esse serviço não tem o código de serviço, vá no cadastro da mercadoria, informe e depois tente vender.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                        End If
                    End If
                    If mercadoria.SM_NaoEnviarPalm Then
                        MessageBox.Show("A mercadoria selecionada está marcada no cadastro como não enviar palm.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If mercadoria.ConverterEmKg Then
                        ' For these items F12 stores the scale reading multiplied by 1000, so 10
                        ' or less is rejected. For example, a reading of 0.35 becomes 350 and
                        ' passes, while a typed 1 fails.
                        If Not quantidadeVendida > 10 Then
                            mSuprimirTeclas = True
                            MessageBox.Show("Selecione uma quantidade válida para a mercadoria com a opção Self Service marcada", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If

                    End If

                Else
                    MessageBox.Show("Mercadoria não localizada", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If


                ' In per-item mode the attendant ID comes from txtAtendenteItem, and CLng throws
                ' on non-numeric text, which reaches the general handler. Otherwise the table's
                ' attendant name and code are used, and each falls back to the logged-in seller
                ' when empty.
                If MireriaConfig.BAR_AtendentePorItem Then
                    IDatendente = CLng(txtAtendenteItem.Text)
                    nome = CStr(Uteis.nz(GetControleVendedor().BuscarById(CInt(IDatendente)).Nome, String.Empty))
                Else
                    If MireriaConfig.BAR_AtendentePorItem Then
                        IDatendente = CLng(txtAtendenteItem.Text)
                        nome = CStr(Uteis.nz(GetControleVendedor().BuscarById(CInt(IDatendente)).Nome, String.Empty))
                    Else

                        If String.IsNullOrEmpty(mesa.NomeAtendimento) Then
                            nome = Sessao.VendedorLogado.Nome
                        Else
                            nome = mesa.NomeAtendimento
                        End If
                        If String.IsNullOrEmpty(mesa.CodigoAtendimento) Then
                            IDatendente = Sessao.VendedorLogado.ID
                        Else
                            IDatendente = CLng(mesa.CodigoAtendimento)
                        End If

                    End If
                End If
                ' The order note is stored on the same Mesa instance that is passed to
                ' RegistrarItem and then to the display refresh.
                mesa.ObsPedido = Me.txtObsPedido.Text

                RegistrarItem(Me.codigoPesquisa, False, Nothing, CStr(mesa.ID), Me.txtObservacaoItem.Text, Nothing, False, IDatendente, Nothing, nome, False, mesa)

                Me.mPrecoBalanca = 0
                HabilitarObservacao(False)

                ' Reuses the Mesa just updated instead of loading it again, while lerMesaBD still
                ' hands the table ID to the item-list refresh.
                AtualizarExibicaoMesa(id:=CStr(mesa.ID), lerMesaBD:=True, mesaTemp:=mesa)
                ' Input fields reset only when the grid has rows. Cells(4) assumes the grid
                ' has at least five columns.
                ' The last row is asked for as the last visible one: Mono finds no row for DataGridViewElementStates.None.
                If MesaItensDataGridView.RowCount > 0 Then
                    MesaItensDataGridView.CurrentCell = MesaItensDataGridView.Rows(MesaItensDataGridView.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(4)

                    mQuantidadeBalanca = 1
                    Me.txtPesquisarMercadoria.Text = String.Empty
                    Me.lbValorItem.Text = "0,00"
                    Me.txtTara.Text = String.Empty
                    Me.txtQuantidade.Text = CStr(1)
                    SetFocoInicialLancamento()
                    codigoPesquisa = String.Empty
                    Application.DoEvents()
                End If

            End If


            ' Checked independently of Enter, so each key goes through both tests.
            If e.KeyCode = Keys.F12 Then
                ' vai pesar de dentro da balança

                If codigoPesquisa = String.Empty Then
                    MessageBox.Show("Selecione uma mercadoria antes de capturar o peso da balança", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' CInt throws on a non-numeric code, which sends the F12 path to the general
                ' handler.
                Dim mercadoria = GetControleMercadoria().BuscarById(CInt(codigoPesquisa))

                If mercadoria Is Nothing Then
                    Exit Sub
                End If
                If mercadoria.ConverterEmKg Then
                    ' Weight-converted items receive the reading multiplied by 1000; other items
                    ' receive the raw reading.
                    txtQuantidade.Text = (Fiscal.ECF.GetInstancia().GetPesoBalanca() * 1000).ToString
                Else
                    txtQuantidade.Text = Fiscal.ECF.GetInstancia().GetPesoBalanca().ToString
                End If

            End If

            ' Runs for every key that passes the table check, including keys other than Enter and
            ' F12, unless an earlier Exit Sub returns first.
            CacheAtualizarMesas(CStr(mesa.ID))
        Catch ce As View.Bar.Touch.ComboCancelationException

            ' A ComboCancelationException is only logged, with no message to the user.
            LogException.Main(ce, "", True)
            LiberarFoco = True
        Catch ex As Exception
            ' Any other failure is logged and its message is shown, and keys are suppressed around
            ' the message box.
            LogException.Main(ex, "", True)
            LiberarFoco = True
            mSuprimirTeclas = True
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
            mSuprimirTeclas = True

        End Try


    End Sub

    Private Sub VerificaComandaUsada(ByRef mesa As Mesa, ByVal id As String)
        ' Replaces mesa with the last table in listaMesas that holds a non-cancelled item whose
        ' IDMesa equals id. When nothing matches, mesa keeps the value it was passed. CDbl throws
        ' on non-numeric id.
        For Each _mesaTemp As Mesa In Me.listaMesas
            For Each item In _mesaTemp.Itens
                If item.IDMesa = CDbl(id) And Not item.Cancelado Then
                    mesa = _mesaTemp
                End If
            Next
        Next

    End Sub


    ''' <summary>
    ''' Atualiza a exibição das mesas fazendo requisições diretas ao banco de dados, os valores totais e os itens são lidos do BD.
    ''' </summary>
    ''' <param name="id">Número da mesa.</param>
    ''' <remarks></remarks>
    Private Sub AtualizarExibicaoMesa(ByVal id As String, Optional ByVal naoSetarFoco As Boolean = False, Optional ByVal lerMesaBD As Boolean = True, Optional mesaTemp As Mesa = Nothing)

        ' If no Mesa is given, it is read by number. If none exists, the tile is zeroed and no
        ' other display is touched.
        If mesaTemp Is Nothing Then
            mesaTemp = GetMesaByNumero(CInt(id))
        End If
        If mesaTemp Is Nothing Then
            ZerarControleMesa(id)
        Else
            If Not Me.emTransferencia Then
                ' The item-list refresh receives the ID only when lerMesaBD is True, and Nothing
                ' otherwise.
                ExibirItensAtualizarControles(naoSetarFoco, CStr(IIf(lerMesaBD, id, Nothing)), False, mesaTemp)
            End If
            ExibirTotalMesa(id, naoSetarFoco, mesaTemp)
            SetTotalizadorMesa(CInt(id), mesaTemp)
            AtivarControles(id, mesaTemp)
        End If

    End Sub

    ''' <summary>
    ''' Atualiza a exibição das mesas fazendo requisições diretas ao banco de dados, os valores totais e os itens são lidos do BD.
    ''' </summary>
    ''' <param name="ID">Id da mesa que será atualizada.</param>
    ''' <remarks></remarks>
    Private Sub AtualizarExibicaoMesas(Optional ByVal ID As String = Nothing, Optional ByRef mMesa As Mesa = Nothing)

        ' mMesa is ByRef, so a table loaded here is also returned to the caller.
        If mMesa Is Nothing Then
            mMesa = GetMesaByNumero(CInt(ID))
        End If
        If Not Me.emTransferencia Then
            ExibirItensAtualizarControles(False, ID, False, mMesa)
        End If
    End Sub

    ''' <summary>
    ''' Atualiza o total de itens(já excluindo os cancelados)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetTotalizadorMesa(ByVal id As Integer, Optional ByRef mMesa As Mesa = Nothing)

        ' Exits when the lookup by table number yields a tile with ID 0. The Single below then
        ' needs exactly one tile with this ID.
        If GetControleMesa(id, True).ID = 0 Then
            Exit Sub
        End If
        Dim ControleMesa = pnlPrincipal.Controls.OfType(Of ControleMesa).Where(Function(c) c.ID = id).Single
        If mMesa Is Nothing Then
            mMesa = GetMesaByNumero(id)
        End If
        With mMesa
            ControleMesa.NumeroAgrupamento = .NumeroAgrupamento
            If .Itens.Count > 0 Then
                ' The sum counts items that are not cancelled, since each cancelled item adds 1 -
                ' 1. For example, three items that are all cancelled sum to 0 and raise Alertar.
                If (.Itens.Sum(Function(f) 1 - IIf(f.Cancelado, 1, 0)) = 0) Then
                    ControleMesa.Alertar = True
                End If
            End If
            ' A non-zero attendant code marks the tile as in service. CDbl throws on empty or
            ' non-numeric text.
            If (Not CDbl(.CodigoAtendimento) = 0) Then
                GetControleMesa(id, True).EmAtendimento = True
            End If
        End With


    End Sub

    ''' <summary>
    ''' Atualiza o total de itens em todos os contoles de mesa(já excluindo os cancelados)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetTotalizadorMesas()

        ' Only the tile whose ID equals GetMesa().ID is updated, and GetMesa() is called again for
        ' each property read.
        For Each controleMesa As ControleMesa In pnlPrincipal.Controls.OfType(Of ControleMesa)
            If controleMesa.ID = GetMesa().ID Then
                controleMesa.NumeroAgrupamento = GetMesa().NumeroAgrupamento
                If GetMesa().Itens.Count > 0 Then
                    If (GetMesa().Itens.Sum(Function(f) 1 - IIf(f.Cancelado, 1, 0)) = 0) Then

                    End If
                End If
                'transferencia ON OFF
                If controleMesa.ID = Me.numeroMesaDestino Then
                    ' Transferindo is set only when that tile is also the transfer destination;
                    ' otherwise it is cleared.
                    controleMesa.Transferindo = True
                Else
                    controleMesa.Transferindo = False
                End If

            End If
        Next


        ' The idle check runs only when the current table has items.
        If GetMesa().Itens.Count > 0 Then
            VerificarMesaOciosa(GetMesa())
        End If
    End Sub

    Public Sub AtualizarMesaTransferida(ByVal mesa As Integer)
        ' Clears the transfer mark on every tile whose ID equals the given table number.
        For Each controleMesa As ControleMesa In pnlPrincipal.Controls.OfType(Of ControleMesa)
            If controleMesa.ID = mesa Then
                controleMesa.Transferindo = False
            End If
        Next

    End Sub


    Private Function GetValorAdiantamentos(ByVal id As Integer) As Decimal


        ' Sums ValorPago over the table's non-cancelled advances and returns 0 when there are
        ' none. For example, advances of 20 and 15.50 give 35.50.
        Dim total As Decimal
        For Each adiantamento As MesaAdiantamento In GetAdiantamentos(id)
            total += adiantamento.ValorPago
        Next

        Return total
    End Function

    Private Function GetAdiantamentos(ByVal id As Integer) As List(Of MesaAdiantamento)

        Dim lista As New List(Of MesaAdiantamento)

        ' Filters by PedidoID equal to the table number and by Cancelado = 0.
        lista = GetControleMesaAdiantamento().BuscarByWhere($"PedidoID={id} AND Cancelado=0")

        Return lista
    End Function

#End Region

End Class
