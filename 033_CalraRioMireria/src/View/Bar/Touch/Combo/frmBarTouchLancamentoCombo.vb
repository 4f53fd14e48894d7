' Runs a touch-oriented wizard that assembles one combo from a source LancamentoComboViewModel in
' three steps: options, then add-ons, then observation notes. It then prices the result into a new
' model, which the caller reads through ComboSelecionado after DialogResult OK. The
' _passoSelecionado state decides which of three user controls sits in cell (0, 2) of
' tblLayoutMain. setandoControles builds the current control, the Confirmar* functions move
' forward, and VoltarDeAdicionais and btnVoltar_Click move back; each removes the previous control
' before adding the next. SetandoQuantidadeDePassos shrinks the step count and may skip steps, and
' a fixed combo that needs no input is finalized during Load. Option Compare Text makes the = and
' <> string comparisons case-insensitive.
Option Compare Text

Imports CalraRio.Mireria.Utils
Imports CalraRio.Mireria.View.Bar.Touch.Combo.Enums

Namespace View.Bar.Touch.Combo
Public Class frmBarTouchLancamentoCombo
    ''' <summary>
    ''' Shown in grey while the search box is idle; every check that a real search was typed
    ''' compares against this exact text.
    ''' </summary>
    Private Const TEXTPESQUISA_PLACEHOLDER As String = "Digite uma palavra para pesquisar"
    ''' <summary>
    ''' Suffix appended to most title bar texts to advertise the F4 shortcut.
    ''' </summary>
    Private Const BARRATITULO_ATALHOS As String = " | F4 - Pesquisar"

    ''' <summary>
    ''' Source model passed to the constructor; its Opcoes, Adicionais and Observacoes feed every
    ''' step control, and back navigation writes selections back into it.
    ''' </summary>
    Private _lancamentoCombo As LancamentoComboViewModel
    Public Property ComboSelecionado As LancamentoComboViewModel
        Get
            Return _comboSelecionado
        End Get
        Private Set(value As LancamentoComboViewModel)
            _comboSelecionado = value
        End Set
    End Property
    ''' <summary>
    ''' Working selection, created once by setandoControles with the header fields of the source
    ''' model; ConfirmarObservacoes replaces it with the final priced model.
    ''' </summary>
    Private _comboSelecionado As LancamentoComboViewModel
    ''' <summary>
    ''' Only one of the three step controls is in tblLayoutMain at a time, but all three references
    ''' are kept so that later steps can still read their selections.
    ''' </summary>
    Private _ucPassoUm As UC_BarTouchLancamentoCombo
    Private _ucPassoDois As UC_BarTouchLancamentoCombo
    Private _ucPassoTres As UC_BarTouchLancamentoComboObservacoes
    ''' <summary>
    ''' Total shown in "Passo X de Y"; recomputed by SetandoQuantidadeDePassos and can drop to 1 or
    ''' even 0.
    ''' </summary>
    Private _quantidadeDePassos As Integer = 3
    ''' <summary>
    ''' Step counter shown in the labels; FuncaoContinuar raises it before confirming and
    ''' btnVoltar_Click lowers it, and the Back button is shown only while it is above 1.
    ''' </summary>
    Private _quantidadeDoPassoAtual As Integer = 1
    ''' <summary>
    ''' Current wizard state; setandoControles turns NONE into OpcoesCombos on first build, and the
    ''' Continue and Back handlers move it between the other states.
    ''' </summary>
    Private Property _passoSelecionado As TipoPassoAPasso
    Public ReadOnly Property PassoSelecionado As TipoPassoAPasso
        Get
            Return _passoSelecionado
        End Get
    End Property

    ''' <summary>
    ''' Set when a fixed combo with observations disabled needs no user input; the Load handler then
    ''' finalizes the dialog.
    ''' </summary>
    Private _selecaoSemInteracaoUsuario As Boolean
    ''' <summary>
    ''' Only ever set to True in this class, by any key reaching the form's KeyDown handler.
    ''' </summary>
    Private _supressKeyPress As Boolean = False
    Public ReadOnly Property SupressKeyPress As Boolean
        Get
            Return _supressKeyPress
        End Get
    End Property

