' Modal dialog for choosing a customer, and optionally an indicator, that hands the choice back
' through Friend fields and ClienteSelecinado. Autocomplete entries come from the session cache
' or, failing that, from a database query, and every entry ends in "|ID". txtClientes_Click parses
' the chosen text back into a code and a name and loads the customer's address, phone and
' CPF/CNPJ. Leaving the customer box runs that parse and fills txtCPFCliente, whose Leave handler
' strips non-digits and validates the number. Confirming loads the Cliente by code and closes with
' OK, while Option Compare Text makes = string comparisons case-insensitive.
Option Compare Text

Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.Configuracao
Imports CustomExtensions.StringExtension
Imports Dep.Uteis
Imports System.ComponentModel

Public Class frmCliente

    ''' <summary>
    ''' Result fields that the caller reads once the dialog closes; txtClientes_Click,
    ''' txtCPFCliente_Leave and the indicator handlers fill them, and they keep earlier values when
    ''' a lookup or validation fails.
    ''' </summary>
    Friend NomeCliente As String
    Friend CodigoCliente As Integer
    Friend DadosCliente As String
    Friend CPFCliente As String
    ''' <summary>
    ''' Holds the combo's SelectedValue, which is the indicator ID bound through ValueMember, stored
    ''' as text.
    ''' </summary>
    Friend CodigoIndicador As String
    Friend NomeIndicador As String
    ''' <summary>
    ''' Shown in lbTextoInformativo on Load; the parameterless constructor leaves it Nothing.
    ''' </summary>
    Private textoInformativo As String

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New(ByVal textoInformativo As String)

        ' Chains to the designer constructor so the controls exist before the text is stored.
        Me.New()

        Me.textoInformativo = textoInformativo

    End Sub

    Private Function GetControleCliente() As ControleCliente
        Return CType(ControleFactory(Of Cliente).GetLocal, ControleCliente)
    End Function

    Private Function GetControleIndicador() As ControleIndicador
        Return CType(ControleFactory(Of Indicador).GetLocal, ControleIndicador)
    End Function

    Private mClienteSelecionado As Cliente
    ''' <summary>
    ''' Stays Nothing until btnConfirmar_Click or a successful new registration sets it.
    ''' </summary>
    Public ReadOnly Property ClienteSelecinado As Cliente
        Get
            Return mClienteSelecionado
        End Get
    End Property


    Private Sub CarregarAutoCompleteClientes()

        ' Only ClientesID is tested for Nothing and emptiness; the phone, CPF/CNPJ and name lists
        ' are appended as they are, on top of whatever the designer put in the collection.
        If Util.Sessao.BaseAutocompletes.ClientesID IsNot Nothing Then

            If Util.Sessao.BaseAutocompletes.ClientesID.Count > 0 Then
                Me.txtClientes.AutoCompleteCustomSource.AddRange(Util.Sessao.BaseAutocompletes.ClientesTelefone.ToArray)
                Me.txtClientes.AutoCompleteCustomSource.AddRange(Util.Sessao.BaseAutocompletes.ClientesCPF_CNPJ.ToArray)
                Me.txtClientes.AutoCompleteCustomSource.AddRange(Util.Sessao.BaseAutocompletes.ClientesID.ToArray())
                Me.txtClientes.AutoCompleteCustomSource.AddRange(Util.Sessao.BaseAutocompletes.ClientesNome.ToArray())
            Else
                'Caso não tenha Cache da Tela de Login, carrega por aqui
                CarragarAutoCompleteManual()
            End If

        Else
            'Caso não tenha Cache da Tela de Login, carrega por aqui
            CarragarAutoCompleteManual()
        End If

    End Sub

    Private Sub CarragarAutoCompleteManual()
        Dim controleCliente = ControleFactory(Of Cliente).GetLocal()
        ' Active customers with a NomeFantasia that either have no store or belong to the
        ' logged-in seller's store; single quotes in the store value are doubled before being
        ' placed in the SQL text.
        Dim listaCliente = controleCliente.BuscarByWhere($"[desativado] = 0 AND NomeFantasia is not null AND (Loja is null or Loja='{Replace(CStr(Util.Sessao.VendedorLogado.Loja), "'", "''")}')")

        Dim src = New AutoCompleteStringCollection()

        For i As Integer = 0 To listaCliente.Count() - 1
            Dim nome = listaCliente(i).NomeFantasia
            ' Removing "\", "/" and "|" leaves the separators added below as the only "|"
            ' characters, which is what txtClientes_Click relies on when it splits an entry.
            nome = nome.Replace("\", String.Empty).Replace("/", String.Empty).Replace("|", String.Empty)
            Dim telefone = CStr(nz(listaCliente(i).Fone, String.Empty))
            telefone = telefone.Replace("\", String.Empty).Replace("/", String.Empty).Replace("|", String.Empty)
            Dim CPF_CNPJ = CStr(nz(listaCliente(i).CNPJ, String.Empty))
            ' Dots and dashes are also dropped so a document typed as bare digits matches the
            ' suggestion.
            CPF_CNPJ = CPF_CNPJ.Replace("\", String.Empty).Replace("/", String.Empty).Replace("|", String.Empty).Replace(".", String.Empty).Replace("-", String.Empty)

            'Pelo codigo
            src.Add(nome & " |" & listaCliente(i).ID)
            ' Each customer gets four entries, so typing the name, code, phone or document
            ' suggests it; for ID 42, name MARIA and phone 5550000 they are "MARIA |42", "42|MARIA
            ' |42", "5550000 |MARIA |42" and the document form.
            src.Add(listaCliente(i).ID & "|" & nome & " |" & listaCliente(i).ID)
            src.Add(telefone & " |" & nome & " |" & listaCliente(i).ID)
            src.Add(CPF_CNPJ & " |" & nome & " |" & listaCliente(i).ID)
        Next

        ' Replaces the whole collection, unlike the cached path, which appends to the existing
        ' one.
        Me.txtClientes.AutoCompleteCustomSource = src
    End Sub

    Private Sub frmCliente_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            lbTextoInformativo.Text = textoInformativo

            'Caregando AutoComplete de Clientes
            CarregarAutoCompleteClientes()

            ' When the module flag is off, the combo stays hidden and unbound, so CodigoIndicador
            ' and NomeIndicador are never set.
            If MireriaConfig.Modulos_SelecionarIndicador Then
                Me.lbIndicador.Visible = True
                Me.cbIndicador.Visible = True

                Me.cbIndicador.DataSource = GetControleIndicador().BuscarTodos()
                Me.cbIndicador.DisplayMember = "Nome"
                Me.cbIndicador.ValueMember = "ID"
            End If


        Catch ex As Exception
            LogException.Main(ex)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnConfirmar_Click(sender As System.Object, e As System.EventArgs) Handles btnConfimar.Click
        ' The indicator is copied only when something is selected, overwriting any value taken
        ' earlier in cbIndicador_VisibleChanged.
        If Me.cbIndicador.SelectedValue <> Nothing Then
            CodigoIndicador = Me.cbIndicador.SelectedValue
            NomeIndicador = Me.cbIndicador.Text
        End If

        ' For an Integer, Nothing means 0, so an empty or unparsable entry falls back to customer
        ' code 1.
        If CodigoCliente = Nothing Then
            CodigoCliente = 1
        End If
        mClienteSelecionado = GetControleCliente().BuscarById(CodigoCliente)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
        ' The Friend fields and ClienteSelecinado stay readable on the disposed instance, which is
        ' how the caller gets the result.
        Me.Dispose()
    End Sub

    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        ' Setting DialogResult on a form shown with ShowDialog is what closes it here.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Dispose()
    End Sub


    ''' <summary>
    ''' Also called directly, with Nothing arguments, by txtClientes_Leave and after a new customer
    ''' is registered.
    ''' </summary>
    Private Sub txtClientes_Click(sender As System.Object, e As System.EventArgs) Handles txtClientes.Click
        Try
            If Me.txtClientes.Text = String.Empty Then Exit Sub

            ' The code is whatever follows the last "|". Every autocomplete entry ends in "|ID",
            ' so for "MARIA |42" this is 42. If that tail is not numeric, CodigoCliente is reset
            ' to zero.
            If IsNumeric(Me.txtClientes.Text.Substring(Me.txtClientes.Text.LastIndexOf("|") + 1)) Then
                CodigoCliente = CInt(Me.txtClientes.Text.Substring(Me.txtClientes.Text.LastIndexOf("|") + 1))
            Else
                CodigoCliente = 0
            End If

            ' Free text with no separator becomes the name exactly as typed, without upper-casing.
            If InStr(Me.txtClientes.Text, "|") > 0 Then
                ' The name is the field just before the last "|", in upper case, including the space
                ' before it. "MARIA |42" and the code-first entry "42|MARIA |42" both give "MARIA ".
                Dim antesDoCodigo = Me.txtClientes.Text.Substring(0, Me.txtClientes.Text.LastIndexOf("|"))
                NomeCliente = antesDoCodigo.Substring(antesDoCodigo.LastIndexOf("|") + 1).ToUpper
            Else
                NomeCliente = Me.txtClientes.Text
            End If

            ' With code 0 from a non-numeric tail, the lookup uses ID 0; when it returns Nothing,
            ' DadosCliente and CPFCliente keep their previous values.
            Dim cliente = GetControleCliente().BuscarById(CodigoCliente)
            If cliente IsNot Nothing Then
                ' Address, district and phone are packed into one string separated by "|".
                DadosCliente = $"{cliente.Endereco}|{cliente.Bairro}|{cliente.Fone}"
                CPFCliente = cliente.CNPJ
            End If

        Catch ex As ArgumentOutOfRangeException
            ' These two exception types set Abort silently, with no log and no message, which also
            ' closes a modal dialog.
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        Catch ex As InvalidCastException
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        Catch ex As Exception
            LogException.Main(ex)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub txtClientes_Leave(sender As System.Object, e As System.EventArgs) Handles txtClientes.Leave
        If Me.txtClientes.Text = String.Empty Then Exit Sub
        ' Reuses the click parser, then shows the document number of the customer it loaded.
        txtClientes_Click(Nothing, Nothing)
        txtCPFCliente.Text = CPFCliente
    End Sub

    Private Sub txtCPFCliente_Leave(sender As System.Object, e As System.EventArgs) Handles txtCPFCliente.Leave

        If String.IsNullOrEmpty(Me.txtCPFCliente.Text) Then Exit Sub

        Dim strTemp As String
        Dim i As Integer
        strTemp = ""
        ' The loop keeps only characters IsNumeric accepts, and GetApenasNumeros filters again;
        ' "111.222.333-44" becomes "11122233344", 11 digits, so it goes to the CPF check.
        For i = 0 To Me.txtCPFCliente.Text.ToString.Length - 1

            strTemp = strTemp + IIf(IsNumeric(Me.txtCPFCliente.Text.Substring(i, 1)), Me.txtCPFCliente.Text.Substring(i, 1), "")

        Next
        Me.txtCPFCliente.Text = strTemp.GetApenasNumeros()
        If Me.txtCPFCliente.Text.Length = 11 Then
            If Not Util.ValidadorCnpjCpf.CPF(txtCPFCliente.Text) Then
                MessageBox.Show("CPF inválido", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtCPFCliente.Focus()
            Else
                ' CPFCliente changes only when the number passes validation; an invalid one leaves
                ' the old value and returns focus to the box.
                CPFCliente = strTemp
            End If
        ElseIf Me.txtCPFCliente.Text.Length = 14 Then
            If Not Util.ValidadorCnpjCpf.CNPJ(txtCPFCliente.Text) Then
                MessageBox.Show("CNPJ inválido", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtCPFCliente.Focus()
            Else
                CPFCliente = strTemp
            End If
        ElseIf Not Me.txtCPFCliente.Text.Length = 14 Or Not Me.txtCPFCliente.Text.Length = 11 Then
            ' Any length other than 11 or 14 reaches this branch.
            MessageBox.Show("CPF/CNPJ inválido", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCPFCliente.Focus()
        End If
    End Sub

    Private Sub txtClientes_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtClientes.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus to the next field, which fires txtClientes_Leave and so parses the
            ' selection.
            Me.txtCPFCliente.Focus()
        End If

    End Sub

    Private Sub txtCPFCliente_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCPFCliente.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Moving focus on to the confirm button fires txtCPFCliente_Leave and its validation
            ' first.
            Me.btnConfimar.Focus()
        End If

    End Sub

    Private Sub cbIndicador_VisibleChanged(sender As System.Object, e As System.EventArgs) Handles cbIndicador.VisibleChanged
        If Me.cbIndicador.SelectedValue <> Nothing Then
            CodigoIndicador = Me.cbIndicador.SelectedValue
            ' Uses SelectedText, while btnConfirmar_Click uses Text and overwrites this whenever a
            ' value is selected.
            NomeIndicador = Me.cbIndicador.SelectedText
        End If
    End Sub

    Private Sub BtnCadastrarCliente_Click(sender As System.Object, e As System.EventArgs) Handles btnCadastrarCliente.Click
        Dim frm = New frmClienteCadastro(mClienteSelecionado, True)
        frm.RetornarClienteCadastrado = True
        ' On OK the new customer is written as "Name|ID" so the parser below reads its ID, and the
        ' click handler then fills the result fields as if it had been picked from the list.
        If frm.ShowDialog = DialogResult.OK Then
            'Selecionar o cliente
            txtClientes.Text = $"{frm.GetClienteSelecionado.NomeFantasia}|{frm.GetClienteSelecionado.ID}"
            mClienteSelecionado = frm.GetClienteSelecionado
            txtCPFCliente.Text = frm.GetClienteSelecionado.CNPJ

            'Propagar o evento de selecao
            txtClientes_Click(Nothing, Nothing)
        End If
    End Sub
End Class
