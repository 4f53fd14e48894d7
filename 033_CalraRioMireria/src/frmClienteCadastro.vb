' Client registration form: it opens empty or on a given client, fills its lists from the local
' tables, looks up an address by CEP, and finds existing clients by code or phone. Load binds the
' lists and then calls either CarregarCliente or Limpar. Both reset the shared state (mCliente,
' mListaTelefones, mListaTelefonesExcluidos, mLinhaEditada, mCEPPesquisado, mStrTelefone) that the
' later handlers read. The contact grid is rebuilt from mListaTelefones by PreencherTelefones
' after every change, and each row carries its ClienteFone in Tag. Saving runs Validar and
' PreencherCliente, inserts or updates the client, deletes the removed phones and writes the
' remaining ones under the client's ID, then closes with OK or stays open, depending on the
' constructor and RetornarClienteCadastrado.
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.wsCorreiosBuscaCEP

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmClienteCadastro
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Base disposal sits in Finally so the form's own resources are still released if
        ' disposing a component throws.
        Try
            ' components stays Nothing when the designer created no container-owned components.
            ' When disposing is False (finalizer path), other managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnPesquisaFone As System.Windows.Forms.Button
    Friend WithEvents btnPesquisaCEP As System.Windows.Forms.Button
    Friend WithEvents btnPesquisar As System.Windows.Forms.Button
    Friend WithEvents btnNovo As System.Windows.Forms.Button
    Friend WithEvents cbVendedor As System.Windows.Forms.ComboBox
    Friend WithEvents lblVendedor As System.Windows.Forms.Label
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents txtInscricaoEstadual As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblInscricaoEstadual As System.Windows.Forms.Label
    Friend WithEvents lblTipoCliente As System.Windows.Forms.Label
    Friend WithEvents cbIndIEDest As System.Windows.Forms.ComboBox
    Friend WithEvents lbIndIEDest As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level declares a Private field, so these carry the same access as the Private
    ''' fields further down.
    ''' </summary>
    Dim mDriver As Driver(Of Object)
    ''' <summary>
    ''' The client being edited, Nothing while a new one is typed; btnSalvar_Click inserts when its
    ''' ID is 0, otherwise updates, and stores the saved client back here.
    ''' </summary>
    Dim mCliente As Cliente
    ''' <summary>
    ''' Cities of the selected UF, reloaded by cbUF_SelectedValueChanged; while it is Nothing,
    ''' SelecionarCidade searches an empty list and keeps the city as text.
    ''' </summary>
    Dim mCidades As List(Of NFeCidade)
    ''' <summary>
    ''' Contact phones behind the grid; the grid is only a view of this list, and saving writes
    ''' every entry under the client's ID.
    ''' </summary>
    Dim mListaTelefones As List(Of ClienteFone)
    ''' <summary>
    ''' Phones removed from the grid that already had a database ID; they are deleted on the next
    ''' save and the list is then cleared. Phones never saved (ID 0) are just dropped.
    ''' </summary>
    Dim mListaTelefonesExcluidos As List(Of ClienteFone)
    ''' <summary>
    ''' Grid row whose phone sits in the edit boxes; while it is set, btnSalvarTelefone_Click
    ''' changes that row's ClienteFone instead of adding a new one.
    ''' </summary>
    Dim mLinhaEditada As DataGridViewRow
    Dim mCancelarFechamento As Boolean
    ''' <summary>
    ''' Main phone as last loaded or saved; txtTelefonePrincipal_Leave skips the duplicate lookup
    ''' when the typed digits equal it.
    ''' </summary>
    Dim mStrTelefone As String
    Dim mStrNomeCliente As String
    Private mWsCorreios As wsCorreiosSoapClient
    ''' <summary>
    ''' Set only by New(habilitarPesquisas); it shows the code and phone searches and the list and
    ''' New buttons, and enables F1, F2 and F6.
    ''' </summary>
    Private mHabilitarPesquisas As Boolean
    ''' <summary>
    ''' True once the current CEP has been looked up, or loaded as a full CEP, so leaving the box
    ''' doesn't ask again; any change to the CEP text clears it.
    ''' </summary>
    Private mCEPPesquisado As Boolean
    Private mRetornarClienteCadastrado As Boolean
    Private mCadastroRapido As Boolean
    ''' <summary>
    ''' True when the form was built without the searches; it, or RetornarClienteCadastrado, makes a
    ''' successful save close the form with OK.
    ''' </summary>
    Private mRetornarAposCadastrarCliente As Boolean

    ''' <summary>
    ''' Raised on any edit of the name and lowered after a successful save.
    ''' </summary>
    Private digitou As Boolean
    Private Const BRIVEVO_SEM_CONEXAO As String = "Não foi possível se conectar ao servidor"
    ''' <summary>
    ''' Text of the CEP box when nothing is typed, which txtCEP_Leave treats as no CEP.
    ''' </summary>
    Private Const CEP_VAZIO As String = "     -"
    ''' <summary>
    ''' cbTipoCliente's designed Top, captured on Load so it can be restored when the person stops
    ''' being a company.
    ''' </summary>
    Private mCbTipoClienteTopPosition As Integer
    Private mDDDPreCadastro As String
    Private mFonePreCadastro As String
    Private mCPF As String
    Private mNome As String
    ''' <summary>
    ''' QUERO_BONUS locks the person type to FISICA on Load and makes the CPF required in Validar.
    ''' </summary>
    Private mTipoCadastro As TipoCadastro

    ''' <summary>
    ''' The register opened on a client (Nothing for a new one); cadastroRapido is the short form the
    ''' sale's client picker (frmCliente) asks for.
    ''' </summary>
    Public Sub New(cliente As Cliente, cadastroRapido As Boolean)
        InitializeComponent()
        ' Only stored here; Load decides from mCliente whether to fill or clear the boxes, after
        ' the lists the client's values are selected from have been bound.
        mCliente = cliente
        mCadastroRapido = cadastroRapido
    End Sub

    ''' <summary>
    ''' A new client. habilitarPesquisas: the full register (F6 of the main window), which also finds
    ''' clients by code, phone or the client list and stays open for the next one; without it (a
    ''' caller that lists the clients itself) the register closes with OK on the client it saved.
    ''' </summary>
    Public Sub New(habilitarPesquisas As Boolean)
        ' The full or chooser form always starts on a new client and never in the short layout.
        Me.New(Nothing, False)
        mHabilitarPesquisas = habilitarPesquisas
        ' New(True) keeps the form open after saving and reports the code; New(False) closes with
        ' OK on the saved client.
        mRetornarAposCadastrarCliente = Not habilitarPesquisas
    End Sub

    ''' <summary>When set, the register closes with OK on the client it saved, for the caller to pick.</summary>
    Public Property RetornarClienteCadastrado As Boolean
        Get
            Return mRetornarClienteCadastrado
        End Get
        Set(value As Boolean)
            mRetornarClienteCadastrado = value
        End Set
    End Property

    ''' <summary>The client the register shows or saved.</summary>
    Public ReadOnly Property GetClienteSelecionado As Cliente
        Get
            Return mCliente
        End Get
    End Property

    ''' <summary>
    ''' Keeps only the digits, so mask characters and separators drop out: "(11) 9999-8888" gives
    ''' "1199998888", and Nothing gives an empty string.
    ''' </summary>
    Private Shared Function Digitos(texto As String) As String
        Return New String(If(texto, "").Where(Function(c) Char.IsDigit(c)).ToArray())
    End Function

    ''' <summary>F1 code, F2 phone, F6 client list (only with the searches), F3 save, F5 a new client; ESC is the CancelButton.</summary>
    Private Sub frmClienteCadastro_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                If mHabilitarPesquisas Then txtPesquisaCodigo.Focus()
            Case Keys.F2
                If mHabilitarPesquisas Then txtPesquisaFone.Focus()
            Case Keys.F3
                ' F3 saves in every mode and goes through the same validation as the button.
                btnSalvar_Click(btnSalvar, EventArgs.Empty)
            Case Keys.F5
                ' F5 follows btnNovo's visibility, which Load ties to mHabilitarPesquisas.
                If btnNovo.Visible Then btnNovo_Click(btnNovo, EventArgs.Empty)
            Case Keys.F6
                If mHabilitarPesquisas Then btnPesquisar_Click(btnPesquisar, EventArgs.Empty)
            Case Else
                ' Any other key leaves e.Handled untouched, so the controls receive it as usual.
                Exit Sub
        End Select
        e.Handled = True
    End Sub

    Private Sub frmClienteCadastro_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The search controls are hidden rather than disabled, so the short and chooser forms show
        ' none of them.
        For Each c As Control In {Label14, txtPesquisaCodigo, btnPesquisaCodigo, Label15, txtPesquisaFone, btnPesquisaFone, btnPesquisar, btnNovo}
            c.Visible = mHabilitarPesquisas
        Next
        ' The short register: name, documents and address, without the contact phones and the seller.
        GroupBox1.Visible = Not mCadastroRapido
        lblVendedor.Visible = Not mCadastroRapido
        cbVendedor.Visible = Not mCadastroRapido
        ' Captured before Limpar or CarregarCliente sets the person type, because that change can
        ' move cbTipoCliente.
        mCbTipoClienteTopPosition = cbTipoCliente.Top
        ' The recipient's IE indicator of the NF-e (Cliente.indIEDest: 1, 2 or 9).
        cbIndIEDest.Items.Clear()
        ' The order matters: indexes 0, 1 and 2 stand for indIEDest 1, 2 and 9 in CarregarCliente
        ' and PreencherCliente.
        cbIndIEDest.Items.AddRange({"1 - CONTRIBUINTE ICMS", "2 - CONTRIBUINTE ISENTO", "9 - NAO CONTRIBUINTE"})
        ' A failing table lookup leaves the later lists unbound and is only logged; the form still
        ' opens.
        Try
            cbBairro.DataSource = ControleFactory(Of Bairro).GetLocal.BuscarTodos().Select(Function(b) b.tl).ToList()
            cbTipoCliente.DataSource = ControleFactory(Of Global.Mireria.DataManager.ClienteTipo).GetLocal.BuscarTodos().Select(Function(t) t.GRP_DESCRI).ToList()
            ' Only active sellers are listed, so a client whose seller is deactivated shows no
            ' seller.
            cbVendedor.DataSource = ControleFactory(Of Vendedor).GetLocal.BuscarByField("Desativado", False)
            cbVendedor.DisplayMember = "Nome"
            ' ValueMember ID lets CarregarCliente select by VendedorCodigo and PreencherCliente
            ' read it back with CInt.
            cbVendedor.ValueMember = "ID"
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
        txtNomeCliente.AutoCompleteCustomSource.AddRange(Util.Sessao.BaseAutocompletes.ClientesNome.ToArray())

        ' The lists are already bound here, so the loaded client's neighbourhood, type and seller
        ' can be selected.
        If mCliente IsNot Nothing Then
            CarregarCliente(mCliente)
        Else
            Limpar()
            ' The pre-filled values apply only to a new client; the DDD and the number are joined
            ' into the main phone.
            If mFonePreCadastro IsNot Nothing Then txtTelefonePrincipal.Text = mDDDPreCadastro & mFonePreCadastro
            If mCPF IsNot Nothing Then txtCPF.Text = mCPF
            If mNome IsNot Nothing Then txtNomeCliente.Text = mNome
        End If
        ' The programme takes people only.
        If mTipoCadastro = TipoCadastro.QUERO_BONUS Then
            cbTipoPessoa.Text = "FISICA"
            cbTipoPessoa.Enabled = False
        End If
    End Sub

    ''' <summary>Empties the register for a new client.</summary>
    Private Sub Limpar()
        ' With no client held, the next save inserts a new one.
        mCliente = Nothing
        For Each c As Control In {txtTelefonePrincipal, txtNomeCliente, txtCEP, txtEndereco, txtNumero, txtReferencia, txtDTNascimento,
                                  txtEmail, txtCPF, txtInscricaoEstadual, txtContato, txtDDD, txtTelefone}
            c.Text = String.Empty
        Next
        cbBairro.Text = String.Empty
        cbUF.SelectedIndex = -1
        ' Dropping the city list here is needed because clearing the UF doesn't reload it; an
        ' empty UF makes cbUF_SelectedValueChanged return early.
        cbCidade.DataSource = Nothing
        cbCidade.Text = String.Empty
        cbTipoPessoa.Text = "FISICA"
        ' Index 2 is 9 - NAO CONTRIBUINTE, the default for a new client.
        cbIndIEDest.SelectedIndex = 2
        If cbVendedor.Items.Count > 0 Then cbVendedor.SelectedIndex = -1
        mStrTelefone = String.Empty
        mStrNomeCliente = String.Empty
        mCEPPesquisado = False
        mListaTelefones = New List(Of ClienteFone)
        ' Fresh lists, so a previous client's phones can't be deleted or saved with the next one.
        mListaTelefonesExcluidos = New List(Of ClienteFone)
        mLinhaEditada = Nothing
        PreencherTelefones()
        txtTelefonePrincipal.Focus()
    End Sub

    Private Sub CarregarCliente(cliente As Cliente)
        ' Starts from a clean state so no pending deletes or edited row carry over; Limpar sets
        ' mCliente to Nothing, hence the assignment after it.
        Limpar()
        mCliente = cliente
        mStrTelefone = cliente.Fone
        mStrNomeCliente = cliente.NomeFantasia
        txtTelefonePrincipal.Text = cliente.Fone
        txtNomeCliente.Text = cliente.NomeFantasia
        txtCEP.Text = cliente.CEP
        ' Set after the text, because txtCEP_TextChanged clears the flag; a stored CEP with 8
        ' digits counts as looked up, so leaving the box won't overwrite the saved address.
        mCEPPesquisado = Digitos(cliente.CEP).Length = 8
        txtEndereco.Text = cliente.Endereco
        txtNumero.Text = cliente.EnderecoNumero
        cbBairro.Text = cliente.Bairro
        ' Setting the UF reloads mCidades through its handler before SelecionarCidade searches
        ' that list.
        cbUF.Text = cliente.UF
        SelecionarCidade(cliente.Cidade, cliente.CodigoCidade.ToString())
        txtReferencia.Text = cliente.PontoReferencia
        txtDTNascimento.Text = If(cliente.DataNascimento.HasValue, cliente.DataNascimento.Value.ToString("dd/MM/yyyy"), String.Empty)
        txtEmail.Text = cliente.Email
        ' J shows as company; E or the Estrangeiro flag shows as foreign; anything else, empty
        ' included, shows as FISICA.
        cbTipoPessoa.Text = If(cliente.TipoPessoa = "J", "JURIDICA", If(cliente.TipoPessoa = "E" OrElse cliente.Estrangeiro, "ESTRANGEIRA", "FISICA"))
        ' Set after the person type, so the box already carries the CPF or CNPJ mask for this
        ' document.
        txtCPF.Text = cliente.CNPJ
        txtInscricaoEstadual.Text = cliente.IE
        cbTipoCliente.Text = cliente.TipoCliente
        ' Any indIEDest other than 1 or 2 shows as 9.
        cbIndIEDest.SelectedIndex = If(cliente.indIEDest = 1, 0, If(cliente.indIEDest = 2, 1, 2))
        If cliente.VendedorCodigo > 0 AndAlso cbVendedor.DataSource IsNot Nothing Then cbVendedor.SelectedValue = cliente.VendedorCodigo
        ' A saved client's phones come from the database. An unsaved one (ID 0) keeps its
        ' in-memory contacts, placed in a new list; with neither, Limpar's empty list stays.
        If cliente.ID > 0 Then
            mListaTelefones = ControleFactory(Of ClienteFone).GetLocal.BuscarByField("CodigoCliente", cliente.ID)
        ElseIf cliente.TelefonesContatos IsNot Nothing Then
            mListaTelefones = New List(Of ClienteFone)(cliente.TelefonesContatos)
        End If
        PreencherTelefones()
    End Sub

    Private Sub PreencherTelefones()
        dgTelefonesCliente.Rows.Clear()
        For Each contato In mListaTelefones
            Dim i = dgTelefonesCliente.Rows.Add(contato.ID, contato.Nome, contato.DDD, contato.Fone, contato.Tipo)
            ' The row keeps its ClienteFone, so editing and deleting act on the list entry itself
            ' rather than on the cell values.
            dgTelefonesCliente.Rows(i).Tag = contato
        Next
    End Sub

    ''' <summary>The city of the name in the UF's list (its code first); a city the list lacks stays as text.</summary>
    Private Sub SelecionarCidade(cidade As String, codigo As String)
        ' Matching by code, compared as text, comes first; the name, ignoring case, is only the
        ' fallback.
        Dim achada = If(mCidades, New List(Of NFeCidade)).FirstOrDefault(Function(c) c.ID.ToString() = codigo)
        If achada Is Nothing Then achada = If(mCidades, New List(Of NFeCidade)).FirstOrDefault(Function(c) String.Equals(c.Cidade, cidade, StringComparison.OrdinalIgnoreCase))
        If achada IsNot Nothing Then
            cbCidade.SelectedValue = achada.ID
        Else
            cbCidade.SelectedIndex = -1
            cbCidade.Text = cidade
        End If
        ' Tag keeps the code even when no list entry matches, so PreencherCliente can still save
        ' it while SelectedValue is Nothing.
        cbCidade.Tag = If(achada IsNot Nothing, achada.ID.ToString(), codigo)
    End Sub

    Private Sub cbUF_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbUF.SelectedValueChanged
        ' An empty UF, as after Limpar, keeps the current city list.
        If String.IsNullOrEmpty(cbUF.Text) Then Return
        Try
            mCidades = ControleFactory(Of NFeCidade).GetLocal.BuscarByField("sUF", cbUF.Text)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            ' After a failure an empty list is still bound, so the city box just takes typed text.
            mCidades = New List(Of NFeCidade)
        End Try
        cbCidade.DataSource = mCidades
        cbCidade.DisplayMember = "Cidade"
        cbCidade.ValueMember = "ID"
        cbCidade.SelectedIndex = -1
        cbCidade.Text = String.Empty
        ' A new UF drops the previous city code, so a city from the old state can't be saved under
        ' the new one.
        cbCidade.Tag = Nothing
    End Sub

    ''' <summary>The address of the CEP from the postal service (Utils.CEP), once per CEP typed.</summary>
    Private Sub txtCEP_Leave(sender As Object, e As EventArgs) Handles txtCEP.Leave
        ' Skipped for the empty mask, for no digits, or for a CEP already looked up; the button
        ' looks it up regardless.
        If txtCEP.Text = CEP_VAZIO OrElse Digitos(txtCEP.Text).Length = 0 OrElse mCEPPesquisado Then Return
        PesquisarCEP()
    End Sub

    Private Sub btnPesquisaCEP_Click(sender As Object, e As EventArgs) Handles btnPesquisaCEP.Click
        PesquisarCEP()
    End Sub

    Private Sub txtCEP_TextChanged(sender As Object, e As EventArgs) Handles txtCEP.TextChanged
        ' This also fires when the code sets the text, which is why CarregarCliente sets the flag
        ' only after filling the box.
        mCEPPesquisado = False
    End Sub

    Private Sub PesquisarCEP()
        Dim endereco = Utils.CEP.BuscarCEP(txtCEP.Text)
        ' Asked once: an unknown CEP is told once, and the address may be typed by hand.
        mCEPPesquisado = True
        ' With no address found, the boxes keep what was typed.
        If endereco Is Nothing Then Return
        txtEndereco.Text = endereco.xLgr
        cbBairro.Text = endereco.xBairro
        ' The UF first: its change reloads the cities.
        cbUF.Text = endereco.uf.ToUpper()
        ' cMun is passed as the code, so it is tried before the name xMun.
        SelecionarCidade(endereco.xMun, endereco.cMun)
        txtNumero.Focus()
    End Sub

    ''' <summary>CPF or CNPJ by the person's kind; the state registration only for a company.</summary>
    Private Sub cbTipoPessoa_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbTipoPessoa.SelectedValueChanged
        ' Only a company shows the IE box and moves the layout; foreign and individual persons
        ' both hide it.
        Dim juridica = cbTipoPessoa.Text = "JURIDICA"
        Select Case cbTipoPessoa.Text
            Case "JURIDICA"
                lbIdentificacaoCliente.Text = "CNPJ:"
                ' The CNPJ mask holds 14 digits, the CPF mask 11.
                txtCPF.Mask = "00\.000\.000\/0000-00"
            Case "ESTRANGEIRA"
                lbIdentificacaoCliente.Text = "Doc.:"
                ' With no mask, a foreign document may contain letters; PreencherCliente stores it
                ' trimmed instead of reducing it to digits.
                txtCPF.Mask = String.Empty
            Case Else
                lbIdentificacaoCliente.Text = "CPF:"
                txtCPF.Mask = "000\.000\.000-00"
        End Select
        lblInscricaoEstadual.Visible = juridica
        txtInscricaoEstadual.Visible = juridica
        ' The state registration takes the client type's place, which moves down a line.
        cbTipoCliente.Top = If(juridica, cbIndIEDest.Top, mCbTipoClienteTopPosition)
        lblTipoCliente.Top = cbTipoCliente.Top
    End Sub

    ''' <summary>
    ''' Maps the shown kind to the stored letter, the reverse of the mapping in CarregarCliente.
    ''' </summary>
    Private Function LetraTipoPessoa() As String
        Select Case cbTipoPessoa.Text
            Case "JURIDICA" : Return "J"
            Case "ESTRANGEIRA" : Return "E"
            Case Else : Return "F"
        End Select
    End Function

    Private Sub txtNomeCliente_TextChanged(sender As Object, e As EventArgs) Handles txtNomeCliente.TextChanged
        ' Names are kept in capitals, as the rest of the program writes them.
        If txtNomeCliente.Text <> txtNomeCliente.Text.ToUpper() Then
            ' Assigning Text moves the caret, so its position is restored afterwards.
            Dim posicao = txtNomeCliente.SelectionStart
            ' This assignment raises the handler again; the second pass finds the text already in
            ' capitals and stops.
            txtNomeCliente.Text = txtNomeCliente.Text.ToUpper()
            txtNomeCliente.SelectionStart = posicao
        End If
        digitou = True
    End Sub

    Private Sub txtTelefonePrincipal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTelefonePrincipal.KeyPress
        e.Handled = DigitacaoNumerica.Numeros(e)
    End Sub

    ''' <summary>A new client's phone that another client already has opens that client instead.</summary>
    Private Sub txtTelefonePrincipal_Leave(sender As Object, e As EventArgs) Handles txtTelefonePrincipal.Leave
        Dim fone = Digitos(txtTelefonePrincipal.Text)
        ' Skipped for no digits, for the phone already loaded, or for a client already saved, so
        ' editing a saved client's phone never switches to another client.
        If fone.Length = 0 OrElse fone = mStrTelefone OrElse (mCliente IsNot Nothing AndAlso mCliente.ID > 0) Then Return
        Dim existente = BuscarPorFone(fone)
        If existente IsNot Nothing Then
            Utils.MsgUtils.MsgInfo($"O telefone {fone} já é do cliente {existente.ID} - {existente.NomeFantasia}.", Me)
            ' Replaces what was being typed for a new client with the existing client.
            CarregarCliente(existente)
        End If
    End Sub

    ''' <summary>The client of the phone (DDD and number): its main phone, else one of its contacts.</summary>
    Private Shared Function BuscarPorFone(fone As String) As Cliente
        Dim cliente = ControleFactory(Of Cliente).GetLocal.BuscarByField("Fone", fone).FirstOrDefault()
        ' The contact search needs a DDD plus at least one digit: "11999998888" searches DDD "11"
        ' and number "999998888". Only the first matching contact is used.
        If cliente Is Nothing AndAlso fone.Length > 2 Then
            Dim contato = ControleFactory(Of ClienteFone).GetLocal.BuscarAlternativo("DDD = @ddd AND Fone = @fone",
                New Dictionary(Of String, Object) From {{"@ddd", fone.Substring(0, 2)}, {"@fone", fone.Substring(2)}}).FirstOrDefault()
            If contato IsNot Nothing Then cliente = ControleFactory(Of Cliente).GetLocal.BuscarById(contato.CodigoCliente)
        End If
        Return cliente
    End Function

    Private Sub txtPesquisaCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPesquisaCodigo.KeyPress
        e.Handled = DigitacaoNumerica.Numeros(e)
    End Sub

    Private Sub txtPesquisaCodigo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPesquisaCodigo.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            btnPesquisaCodigo_Click(btnPesquisaCodigo, EventArgs.Empty)
        End If
    End Sub

    Private Sub btnPesquisaCodigo_Click(sender As Object, e As EventArgs) Handles btnPesquisaCodigo.Click
        Dim codigo As Integer
        ' An empty or non-numeric code does nothing and leaves the box as typed.
        If Not Integer.TryParse(txtPesquisaCodigo.Text, codigo) Then Return
        Mostrar(ControleFactory(Of Cliente).GetLocal.BuscarById(codigo), "código " & codigo)
        ' The box is cleared whether or not a client was found.
        txtPesquisaCodigo.Text = String.Empty
    End Sub

    Private Sub txtPesquisaFone_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPesquisaFone.KeyPress
        e.Handled = DigitacaoNumerica.Numeros(e)
    End Sub

    Private Sub txtPesquisaFone_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPesquisaFone.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            btnPesquisaFone_Click(btnPesquisaFone, EventArgs.Empty)
        End If
    End Sub

    Private Sub btnPesquisaFone_Click(sender As Object, e As EventArgs) Handles btnPesquisaFone.Click
        Dim fone = Digitos(txtPesquisaFone.Text)
        If fone.Length = 0 Then Return
        Mostrar(BuscarPorFone(fone), "telefone " & fone)
        txtPesquisaFone.Text = String.Empty
    End Sub

    Private Sub Mostrar(cliente As Cliente, busca As String)
        If cliente Is Nothing Then
            Utils.MsgUtils.MsgAviso($"Nenhum cliente com o {busca}.")
        Else
            CarregarCliente(cliente)
        End If
    End Sub

    ''' <summary>The client list (frmBarSelecionarCliente); the one picked is opened here.</summary>
    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Using frm As New frmBarSelecionarCliente
            ' Cancel, or a list closed without a selection, keeps the current client loaded.
            If frm.ShowDialog(Me) = DialogResult.OK AndAlso frm.Cliente IsNot Nothing Then CarregarCliente(frm.Cliente)
        End Using
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Limpar()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' DialogResult is set before closing so the caller sees Cancel.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>The contact phone of the boxes: a new one, or the one being edited.</summary>
    Private Sub btnSalvarTelefone_Click(sender As Object, e As EventArgs) Handles btnSalvarTelefone.Click
        Dim ddd = Digitos(txtDDD.Text), fone = Digitos(txtTelefone.Text)
        ' For example, DDD "1" or a 7-digit number is rejected, and the DDD box gets the focus.
        If ddd.Length <> 2 OrElse fone.Length < 8 Then
            Utils.MsgUtils.MsgAviso("Informe o DDD e o telefone do contato.")
            txtDDD.Focus()
            Return
        End If
        ' An edit changes the same ClienteFone the list holds, so nothing is added; a new phone is
        ' of kind CONTATO with ID 0 until it is saved.
        Dim contato = If(mLinhaEditada IsNot Nothing, CType(mLinhaEditada.Tag, ClienteFone), New ClienteFone With {.Tipo = ClienteFone.TipoTelefone.CONTATO.ToString()})
        contato.Nome = txtContato.Text.Trim().ToUpper()
        contato.DDD = ddd
        contato.Fone = fone
        If mLinhaEditada Is Nothing Then mListaTelefones.Add(contato)
        mLinhaEditada = Nothing
        PreencherTelefones()
        txtContato.Text = String.Empty
        txtDDD.Text = String.Empty
        txtTelefone.Text = String.Empty
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        If dgTelefonesCliente.CurrentRow Is Nothing Then Return
        ' The row's Tag, not its cells, is what btnSalvarTelefone_Click later changes.
        mLinhaEditada = dgTelefonesCliente.CurrentRow
        Dim contato = CType(mLinhaEditada.Tag, ClienteFone)
        txtContato.Text = contato.Nome
        txtDDD.Text = contato.DDD
        txtTelefone.Text = contato.Fone
        txtContato.Focus()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        If dgTelefonesCliente.CurrentRow Is Nothing Then Return
        Dim contato = CType(dgTelefonesCliente.CurrentRow.Tag, ClienteFone)
        mListaTelefones.Remove(contato)
        ' Only phones already in the database need a delete on save.
        If contato.ID > 0 Then mListaTelefonesExcluidos.Add(contato)
        ' The edit is dropped because the rebuilt grid replaces the row it pointed to.
        mLinhaEditada = Nothing
        PreencherTelefones()
    End Sub

    Private Sub btnSalvar_Enter(sender As Object, e As EventArgs) Handles btnSalvar.Enter
        ' A thicker black border marks the save button while it has the focus; Leave returns it to
        ' width 1.
        btnSalvar.FlatAppearance.BorderColor = Color.Black
        btnSalvar.FlatAppearance.BorderSize = 2
    End Sub

    Private Sub btnSalvar_Leave(sender As Object, e As EventArgs) Handles btnSalvar.Leave
        btnSalvar.FlatAppearance.BorderSize = 1
    End Sub

    ''' <summary>
    ''' Saves the client and its contact phones; then closes with OK on it when the caller asked for
    ''' the client (RetornarClienteCadastrado, the programme, a caller with its own list), else tells
    ''' its code and stays on it.
    ''' </summary>
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        ' Validation runs before anything is written.
        If Not Validar() Then Return
        Try
            ' Only a new client gets DataCadastro here; an existing one keeps its own.
            Dim cliente = If(mCliente, New Cliente With {.DataCadastro = DateTime.Now})
            PreencherCliente(cliente)
            Dim controle = ControleFactory(Of Cliente).GetLocal
            If cliente.ID = 0 Then
                ' Inserir's return is taken as the new ID, which the phones then reference.
                cliente.ID = controle.Inserir(cliente)
            Else
                controle.Atualizar(cliente)
            End If
            Dim fones = ControleFactory(Of ClienteFone).GetLocal
            For Each contato In mListaTelefonesExcluidos
                ' Deletes run by ID before the remaining phones are written.
                fones.Deletar("ID = " & contato.ID)
            Next
            ' Cleared so a second save doesn't send the same deletes again.
            mListaTelefonesExcluidos.Clear()
            For Each contato In mListaTelefones
                contato.CodigoCliente = cliente.ID
                ' ID 0 means not yet saved: the phone is inserted and given its ID, so a later
                ' save updates it instead of inserting it again.
                If contato.ID = 0 Then contato.ID = fones.Inserir(contato) Else fones.Atualizar(contato)
            Next
            cliente.TelefonesContatos = mListaTelefones
            ' With the saved client held, a further save updates it, and the phone check on
            ' leaving the box skips it.
            mCliente = cliente
            mStrTelefone = cliente.Fone
            mStrNomeCliente = cliente.NomeFantasia
            digitou = False
        Catch ex As Exception
            ' On failure the form stays open with everything still typed.
            LogException.Main(ex, "", True)
            Utils.MsgUtils.MsgErro("Não foi possível salvar o cliente: " & ex.Message)
            Return
        End Try
        If mRetornarClienteCadastrado OrElse mRetornarAposCadastrarCliente Then
            DialogResult = DialogResult.OK
            Close()
        Else
            Utils.MsgUtils.MsgInfo($"Cliente {mCliente.ID} - {mCliente.NomeFantasia} salvo.", Me)
        End If
    End Sub

    ''' <summary>The name, a CPF/CNPJ that passes its check digits (as the sale's client box checks it), a full birth date.</summary>
    Private Function Validar() As Boolean
        If String.IsNullOrWhiteSpace(txtNomeCliente.Text) Then
            Utils.MsgUtils.MsgAviso("Informe o nome do cliente.")
            txtNomeCliente.Focus()
            Return False
        End If
        Dim documento = Digitos(txtCPF.Text)
        Dim tipo = LetraTipoPessoa()
        ' QUERO_BONUS needs a document; in other modes an empty document passes for every kind.
        If mTipoCadastro = TipoCadastro.QUERO_BONUS AndAlso documento.Length = 0 Then
            Utils.MsgUtils.MsgAviso("Para o Quero Bônus informe o CPF do cliente.")
            txtCPF.Focus()
            Return False
        End If
        ' Only CPF and CNPJ are checked; a foreign document is never checked.
        If tipo = "F" AndAlso documento.Length > 0 AndAlso Not Util.ValidadorCnpjCpf.CPF(documento) Then
            Utils.MsgUtils.MsgErro(My.Settings.msg_cpf_invalido)
            txtCPF.Focus()
            Return False
        End If
        If tipo = "J" AndAlso documento.Length > 0 AndAlso Not Util.ValidadorCnpjCpf.CNPJ(documento) Then
            Utils.MsgUtils.MsgErro(My.Settings.msg_cnpj_invalido)
            txtCPF.Focus()
            Return False
        End If
        Dim nascimento As Date
        ' The date must parse exactly as dd/MM/yyyy, so day 31 in a 30-day month fails; an empty
        ' mask has no digits and passes.
        If Digitos(txtDTNascimento.Text).Length > 0 AndAlso Not Date.TryParseExact(txtDTNascimento.Text, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, nascimento) Then
            Utils.MsgUtils.MsgAviso("Data de nascimento inválida.")
            txtDTNascimento.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub PreencherCliente(cliente As Cliente)
        cliente.NomeFantasia = txtNomeCliente.Text.Trim()
        ' RazaoSocial is filled from the name only when it is empty, so a loaded client's legal
        ' name is kept.
        If String.IsNullOrEmpty(cliente.RazaoSocial) Then cliente.RazaoSocial = cliente.NomeFantasia
        cliente.Fone = Digitos(txtTelefonePrincipal.Text)
        ' The CEP is stored as typed in the mask, or as empty when no digit was typed.
        cliente.CEP = If(Digitos(txtCEP.Text).Length = 0, String.Empty, txtCEP.Text)
        cliente.Endereco = txtEndereco.Text.Trim()
        cliente.EnderecoNumero = txtNumero.Text.Trim()
        cliente.Bairro = cbBairro.Text.Trim()
        cliente.UF = cbUF.Text
        cliente.Cidade = cbCidade.Text.Trim()
        Dim codigoCidade As Integer
        ' SelectedValue, a listed city, wins over Tag, a code kept by SelecionarCidade; when
        ' neither parses, the code is 0.
        Integer.TryParse(If(cbCidade.SelectedValue, cbCidade.Tag)?.ToString(), codigoCidade)
        cliente.CodigoCidade = codigoCidade
        cliente.PontoReferencia = txtReferencia.Text.Trim()
        Dim nascimento As Date
        ' An empty or invalid date is stored as Nothing.
        cliente.DataNascimento = If(Date.TryParseExact(txtDTNascimento.Text, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, nascimento), nascimento, CType(Nothing, Date?))
        cliente.Email = txtEmail.Text.Trim()
        cliente.TipoPessoa = LetraTipoPessoa()
        cliente.Estrangeiro = cliente.TipoPessoa = "E"
        ' A foreign document keeps its text trimmed; CPF and CNPJ keep only digits.
        cliente.CNPJ = If(cliente.Estrangeiro, txtCPF.Text.Trim(), Digitos(txtCPF.Text))
        cliente.IE = If(cliente.TipoPessoa = "J", txtInscricaoEstadual.Text.Trim(), String.Empty)
        ' A client with no type chosen is saved as CONSUMIDOR.
        cliente.TipoCliente = If(String.IsNullOrEmpty(cbTipoCliente.Text), "CONSUMIDOR", cbTipoCliente.Text)
        ' Index 0, 1 or 2 becomes 1, 2 or 9; no selection becomes 9.
        cliente.indIEDest = If(cbIndIEDest.SelectedIndex < 0, 9, {1, 2, 9}(cbIndIEDest.SelectedIndex))
        ' With no seller selected, the client keeps its previous VendedorCodigo.
        If cbVendedor.SelectedValue IsNot Nothing Then cliente.VendedorCodigo = CInt(cbVendedor.SelectedValue)
        ' Loja and Lancamento_Usuario come from the session and are Nothing when no company or
        ' seller is logged in.
        cliente.Loja = Util.Sessao.EmpresaLogada?.Nome
        cliente.Lancamento_Usuario = Util.Sessao.VendedorLogado?.Nome
        cliente.Lancamento_DataHora = DateTime.Now
    End Sub

End Class