#Region "CONSTRUTOR"
    Public Sub New(lancamentoCombo As LancamentoComboViewModel)

        InitializeComponent()

        Me._lancamentoCombo = lancamentoCombo
        ' verificarDados has already shown the warning when it returns False, so nothing else is
        ' needed here but to close.
        If Not verificarDados() Then
            ' Close does not stop the constructor, so it returns here.
            Me.Close()
            Exit Sub
        End If

        ' The initial build; passing True lets setandoControles auto-confirm the options of a
        ' fixed combo.
        setandoControles(True)

        ' The step-one branches of setandoControles already append the suffix, so this check keeps
        ' it from appearing twice.
        If Not barraTitulo.Titulo.Contains(BARRATITULO_ATALHOS) Then
            barraTitulo.Titulo &= $"{BARRATITULO_ATALHOS}"
        End If

        lblApartirDe.Visible = lancamentoCombo.Exibir_ApartirDe

    End Sub

#End Region

#Region "MANIPULAÇÃO DE CONTROLES"
    Private Sub txtPesquisa_Enter(sender As Object, e As EventArgs) Handles txtPesquisa.Enter
        'Evento ativado quando curso adentra o textbox

        If txtPesquisa.Text.Equals(TEXTPESQUISA_PLACEHOLDER) Then
            txtPesquisa.Text = ""
            txtPesquisa.ForeColor = Color.Black
        End If
    End Sub
    Private Sub txtPesquisa_Leave(sender As Object, e As EventArgs) Handles txtPesquisa.Leave
        'Evento ativado quando curso sai do textbox

        If txtPesquisa.Text = "" Then
            ' Putting back the placeholder also fires TextChanged, but that handler ignores the
            ' placeholder text, so no rebuild happens.
            ReiniciarCampoPesquisa()
        End If
    End Sub
    Private Sub btnContinuar_Click(sender As Object, e As EventArgs) Handles btnContinuar.Click
        FuncaoContinuar()
    End Sub

    ''' <summary>
    ''' Shared by the Continue button and the F9 key; it advances from whichever step is current.
    ''' </summary>
    Private Sub FuncaoContinuar()

        ' F9 calls this path even while the button is hidden, so this guard is what stops the
        ' keyboard from advancing on a step that has no Continue.
        If Not btnContinuar.Visible Then Exit Sub
        ' ConfirmarOpcoes and ConfirmarAdicionais show Back again based on the new step counter.
        btnVoltar.Visible = False

        ReiniciarCampoPesquisa()

        ' Raised before confirming, so the "Passo X de Y" labels written by the Confirmar
        ' functions already show the step being entered.
        _quantidadeDoPassoAtual += 1

        Select Case _passoSelecionado

            Case TipoPassoAPasso.OpcoesCombos

                If ConfirmarOpcoes() Then
                    Dim proximoPasso = TipoPassoAPasso.Adicionais 'Botao Direita
                    ' ConfirmarOpcoes has already chained into ConfirmarAdicionais when there are
                    ' no add-ons, so the observations step is already on screen and the state must
                    ' skip to it.
                    If _lancamentoCombo.Adicionais.Count = 0 Then
                        proximoPasso = TipoPassoAPasso.Observacoes
                        ' With observations disabled there is nothing left to ask, so the combo is
                        ' priced and the dialog ends here.
                        If Not _lancamentoCombo.HabilitarObservacoes Then
                            ConfirmarObservacoes()
                            DialogResult = Windows.Forms.DialogResult.OK
                            Close()
                        End If
                    End If
                    ' Runs even after Close, because Close does not return early from this method.
                    _passoSelecionado = proximoPasso
                End If

            Case TipoPassoAPasso.Adicionais

                If ConfirmarAdicionais() Then
                    _passoSelecionado = TipoPassoAPasso.Observacoes

                    If Not _lancamentoCombo.HabilitarObservacoes Then
                        ConfirmarObservacoes()
                        DialogResult = Windows.Forms.DialogResult.OK
                        Close()
                    End If
                End If

            Case TipoPassoAPasso.Observacoes

                ExecutarPassoObservacao()

        End Select
    End Sub

    ''' <summary>
    ''' For a fixed combo the user never picks options, so all source options are taken;
    ''' ConfirmarObservacoes keeps only those with QuantidadeSelecionada above 0.
    ''' </summary>
    Private Sub ExecutarPassoObservacao()

        If _comboSelecionado.TipoCombo = TipoCombo.Fixo Then
            _comboSelecionado.Opcoes = _lancamentoCombo.Opcoes
        End If

        ' The dialog stays open if pricing failed, since ConfirmarObservacoes has already shown a
        ' warning in that case.
        If ConfirmarObservacoes() Then
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub btnVoltar_Click(sender As Object, e As EventArgs) Handles btnVoltar.Click

        ' Guards the F5 path in the same way as FuncaoContinuar does.
        If Not btnVoltar.Visible Then Exit Sub

        ReiniciarCampoPesquisa()

        _quantidadeDoPassoAtual -= 1

        Select Case _passoSelecionado

            Case TipoPassoAPasso.OpcoesCombos

            Case TipoPassoAPasso.Adicionais

                'Botao esquerda
                If VoltarDeAdicionais() Then
                    _passoSelecionado = TipoPassoAPasso.OpcoesCombos
                End If

            Case TipoPassoAPasso.Observacoes

                'Botao esquerda
                btnContinuar.Visible = True
                ' Back stays visible only while the step counter is still above 1.
                btnVoltar.Visible = (_quantidadeDoPassoAtual > 1)

                'Label de Dica
                lblDica.Text = $"A escolha de adicionais é opcional."

                'Label de Passos
                lblPassos.Text = $"Passo {_quantidadeDoPassoAtual} de {_quantidadeDePassos}"

                'Barra de Titulo
                barraTitulo.Titulo = $"Adicionais{BARRATITULO_ATALHOS}"

                ' The observation text is saved on both models, so ConfirmarAdicionais can restore
                ' it when the user moves forward again.
                If Not IsNothing(_ucPassoTres) Then
                    _comboSelecionado.ObservacoesSelecionadas = _ucPassoTres.Observacoes
                    _lancamentoCombo.ObservacoesSelecionadas = _ucPassoTres.Observacoes
                End If

                Me.tblLayoutMain.Controls.Remove(_ucPassoTres)

                ' Add-ons last read from step two are handed back to the source model, so the
                ' rebuilt step-two control starts from them.
                If Not IsNothing(_comboSelecionado.Adicionais) Then
                    _lancamentoCombo.Adicionais = _comboSelecionado.Adicionais
                End If

                'UC - Passo Dois
                _ucPassoDois = New UC_BarTouchLancamentoCombo(_lancamentoCombo.Adicionais, True, "")
                _ucPassoDois.Dock = DockStyle.Fill
                _ucPassoDois.Margin = New Padding(0)
                Me.tblLayoutMain.Controls.Add(_ucPassoDois, 0, 2)

                _passoSelecionado = TipoPassoAPasso.Adicionais

                ' With no add-ons the step-two control would be empty, so navigation falls
                ' straight through to step one.
                If _lancamentoCombo.Adicionais.Count = 0 Then
                    If VoltarDeAdicionais() Then
                        _passoSelecionado = TipoPassoAPasso.OpcoesCombos
                    End If
                End If

                Me.Focus()


        End Select

    End Sub

    ''' <summary>
    ''' Every key is marked handled and flags SupressKeyPress, not only the three shortcuts.
    ''' </summary>
    Private Sub frmBarTouchLancamentoCombo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'Evento responsável por capturar atalhos

        e.Handled = True
        _supressKeyPress = True
        Select Case e.KeyCode

            Case Keys.F9
                btnContinuar_Click(btnContinuar, Nothing)

            Case Keys.F5
                btnVoltar_Click(btnVoltar, Nothing)

            Case Keys.F4
                txtPesquisa.Focus()

        End Select
    End Sub

    Private Sub txtPesquisa_TextChanged(sender As Object, e As EventArgs) Handles txtPesquisa.TextChanged
        'Evento ativado quando o texto é modificado

        'Testar texto
        Dim texto = txtPesquisa.Text

        If texto <> TEXTPESQUISA_PLACEHOLDER Then
            'Realizar pesquisar
            setandoControles(False)
        End If

    End Sub
