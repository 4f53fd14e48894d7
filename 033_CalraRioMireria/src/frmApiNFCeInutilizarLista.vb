' Lists the current store's orders that have an NFC-e number but a status code other than 100, 102
' or 135, and lets the operator void the numbers of the orders they select. On load, the orders
' are read through ControlePedidos and wrapped in LinhaListaPedidosInutilizar rows. Those rows are
' kept in mListaNotas, which is the grid's DataSource, so a grid row index is also a list index. A
' checkbox drawn over the header toggles every row. Confirming checks the connection, the
' justification and the selection, then voids each selected order through NFCeUtils, saves status
' 102, records the voiding and reloads the list. Option Compare Text makes string comparisons in
' this file ignore case.
Option Compare Text

Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.Util
Imports Mireria.Configuracao
Imports CalraRio.Mireria.ViewModels
Imports CalraRio.Mireria.ViewModels.NFE
Imports CalraRio.Mireria.Utils
Imports NFeManager.Integracao.Models

Public Class frmApiNFCeInutilizarLista

    ''' <summary>
    ''' These controllers stay Nothing until the read-only properties below first create them, so
    ''' code should use the properties rather than these fields.
    ''' </summary>
    Private mControleNFCeInutilizadas As ControleNFCeInutilizadas
    Private mControleCliente As ControleCliente
    Private mControlePedido As ControlePedido
    ''' <summary>
    ''' Name under which the header checkbox is added to the grid's child controls, so it can be
    ''' found again to replace it or read its Checked state.
    ''' </summary>
    Const CK_SELECIONADO As String = "ck"
    Const SUCESSO_INUTILIZACAO As String = "Inutilização realizada com sucesso"
    ''' <summary>
    ''' Bound as the grid's DataSource, so btnConfirmar_Click can use a row's Index to reach the
    ''' order behind it.
    ''' </summary>
    Private mListaNotas As New List(Of LinhaListaPedidosInutilizar)

    Public Sub New()
        InitializeComponent()
    End Sub

    Private ReadOnly Property ControleCliente As ControleCliente
        Get
            If mControleCliente Is Nothing Then
                ' Clients are read through the local connection string, while orders and
                ' voided-number records use the remote one.
                Dim stringConn = Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionLocal
                mControleCliente = New ControleCliente(stringConn)
            End If
            Return mControleCliente
        End Get
    End Property

    Private ReadOnly Property ControleNFCeInutilizadas As ControleNFCeInutilizadas
        Get
            If mControleNFCeInutilizadas Is Nothing Then
                Dim stringConn = Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto
                mControleNFCeInutilizadas = New ControleNFCeInutilizadas(stringConn)
            End If
            Return mControleNFCeInutilizadas
        End Get
    End Property

    Private ReadOnly Property ControlePedidos As ControlePedido
        Get
            If mControlePedido Is Nothing Then
                Dim StrConn = Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto
                mControlePedido = New Global.Mireria.DataManager.Controle.ControlePedido(StrConn)
            End If
            Return mControlePedido
        End Get
    End Property

    ''' <summary>
    ''' Returns whatever orders were gathered before any exception, possibly none, after showing a
    ''' message. The ByRef flag lets the caller tell a failed query apart from an empty result.
    ''' </summary>
    Private Function GetNotasParaInutilizar(Optional ByRef ConetadadoAoBancoDeDados As Boolean = True) As List(Of Pedido)

        Dim Retorno As New List(Of Pedido)
        Dim Sql As String
        Try

            ' Keeps orders of this store with a nonzero NFC-e number and a non-null status,
            ' excluding 100, 102 and 135; 102 is the status this form writes after a successful
            ' voiding, so voided orders drop out of the next load.
            Sql = "(( NFCe_NRO Is Not Null and NFCe_NRO<>0 AND LojaOrigem='{0}') AND " & _
            "(NFCe_cStat Is Not Null) AND " & _
            "NFCe_cStat<>'100' AND " & _
            "NFCe_cStat<>'102' AND " & _
            "NFCe_cStat<>'135')"
            ' Doubling single quotes keeps the store value inside its SQL string literal.
            Sql = String.Format(Sql, Replace(CStr(Sessao.VendedorLogado.Loja), "'", "''"))


            Dim PedidosPesquisados As New List(Of Pedido)
            PedidosPesquisados.AddRange(ControlePedidos.BuscarByWhere(Sql, False))

            For Each Pedido As Pedido In PedidosPesquisados
                ' Orders with no series, and orders that NFCeUtils already reports as voided in
                ' the system, are left out; the client is loaded only for the orders that are
                ' kept.
                If Not String.IsNullOrEmpty(Pedido.NFCe_Serie) Then
                    If Not NFCeUtils.GetNotaInutilizadaSistema(Pedido.NFCe_NRO, Pedido.NFCe_Serie) Then
                        Retorno.Add(Pedido)
                        Pedido.Cliente = ControleCliente.BuscarById(Pedido.ClienteID)
                    End If
                End If
            Next

        Catch ex As SqlClient.SqlException
            MessageBox.Show("Ops, Não conseguimos conexão com o Banco de Dados:" & Environment.NewLine & ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ConetadadoAoBancoDeDados = False
        Catch ex As NullReferenceException
            MessageBox.Show("Ops, Não conseguimos listar os Pedidos:" & Environment.NewLine & _
                            "Verifique as configurações do banco de dados.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ConetadadoAoBancoDeDados = False
        Catch ex As Exception
            MessageBox.Show("Ops, Não conseguimos listar os Pedidos:" & Environment.NewLine & ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ConetadadoAoBancoDeDados = False
        End Try
        Return Retorno

    End Function

    Private Function GetNotasAInutilizarBrivevo()
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the grid from scratch. When nothing is found, the form closes with Cancel; the
    ''' warning appears only if the query succeeded and notificar is True, so the reload after a
    ''' confirmation closes the form silently once every order has been voided.
    ''' </summary>
    Private Sub PopularNotasInutilzar(Optional ByVal notificar As Boolean = True)
        ' The grid is detached before the list it is bound to is cleared.
        dgNotasInutilizar.DataSource = Nothing
        mListaNotas.Clear()
        Dim Pedidos As New List(Of Pedido)
        Dim ConetadadoAoBancoDeDados As Boolean = True
        Pedidos.AddRange(GetNotasParaInutilizar(ConetadadoAoBancoDeDados))

        If Pedidos.Count = 0 Then
            If ConetadadoAoBancoDeDados Then
                If notificar Then
                    MessageBox.Show("Não encontramos Pedidos para Inutilizar!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If

        Pedidos.ForEach(Function(f)
                            mListaNotas.Add(New LinhaListaPedidosInutilizar(f))
                            Return True
                        End Function)

        dgNotasInutilizar.DataSource = mListaNotas
        ' Rebinding rebuilds the columns, so the layout is reapplied and the header checkbox is
        ' recreated over the new first column.
        ViewModels.Util.DataGrid.LinhaGridUtil(Of LinhaListaPedidosInutilizar).DefineColumnsLayout(dgNotasInutilizar)
        AdicionarFlagDatagrid()
    End Sub

    ''' <summary>
    ''' Each check shows its own message and does not stop the later checks, so one click can raise
    ''' several warnings; the result is True only when the connection and justification checks pass
    ''' and none of the later checks fails.
    ''' </summary>
    Private Function ValidarInutilizacao() As Boolean
        Dim Validado As Boolean

        ' Below database version 13 the server is treated as online without testing it; from
        ' version 13 on, the remote server is actually probed.
        Dim Sessao As Boolean = If(MireriaConfig.VersaoBanco >= 13, False, True)

        If MireriaConfig.VersaoBanco >= 13 Then
            Dim Servidor As New Global.Mireria.DataManager.Driver.Driver(Of Object)(Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto)
            Sessao = Servidor.TestarServidorOnline()
        End If

        If Sessao Then
            ' The justification needs at least 15 characters: 14 is rejected and 15 passes. This
            ' is the same count shown in txtLetrasDigitadas.
            If rtbJustificativa.Text.Length >= 15 Then
                Validado = True
            Else
                MessageBox.Show(Me, "A justificativa está pequena demais para a inutilização.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Validado = False
            End If
        Else
            MessageBox.Show(Me, "Não é possível realizar a inutilização de faixa de númeração com a base de dados offline, favor verificar a conexão com o banco de dados.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Validado = False
        End If

        If dgNotasInutilizar.Rows.Count = 0 Then
            MessageBox.Show(Me, "Não existem pedidos a para terem sua númeração inutilizada!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Validado = False
        End If

        ' Selected rows are those whose Selecionado cell holds True.
        Dim lstSelecionados = dgNotasInutilizar.Rows.Cast(Of Object).Select(Function(lst) DirectCast(lst, DataGridViewRow)).Select(Function(lst) lst).Where(Function(lst) lst.Cells("Selecionado").Value = True)

        If lstSelecionados.Count() = 0 Then
            MessageBox.Show(Me, "Selecione um pedido para ter sua numeração inutilizada!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Validado = False
        End If


        Return Validado

    End Function

    ''' <summary>
    ''' From database version 13 on, inserts one record per number from de to ate inclusive, so 5 to
    ''' 7 gives three records and de greater than ate gives none. Date.Parse throws if
    ''' dataInutilizacao is not a readable date.
    ''' </summary>
    Private Sub LancarNFCeInutilizadas(de As Integer, ate As Integer, serie As Integer, dataInutilizacao As String)

        If MireriaConfig.VersaoBanco >= 13 Then
            Dim NumeroNotas As Integer = de
            Dim NumeroAteXNotas As Integer = ate
            For i As Integer = NumeroNotas To NumeroAteXNotas
                Dim objInutilizarPedido As New NFCeInutilizadas
                objInutilizarPedido.Numero = i
                objInutilizarPedido.Serie = serie
                objInutilizarPedido.Usuario_Codigo = Sessao.VendedorLogado.ID
                objInutilizarPedido.Usuario_Nome = Sessao.VendedorLogado.Nome
                objInutilizarPedido.LojaOrigem = Sessao.VendedorLogado.Loja
                objInutilizarPedido.Data_Inutilizacao = Date.Parse(dataInutilizacao)
                ControleNFCeInutilizadas.Inserir(objInutilizarPedido, False)
            Next
        End If

    End Sub

    Private Sub AdicionarFlagDatagrid()

        ' Removing the old checkbox and its handler first keeps repeated reloads from stacking
        ' checkboxes or running HeaderCheckBox_Clicked more than once per click.
        Dim ckAnterior As Control = dgNotasInutilizar.Controls(CK_SELECIONADO)
        If ckAnterior IsNot Nothing Then
            RemoveHandler ckAnterior.Click, AddressOf HeaderCheckBox_Clicked
            dgNotasInutilizar.Controls.Remove(ckAnterior)
            ckAnterior.Dispose()
        End If

        Dim ckSelecionado As New CheckBox
        ckSelecionado.Name = CK_SELECIONADO

        ' Row index -1 gives the header cell of column 0; the checkbox is offset by 8 and 2 pixels
        ' inside it.
        Dim displayRectangle = dgNotasInutilizar.GetCellDisplayRectangle(0, -1, True)
        ckSelecionado.Location = New Point(displayRectangle.Location.X + 8, displayRectangle.Location.Y + 2)
        ckSelecionado.BackColor = Color.White
        ckSelecionado.Size = New Size(18, 18)
        AddHandler ckSelecionado.Click, AddressOf HeaderCheckBox_Clicked
        dgNotasInutilizar.Controls.Add(ckSelecionado)
    End Sub

    Private Sub frmApiNFCeInutilizarLista_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopularNotasInutilzar()
    End Sub

    ''' <summary>
    ''' Copies the header checkbox state onto every row's Selecionado, then repaints the grid.
    ''' </summary>
    Private Sub HeaderCheckBox_Clicked(sender As Object, e As EventArgs)

        Dim ckSelecionado As CheckBox
        ckSelecionado = dgNotasInutilizar.Controls(CK_SELECIONADO)
        ckSelecionado.Focus()

        ' Clearing the selection and the current cell leaves no cell active while the bound values
        ' are changed underneath it.
        dgNotasInutilizar.ClearSelection()
        dgNotasInutilizar.CurrentCell = Nothing

        mListaNotas.ForEach(Sub(d)
                                d.Selecionado = ckSelecionado.Checked
                            End Sub)

        ' List(Of T) raises no change notifications, so the grid shows the new values only after
        ' this repaint.
        dgNotasInutilizar.Refresh()

    End Sub

    Private Sub rtbJustificativa_TextChanged(sender As Object, e As EventArgs) Handles rtbJustificativa.TextChanged
        ' Shows the character count that ValidarInutilizacao compares against 15.
        txtLetrasDigitadas.Text = String.Format("Letras:{0}", rtbJustificativa.Text.Length)
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Try

            If ValidarInutilizacao() Then

                Me.Cursor = Cursors.WaitCursor

                Dim Sucesso As New List(Of String)

                ' Selected orders are processed one at a time in grid order.
                For Each linha As DataGridViewRow In dgNotasInutilizar.Rows
                    If linha.Cells("Selecionado").Value = True Then

                        Dim Pedido As Pedido = mListaNotas(linha.Index).PedidoBase

                        Dim apiFiscal = NFCeWrapper.GetApiWrapper(Pedido.NFCe_ProtocoloVersao)
                        Dim msgErroInutilizacao As String = String.Empty
                        Dim objRet As RetBase
                        ' The order's own number is passed as both start and end, so each call
                        ' voids a single number; objRet carries the service return used below.
                        If NFCeUtils.InutilizarFaixa(Pedido.NFCe_NRO, Pedido.NFCe_NRO, Pedido.NFCe_Serie, objRet, rtbJustificativa.Text, msgErroInutilizacao) Then

                            ' The status is saved only after the voiding succeeds, and that keeps
                            ' the order out of the next GetNotasParaInutilizar result.
                            Pedido.NFCe_cStat = "102"
                            ControlePedidos.Atualizar(Pedido)

                            ' The voiding is recorded using the success timestamp from the service
                            ' return.
                            NFCeUtils.InutilizacaoLancarNFCe(Pedido.NFCe_NRO, Pedido.NFCe_NRO, Pedido.NFCe_Serie, objRet.DataHoraRetornoSucesso, objRet, False)
                            Sucesso.Add(String.Format("No pedido {0}, {1}.", Pedido.ID, SUCESSO_INUTILIZACAO))

                        Else

                            MessageBox.Show(String.Format("No pedido {0}, {1}.", Pedido.ID, msgErroInutilizacao), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ' The first failure stops the loop. Orders voided earlier in this pass
                            ' are already saved; their success lines are shown and the list is
                            ' reloaded below. Finally still restores the cursor.
                            Exit For

                        End If

                    End If
                Next

                ' Nothing succeeded, either because the first selected order failed or because no
                ' row was processed, so there is no summary and no reload.
                If Sucesso.Count = 0 Then Exit Sub

                Dim MsgSucesso As String = "Finalizado com sucesso!"

                Sucesso.ForEach(Sub(msg)
                                    MsgSucesso &= vbCrLf & msg
                                End Sub)
                MessageBox.Show(MsgSucesso, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' The reload passes False, so an empty list closes the form without the "nothing
                ' found" warning.
                PopularNotasInutilzar(False)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


End Class
