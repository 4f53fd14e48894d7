' Walks an operator through a stepper dialog that ties an order's customer to the QueroBonus
' loyalty service and picks a coupon. In step 1 a phone number is validated and used to find or
' register the customer both in the local database and through QueroBonusUtil. When the configured
' verification flag is on, step 2 asks for the PIN texted to the customer; otherwise coupon
' selection runs immediately. passoNumero drives ProximoPasso, Voltar, ValidarEntradaUsuario and
' the Paint handler, and the results are exposed through the read-only properties once
' DialogResult is OK.
Option Compare Text

Imports CalraRio.Mireria.Util
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Utils
Imports CalraRio.Mireria.Utils.QueroBonus
Imports CalraRio.Mireria.Visao
Imports AlrarelQueroBonus.Client
Imports AlrarelQueroBonus.Model
Imports System.ComponentModel
Imports System.Text

Public Class frmQueroBonusAutenticarCliente

    ''' <summary>
    ''' Current stepper position: 1 is phone entry, 2 is PIN entry and 3 is after coupon selection;
    ''' every handler branches on it.
    ''' </summary>
    Private passoNumero As Integer = 1
    ''' <summary>
    ''' Remote QueroBonus customer; Nothing until ProcessarPasso1 finds or registers one, and later
    ''' steps dereference it.
    ''' </summary>
    Private clienteQueroBonus As CustomerInfo
    Private codigo As String
    Private pedido As Pedido
    Private cupomSelecionado As CustomerCoupon
    Private cliente As Cliente
    ''' <summary>
    ''' ddd and fone are kept after step 1 so PrepararPasso1 can refill the phone box when the
    ''' operator goes back.
    ''' </summary>
    Private ddd As String
    Private fone As String
    ''' <summary>
    ''' Set from the escape argument of Voltar just before the form closes, so it is True only when
    ''' Escape closed the dialog.
    ''' </summary>
    Public PreventEscape As Boolean

    ''' <summary>
    ''' Read once from configuration in the constructor; when False the PIN step is skipped, hidden
    ''' on screen and the third stepper label is renumbered.
    ''' </summary>
    Private possuiPassoDois As Boolean

    ''' <summary>
    ''' Drives the 30-second countdown on the resend-PIN button without blocking the UI thread.
    ''' </summary>
    Friend WithEvents workerWaitSms As New System.ComponentModel.BackgroundWorker()

    Public Sub New(pedido As Pedido)

        ' This call is required by the designer.
        InitializeComponent()
        Me.possuiPassoDois = MireriaConfig.QueroBonus_VerificationCodeActive
        ' Add any initialization after the InitializeComponent() call.
        Me.pedido = pedido

    End Sub

    ''' <summary>
    ''' Stays Nothing unless the coupon dialog returned OK; an Ignore result closes this form with
    ''' OK but leaves it unset.
    ''' </summary>
    Public ReadOnly Property GetCupomSelecionado() As CustomerCoupon
        Get
            Return cupomSelecionado
        End Get
    End Property

    Public ReadOnly Property GetClienteQueroBonus() As CustomerInfo
        Get
            Return clienteQueroBonus
        End Get
    End Property

    Public ReadOnly Property GetCodigo() As String
        Get
            Return codigo
        End Get
    End Property

    Public ReadOnly Property GetClienteSelecionado() As Cliente
        Get
            Return cliente
        End Get
    End Property

    ''' <summary>
    ''' Entry point for Enter, F1 and the advance button, each of which validates input first.
    ''' Without the PIN step, step 1 jumps straight to coupon selection in the same call by forcing
    ''' passoNumero to 2 before ProcessarPasso2.
    ''' </summary>
    Private Sub ProximoPasso()

        If passoNumero = 1 Then
            If ProcessarPasso1() Then
                ' With the PIN step on, ProcessarPasso1 has already sent the code, so only the
                ' screen is switched here.
                If possuiPassoDois Then
                    PrepararPasso2()
                Else
                    passoNumero = 2
                    If ProcessarPasso2() Then
                        PrepararConfirmacao()
                    End If
                End If
            End If
        ElseIf passoNumero = 2 Then
            If ProcessarPasso2() Then
                PrepararConfirmacao()
            End If
        ElseIf passoNumero = 3 Then
            Confirmar()
        End If

    End Sub

    ''' <summary>
    ''' In a modally shown form, setting DialogResult closes it and returns OK to the caller.
    ''' </summary>
    Private Sub Confirmar()

        DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub PrepararConfirmacao()
        passoNumero = passoNumero + 1
    End Sub

    ''' <summary>
    ''' Moves from step 1 to 2 and reuses the same masked box for the PIN.
    ''' </summary>
    Private Sub PrepararPasso2()
        passoNumero = passoNumero + 1

        imgPassoUm.Image = My.Resources.Resources.checkConcluido
        imgPassoDois.Image = My.Resources.Resources.KeyBoardNumberOrange
        ' The label is built from the step 1 text before it is cleared below. Only digits are kept
        ' and sliced as 2+5+4, e.g. "(11) 98765-4321" gives digits 11987654321 and shows "(11)
        ' 98765-4321"; fewer than 11 digits would make Substring throw.
        lblNumero.Text = $"Informe o PIN que foi enviado para o número: {String.Format("({0}) {1}-{2}", CustomExtensions.StringExtension.GetApenasNumeros(txtNumero.Text).Substring(0, 2), CustomExtensions.StringExtension.GetApenasNumeros(txtNumero.Text).Substring(2, 5), CustomExtensions.StringExtension.GetApenasNumeros(txtNumero.Text).Substring(7, 4))}"
        txtNumero.Text = String.Empty
        ' Switches the mask from phone format to ten free digits for the PIN.
        txtNumero.Mask = "0000000000"
        btnReenviarPin.Visible = True

    End Sub

    Private Sub PrepararPasso1()

        passoNumero = 1
        imgPassoUm.Image = My.Resources.Resources.numberCel
        imgPassoDois.Image = My.Resources.Resources.KeyBoardNumberGray
        lblNumero.Text = "Informe o telefone do cliente com DDD:"
        txtNumero.Mask = "(00) 00000-0000"
        ' Refills the box with the stored digits, which the phone mask lays back into its (00)
        ' 00000-0000 format.
        txtNumero.Text = $"{ddd}{fone}"
        btnReenviarPin.Visible = True
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Fetches coupons valid for the customer and PIN, then lets the operator pick one in
    ''' frmQueroBonusSelecionarCupom. Returns True and sets this form's DialogResult to OK when that
    ''' dialog ends with OK or Ignore; any other result returns False and keeps the form open.
    ''' </summary>
    Private Function ProcessarPasso2() As Boolean

        Try

            If possuiPassoDois And String.IsNullOrEmpty(txtNumero.Text) Then
                MsgUtils.MsgErro($"Por favor digite o codigo recebido por sms no número ({clienteQueroBonus.PhoneDdd}) {clienteQueroBonus.PhoneNumber}!")
                Return False
            Else
                If possuiPassoDois Then
                    codigo = txtNumero.Text.Trim()
                Else
                    ' Without the PIN step the coupon lookup is made with an empty code.
                    codigo = ""
                End If
            End If

            Dim lstCupons As List(Of CustomerCoupon) = QueroBonusUtil.GetInstancia().
                    BuscarCuponsValidos(clienteQueroBonus.Id, codigo)

            Dim frmSelCoupon As New frmQueroBonusSelecionarCupom(clienteQueroBonus, codigo, pedido, lstCupons)

            Dim res As DialogResult = frmSelCoupon.ShowDialog
            If res = DialogResult.OK Then
                cupomSelecionado = frmSelCoupon.GetCupomSelecionado
                ' The PIN is copied onto the chosen coupon so the caller has it with the coupon.
                cupomSelecionado.Code = codigo
                DialogResult = Windows.Forms.DialogResult.OK
                Return True
            ElseIf res = Windows.Forms.DialogResult.Ignore Then
                DialogResult = Windows.Forms.DialogResult.OK
                Return True
            End If

        Catch ex As Exception

            ' Errors are told apart only by substrings of the exception message, so a wording
            ' change on the server or in the OS network message makes them fall through to the
            ' generic message below.
            If ex.Message.Contains("Invalid verification code") Then
                MsgUtils.MsgErro("Não foi possível carregar os cupons! O Código informado é inválido!")
                Return False
            ElseIf ex.Message.Contains("404 - NotFound") Then
                MsgUtils.MsgErro("Não foi possível carregar os cupons! O Código informado não foi encontrado!")
                Return False
            ElseIf ex.Message.Contains("Number of attempts exceeded") Then
                MsgUtils.MsgErro("Não foi possível carregar os cupons! A quantidade de tentativas foi excedida!")
                Return False
            ElseIf ex.Message.Contains("O nome remoto não pôde ser resolvido:") Then
                MsgUtils.MsgErro("Não foi possível se conectar com o servidor do QueroBonus!")
                Return False
            End If

            MsgUtils.MsgErro($"Não foi possível carregar os cupons! {ex.Message}")
            Return False

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Resolves the customer for the typed phone. It first looks up the remote QueroBonus record,
    ''' then the local customer by phone, then by the remote CPF, and finally offers local
    ''' registration. A non-CPF customer is rejected, a missing remote record is created, and with
    ''' the PIN step on the SMS code is sent. Any False keeps the dialog on step 1.
    ''' </summary>
    Private Function ProcessarPasso1() As Boolean

        If Not ValidaTelefone() Then Return False

        ' Removing the mask symbols leaves a space between area code and number, e.g. "(11)
        ' 98765-4321" becomes "11 987654321", so the split gives ddd "11" and fone "987654321".
        Dim strNumero As String = txtNumero.Text.Replace("(", "").Replace(")", "").Replace("-", "")
        ddd = strNumero.Split(" ")(0)
        fone = strNumero.Split(" ")(1)


        clienteQueroBonus = BuscarClienteQueroBonus(ddd, fone)
        cliente = BuscarClientePeloFone(ddd, fone)

        If cliente Is Nothing Then
            ' The ?. lets a missing remote record pass Nothing, which BuscarClientePeloCnpj treats
            ' as no match.
            cliente = BuscarClientePeloCnpj(clienteQueroBonus?.Cpf, ddd, fone)
        End If

        If cliente Is Nothing Then
            If MsgUtils.MsgPergunta("Atenção! O número informado não foi encontrado, deseja cadastrá-lo agora?") = DialogResult.Yes Then
                cliente = CadastrarCliente(ddd, fone, clienteQueroBonus)
            Else
                Return False
            End If
        End If

        If cliente Is Nothing Then
            Return False
        End If

        ' Even if the operator fixes the record here, False is returned, so step 1 has to be
        ' submitted again.
        If Not ValidarClienteRetornado(cliente) Then
            Return False
        End If

        If clienteQueroBonus Is Nothing Then
            Try
                clienteQueroBonus = RetornarCadastrarClienteQueroBonus(cliente, ddd, fone)
            Catch ex As Exception
                ' A CPF conflict means the CPF is already registered remotely with another phone;
                ' that case and name-resolution failures are shown, and other errors are rethrown
                ' to the caller.
                If ex.Message.Contains("Campo: cpf") And ex.Message.Contains("Erros: Already exists") Then
                    MsgUtils.MsgErro("O CPF está cadastrado com outro celular, favor verificar o cadastro no QueroBonus!")
                    Return False

                ElseIf ex.Message.Contains("O nome remoto não pôde ser resolvido:") Then
                    MsgUtils.MsgErro("Não foi possível se conectar com o servidor do QueroBonus!")
                    Return False

                Else
                    Throw ex
                End If
            End Try
        End If

        Dim resultado As Boolean

        If possuiPassoDois Then
            resultado = EnviarCodigoClienteClienteQueroBonus(clienteQueroBonus)
        Else
            resultado = True
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' Accepts the customer only when its CNPJ field holds a valid CPF. Otherwise it opens the
    ''' registration form and, through ByRef, replaces the caller's customer with what that form
    ''' returns.
    ''' </summary>
    Private Function ValidarClienteRetornado(ByRef cliente As Cliente) As Boolean

        If ValidadorCnpjCpf.CPF(cliente.CNPJ) Then
            Return True
        End If

        MsgUtils.MsgErro("Para participar do quero bonus o cliente tem que possuir um cadastro de pessoa fisica, favor corrigir.")
        Dim formCliente As New frmClienteCadastro(cliente, frmClienteCadastro.TipoCadastro.QUERO_BONUS)
        formCliente.ShowDialog()
        cliente = formCliente.GetClienteSelecionado()

        Return False
    End Function

    ''' <summary>
    ''' Asks QueroBonus to send the verification code; used for the first send and for resends.
    ''' Failures are shown to the operator and reported as False.
    ''' </summary>
    Private Function EnviarCodigoClienteClienteQueroBonus(clienteQueroBonus As CustomerInfo) As Boolean
        Try
            QueroBonusUtil.GetInstancia.EnviarCodigo(clienteQueroBonus.Id)
            Return True
        Catch ex As Exception
            MsgUtils.MsgErro($"Não foi possível enviar o codigo para o cliente! {ex.Message}", , MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    Private Function ValidaTelefone() As Boolean

        ' This literal is the text of the phone mask when nothing has been typed.
        If txtNumero.Text = "(  )      -" Then
            MsgUtils.MsgErro("Para poder participar do Quero Bônus, informe um telefone válido!", , MsgBoxStyle.Critical)
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Searches again by phone and registers the customer remotely only on a 404 API response. An
    ''' empty CNPJ is sent as Nothing. Other API errors are rethrown as a plain Exception whose
    ''' formatted message ProcessarPasso1 inspects.
    ''' </summary>
    Private Function RetornarCadastrarClienteQueroBonus(cliente As Cliente, ddd As String, fone As String) As CustomerInfo
        Try

            Return QueroBonusUtil.GetInstancia.BuscarCliente(, , ddd, fone)

        Catch ex As ApiException
            If ex.ErrorCode = 404 Then
                Return QueroBonusUtil.GetInstancia.CadastrarCliente(If(String.IsNullOrEmpty(cliente.CNPJ), Nothing, cliente.CNPJ), cliente.NomeFantasia, ddd, fone)
            Else
                Throw New Exception(QueroBonusUtil.ApiExeceptionComoString(ex.ErrorContent, ex.ErrorCode))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Any API error, including not found, becomes Nothing here; other exception types still
    ''' propagate.
    ''' </summary>
    Private Function BuscarClienteQueroBonus(ddd As String, fone As String) As CustomerInfo
        Try

            Return QueroBonusUtil.GetInstancia.BuscarCliente(, , ddd, fone)

        Catch ex As ApiException
            Return Nothing
        End Try
    End Function

#Region "[ CadastroCliente ]"

    ''' <summary>
    ''' Opens the local registration form prefilled with the phone and any remote CPF and name. If
    ''' the saved customer fails ValidarClienteCadastrado, the form is reopened by recursion until
    ''' it validates or the operator cancels, which returns Nothing.
    ''' </summary>
    Private Function CadastrarCliente(ByVal ddd As String, ByVal fone As String, clienteQueroBonus As CustomerInfo) As Cliente
        Dim formCliente As New frmClienteCadastro(ddd, fone, clienteQueroBonus?.Cpf, clienteQueroBonus?.Name, frmClienteCadastro.TipoCadastro.QUERO_BONUS)

        If Not formCliente.ShowDialog() = DialogResult.OK Then
            MsgUtils.MsgErro("Para poder participar do Quero Bônus, o cliente deve ser cadastrado!")
            Return Nothing
        End If

        Dim cli As Cliente = formCliente.GetClienteSelecionado()

        If ValidarClienteCadastrado(ddd, fone, cli) Then
            Return cli
        Else
            Return CadastrarCliente(ddd, fone, clienteQueroBonus)
        End If

    End Function

#End Region

#Region "[ Validações ]"

    ''' <summary>
    ''' Re-reads the customer by phone to confirm that the saved record is the one the phone
    ''' resolves to. A different ID means another customer shares the number. TipoPessoa "J" or "E"
    ''' is refused.
    ''' </summary>
    Private Function ValidarClienteCadastrado(ByVal ddd As String, ByVal fone As String, cliente As Cliente) As Boolean

        Dim cli As Cliente = BuscarClientePeloFone(ddd, fone)
        If cli Is Nothing Then
            MsgUtils.MsgErro("O telefone selecionado não foi cadastrado corretamente, favor corrigir!")
            Return False
        End If

        If Not cli.ID = cliente.ID Then
            MsgUtils.MsgErro("Existe mais de um cliente com o mesmo telefone no cadastro, favor corrigir!")
            Return False
        End If

        If cliente.TipoPessoa = "J" Or cliente.TipoPessoa = "E" Then
            MsgUtils.MsgErro("Só é possível utilizar o Quero Bônus em clientes cadastrados como CPF, favor corrigir o cadastro!")
            Return False
        End If

        Return True

    End Function

#End Region

#Region "[ BuscarCliente ]"

    ''' <summary>
    ''' Finds local customers whose CNPJ field equals the remote CPF. Each one gets its stored
    ''' phones plus the typed phone as a new QueroBonus contact; only the first is saved and
    ''' returned.
    ''' </summary>
    Private Function BuscarClientePeloCnpj(cpf_cnpj As String, ddd As String, fone As String) As Cliente

        If String.IsNullOrEmpty(cpf_cnpj) Then
            Return Nothing
        End If

        Dim cli As List(Of Cliente) = ControleFactory(Of Cliente).GetLocal().BuscarByField("CNPJ", cpf_cnpj)

        If cli.Any Then

            cli.ForEach(Sub(c)
                            Dim lstCli As New List(Of ClienteFone)
                            lstCli.AddRange(ControleFactory(Of ClienteFone).GetLocal().BuscarByWhere($"CodigoCliente = '{c.ID}'"))
                            ' The new contact is given no ID, which is what
                            ' SalvarContatoQueroBonus looks for with t.ID = 0.
                            lstCli.Add(New ClienteFone() With {.CodigoCliente = c.ID, .DDD = ddd, .Fone = fone, .QueroBonus = True, .Nome = "QueroBonus", .Tipo = "QueroBonus"})
                            c.TelefonesContatos = lstCli
                        End Sub)

            SalvarContatoQueroBonus(cli.FirstOrDefault())

            Return cli.FirstOrDefault()
        End If

        Return Nothing

    End Function


    ''' <summary>
    ''' Persists the unsaved QueroBonus contact on the server first and then locally under the ID
    ''' the server returned, so both stores share that ID. Failures are only logged, so the lookup
    ''' continues without the saved contact.
    ''' </summary>
    Private Sub SalvarContatoQueroBonus(cliente As Cliente)
        Try

            Dim contato As ClienteFone = cliente.TelefonesContatos.Where(Function(t) t.ID = 0 And t.QueroBonus).FirstOrDefault()

            If Not contato Is Nothing Then
                contato.ID = ControleFactory(Of ClienteFone).GetServer.Inserir(contato, False)
                ControleFactory(Of ClienteFone).GetLocal.Inserir(contato, True)
            End If

        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
    End Sub

    ''' <summary>
    ''' Merges contact rows matching the DDD and number with synthetic rows for customers whose own
    ''' Fone field holds the concatenated digits, e.g. "11987654321". A row flagged QueroBonus wins;
    ''' otherwise the first row's customer is used. Returns Nothing when there are no rows or that
    ''' customer is not found.
    ''' </summary>
    Private Function BuscarClientePeloFone(ddd As String, fone As String) As Cliente

        Dim cliLst As List(Of ClienteFone) = ControleFactory(Of ClienteFone).GetLocal().BuscarByWhere($"Fone = '{fone}' and DDD = {ddd}")

        Dim cliObj As Cliente = Nothing

        Dim cli As List(Of Cliente) = ControleFactory(Of Cliente).GetLocal().BuscarByField("Fone", $"{ddd}{fone}")

        If cli.Any Then
            ' Synthetic rows carry no QueroBonus flag, so they are chosen only when no flagged
            ' contact row exists.
            cli.ForEach(Sub(c) cliLst.Add(New ClienteFone() With {.CodigoCliente = c.ID, .Fone = c.Fone}))
        End If

        If cliLst.Any Then
            Dim qbCli As IEnumerable(Of ClienteFone) = cliLst.Where(Function(p) p.QueroBonus = True)
            If qbCli.Any Then
                cliObj = ControleFactory(Of Cliente).GetLocal().BuscarById(qbCli.FirstOrDefault().CodigoCliente)
                If cliObj Is Nothing Then Return Nothing
                cliObj.TelefonesContatos = New List(Of ClienteFone)
                cliObj.TelefonesContatos.AddRange(qbCli.ToList)
                Return cliObj
            Else
                qbCli = Nothing
                cliObj = ControleFactory(Of Cliente).GetLocal().BuscarById(cliLst.FirstOrDefault.CodigoCliente)
                If cliObj Is Nothing Then Return Nothing
                cliObj.TelefonesContatos = New List(Of ClienteFone)
                cliObj.TelefonesContatos.AddRange(cliLst)
                Return cliObj
            End If
        End If

        Return cliObj

    End Function

#End Region

    ''' <summary>
    ''' Escape or the back button closes the form from step 1 or 3. In step 2 it returns to phone
    ''' entry only when the PIN step exists.
    ''' </summary>
    Private Sub Voltar(Optional escape As Boolean = False)

        Select Case passoNumero
            Case 1
                PreventEscape = escape
                Me.Close()
            ' VB's And on Integer and Boolean is bitwise, with True as -1, so this case is 2 when
            ' the flag is on and 0 when it is off. Without the PIN step, step 2 therefore falls to
            ' Case Else and closes.
            Case (2 And possuiPassoDois)
                PrepararPasso1()
            Case Else
                PreventEscape = escape
                Me.Close()
        End Select

    End Sub

    '''
    ''' <summary>
    ''' DESENHA AS LINHAS DO STEPPER
    ''' </summary>
    '''
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub frmQueroBonusAutenticarCliente_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' The two horizontal separators are drawn on every paint; the connector lines and step
        ' images below follow passoNumero.
        UtilVisao.DesenharLinha(21, 160, 485, System.Drawing.Color.LightGray, 1, False, e)

        UtilVisao.DesenharLinha(21, 230, 485, System.Drawing.Color.LightGray, 1, False, e)

        If passoNumero = 1 Then
            UtilVisao.DesenharLinha(70, 85, 140, System.Drawing.Color.LightGray, 4, True, e)

            imgPassoUm.Image = My.Resources.Resources.numberCel

            If possuiPassoDois Then
                UtilVisao.DesenharLinha(280, 85, 140, System.Drawing.Color.LightGray, 4, True, e)
                imgPassoDois.Image = My.Resources.Resources.KeyBoardNumberGray
            Else
                ' Without the PIN step a single longer connector spans straight to the last step,
                ' and the third caption is renamed "Passo 2".
                UtilVisao.DesenharLinha(210, 85, 210, System.Drawing.Color.LightGray, 4, True, e)
                imgPassoDois.Visible = False
                lblPassoDois.Visible = False
                lblInformarPIN.Visible = False
                lblPassoTres.Text = "Passo 2"
            End If

        ElseIf passoNumero = 2 Then

            UtilVisao.DesenharLinha(70, 85, 140, System.Drawing.Color.Green, 4, True, e)

            imgPassoUm.Image = My.Resources.Resources.icon_check_small

            If possuiPassoDois Then
                UtilVisao.DesenharLinha(280, 85, 140, System.Drawing.Color.LightGray, 4, True, e)
                imgPassoDois.Image = My.Resources.Resources.KeyBoardNumberOrange
            Else
                UtilVisao.DesenharLinha(210, 85, 210, System.Drawing.Color.Green, 4, True, e)
            End If

        ElseIf passoNumero = 3 Then

            UtilVisao.DesenharLinha(70, 85, 140, System.Drawing.Color.Green, 4, True, e)

            If possuiPassoDois Then
                UtilVisao.DesenharLinha(280, 85, 140, System.Drawing.Color.Green, 4, True, e)
                imgPassoDois.Image = My.Resources.Resources.icon_check_small
                imgPassoDois.Image = My.Resources.Resources.icon_check_small
            Else
                UtilVisao.DesenharLinha(210, 85, 210, System.Drawing.Color.Green, 4, True, e)
            End If

        End If

    End Sub


    Private Sub btnAvancar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvancar.Click
        ' Requests a repaint so the stepper lines reflect the step reached after ProximoPasso
        ' changes passoNumero.
        Invalidate()
        If Not ValidarEntradaUsuario() Then Return

        ProximoPasso()

    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtNumero_MaskInputRejected(sender As Object, e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles txtNumero.MaskInputRejected

    End Sub
    ''' <summary>
    ''' Prefills the phone from the order customer's first contact flagged QueroBonus, if the order
    ''' has a customer with contacts.
    ''' </summary>
    Private Sub frmQueroBonusAutenticarCliente_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not pedido.Cliente Is Nothing Then
            If Not pedido.Cliente.TelefonesContatos Is Nothing Then
                Dim contatosQueroBonus As IEnumerable(Of ClienteFone) = pedido.Cliente.TelefonesContatos.Where(Function(p) p.QueroBonus = True)
                If contatosQueroBonus.Any Then
                    txtNumero.Text = $"{contatosQueroBonus.FirstOrDefault.DDD}{contatosQueroBonus.FirstOrDefault.Fone}"
                End If
                contatosQueroBonus = Nothing
            End If
        End If

    End Sub

    Private Sub frmQueroBonusAutenticarCliente_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        txtNumero.Focus()
    End Sub

    Private Sub frmQueroBonusAutenticarCliente_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            If ValidarEntradaUsuario() Then
                ProximoPasso()
            End If
        End If

        ' Passing True records in PreventEscape that Escape closed the form.
        If e.KeyCode = Keys.Escape Then
            Voltar(True)
        End If
    End Sub

    Private Sub txtNumero_Leave(sender As Object, e As EventArgs) Handles txtNumero.Leave
    End Sub

    ''' <summary>
    ''' Gatekeeper before ProximoPasso. In step 1 it requires a filled number matching the regex,
    ''' such as "(11) 98765-4321": a two-digit area code without zero, then a first digit 2-8 or 9
    ''' followed by 1-9. In step 2 it only requires a non-empty PIN. Other states pass.
    ''' </summary>
    Private Function ValidarEntradaUsuario() As Boolean

#Region "PASSO 1"
        If passoNumero = 1 Then
            If txtNumero.Text <> "(  )      -" Then
                Dim validTel As New System.Text.RegularExpressions.Regex("^\([1-9]{2}\) (?:[2-8]|9[1-9])[0-9]{3}\-[0-9]{4}$")
                If Not validTel.Match(txtNumero.Text).Success Then
                    MsgUtils.MsgErro($"O número de telefone informado {txtNumero.Text} é inválido, corrija o número e tente novamente!")
                    ' An invalid number is cleared and the box refocused so the operator retypes
                    ' it.
                    txtNumero.Text = String.Empty
                    txtNumero.Focus()
                    Return False
                End If
            Else
                MsgUtils.MsgErro("Digite o número do telefone!")
                Return False
            End If
        End If
#End Region

#Region "PASSO 2"
        If passoNumero = 2 And possuiPassoDois Then
            If String.IsNullOrEmpty(txtNumero.Text) Then
                MsgUtils.MsgErro($"Por favor digite o codigo recebido por sms no número ({clienteQueroBonus.PhoneDdd}) {clienteQueroBonus.PhoneNumber}!")
                Return False
            End If
        End If
#End Region

        Return True
    End Function

    Private Sub txtNumero_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumero.KeyDown

        ' Space is swallowed so it cannot be entered into the mask.
        If e.KeyCode = Keys.Space Then
            e.Handled = True
        End If

        If e.KeyCode = Keys.Enter Then
            If Not ValidarEntradaUsuario() Then Return

            ProximoPasso()
        End If
    End Sub

    Private Sub btnReenviarPin_Click(sender As Object, e As EventArgs) Handles btnReenviarPin.Click
        ' The countdown starts before the send; the worker disables the button for its run.
        workerWaitSms.RunWorkerAsync()
        EnviarCodigoClienteClienteQueroBonus(clienteQueroBonus)
    End Sub

    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        ' DigitacaoNumerica.Numeros decides from the key and current text whether the keystroke is
        ' suppressed.
        e.Handled = DigitacaoNumerica.Numeros(e, CType(sender, MaskedTextBox).Text)
    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so each control change is marshalled to the UI thread with Invoke.
    ''' Each second the caption counts down, e.g. after the first second it shows "Aguarde 29 ...",
    ''' ending at 0 after 30 seconds.
    ''' </summary>
    Private Sub DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles workerWaitSms.DoWork
        For index = 1 To 30
            Me.Invoke(New MethodInvoker(Sub() btnReenviarPin.Enabled = False))
            Threading.Thread.Sleep(1000)
            Dim restante As Integer = 30 - index
            Me.Invoke(New MethodInvoker(Sub() btnReenviarPin.Text = $"Aguarde {restante} ..."))
        Next
    End Sub
    ''' <summary>
    ''' Raised back on the UI thread after the countdown, so the button is restored directly.
    ''' </summary>
    Private Sub RunWorkerCompleted(sender As Object, e As ComponentModel.RunWorkerCompletedEventArgs) Handles workerWaitSms.RunWorkerCompleted
        btnReenviarPin.Enabled = True
        btnReenviarPin.Text = "Reenviar PIN"
    End Sub

    ''' <summary>
    ''' Puts the caret at the start of an empty mask so typing fills it from the first position.
    ''' </summary>
    Private Sub txtNumero_Enter(sender As Object, e As EventArgs) Handles txtNumero.Enter
        If txtNumero.Text.Length = 0 Then
            txtNumero.Select(0, 0)
        End If
    End Sub

    Private Sub txtNumero_Click(sender As Object, e As EventArgs) Handles txtNumero.Click

        If txtNumero.Text.Length = 0 Then
            txtNumero.Select(0, 0)
        End If
    End Sub

    Private Sub txtNumero_KeyUp(sender As Object, e As KeyEventArgs) Handles txtNumero.KeyUp

    End Sub

    Private Sub btnVoltar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVoltar.Click
        Voltar()
    End Sub
End Class
