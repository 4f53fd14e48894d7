' Shows the open, non-delivery tables or tabs (Mesa records) from the local table database in a
' grid, lets the user narrow them by number, auxiliary ID, client, attendant, indicator and
' status, and shows the items and total of the matching or highlighted table. Load checks the
' connection, fills the status combo and calls Popular; each filter edit reruns Filtrar, which
' sets the grid's DataView RowFilter and then goes through FiltrarItens and PopularItem to
' ConfigurarLayout. The data controllers are created lazily and cached in fields for the life of
' the form. Once the dialog returns DialogResult.Yes, the caller is expected to call
' GetPedidoMesasSelecionadas first, because GetTotalServicoLancado, GetDescontoMesas and the extra
' entries in GetIDsMesasLancadas are only filled by that call. Option Compare Text makes the VB
' string operators here (such as <> "") case-insensitive, but it does not change .NET methods like
' Contains.
Option Compare Text

Imports Alrarel
Imports Alrarel.BarraDeTitulo
Imports System.ComponentModel
Imports Mireria
Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Dep.Uteis

Public Class frmMesasAbertas

    ''' <summary>
    ''' mListaMesas is the in-memory source for FiltrarItens; when no list is passed in, Popular
    ''' loads it through its ByRef parameter. mListaIDsMesasLancadas holds table numbers that
    ''' Popular leaves out of the grid, and GetPedidoMesasSelecionadas adds to it.
    ''' mValorMesaSelecionada is the total shown by ConfigurarLayout.
    ''' </summary>
    Private mListaMesas As List(Of Mesa), mListaIDsMesasLancadas As List(Of String), mValorMesaSelecionada As Decimal
    ''' <summary>
    ''' caller is late-bound: ConfigurarLayout reads its Name and nested controls, and
    ''' VoltarParaMesa calls ExibirMesaFromMesasAbertas on it. Every constructor leaves
    ''' mModoVisualizacao True.
    ''' </summary>
    Private mDescontoMesas As Decimal, mTotalServicoMesas As Decimal, caller As Object, mModoVisualizacao As Boolean


    Private mControleMesa As DataManager.Controle.ControleMesa
    Private mControleMesaItem As ControleMesaItem
    Private mControleVendedor As ControleVendedor
    Private mControleMercadoria As ControleMercadoria
    Private mControleCliente As ControleCliente

    ''' <summary>
    ''' A Nothing list is replaced with an empty one, so Popular's removal loop and the Add in
    ''' GetPedidoMesasSelecionadas always have a list to work on.
    ''' </summary>
    Public Sub New(listaIDsMesasLancadas As List(Of String))
        Me.New()
        If listaIDsMesasLancadas Is Nothing Then
            mListaIDsMesasLancadas = New List(Of String)
        Else
            mListaIDsMesasLancadas = listaIDsMesasLancadas
        End If

    End Sub

    Private Sub New()
        mModoVisualizacao = True
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' With a list supplied, Popular shows it as given: no database query runs and no launched IDs
    ''' are removed.
    ''' </summary>
    Public Sub New(mesas As List(Of Mesa), ByRef caller As Object)
        MyClass.New()
        mListaMesas = mesas
        Me.caller = caller
        mModoVisualizacao = True
    End Sub

    ''' <summary>
    ''' Built on first use and reused afterwards. The connection string, Servidor and Local all
    ''' point at the local table database selected by BAR_TipoBanco.
    ''' </summary>
    Private Function GetControleMesa() As DataManager.Controle.ControleMesa
        If mControleMesa Is Nothing Then
            mControleMesa = New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.LOCAL))
            mControleMesa.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesa.Local = Configuracao.Enuns.TipoLocal.LOCAL
        End If
        Return mControleMesa
    End Function

    ''' <summary>
    ''' Same lazy pattern and the same local table database as GetControleMesa; Popular uses it to
    ''' load each table's items.
    ''' </summary>
    Private Function GetControleMesaItem() As ControleMesaItem
        If mControleMesaItem Is Nothing Then
            mControleMesaItem = New ControleMesaItem(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.LOCAL))
            mControleMesaItem.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesaItem.Local = Configuracao.Enuns.TipoLocal.LOCAL
        End If
        Return mControleMesaItem
    End Function

    ''' <summary>
    ''' Unlike the table controllers, this one and the two below connect to the ECF location using
    ''' ServidorTipo.
    ''' </summary>
    Private Function GetControleVendedor() As ControleVendedor
        If mControleVendedor Is Nothing Then
            mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.ECF))
            mControleVendedor.Servidor = MireriaConfig.ServidorTipo
            mControleVendedor.Local = Configuracao.Enuns.TipoLocal.ECF
        End If
        Return mControleVendedor
    End Function

    Private Function GetControleMercadoria() As ControleMercadoria
        If mControleMercadoria Is Nothing Then
            mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.ECF))
            mControleMercadoria.Servidor = MireriaConfig.ServidorTipo
            mControleMercadoria.Local = Configuracao.Enuns.TipoLocal.ECF
        End If
        Return mControleMercadoria
    End Function

    Private Function GetControleCliente() As ControleCliente
        If mControleCliente Is Nothing Then
            mControleCliente = New ControleCliente(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.ECF))
            mControleCliente.Servidor = MireriaConfig.ServidorTipo
            mControleCliente.Local = Configuracao.Enuns.TipoLocal.ECF
        End If
        Return mControleCliente
    End Function

    ''' <summary>
    ''' Adds one item per Status_Mesa value, built from that value's description text and the value
    ''' itself. Filtrar later reads SelectedItem.Value as the status number.
    ''' </summary>
    Private Sub PopularComboStatus()

        cbStatus.DisplayMember = "Description"
        cbStatus.ValueMember = "Value"
        Dim values As Array = System.Enum.GetValues(GetType(Configuracao.Enuns.Status_Mesa))
        For Each statusMesa As Configuracao.Enuns.Status_Mesa In values
            Dim itemStatus = New dl(Of String, Integer)(Enumeradores.Util.GetEnumDescription(statusMesa), statusMesa)
            cbStatus.Items.Add(itemStatus)
        Next

    End Sub

    ''' <summary>
    ''' The table's column names are the names used by Filtrar's RowFilter expressions. Because
    ''' lista is ByRef and Load passes the mListaMesas field, a list loaded here is stored in that
    ''' field.
    ''' </summary>
    Private Sub Popular(ByRef lista As List(Of Mesa))

        Dim tabela As New DataTable
        tabela.Columns.Add("ID", GetType(String))
        tabela.Columns.Add("DataHoraLancamento", GetType(String))
        tabela.Columns.Add("nomeCliente", GetType(String))
        tabela.Columns.Add("IDAuxiliar", GetType(String))
        tabela.Columns.Add("CodigoAtendimento", GetType(String))
        tabela.Columns.Add("NomeAtendimento", GetType(String))
        tabela.Columns.Add("NomeIndicador", GetType(String))
        tabela.Columns.Add("Status", GetType(Configuracao.Enuns.Status_Mesa))


        dvMesas.AutoGenerateColumns = False
        If lista Is Nothing Then
            ' Only records whose Delivery column is 0 are fetched; an empty or Nothing result ends
            ' up as an empty list.
            lista = Me.GetControleMesa.BuscarByWhereSemItens(String.Format("{0}=0", "Delivery"))

            If lista Is Nothing Then
                lista = New List(Of Mesa)
            End If

            ' Non-numeric IDs are skipped. For each numeric ID only the first matching table is
            ' removed; when nothing matches, Remove(Nothing) finds nothing and the list is
            ' unchanged.
            For Each numeroMesa In Me.mListaIDsMesasLancadas
                If (IsNumeric(numeroMesa)) Then
                    Dim mesasLancadas = From MesaAberta In lista Where MesaAberta.ID = CInt(numeroMesa)
                    lista.Remove(mesasLancadas.FirstOrDefault)
                End If
            Next

        End If

        ' lbTotal below counts the rows added, and only tables with MesaFechada False get a row.
        For Each mesaAtual In (From f In lista Where Not f.MesaFechada)

            Dim mTempoMesaMinutos As Integer = 0, mTotalMesaMinutos As String
            ' Elapsed whole minutes since opening. TimeSpan spreads them into days, hours and
            ' minutes: 1505 minutes gives "1 d,01:05 h", and 95 minutes gives "01:35 horas".
            mTempoMesaMinutos = CInt(DateDiff(DateInterval.Minute, mesaAtual.DataHoraAbertura, Date.Now))
            Dim mMesaAbertaTempo As New TimeSpan(0, mTempoMesaMinutos, 0)
            If (mMesaAbertaTempo.Days > 0) Then
                mTotalMesaMinutos = String.Format("{0} d,{1}:{2} h", mMesaAbertaTempo.Days, mMesaAbertaTempo.Hours.ToString("00"), mMesaAbertaTempo.Minutes.ToString("00"))
            Else
                mTotalMesaMinutos = String.Format("{0}:{1} horas", mMesaAbertaTempo.Hours.ToString("00"), mMesaAbertaTempo.Minutes.ToString("00"))
            End If

            ' Runs one item query per shown table and stores the result on the same Mesa object
            ' that mListaMesas holds.
            mesaAtual.Itens = Me.GetControleMesaItem.BuscarByWhere(String.Format("IDMesa={0}", mesaAtual.ID))

            tabela.Rows.Add(
                            mesaAtual.ID,
                            mTotalMesaMinutos,
                            mesaAtual.NomeCliente,
                            mesaAtual.IDAuxiliar,
                            mesaAtual.CodigoAtendimento,
                            mesaAtual.NomeAtendimento,
                            mesaAtual.NomeIndicador,
                            mesaAtual.Status
                            )
        Next

        ' A binding failure is logged rather than raised, and the count below is still written.
        Try
            dvMesas.DataSource = tabela
        Catch ex As Exception
            LogException.Main(ex, ex.Message, True)
        End Try

        lbTotal.Text = String.Format("{0} mesa(s) aberta(s)", tabela.Rows.Count.ToString)
    End Sub

    ''' <summary>
    ''' Relies on dvMesas having a current row; without one, CurrentRow is Nothing and the call
    ''' fails.
    ''' </summary>
    Public Function GetMesaDetalhar() As Integer
        Return GetNumeroMesa()
    End Function

    ''' <summary>
    ''' Builds a DataView filter expression with one clause for each filled box, joined with AND,
    ''' and applies it to the grid's bound table.
    ''' </summary>
    Private Sub Filtrar()

        dvItensSelecionados.Rows.Clear()

        Try
            Dim mIdMesaTexto As String
            mIdMesaTexto = txtID.Text

            Dim mIdAuxliarMesa As String
            mIdAuxliarMesa = txtIDAuxiliar.Text

            Dim rowFilter As String
            Dim mIDMesa As Integer = 0
            Dim mIDAuxiliar As Integer = 0

            rowFilter = String.Empty
            Dim mRetornaSemFiltro As Boolean = True
            If IsNumeric(mIdMesaTexto) Then
                ' Numbers are reparsed before quoting, so "007" becomes ID = '7' and matches the
                ' string column value "7". Text outside Integer range fails on the next line and
                ' goes to the Catch.
                rowFilter += String.Format("ID = '{0}' ", CLng(mIdMesaTexto))
                mIDMesa = mIdMesaTexto
                mRetornaSemFiltro = False
            End If

            If IsNumeric(mIdAuxliarMesa) Then
                If Not String.IsNullOrEmpty(rowFilter) Then
                    rowFilter += "AND "
                End If
                rowFilter += String.Format("IDAuxiliar = '{0}' ", CLng(mIdAuxliarMesa))
                mIDAuxiliar = mIdAuxliarMesa
                mRetornaSemFiltro = False
            End If

            If Not String.IsNullOrEmpty(txtNomeCliente.Text) Then
                If Not String.IsNullOrEmpty(rowFilter) Then
                    rowFilter += " AND "

                End If
                ' Single quotes are doubled so a name such as O'Neil stays a valid literal, and
                ' *...* makes this a substring match.
                rowFilter += String.Format("nomeCliente like '*{0}*'", txtNomeCliente.Text.Replace("'", "''"))
                mRetornaSemFiltro = False
            End If

            If Not String.IsNullOrEmpty(txtAtendente.Text) Then
                If Not String.IsNullOrEmpty(rowFilter) Then
                    rowFilter += " AND "
                End If
                ' A numeric attendant matches the code exactly; any other text matches the
                ' attendant's name as a substring.
                If IsNumeric(txtAtendente.Text) Then
                    rowFilter += String.Format(String.Format("CodigoAtendimento = '{0}' ", CLng(txtAtendente.Text)))
                Else
                    rowFilter += String.Format(String.Format("NomeAtendimento like '*{0}*' ", txtAtendente.Text.Replace("'", "''")))
                End If
                mRetornaSemFiltro = False
            End If

            If Not String.IsNullOrEmpty(txtIndicador.Text) Then
                If Not String.IsNullOrEmpty(rowFilter) Then
                    rowFilter += " AND "
                End If
                rowFilter += String.Format(String.Format("NomeIndicador like '*{0}*' ", txtIndicador.Text.Replace("'", "''")))

                mRetornaSemFiltro = False
            End If

            If cbStatus.Text <> "" Then
                If Not String.IsNullOrEmpty(rowFilter) Then
                    rowFilter += " AND "
                End If
                ' Compares the enum column with the integer Value of the item added by
                ' PopularComboStatus.
                rowFilter += String.Format(String.Format("Status = {0}", CInt(cbStatus.SelectedItem.Value)))

                mRetornaSemFiltro = False
            End If

            ' With no filter the whole list is shown and the item panel is emptied. Otherwise the
            ' items only appear when FiltrarItens finds a table whose number equals mIDMesa, so a
            ' filter without a table number leaves the panel empty.
            If mRetornaSemFiltro Then
                dvMesas.DataSource.DefaultView.RowFilter = String.Empty
                dvMesas.ClearSelection()
                Me.PopularItem()
            Else
                If Not IsNothing(dvMesas.DataSource) Then
                    dvMesas.DataSource.DefaultView.RowFilter = rowFilter
                End If
                Me.FiltrarItens(mIDMesa, mIDAuxiliar, txtNomeCliente.Text, txtAtendente.Text)
            End If

            ' Rows.Count now counts only the rows the filter lets through.
            lbTotal.Text = String.Format("{0} mesa(s) aberta(s)", dvMesas.Rows.Count.ToString)

        Catch ex As Exception
            Call LogException.Main(ex, ex.Message, True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Function GetEnumType() As Type
        Return GetType(Configuracao.Enuns.Status_Mesa)
    End Function

    ''' <summary>
    ''' Filters the in-memory mListaMesas, not the grid's view, and requires an exact table-number
    ''' match. Here a numeric attendant uses Contains on the code's text, so "1" also matches code
    ''' 12. This differs from the exact match in Filtrar. An empty list does nothing, leaving the
    ''' panel as the caller cleared it.
    ''' </summary>
    Private Sub FiltrarItens(mIDMesa As Long, mIDAuxiliar As Long, mNomeCliente As String, mAtendente As String)
        If mListaMesas.Count > 0 Then
            Dim mListaMesasFiltrada As List(Of Mesa)
            If mIDAuxiliar > 0 Then
                mListaMesasFiltrada = (From f As Mesa In mListaMesas Where ((f.ID = mIDMesa) And (f.IDAuxiliar = mIDAuxiliar))).ToList
            Else
                mListaMesasFiltrada = (From f As Mesa In mListaMesas Where ((f.ID = mIDMesa))).ToList
            End If

            If Not String.IsNullOrEmpty(mNomeCliente) Then
                mListaMesasFiltrada = mListaMesasFiltrada.Where(Function(f As Mesa) nz(f.NomeCliente, String.Empty).ToString.Contains(mNomeCliente)).ToList
            End If

            ' RowEnter passes 0, which arrives here as "0", so the attendant test is skipped for
            ' row navigation.
            If (Not String.IsNullOrEmpty(mAtendente) And mAtendente <> "0") Then
                If (IsNumeric(mAtendente)) Then
                    mListaMesasFiltrada = mListaMesasFiltrada.Where(Function(f As Mesa) nz(f.CodigoAtendimento, String.Empty).ToString.Contains(mAtendente)).ToList
                Else
                    mListaMesasFiltrada = mListaMesasFiltrada.Where(Function(f As Mesa) nz(f.NomeAtendimento, String.Empty).ToString.Contains(mAtendente)).ToList
                End If
            End If


            If mListaMesasFiltrada.Count > 0 Then
                Me.PopularItem(mListaMesasFiltrada.FirstOrDefault)
            Else
                Me.PopularItem()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the table from the database by ID, so the panel shows current items rather than
    ''' those in mListaMesas. The total is the sum of each truncated ValorItem minus the table's
    ''' DescontoValor. When the table or its items are missing, the grid is not cleared here and the
    ''' total stays 0.
    ''' </summary>
    Private Sub PopularItem(Optional mMesaSelecionada As Mesa = Nothing)
        mValorMesaSelecionada = 0
        If mMesaSelecionada IsNot Nothing Then
            mMesaSelecionada = Me.GetControleMesa.BuscarById(mMesaSelecionada.ID)

            If mMesaSelecionada IsNot Nothing AndAlso mMesaSelecionada.Itens IsNot Nothing Then
                If mMesaSelecionada.Itens.Count > 0 Then

                    dvItensSelecionados.Rows.Clear()
                    dvItensSelecionados.ClearSelection()

                    For Each MesaItem In mMesaSelecionada.Itens
                        ' Each item gets the session's service rate before its values are read
                        ' into the row.
                        MesaItem.PercentualServico = Util.Sessao.GetTaxaServico()
                        Dim r = dvItensSelecionados.Rows.Add(MesaItem.ID, _
                                                             MesaItem.CodigoPesquisa, _
                                                             MesaItem.Descricao, _
                                                             MesaItem.QuantidadeVendida.ToString("0.000"), _
                                                             MesaItem.ValorSubTotalItem.ToString("0.00"))
                        ' Cancelled items stay in the list but are shown in red with
                        ' strike-through.
                        If MesaItem.Cancelado Then
                            dvItensSelecionados.Rows(r).DefaultCellStyle.ForeColor = Color.Red
                            dvItensSelecionados.Rows(r).DefaultCellStyle.Font = New Font("Tahoma", 9.75, FontStyle.Strikeout)
                        End If
                        mValorMesaSelecionada += Truncar.ValorECF(MesaItem.ValorItem)
                    Next
                    mValorMesaSelecionada -= mMesaSelecionada.DescontoValor

                End If
            End If
            ConfigurarLayout()

        Else
            dvItensSelecionados.Rows.Clear()
            mValorMesaSelecionada = 0
            ConfigurarLayout()
        End If

    End Sub

    ''' <summary>
    ''' Called on load and after every PopularItem, so the "Total da ..." label always shows the
    ''' latest mValorMesaSelecionada. For example, it reads "Total da Comanda 12.50" when
    ''' Vendas_PesquisarPorComanda is on.
    ''' </summary>
    Private Sub ConfigurarLayout()
        Dim tipoExibicao As String = IIf(MireriaConfig.Vendas_PesquisarPorComanda, "Comanda", "Mesa")
        lbMesa.Text = String.Format("{0}s", tipoExibicao)
        lbItensMesa.Text = String.Format("Itens da {0}", tipoExibicao)
        lbTotalMesa.Text = String.Format("Total da {0} {1}", tipoExibicao, mValorMesaSelecionada.ToString("0.00"))
        dvMesas.Columns(0).HeaderText = tipoExibicao

        If Not MireriaConfig.Modulos_SelecionarIndicador Then
            lblIndicador.Visible = False
            txtIndicador.Visible = False
        End If

        If Not MireriaConfig.BAR_IdentificarMesaNaComanda Then
            lblComanda.Text = tipoExibicao
            ' Setting filter column 1 to zero width hides the auxiliary-ID box, and turning off
            ' its TabStop keeps focus from landing on it.
            tblFiltrosMesaAberta.ColumnStyles(1) = New ColumnStyle(SizeType.Absolute, 0)
            txtIDAuxiliar.TabStop = False
        End If

        Select Case MireriaConfig.Vendas_TipoPesquisa
            Case Configuracao.Modelos.Tipos.TipoPesquisa.CODIGO
                dvItensSelecionados.Columns(1).HeaderText = "Código"
            Case Configuracao.Modelos.Tipos.TipoPesquisa.EAN
                dvItensSelecionados.Columns(1).HeaderText = "EAN"
            Case Configuracao.Modelos.Tipos.TipoPesquisa.REFERENCIA
                dvItensSelecionados.Columns(1).HeaderText = "Referência"
        End Select
        ' The steps below need a caller, so a form built without one stops here.
        If IsNothing(caller) Then Exit Sub

        If MireriaConfig.Bar_FiltrarMesaGarcon And caller.name = "frmBarLancamento" Then
            lblAtendente.Visible = False
            txtAtendente.Visible = False

            If caller.Name = "frmBarLancamento" Then
                Dim tela As Object
                ' Walks the caller's controls by name down to its attendant box. Assigning the
                ' text here raises txtAtendente.TextChanged, so Filtrar reruns with the caller's
                ' attendant.
                tela = caller.controls.Item("pnContent").controls.Item("pnlCabecalho").controls.Item("tblInfoAtendenteMesaObs").controls.Item("txtAtendente").text
                txtAtendente.Text = tela
            End If
        End If

    End Sub

    Private Function GetNumeroMesa() As Integer
        ' Reads the column named dgCelMesa; other methods read cell index 0.
        Return CInt(dvMesas.CurrentRow.Cells("dgCelMesa").Value)
    End Function

    ''' <summary>
    ''' Errors from the late-bound call are logged and shown, and the form stays open.
    ''' </summary>
    Private Sub VoltarParaMesa()
        Try
            caller.ExibirMesaFromMesasAbertas(GetNumeroMesa())
            Me.Close()
        Catch ex As Exception
            Call LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Used as a connection probe: only an exception counts as failure, so a missing record 1 still
    ''' returns True.
    ''' </summary>
    Private Function TestarConexaoBancoMesas() As Boolean
        Try
            Me.GetControleMesa.BuscarById(1)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Merges every selected table into one Pedido. The first table found creates it with
    ''' Conversao.MesaToPedido, and later tables only append their items, so the order-level fields
    ''' come from that first table. Each table is marked Lacrar and saved right away, so a second
    ''' call repeats those updates and adds the IDs again.
    ''' </summary>
    Public Function GetPedidoMesasSelecionadas() As Pedido
        mTotalServicoMesas = 0
        Dim mPedido As Pedido

        Dim mDescontoTotal As Decimal = 0
        Dim mItensListaPedidos As New List(Of PedidoItem)

        ''NOVO MECANISMO DETECTAR OS ITENS SELECIONADOS
        For Each LinhaMesa As DataGridViewRow In dvMesas.SelectedRows
            Dim mIDMesa As Integer = CInt(LinhaMesa.Cells(0).Value)
            ' The Integer is stored in its string form, and it is added even when no matching
            ' table is found below.
            mListaIDsMesasLancadas.Add(mIDMesa)
            Dim mMesaTemp As Mesa = GetControleMesa.BuscarById(mIDMesa)
            If mMesaTemp Is Nothing Then
            Else
                For Each mMesaItem As MesaItem In mMesaTemp.Itens
                    mMesaItem.PercentualServico = Util.Sessao.GetTaxaServico
                Next
                mDescontoTotal += mMesaTemp.DescontoValorPromocao
                mTotalServicoMesas += mMesaTemp.ValorTotalServico

                mMesaTemp.Lacrar = True
                Me.GetControleMesa.Atualizar(mMesaTemp)

                If mPedido Is Nothing Then
                    mPedido = Conversao.MesaToPedido(mMesaTemp, Util.Sessao.EmpresaLogada, Nothing, True,,)
                Else
                    mPedido.Itens.AddRange(Conversao.MesaToPedido(mMesaTemp, Util.Sessao.EmpresaLogada, Nothing, True,,).Itens)
                End If
            End If
        Next
        If mPedido Is Nothing Then
            Return Nothing
        Else
            ' Worked example: an order DescontoValor of 10 with promotion discounts of 3 and 2
            ' leaves mDescontoMesas at 5.
            mDescontoMesas = mPedido?.DescontoValor - mDescontoTotal
            Return mPedido
        End If
    End Function

    Public Function GetIDsMesasLancadas() As List(Of String)
        Return mListaIDsMesasLancadas
    End Function

    Public Function GetTotalServicoLancado() As Decimal
        Return mTotalServicoMesas
    End Function

    Public Function GetDescontoMesas() As Decimal
        Return mDescontoMesas
    End Function

    ''' <summary>
    ''' PopularComboStatus and Popular run only when the connection test passes, but
    ''' ConfigurarLayout always runs.
    ''' </summary>
    Private Sub frmMesasLivres_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If TestarConexaoBancoMesas() Then
            PopularComboStatus()
            Popular(mListaMesas)
        Else
            MessageBox.Show("Não foi possivel visualizar as mesas/comandas abertas, pois não há conexão com o banco de mesas.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        ConfigurarLayout()
        txtID.Focus()
    End Sub

    Private Sub frmMesasLivres_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            btnConfirmar_Click(sender, e)
        End If
    End Sub

    Private Sub txtID_TextChanged(sender As Object, e As EventArgs) Handles txtID.TextChanged
        Filtrar()
    End Sub

    Private Sub txtIDAuxiliar_TextChanged(sender As Object, e As EventArgs) Handles txtIDAuxiliar.TextChanged
        Filtrar()
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes a form shown with ShowDialog; with no selected row the dialog
    ''' stays open and shows the typed number.
    ''' </summary>
    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        If dvMesas.SelectedRows.Count > 0 Then
            Me.DialogResult = DialogResult.Yes
        Else
            Dim tipoExibicao As String = IIf(MireriaConfig.Vendas_PesquisarPorComanda, "Comanda", "Mesa")
            MessageBox.Show(String.Format("A {0} {1} não existe ou não houve consumo!", tipoExibicao, txtID.Text), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to the auxiliary ID when tables are identified on the tab, otherwise to
    ''' the grid or the confirm button. Only digits 48 to 57 and backspace 8 are accepted, so the
    ''' Enter character itself is also suppressed.
    ''' </summary>
    Private Sub txtID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtID.KeyPress
        If e.KeyChar = ChrW(13) Then
            If MireriaConfig.BAR_IdentificarMesaNaComanda = True Then
                txtIDAuxiliar.Focus()
            Else
                If mModoVisualizacao Then
                    dvMesas.Focus()
                Else
                    btnConfirmar.Focus()
                End If
            End If
        End If

        If (Asc(e.KeyChar) <> 8) Then
            If (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtIDAuxiliar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtIDAuxiliar.KeyPress
        If e.KeyChar = ChrW(13) Then
            ' Focus goes back to the table number when it is not numeric, so a tab number is not
            ' confirmed on its own.
            If IsNumeric(txtID.Text) Then
                If mModoVisualizacao Then
                    dvMesas.Focus()
                Else
                    btnConfirmar.Focus()
                End If
            Else
                txtID.Focus()
            End If
        End If

        If (Asc(e.KeyChar) <> 8) Then
            If (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub btnCloseForm_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub


    ''' <summary>
    ''' Keeps the item panel in step with the highlighted row whenever the grid's current row
    ''' changes, including while binding or filtering.
    ''' </summary>
    Private Sub dvMesas_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dvMesas.RowEnter
        If mModoVisualizacao Then
            If dvMesas.Rows.Count > 0 Then
                dvItensSelecionados.Rows.Clear()

                Me.FiltrarItens(CInt(dvMesas.Rows(e.RowIndex).Cells(0).Value), 0, String.Empty, 0)

            End If
        End If
    End Sub


    Private Sub txtID_Leave(sender As Object, e As EventArgs) Handles txtID.Leave
    End Sub

    ''' <summary>
    ''' Each filter box and the status combo rerun the whole Filtrar on every change.
    ''' </summary>
    Private Sub txtNomeCliente_TextChanged(sender As Object, e As EventArgs) Handles txtNomeCliente.TextChanged
        Filtrar()
    End Sub

    Private Sub txtAtendente_TextChanged(sender As Object, e As EventArgs) Handles txtAtendente.TextChanged
        Filtrar()
    End Sub

    Private Sub txtIndicador_TextChanged(sender As Object, e As EventArgs) Handles txtIndicador.TextChanged
        Filtrar()
    End Sub

    Private Sub cbStatus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbStatus.SelectedIndexChanged
        Filtrar()
    End Sub

    Private Sub barraTitulo_OnCloseClick(sender As Object, e As EventArgs) Handles barraTitulo.OnCloseClick
        Me.Close()
    End Sub
End Class
