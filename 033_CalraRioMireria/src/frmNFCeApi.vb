' Lists the store's NFC-e sales from the server database by date range, series and state, and lets
' the operator send, query, print, mail, void and cancel them. Load or the filter button runs
' Filtrar, which queries ControlePedido and passes the sales to ExibirNotas. ExibirNotas wraps
' each sale in a LinhaListaNotas row, keeps the rows in the state chosen in the combo and binds
' them to dgNotas. Actions take their targets from PedidosSelecionados (the ticked rows, else the
' current one) or from PedidoAtual. Several actions call Filtrar again afterwards so the grid
' shows what the database now holds.
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.ViewModels.NFE
Imports CalraRio.Mireria.ViewModels.Util.DataGrid
Imports Mireria.Configuracao
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Utils

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNFCeApi
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Dispose run even when disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents cellToolTip As ToolTip
    ''' <summary>
    ''' Set by ExibirNotas to the number of rows left after the state filter.
    ''' </summary>
    Public WithEvents lblQuantidade As Label

    ''' <summary>
    ''' The last result of Filtrar, before the state filter. A pending list passed to the
    ''' constructor is not stored here.
    ''' </summary>
    Private mPedidos As List(Of Pedido)
    Private ObjNFe As Object

    ''' <summary>
    ''' The rows shown in the grid. The header tick box and PedidosSelecionados read it. It stays
    ''' Nothing until ExibirNotas first runs.
    ''' </summary>
    Private mListaNotasDataGrid As List(Of LinhaListaNotas)
    ''' <summary>
    ''' Holds the same LinhaListaNotas objects as mListaNotasDataGrid, so a tick made in the grid is
    ''' seen through the list, and the reverse. Both are rebuilt on each listing, so ticks do not
    ''' survive a new listing.
    ''' </summary>
    Private mListaNotasDataGridBindingSource As SortableBindingList(Of LinhaListaNotas)

    ''' <summary>
    ''' Name of the header tick box inside dgNotas.Controls. It is used to find the box again and to
    ''' avoid adding it twice.
    ''' </summary>
    Private Const CK_SELECIONADO = "ck"

    ''' <summary>
    ''' Justification filled in beforehand when a single note's number is voided from the row menu.
    ''' </summary>
    Private Const JUSTIFICATIVA_CONTINGENCIA As String = "Venda cancelada em contingência."

    ''' <summary>
    ''' Set only by the constructor that takes pending notes. When it is not Nothing, Load shows
    ''' this list instead of querying.
    ''' </summary>
    Private Property ListNFCePendentes As List(Of Pedido)
    ''' <summary>
    ''' The user recorded as the one who cancelled: the logged seller, or the supervisor who typed
    ''' the password.
    ''' </summary>
    Dim nomeSupervisor As String
    ''' <summary>
    ''' Used only in the text of the "already cancelled" message.
    ''' </summary>
    Private Const Cancelado As String = "Cancelada"

    Private mControleItens As ControlePedidoItem
    Private mControlePedidoPagamento As ControlePedidoPagamento
    Private mControleFormaPagamento As ControleFormaPagamento
    Private mControleMercadoria As ControleMercadoria
    Private mControleMercadoriaRemoto As ControleMercadoria

    Private mControlePedido As ControlePedido

    ''' <summary>The sales' notes are read and saved where the voiding forms keep them (the server).</summary>
    Private ReadOnly Property ControlePedido As ControlePedido
        Get
            ' Created on first access with the remote connection string. Every read and update in
            ' this form goes through this one instance.
            If mControlePedido Is Nothing Then mControlePedido = New ControlePedido(Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto)
            Return mControlePedido
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>Opens on the pending notes given (the main window's "NFC-e's pendentes" button).</summary>
    Public Sub New(pendentes As List(Of Pedido))
        ' Chaining to New() runs InitializeComponent before the list is stored.
        Me.New()
        ListNFCePendentes = pendentes
    End Sub

#Region "Lista"

    ''' <summary>The day's notes of the terminal's series; the pending ones when the form was opened on them.</summary>
    Private Sub frmNFCeApi_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Under Mono the transparent pnContent, last in the designer's order (the back), is stacked
        ' over the grid, the title bar and the functions' box, and Mono restacks a control only when
        ' its index changes: the children are brought to the front in their own order.
        Controls.Cast(Of Control)().Reverse().ToList().ForEach(Sub(controle) controle.BringToFront())
        ' Both pickers default to today, so the first listing covers only the current day.
        dtDe.Value = Date.Today
        dtAte.Value = Date.Today
        ' The configured series fills the box, so Filtrar adds the series clause unless the user
        ' clears it.
        txtSerie.Text = CStr(MireriaConfig.NFCe_Serie)
        If ListNFCePendentes IsNot Nothing Then
            ' The combo is set before ExibirNotas so its state filter keeps only rows whose state
            ' is Pendente_de_envio; a passed note in any other state is not shown.
            cbSituacaoFiltro.Text = "Pendente de Envio"
            ExibirNotas(ListNFCePendentes)
        Else
            Filtrar()
        End If
    End Sub

    Private Sub btnFiltrar_Click(sender As Object, e As EventArgs) Handles btnFiltrar.Click
        Filtrar()
    End Sub

    ''' <summary>The store's notes sold between the two dates (whole days), of the series typed (any when blank), in the state chosen.</summary>
    Private Sub Filtrar()
        Try
            Cursor = Cursors.WaitCursor
            ' NFCe_NRO > 0 leaves out sales that were never given a note number. The end bound is
            ' exclusive.
            Dim where = "DataVenda >= @de AND DataVenda < @ate AND NFCe_NRO > 0 AND LojaOrigem = @loja"
            ' @ate is the day after the end date. Choosing the same day in both pickers therefore
            ' covers that day's midnight up to, but not including, the next midnight, so sales at
            ' any hour of that day are included.
            Dim parametros As New Dictionary(Of String, Object) From {{"@de", dtDe.Value.Date}, {"@ate", dtAte.Value.Date.AddDays(1)}, {"@loja", Sessao.VendedorLogado.Loja}}
            If Not String.IsNullOrWhiteSpace(txtSerie.Text) Then
                where &= " AND NFCe_Serie = @serie"
                ' The series is passed as trimmed text in a parameter rather than joined into the
                ' clause.
                parametros.Add("@serie", txtSerie.Text.Trim())
            End If
            ' Replaces mPedidos on every successful query.
            mPedidos = ControlePedido.BuscarAlternativo(where, parametros)
            ExibirNotas(mPedidos)
        Catch ex As Exception
            ' On failure the error is logged and shown, and the grid keeps its earlier content.
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, "Ops, Não conseguimos listar os Pedidos:" & Environment.NewLine & ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>Binds the notes of the chosen state to the grid, with their clients and the header's tick box.</summary>
    Private Sub ExibirNotas(pedidos As List(Of Pedido))
        ' Any combo text outside the five cases, such as a blank combo, leaves this Nothing, and
        ' then no state filter is applied.
        Dim situacao As StatusNFCe? = Nothing
        Select Case cbSituacaoFiltro.Text
            Case "Pendente de Envio" : situacao = StatusNFCe.Pendente_de_envio
            Case "Autorizado" : situacao = StatusNFCe.Autorizado
            Case "Cancelado" : situacao = StatusNFCe.Cancelado
            Case "Estornado" : situacao = StatusNFCe.Estornado
            Case "Denegada" : situacao = StatusNFCe.Denegada
        End Select
        ' Rows are built for every sale, kept only when their computed state matches, and sorted
        ' by note number.
        mListaNotasDataGrid = pedidos.Select(Function(p) New LinhaListaNotas(p)).
            Where(Function(l) Not situacao.HasValue OrElse l.Situacao = situacao.Value).OrderBy(Function(l) l.PedidoBase().NFCe_NRO).ToList()
        mListaNotasDataGridBindingSource = New SortableBindingList(Of LinhaListaNotas)
        For Each linha In mListaNotasDataGrid
            ' A sale with a client id but no loaded client gets it from the local cache. The
            ' client is stored on the Pedido itself, so later listings of the same objects skip
            ' the lookup.
            If linha.PedidoBase().ClienteID > 0 AndAlso linha.PedidoBase().Cliente Is Nothing Then linha.PedidoBase().Cliente = ControleFactory(Of Cliente).GetLocal().BuscarById(linha.PedidoBase().ClienteID)
            mListaNotasDataGridBindingSource.Add(linha)
        Next
        dgNotas.DataSource = mListaNotasDataGridBindingSource
        ' Runs after DataSource is set, so the bound columns it lays out already exist.
        LinhaGridUtil(Of LinhaListaNotas).DefineColumnsLayout(dgNotas)
        lblQuantidade.Text = CStr(mListaNotasDataGrid.Count)
        ' The tick box is added once. The grid control persists across rebinding, so later calls
        ' find it by name.
        If dgNotas.Controls(CK_SELECIONADO) Is Nothing Then AdicionarFlagDatagrid()
    End Sub

    Private Sub AdicionarFlagDatagrid()
        Dim ckSelecionado As New CheckBox With {.Name = CK_SELECIONADO, .BackColor = Color.White, .Size = New Size(18, 18)}
        ' The box is placed over the header of the column bound to Selecionado. When no such
        ' column exists, nothing is added and the next listing tries again.
        Dim coluna = ColunaDaPropriedade(NameOf(LinhaListaNotas.Selecionado))
        If coluna Is Nothing Then Return
        ' Row index -1 is the header cell. The offsets of 6 and 2 place the 18x18 box inside it.
        Dim displayRectangle = dgNotas.GetCellDisplayRectangle(coluna.Index, -1, True)
        ckSelecionado.Location = New Point(displayRectangle.Location.X + 6, displayRectangle.Location.Y + 2)
        AddHandler ckSelecionado.Click, AddressOf HeaderCheckBox_Clicked
        dgNotas.Controls.Add(ckSelecionado)
    End Sub

    ''' <summary>The column bound to the row's property (its name is the caption on some toolkits).</summary>
    Private Function ColunaDaPropriedade(propriedade As String) As DataGridViewColumn
        ' Matches on DataPropertyName, not on the column's Name.
        Return dgNotas.Columns.Cast(Of DataGridViewColumn)().FirstOrDefault(Function(c) c.DataPropertyName = propriedade)
    End Function

    Private Sub HeaderCheckBox_Clicked(sender As Object, e As EventArgs)
        Dim ckSelecionado = DirectCast(dgNotas.Controls(CK_SELECIONADO), CheckBox)
        ' Ending the edit and clearing the current cell stop the grid from keeping a cell in edit
        ' with its old tick, so Refresh redraws every row from the updated flags.
        dgNotas.EndEdit()
        dgNotas.CurrentCell = Nothing
        ' Sets the flag of every row in the bound list to the header box's state.
        mListaNotasDataGrid.ForEach(Sub(l) l.Selecionado = ckSelecionado.Checked)
        dgNotas.Refresh()
    End Sub

    ''' <summary>The ticked notes; none ticked, the row the cursor is on.</summary>
    Private Function PedidosSelecionados() As List(Of Pedido)
        ' Commits a tick that was just clicked so it is counted below.
        dgNotas.EndEdit()
        ' Before any listing there is nothing to select.
        If mListaNotasDataGrid Is Nothing Then Return New List(Of Pedido)
        Dim selecionados = mListaNotasDataGrid.Where(Function(l) l.Selecionado).Select(Function(l) l.PedidoBase()).ToList()
        ' With no ticks and the cursor on a row, the result holds just that row's sale. With no
        ' ticks and no current row, the result is empty.
        If selecionados.Count = 0 AndAlso PedidoAtual() IsNot Nothing Then selecionados.Add(PedidoAtual())
        Return selecionados
    End Function

    Private Function PedidoAtual() As Pedido
        If dgNotas.CurrentRow Is Nothing Then Return Nothing
        ' Returns Nothing when the current row is not bound to a LinhaListaNotas.
        Return TryCast(dgNotas.CurrentRow.DataBoundItem, LinhaListaNotas)?.PedidoBase()
    End Function

    ''' <summary>The "Ações" column opens the note's menu (print, e-mail, void, cancel, consumption slip).</summary>
    Private Sub dgNotas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgNotas.CellClick
        ' Clicks on headers arrive with index -1 and are ignored.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        If dgNotas.Columns(e.ColumnIndex).DataPropertyName <> NameOf(LinhaListaNotas.Acoes) Then Return
        ' Makes the clicked row current, so the menu items, which read PedidoAtual, act on it.
        dgNotas.CurrentCell = dgNotas.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Dim celula = dgNotas.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
        ' Opens the menu just below the clicked cell.
        cmsDetalhesItens.Show(dgNotas, New Point(celula.Left, celula.Bottom))
    End Sub

    ''' <summary>A double click shows the SEFAZ's refusal of the note in full.</summary>
    Private Sub dgNotas_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgNotas.CellContentDoubleClick
        If e.RowIndex < 0 Then Return
        Dim pedido = TryCast(dgNotas.Rows(e.RowIndex).DataBoundItem, LinhaListaNotas)?.PedidoBase()
        ' Only notes with an error message stored react to the double click.
        If pedido Is Nothing OrElse String.IsNullOrEmpty(pedido.NFCe_MsgErro) Then Return
        MessageBox.Show(Me, pedido.NFCe_MsgErro, String.Format("NFC-e {0}", pedido.NFCe_NRO), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region

#Region "Envio e consulta"

    ''' <summary>Sends the ticked pending (or refused) notes to SEFAZ, then lists again.</summary>
    Private Sub btnEnviar_Click(sender As Object, e As EventArgs) Handles btnEnviar.Click
        ' Starts from the ticked notes (or the current row) and keeps only those whose computed
        ' state is pending or rejected. The others are silently dropped.
        Dim pendentes = PedidosSelecionados().Where(Function(p)
                                                        Dim situacao = New LinhaListaNotas(p).Situacao
                                                        Return situacao = StatusNFCe.Pendente_de_envio OrElse situacao = StatusNFCe.Rejeitado
                                                    End Function).ToList()
        If pendentes.Count = 0 Then
            MessageBox.Show(Me, "Marque as NFC-e's pendentes de envio que serão enviadas.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Try
            Cursor = Cursors.WaitCursor
            ' The messages returned for the send are joined into the status label.
            Dim mensagens = NFCeUtils.RotinaEnvioNotasPendentes(True, pendentes)
            lbNFCeEnviadaStatus.Text = String.Join(" | ", mensagens)
        Finally
            Cursor = Cursors.Default
        End Try
        ' Lists again so the new states appear.
        Filtrar()
    End Sub

    ''' <summary>Asks SEFAZ the state of the ticked notes by their keys and keeps its answer on each sale.</summary>
    Private Sub ConsultarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultarToolStripMenuItem.Click
        Dim mensagens As New List(Of String)
        ' Notes without an access key are skipped, since the query is made by key.
        For Each pedido In PedidosSelecionados().Where(Function(p) Not String.IsNullOrEmpty(p.NFCe_Chave))
            Try
                Dim consultado = pedido
                Dim motivo = NFCeWrapper.GetApiWrapper(pedido.NFCe_ProtocoloVersao).ConsultarNFCe(consultado)
                ' Each note is queried and saved inside its own Try, so a failure is added to the
                ' messages and the loop goes on to the next note.
                ControlePedido.Atualizar(consultado)
                mensagens.Add(String.Format("NFC-e {0}: {1}", pedido.NFCe_NRO, motivo))
            Catch ex As Exception
                LogException.Main(ex, "", True)
                mensagens.Add(String.Format("NFC-e {0}: {1}", pedido.NFCe_NRO, ex.Message))
            End Try
        Next
        ' When no selected note has a key, no message is shown, but the grid is still listed
        ' again.
        If mensagens.Count > 0 Then MessageBox.Show(Me, String.Join(Environment.NewLine, mensagens), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Filtrar()
    End Sub

    Private Sub btnConsultarStatus_Click(sender As Object, e As EventArgs) Handles btnConsultarStatus.Click
        Try
            Cursor = Cursors.WaitCursor
            ' Shows the text returned by the service-status query.
            MessageBox.Show(Me, NFCeUtils.ConsultarStatusServico(), "Status do serviço", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Ações da nota"

    ''' <summary>Reprints the DANFE of the ticked notes (else the current one).</summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Imprimir(PedidosSelecionados())
    End Sub

    Private Sub ImprimirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirToolStripMenuItem.Click
        ' The menu item acts only on the current row, unlike the button, which takes the ticked
        ' rows.
        If PedidoAtual() IsNot Nothing Then Imprimir({PedidoAtual()}.ToList())
    End Sub

    Private Sub Imprimir(pedidos As List(Of Pedido))
        ' Notes without a key are skipped. Each note runs in its own Try, so one failure shows a
        ' message and printing continues with the next.
        For Each pedido In pedidos.Where(Function(p) Not String.IsNullOrEmpty(p.NFCe_Chave))
            Try
                NFCeUtils.CarregarVendaCompleta(pedido)
                Global.ApiFiscalNFeManager.Emissao.Core.ReImprimirDanfePedido(pedido, Sessao.EmpresaLogada)
            Catch ex As Exception
                LogException.Main(ex, "", True)
                MessageBox.Show(Me, String.Format("Não foi possível imprimir a NFC-e {0}: {1}", pedido.NFCe_NRO, ex.Message), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Next
    End Sub

    ''' <summary>Mails the note's XML to the address typed (the client's, when it has one), over the settings' SMTP.</summary>
    Private Sub EnviarEMailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnviarEMailToolStripMenuItem.Click
        Dim pedido = PedidoAtual()
        If pedido Is Nothing OrElse String.IsNullOrEmpty(pedido.NFCe_XML) Then Return
        ' The prompt is prefilled with the client's e-mail, or left blank when there is none.
        ' Cancelling or leaving it blank stops here.
        Dim destino = InputBox("E-mail de destino:", "Enviar NFC-e", If(pedido.Cliente?.Email, String.Empty))
        If String.IsNullOrWhiteSpace(destino) Then Return
        ' The temp file is named after the key, so sending the same note again overwrites it.
        Dim arquivo = IO.Path.Combine(IO.Path.GetTempPath(), pedido.NFCe_Chave & "-nfce.xml")
        Try
            ' The authorized XML is written when it is not Nothing; otherwise the base XML is
            ' written.
            IO.File.WriteAllText(arquivo, If(pedido.NFCe_XML_Autorizado, pedido.NFCe_XML))
            Dim enviado = New Global.Mireria.ApiFiscalNFeManager.Util.Mail().EnviarEmail(destino.Trim(), MireriaConfig.Email_Mensagem, CStr(pedido.NFCe_NRO), New List(Of String) From {arquivo}, Sessao.EmpresaLogada.RazaoSocial)
            ' A False result from EnviarEmail is reported as missing SMTP settings.
            MessageBox.Show(Me, If(enviado, "E-mail enviado.", "Configure o e-mail (SMTP e usuário) para enviar a NFC-e."), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>Voids the note's number (a contingency sale that will not be sent).</summary>
    Private Sub InutilizarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InutilizarToolStripMenuItem.Click
        Dim pedido = PedidoAtual()
        If pedido Is Nothing Then Return
        ' The same number as start and end makes a one-number range, with the series and
        ' justification prefilled.
        Using frm As New frmApiNFCeInutilizar(CStr(pedido.NFCe_NRO), CStr(pedido.NFCe_NRO), pedido.NFCe_Serie, JUSTIFICATIVA_CONTINGENCIA)
            ' The grid is listed again only when the voiding form closes with OK.
            If frm.ShowDialog(Me) = DialogResult.OK Then Filtrar()
        End Using
    End Sub

    Private Sub btnInutilizar_Click(sender As Object, e As EventArgs) Handles btnInutilizar.Click
        ' Opens the voiding form empty, so any range can be typed.
        Using frm As New frmApiNFCeInutilizar()
            If frm.ShowDialog(Me) = DialogResult.OK Then Filtrar()
        End Using
    End Sub

    Private Sub btnPendentesInutilizacao_Click(sender As Object, e As EventArgs) Handles btnPendentesInutilizacao.Click
        Using frm As New frmApiNFCeInutilizarLista()
            frm.ShowDialog(Me)
        End Using
        ' Lists again whatever the dialog's result.
        Filtrar()
    End Sub

    ''' <summary>
    ''' Cancels the note: an authorized one at SEFAZ (refused while receivables stand on it), a
    ''' contingency one not yet sent only here. The sale is then cancelled and its receivables
    ''' removed.
    ''' </summary>
    Private Sub CancelarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelarToolStripMenuItem.Click
        Dim pedido = PedidoAtual()
        If pedido Is Nothing Then Return
        Dim situacao = New LinhaListaNotas(pedido).Situacao
        ' Either the sale's flag or the computed state counts as already cancelled.
        If pedido.cancelado OrElse situacao = StatusNFCe.Cancelado Then
            MessageBox.Show(Me, String.Format("A NFC-e {0} já está {1}.", pedido.NFCe_NRO, Cancelado), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' Rejected, reversed and denied notes are left without a message.
        If situacao <> StatusNFCe.Autorizado AndAlso situacao <> StatusNFCe.Pendente_de_envio Then Return
        ' The default button is No, so pressing Enter does not cancel.
        If MessageBox.Show(Me, String.Format("Confirmar o cancelamento da NFC-e {0}?", pedido.NFCe_NRO), "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return
        nomeSupervisor = Sessao.VendedorLogado.Nome
        ' When the setting asks for a password, closing the password form without OK stops the
        ' cancellation, and the login chosen there is recorded instead of the seller.
        If MireriaConfig.Vendas_SolicitarSenhaCancelarVenda Then
            Using frmSenha As New frmSenhaSupervisor()
                If frmSenha.ShowDialog(Me) <> DialogResult.OK Then Return
                nomeSupervisor = frmSenha.cbLogin.Text
            End Using
        End If
        Try
            Cursor = Cursors.WaitCursor
            If situacao = StatusNFCe.Autorizado Then
                ' The check for receivables runs before SEFAZ is called, so a note with
                ' receivables is never cancelled there.
                If NFCeUtils.RotinaCancelamentoNFCeVerificarContasReceber(pedido.NFCe_NRO) Then
                    MessageBox.Show(Me, String.Format("Não é possivel cancelar a NFCe: {0} pois existem contas a receber vinculados a essa nota fiscal, favor excluir no MIRERIA e tentar novamente!", pedido.NFCe_NRO), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
                Dim mensagem = NFCeWrapper.GetApiWrapper(pedido.NFCe_ProtocoloVersao).CancelarNFCe(pedido)
                MessageBox.Show(Me, mensagem, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The sale is cancelled locally only when the note's cStat after the call equals
                ' "135". Otherwise the message shown is the only effect. Pending notes skip this
                ' block entirely and are cancelled only in the database.
                If pedido.NFCe_cStat <> "135" Then Return
            End If
            ' The sale is saved as cancelled first, and its receivables are removed after that.
            pedido.cancelado = True
            pedido.CancelamentoDataHora = Date.Now
            pedido.CancelamentoUsuario = nomeSupervisor
            ControlePedido.Atualizar(pedido)
            NFCeUtils.RotinaCancelamentoNFCeCancelarContasReceber(pedido)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Cursor = Cursors.Default
        End Try
        ' Reached only when the Try runs to its end or an exception is caught. The Returns inside
        ' the Try leave without listing again.
        Filtrar()
    End Sub

    ''' <summary>Reprints the sale's consumption slips (021's FichaConsumo), marked as reprints.</summary>
    Private Sub ReimprimirFichaDeConsumoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReimprimirFichaDeConsumoToolStripMenuItem.Click
        Dim pedido = PedidoAtual()
        If pedido Is Nothing Then Return
        Try
            NFCeUtils.CarregarVendaCompleta(pedido)
            ' Every item is flagged as a reprint before the slip is built from the sale.
            pedido.Itens.ForEach(Sub(i) i.Reimpresso = True)
            Dim ficha As New Global.PrintManager.PrintManager.Layouts.FichaConsumo.FichaConsumo(pedido)
            ficha.Imprimir()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

#Region "Funções"

    Private Sub btnAbrirConfig_Click(sender As Object, e As EventArgs) Handles btnAbrirConfig.Click
        ' Opens the settings form in its NFC-e mode.
        Using frmNFCeConfig As New Visao.Configuracoes.frmConfig With {.ConfiguracaoNFCe = True, .Tag = "NFCe"}
            frmNFCeConfig.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Brings the registrations (goods, clients, payment forms) from the server into the cache on
    ''' the program's one update thread (as the cashier menu's update), unless one is running.
    ''' </summary>
    Private Sub btnAtualizarCadastros_Click(sender As Object, e As EventArgs) Handles btnAtualizarCadastros.Click
        frmPrincipal.IniciarAtualizacaoCadastros(Me)
    End Sub

    ''' <summary>Mails the listed notes' XML (authorized and cancelled) to the accountant's address in the settings.</summary>
    Private Sub btnEnviarArquivoNFCe_Click(sender As Object, e As EventArgs) Handles btnEnviarArquivoNFCe.Click
        If String.IsNullOrWhiteSpace(MireriaConfig.EmailContabilidade) Then
            MessageBox.Show(Me, "Informe o e-mail da contabilidade nas configurações.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If mListaNotasDataGrid Is Nothing Then Return
        ' A fresh folder for each send keeps one send's files apart from another's.
        Dim pasta = IO.Path.Combine(IO.Path.GetTempPath(), "nfce-contador-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(pasta)
        Dim anexos As New List(Of String)
        ' Takes every listed row, after the state filter, not just the ticked ones. Notes without
        ' a key are left out.
        For Each pedido In mListaNotasDataGrid.Select(Function(l) l.PedidoBase()).Where(Function(p) Not String.IsNullOrEmpty(p.NFCe_Chave))
            ' The cancelled XML is used first, then the authorized one, then the base one, each
            ' taken when it is not Nothing. A note with none of them is skipped.
            Dim xml = If(pedido.NFCe_XML_Cancelado, If(pedido.NFCe_XML_Autorizado, pedido.NFCe_XML))
            If String.IsNullOrEmpty(xml) Then Continue For
            Dim arquivo = IO.Path.Combine(pasta, pedido.NFCe_Chave & "-nfce.xml")
            IO.File.WriteAllText(arquivo, xml)
            anexos.Add(arquivo)
        Next
        ' When no file was written, nothing is mailed.
        If anexos.Count = 0 Then
            MessageBox.Show(Me, "Nenhuma NFC-e na lista para enviar.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Try
            Cursor = Cursors.WaitCursor
            ' The message text carries the chosen date range in short date format.
            Dim mensagem = String.Format("NFC-e de {0:d} a {1:d}", dtDe.Value, dtAte.Value)
            Dim enviado = New Global.Mireria.ApiFiscalNFeManager.Util.Mail().EnviarEmail(MireriaConfig.EmailContabilidade, mensagem, String.Empty, anexos, Sessao.EmpresaLogada.RazaoSocial)
            MessageBox.Show(Me, If(enviado, String.Format("{0} NFC-e enviadas para a contabilidade.", anexos.Count), "Configure o e-mail (SMTP e usuário) para enviar as NFC-e."), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region
End Class