#End Region

#Region "HANDLERS CONTROLES"
    Private Sub barraTitulo_OnCloseClick(sender As Object, e As EventArgs) Handles barraTitulo.OnCloseClick

        Dim result = MsgBox("Deseja desistir do lançamento desse combo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                            "Pergunta")
        ' Answering No keeps the wizard open with its state untouched.
        If result = MsgBoxResult.No Then
            Exit Sub
        End If
        ' Setting DialogResult to Cancel tells the caller to ignore ComboSelecionado.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
#End Region

#Region "MÉTODOS"
    ''' <summary>
    ''' Returns to step one from step two. It keeps the add-on choices in _comboSelecionado so that
    ''' ConfirmarOpcoes can restore them, and it rebuilds the options control with no filter. On an
    ''' exception it logs, warns and returns the default False.
    ''' </summary>
    Private Function VoltarDeAdicionais() As Boolean
        Try
            'Botao direita
            btnContinuar.Visible = True
            ' Back is hidden because step one is the first screen.
            btnVoltar.Visible = False

            'Label de Dica
            lblDica.Text = $"Escolha as opções desejadas, botão laranja indica que existe pendência de item obrigatório."

            'Label de Passos
            lblPassos.Text = $"Passo {_quantidadeDoPassoAtual} de {_quantidadeDePassos}"

            'Barra de Titulo
            barraTitulo.Titulo = $"Monte seu combo{BARRATITULO_ATALHOS}"

            ' Ensures a list exists even when step two returned no selection.
            If IsNothing(_comboSelecionado.Adicionais) Then
                _comboSelecionado.Adicionais = New List(Of LancamentoComboOpcaoViewModel)
            End If

            If Not IsNothing(_ucPassoDois.OpcoesSelecionadas) Then
                _comboSelecionado.Adicionais = _ucPassoDois.OpcoesSelecionadas
            End If

            Me.tblLayoutMain.Controls.Remove(_ucPassoDois)
            'UC - Passo Um
            _ucPassoUm = New UC_BarTouchLancamentoCombo(_lancamentoCombo.Opcoes, False, "")
            _ucPassoUm.Dock = DockStyle.Fill
            _ucPassoUm.Margin = New Padding(0)
            Me.tblLayoutMain.Controls.Add(_ucPassoUm, 0, 2)
            Me.Focus()

            Return True

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MsgUtils.MsgAviso("Ops, houve algum erro, tente relançar e confirmar novamente")
        End Try
    End Function


    Private Sub ReiniciarCampoPesquisa()
        txtPesquisa.Text = TEXTPESQUISA_PLACEHOLDER
        txtPesquisa.ForeColor = SystemColors.ActiveCaption
    End Sub

    ''' <summary>
    ''' Rebuilds the control for the current step and its labels. It runs once with configInicial
    ''' True from the constructor, and again with False whenever the search text changes, so a typed
    ''' filter is applied by recreating the control.
    ''' </summary>
    Private Sub setandoControles(Optional configInicial As Boolean = False)
        'Responsável por controler o estado e transição entre os estados

        If IsNothing(_lancamentoCombo) Then Exit Sub

        ' Runs first because it may move _passoSelecionado, and the Select Case below depends on
        ' that state.
        SetandoQuantidadeDePassos()

        'Label de Titulo
        lblDescricaoCombo.Text = IIf(String.IsNullOrEmpty(_lancamentoCombo.Descricao), "VAZIO", _lancamentoCombo.Descricao)

        'Label de Preço
        Dim verbo As String = IIf(_lancamentoCombo.TipoCombo = TipoCombo.Flexivel, "A partir de ", "")
        lblApartirDe.Text = $"{verbo}R$ {_lancamentoCombo.PrecoApartirDe.ToString("0.00")}"

        'Label de Passos
        lblPassos.Text = $"Passo {_quantidadeDoPassoAtual} de {_quantidadeDePassos}"

        Dim opcoes = _lancamentoCombo.Opcoes
        Dim pesquisa As String
        pesquisa = txtPesquisa.Text
        ' Filters shorter than three characters are ignored; for example, "ab" shows everything,
        ' while "pao" filters the list.
        If pesquisa.Count < 3 Or pesquisa = TEXTPESQUISA_PLACEHOLDER Then
            pesquisa = ""
        End If

        'Continuação
        If IsNothing(_comboSelecionado) Then
            _comboSelecionado = New LancamentoComboViewModel With
                {
                    .Id = _lancamentoCombo.Id,
                    .Descricao = _lancamentoCombo.Descricao,
                    .PrecoApartirDe = _lancamentoCombo.PrecoApartirDe,
                    .TipoCombo = _lancamentoCombo.TipoCombo,
                    .TipoFaturamento = _lancamentoCombo.TipoFaturamento,
                    .TemAcompanhamento = _lancamentoCombo.TemAcompanhamento,
                    .Quantidade = _lancamentoCombo.Quantidade,
                    .ObservacoesSelecionadas = _lancamentoCombo.ObservacoesSelecionadas,
                    .TituloPrincipal = _lancamentoCombo.TituloPrincipal,
                    .PrecoInicial = _lancamentoCombo.PrecoInicial
                }
        End If

        ' Removing all three controls first means only the control for the current step is added
        ' below.
        Me.tblLayoutMain.Controls.Remove(_ucPassoUm)
        Me.tblLayoutMain.Controls.Remove(_ucPassoDois)
        Me.tblLayoutMain.Controls.Remove(_ucPassoTres)

        Select Case _passoSelecionado
            Case TipoPassoAPasso.NONE
                'UC - Passo Um
                _ucPassoUm = New UC_BarTouchLancamentoCombo(_lancamentoCombo.Opcoes, False, pesquisa)
                _ucPassoUm.Dock = DockStyle.Fill
                _ucPassoUm.Margin = New Padding(0)
                Me.tblLayoutMain.Controls.Add(_ucPassoUm, 0, 2)
                ' First build: step one is shown and the state leaves NONE.
                _passoSelecionado = TipoPassoAPasso.OpcoesCombos
                barraTitulo.Titulo = _comboSelecionado.TituloPrincipal & BARRATITULO_ATALHOS

            Case TipoPassoAPasso.OpcoesCombos

                'UC - Passo Um
                _ucPassoUm = New UC_BarTouchLancamentoCombo(_lancamentoCombo.Opcoes, False, pesquisa)
                _ucPassoUm.Dock = DockStyle.Fill
                _ucPassoUm.Margin = New Padding(0)
                Me.tblLayoutMain.Controls.Add(_ucPassoUm, 0, 2)
                barraTitulo.Titulo = _comboSelecionado.TituloPrincipal & BARRATITULO_ATALHOS

            Case TipoPassoAPasso.Adicionais


                'UC - Passo Dois
                _ucPassoDois = New UC_BarTouchLancamentoCombo(_lancamentoCombo.Adicionais, True, pesquisa)
                _ucPassoDois.Dock = DockStyle.Fill
                _ucPassoDois.Margin = New Padding(0)
                Me.tblLayoutMain.Controls.Add(_ucPassoDois, 0, 2)
                btnContinuar.Visible = True

                'Barra de Titulo
                barraTitulo.Titulo = $"Adicionais | F4 - Pesquisar"

            Case TipoPassoAPasso.Observacoes, _lancamentoCombo.HabilitarObservacoes

                ' A fixed combo with observations disabled needs no input at all; the flag makes
                ' the Load handler finalize it and skips building any control.
                If Not _lancamentoCombo.HabilitarObservacoes Then
                    If _lancamentoCombo.TipoCombo = TipoCombo.Fixo Then
                        _selecaoSemInteracaoUsuario = True
                        Exit Sub
                    End If
                End If

                Dim observacao As String = _comboSelecionado.ObservacoesSelecionadas
                ' Text already typed in an existing step-three control takes precedence over the
                ' saved observation, so a search rebuild does not lose it.
                If Not IsNothing(_ucPassoTres) Then
                    observacao = _ucPassoTres.Observacoes
                End If

                'UC - Passo Três
                _ucPassoTres = New UC_BarTouchLancamentoComboObservacoes(_lancamentoCombo.Observacoes, observacao, pesquisa)
                _ucPassoTres.Dock = DockStyle.Fill
                _ucPassoTres.Margin = New Padding(0)
                Me.tblLayoutMain.Controls.Add(_ucPassoTres, 0, 2)
                btnContinuar.Visible = True

                'Barra de Titulo
                barraTitulo.Titulo = $"Observações"

        End Select

        ' Applies only on the initial build of a fixed combo. The options are confirmed without
        ' user input, moving to add-ons, and a combo without add-ons jumps on to observations.
        If _lancamentoCombo.TipoCombo = TipoCombo.Fixo And configInicial And (Not _passoSelecionado = TipoPassoAPasso.Observacoes) Then
            If Not (_passoSelecionado = TipoPassoAPasso.Adicionais) Then
                If ConfirmarOpcoes() Then
                    _passoSelecionado = TipoPassoAPasso.Adicionais
                End If
            End If

            If _lancamentoCombo.Adicionais.Count = 0 Then
                _passoSelecionado = TipoPassoAPasso.Observacoes
            End If
        End If

    End Sub

    ''' <summary>
    ''' Starts from 3 steps and removes one for each step that does not apply. For example, a
    ''' flexible combo with options but no add-ons, and with observations enabled, gives 3 → 2. A
    ''' fixed combo with add-ons and observations disabled gives 3 → 2 → 1.
    ''' </summary>
    Private Sub SetandoQuantidadeDePassos()

        'Set quantidade de passos totais
        _quantidadeDePassos = 3

        If getComboEstaSemOpcao() Then
            _quantidadeDePassos = 2
            ' With no usable options, step one is skipped by moving straight to add-ons, unless
            ' observations has already been reached.
            If _passoSelecionado <> TipoPassoAPasso.Observacoes Then
                _passoSelecionado = TipoPassoAPasso.Adicionais
            End If
        End If

        If _lancamentoCombo.TipoCombo = TipoCombo.Fixo Then
            _quantidadeDePassos = 2

        End If

        If getComboEstaSemAdicionais() Then
            ' If a step was already removed, losing add-ons too leaves only observations, so the
            ' state jumps there.
            If _quantidadeDePassos = 2 Then
                _quantidadeDePassos = 1
                _passoSelecionado = TipoPassoAPasso.Observacoes
            Else
                _quantidadeDePassos = 2
            End If

            If _lancamentoCombo.TipoCombo = TipoCombo.Fixo Then
                _quantidadeDePassos = 1
            End If


        End If

        ' Can bring the count to 0, for example for a fixed combo with no add-ons and observations
        ' disabled.
        If Not _lancamentoCombo.HabilitarObservacoes Then
            _quantidadeDePassos -= 1
        End If
    End Sub

    ''' <summary>
    ''' True when there is no option with at least one item: the list is Nothing, empty, or every
    ''' option's Itens is empty. Any exception also counts as having no options. Otherwise the
    ''' function falls through and returns the default False.
    ''' </summary>
    Private Function getComboEstaSemOpcao() As Boolean

        Try
            If IsNothing(_lancamentoCombo.Opcoes) Then
                Return True
            End If
            If _lancamentoCombo.Opcoes.Count = 0 Then
                Return True
            End If
            If _lancamentoCombo.Opcoes.Where(Function(a) a.Itens.Count > 0).Count = 0 Then
                Return True
            End If

        Catch ex As Exception
            LogException.Main(ex, $"Erro no método{NameOf(getComboEstaSemOpcao)}", True)
            Return True

        End Try
    End Function

    ''' <summary>
    ''' Same rule as getComboEstaSemOpcao, applied to the add-ons.
    ''' </summary>
    Private Function getComboEstaSemAdicionais() As Boolean

        Try
            If IsNothing(_lancamentoCombo.Adicionais) Then
                Return True
            End If
            If _lancamentoCombo.Adicionais.Count = 0 Then
                Return True
            End If
            If _lancamentoCombo.Adicionais.Where(Function(a) a.Itens.Count > 0).Count = 0 Then
                Return True
            End If
        Catch ex As Exception
            LogException.Main(ex, $"Erro no método{NameOf(getComboEstaSemAdicionais)}", True)
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Checks only the model and its Opcoes list; Adicionais is not checked here.
    ''' </summary>
    Private Function verificarDados() As Boolean

        'Verificar se controle foi passado corretamente
        If IsNothing(_lancamentoCombo) Then
            MsgUtils.MsgAviso("Mercadoria não localizada!")
            Return False
        End If

        'Verificar se opções existe
        If IsNothing(_lancamentoCombo.Opcoes) Then
            MsgUtils.MsgAviso("Opções do Combo não localizadas!")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Leaves step one. It stores the step-one choices in _comboSelecionado.Opcoes and shows the
    ''' add-ons control. With no add-ons it chains into ConfirmarAdicionais, so observations appears
    ''' at once. On an exception it logs, warns and returns the default False.
    ''' </summary>
    Private Function ConfirmarOpcoes() As Boolean
        Try

            'Botao direita
            btnContinuar.Visible = True

            'Botao esquerda
            btnVoltar.Visible = (_quantidadeDoPassoAtual > 1)

            'Label de Dica
            lblDica.Text = $"A escolha de adicionais é opcional."

            'Label de Passos
            lblPassos.Text = $"Passo {_quantidadeDoPassoAtual} de {_quantidadeDePassos}"

            'Barra de Titulo
            barraTitulo.Titulo = $"Adicionais{BARRATITULO_ATALHOS}"

            If IsNothing(_comboSelecionado.Opcoes) Then
                _comboSelecionado.Opcoes = New List(Of LancamentoComboOpcaoViewModel)
            End If

            ' May be Nothing when a fixed combo is auto-confirmed before any step-one control was
            ' built.
            If Not IsNothing(_ucPassoUm) Then

                If Not IsNothing(_ucPassoUm.OpcoesSelecionadas) Then
                    _comboSelecionado.Opcoes = _ucPassoUm.OpcoesSelecionadas
                End If

                Me.tblLayoutMain.Controls.Remove(_ucPassoUm)
            End If

            ' Gives previously chosen add-ons back to the source model, so the new step-two
            ' control reflects them.
            If Not IsNothing(_comboSelecionado) Then
                If Not IsNothing(_comboSelecionado.Adicionais) Then
                    _lancamentoCombo.Adicionais = _comboSelecionado.Adicionais
                End If
            End If

            'UC - Passo Dois
            _ucPassoDois = New UC_BarTouchLancamentoCombo(_lancamentoCombo.Adicionais, True, "")
            _ucPassoDois.Dock = DockStyle.Fill
            _ucPassoDois.Margin = New Padding(0)
            Me.tblLayoutMain.Controls.Add(_ucPassoDois, 0, 2)

            ' Returns ConfirmarAdicionais' result, so a failure there is reported as a failure of
            ' this step.
            If _lancamentoCombo.Adicionais.Count = 0 Then
                Return ConfirmarAdicionais()
            End If

            Me.Focus()

            Return True

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MsgUtils.MsgAviso("Ops, houve algum erro, tente relançar e confirmar novamente")
        End Try
    End Function

    ''' <summary>
    ''' Leaves step two. It stores the add-on choices in _comboSelecionado.Adicionais and shows the
    ''' observations control. On an exception it logs, warns and returns the default False.
    ''' </summary>
    Private Function ConfirmarAdicionais() As Boolean
        Try

            'Botao direita
            btnContinuar.Visible = True

            'Botao esquerda
            btnVoltar.Visible = (_quantidadeDoPassoAtual > 1)

            'Label de Dica
            lblDica.Text = $"Inserir uma ou mais observações é opcional."

            'Label de Passos
            lblPassos.Text = $"Passo {_quantidadeDoPassoAtual} de {_quantidadeDePassos}"

            'Barra de Titulo
            barraTitulo.Titulo = $"Observações{BARRATITULO_ATALHOS}"

            If IsNothing(_comboSelecionado.Adicionais) Then
                _comboSelecionado.Adicionais = New List(Of LancamentoComboOpcaoViewModel)
            End If

            If Not IsNothing(_ucPassoDois.OpcoesSelecionadas) Then
                _comboSelecionado.Adicionais = _ucPassoDois.OpcoesSelecionadas
            End If

            Me.tblLayoutMain.Controls.Remove(_ucPassoDois)


            Dim observacao As String = _comboSelecionado.ObservacoesSelecionadas
            ' Falls back to the text saved on the source model by btnVoltar_Click when the working
            ' selection has none.
            If String.IsNullOrEmpty(observacao) Then
                observacao = _lancamentoCombo.ObservacoesSelecionadas
            End If

            'UC - Passo Três
            _ucPassoTres = New UC_BarTouchLancamentoComboObservacoes(_lancamentoCombo.Observacoes, observacao, "")
            _ucPassoTres.Dock = DockStyle.Fill
            _ucPassoTres.Margin = New Padding(0)
            Me.tblLayoutMain.Controls.Add(_ucPassoTres, 0, 2)

            ' This sequence activates the form and moves keyboard focus into the observations text
            ' box, ending with the form itself focused.
            Me.tblLayoutMain.Focus()
            Me.Focus()
            Me.Activate()
            _ucPassoTres.txtObservacoesDoPrato.Focus()
            Me.Focus()

            Return True

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MsgUtils.MsgAviso("Ops, houve algum erro, tente relançar e confirmar novamente")
        End Try
    End Function

    ''' <summary>
    ''' Builds the final model from _comboSelecionado and prices it. For example, PrecoApartirDe
    ''' 20.00, a MaiorPreco option with selected items at 5.00 and 8.00 (adds 8.00) and one add-on
    ''' item at 3.00 × 2 (adds 6.00) give PrecoFinal 34.00. Returns the default False after logging
    ''' and warning on any exception.
    ''' </summary>
    Private Function ConfirmarObservacoes() As Boolean
        Try

            ' With a single step, the source model itself is the input, so its own lists and
            ' observations are what get filtered below.
            If _quantidadeDePassos = 1 Then
                _comboSelecionado = _lancamentoCombo
            End If

            Dim novoComboSelecionado = New LancamentoComboViewModel()
            novoComboSelecionado.Id = _comboSelecionado.Id
            novoComboSelecionado.Descricao = _comboSelecionado.Descricao
            novoComboSelecionado.PrecoApartirDe = _comboSelecionado.PrecoApartirDe
            novoComboSelecionado.Observacoes = _comboSelecionado.Observacoes
            novoComboSelecionado.Quantidade = _comboSelecionado.Quantidade
            novoComboSelecionado.TemAcompanhamento = _comboSelecionado.TemAcompanhamento
            novoComboSelecionado.TipoCombo = _comboSelecionado.TipoCombo
            novoComboSelecionado.TipoFaturamento = _comboSelecionado.TipoFaturamento
            novoComboSelecionado.PrecoInicial = _comboSelecionado.PrecoInicial
            ' Without a step-three control, ObservacoesSelecionadas stays unset on the new model.
            If Not IsNothing(_ucPassoTres) Then
                novoComboSelecionado.ObservacoesSelecionadas = _ucPassoTres.Observacoes
            End If

            'Opcoes
            Dim precoDasOpcoes As Double = 0
            novoComboSelecionado.Opcoes = New List(Of LancamentoComboOpcaoViewModel)
            If Not IsNothing(_comboSelecionado.Opcoes) Then
                ' Only options and items with a positive quantity are carried over, with items
                ' ordered by Ordem.
                For Each opcao In _comboSelecionado.Opcoes.Where(Function(o) o.QuantidadeSelecionada > 0)
                    Dim novaOpcao = New LancamentoComboOpcaoViewModel
                    novaOpcao.Id = opcao.Id
                    novaOpcao.Descricao = opcao.Descricao
                    novaOpcao.QuantidadeMaximaItens = opcao.QuantidadeMaximaItens
                    novaOpcao.QuantidadeMinimaItens = opcao.QuantidadeMinimaItens
                    novaOpcao.QuantidadeSelecionada = opcao.QuantidadeSelecionada
                    novaOpcao.RestaurantePizza = opcao.RestaurantePizza
                    novaOpcao.RestauranteTipoCalculo = opcao.RestauranteTipoCalculo

                    novaOpcao.Itens = New List(Of LancamentoComboOpcaoItemViewModel)
                    Dim precoSomaDeUmaOpcaoDeItens As Double = 0
                    For Each item In opcao.Itens.Where(Function(i) i.Quantidade > 0).OrderBy(Function(i) i.Ordem)
                        novaOpcao.Itens.Add(item)
                        precoSomaDeUmaOpcaoDeItens += item.Preco * item.Quantidade
                    Next

                    If novaOpcao.RestauranteTipoCalculo = TipoCalculoPizza.MaiorPreco Then
                        ' With MaiorPreco the option is charged the highest price among its
                        ' selected items. An option with no selected items makes FirstOrDefault
                        ' return Nothing; the Catch then returns False.
                        precoSomaDeUmaOpcaoDeItens = novaOpcao.Itens.OrderByDescending(Function(i) i.Preco).FirstOrDefault.Preco
                        precoDasOpcoes += precoSomaDeUmaOpcaoDeItens
                    Else
                        ' Averages the selected item prices over the total selected quantity of
                        ' the option. Example: items at 30.00 and 40.00, each with quantity 1,
                        ' give (30 + 40) / 2 = 35.00. Each item's price is weighted by its
                        ' quantity.
                        precoDasOpcoes += (precoSomaDeUmaOpcaoDeItens / (opcao.Itens.Sum(Function(i) i.Quantidade)))
                    End If

                    novoComboSelecionado.Opcoes.Add(novaOpcao)
                Next
            End If

            'Adicionais
            novoComboSelecionado.Adicionais = New List(Of LancamentoComboOpcaoViewModel)
            If Not IsNothing(_comboSelecionado.Adicionais) Then
                For Each adicional In _comboSelecionado.Adicionais.Where(Function(o) o.QuantidadeSelecionada > 0)
                    Dim novoAdicional = New LancamentoComboOpcaoViewModel
                    novoAdicional.Id = adicional.Id
                    novoAdicional.Descricao = adicional.Descricao
                    novoAdicional.QuantidadeMaximaItens = adicional.QuantidadeMaximaItens
                    novoAdicional.QuantidadeMinimaItens = adicional.QuantidadeMinimaItens
                    novoAdicional.QuantidadeSelecionada = adicional.QuantidadeSelecionada
                    novoAdicional.RestaurantePizza = adicional.RestaurantePizza
                    novoAdicional.RestauranteTipoCalculo = adicional.RestauranteTipoCalculo

                    novoAdicional.Itens = New List(Of LancamentoComboOpcaoItemViewModel)
                    For Each item In adicional.Itens.Where(Function(i) i.Quantidade > 0).OrderBy(Function(i) i.Ordem)
                        novoAdicional.Itens.Add(item)
                        ' Add-ons are not averaged: each selected item's price is added once
                        ' per unit of its Quantidade.
                        precoDasOpcoes += item.Preco * item.Quantidade
                    Next

                    novoComboSelecionado.Adicionais.Add(novoAdicional)
                Next
            End If

            ' The option and add-on totals are added on top of the combo's base price.
            novoComboSelecionado.PrecoFinal = novoComboSelecionado.PrecoApartirDe + precoDasOpcoes

            ' From here ComboSelecionado returns the priced model to the caller.
            _comboSelecionado = novoComboSelecionado


            Return True

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MsgUtils.MsgAviso("Ops, houve algum erro, tente relançar e confirmar novamente")
        End Try
    End Function

    ''' <summary>
    ''' Finalizing at Load rather than in the constructor lets DialogResult and Close act on a form
    ''' that is already being shown.
    ''' </summary>
    Private Sub frmBarTouchLancamentoCombo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If _selecaoSemInteracaoUsuario Then
            ExecutarPassoObservacao()
        End If
    End Sub
#End Region

End Class
End Namespace
