' Runs a bill menu for a bar on a payment terminal reached through the TEF API. IniciarMenu loops
' forever. On each pass it asks for an operator code and matches it against the seller list, then
' shows a menu. From the menu the operator can print a partial bill, print a final bill that seals
' the table, or pass the table to FechamentoInterativo to close it. ValidarCodigoUsuario must
' succeed before the menu runs, because it sets the operator that the menu title and the closing
' step use. All three menu actions share SelecionarMesa, which cancels by throwing an exception
' that the menu loop catches.
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Util
Imports Mireria.Configuracao
Imports Mireria.DataManager.Impressao
Imports System.Collections.Generic
Imports System.Linq
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.TEF
Imports TEFApi.PGWifi.PGWifiApi
Imports CalraRio.Mireria.Impressao

Namespace Bar.Fechamento.Bluetooth

    Public Class ContaInterativa

        ''' <summary>
        ''' Device index passed to every TEF call made by this class.
        ''' </summary>
        Private mDispositivoSelecionado As Integer
        Private mTEFApi As TEFApi.PGWifi.PGWifiApi
        ''' <summary>
        ''' Set only by ValidarCodigoUsuario. MostrarMenuMesa and SolicitarFechamento read it, so
        ''' they must not run before a code has been validated.
        ''' </summary>
        Private mOperadorSelecionado As Vendedor
        ''' <summary>
        ''' Either "Comanda" or "Mesa", chosen in the constructor from configuration and inserted
        ''' into every prompt and error message.
        ''' </summary>
        Private mTipoCampo As String

        Private mControleVendedor As ControleVendedor
        ''' <summary>
        ''' Creates the seller controller with the LocalDAT connection on first use, then returns
        ''' the same instance on every later call.
        ''' </summary>
        Private Function GetControleVendedor() As ControleVendedor
            If (mControleVendedor Is Nothing) Then
                mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.LocalDAT))
                mControleVendedor.Servidor = MireriaConfig.ServidorTipo
                mControleVendedor.Local = Enuns.TipoLocal.LocalDAT
            End If

            Return mControleVendedor
        End Function

        Private mControleMesa As DataManager.Controle.ControleMesa
        ''' <summary>
        ''' Same lazy pattern as GetControleVendedor, but the controller points at the bar database.
        ''' </summary>
        Private Function GetControleMesa() As DataManager.Controle.ControleMesa
            If (mControleMesa Is Nothing) Then
                mControleMesa = New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.LocalBAR))
                mControleMesa.Servidor = MireriaConfig.BAR_TipoBanco
                mControleMesa.Local = Enuns.TipoLocal.LocalBAR
            End If

            Return mControleMesa
        End Function

        Public Sub New(ByVal mDispositivoSelecionado As Integer)
            Me.mDispositivoSelecionado = mDispositivoSelecionado
            ' The TEF API is fetched once here and reused for the life of the instance.
            Me.mTEFApi = TEF.Util.GetTEFApi()

            If (MireriaConfig.Vendas_PesquisarPorComanda = True) Then
                mTipoCampo = "Comanda"
            Else
                mTipoCampo = "Mesa"
            End If
        End Sub

        Public Sub IniciarMenu()
            mTEFApi.DisconectarDispositivo(mDispositivoSelecionado)

            Dim opcoes As New List(Of TEFApi.PGWifi.PGWifiApi.MenuOption)
            ' This loop never ends and swallows every exception. When MostrarMenuMesa returns,
            ' whether after "Sair" or a successful action, the operator code is asked for again.
            Do
                Try
                    If (ValidarCodigoUsuario()) Then
                        MostrarMenuMesa()
                    Else
                        ' Waits one second after a failed validation before the code prompt
                        ' reappears.
                        System.Threading.Thread.Sleep(1000)
                    End If
                Catch ex As Exception

                End Try
            Loop

        End Sub

        Private Function ValidarCodigoUsuario() As Boolean
            Dim valido As Boolean = False
            Try
                Dim codigoOperador As Integer
                ' SolicitarCampo fills codigoOperador by reference. Its return value is not
                ' checked, so an unfilled field leaves the code at 0.
                mTEFApi.SolicitarCampo(mDispositivoSelecionado, $"Por Favor, informe{vbCr}    seu codigo:", codigoOperador, True, 1, 10)

                Dim operadores = GetControleVendedor().BuscarTodos()
                ' Loads every seller and keeps the first one whose ID equals the typed code. For
                ' example, typing 12 selects the seller with ID 12.
                If (operadores.Where(Function(f) f.ID = codigoOperador).Count > 0) Then
                    mOperadorSelecionado = operadores.Where(Function(f) f.ID = codigoOperador).ElementAtOrDefault(0)
                    Return True
                End If

                mTEFApi.MostrarMensagemDisplay(mDispositivoSelecionado, $"Codigo errado!{vbCr}Informe um codigo{vbCr}valido.")
                System.Threading.Thread.Sleep(1000)

                Return False

            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Function MostrarMenuMesa() As Boolean
            Dim itemSelecionado As Integer
            Dim resultado As Boolean = False
            ' The options are rebuilt on every pass. Their indices 0 to 3 must match the Case
            ' values below.
            Do
                Try
                    Dim opcoes As New List(Of TEFApi.PGWifi.PGWifiApi.MenuOption)
                    Dim opcao As TEFApi.PGWifi.PGWifiApi.MenuOption

                    opcao = New TEFApi.PGWifi.PGWifiApi.MenuOption
                    opcao.Indice = 0
                    opcao.Item = "Conta Parcial"
                    opcoes.Add(opcao)

                    opcao = New TEFApi.PGWifi.PGWifiApi.MenuOption
                    opcao.Indice = 1
                    opcao.Item = "Conta"
                    opcoes.Add(opcao)

                    opcao = New TEFApi.PGWifi.PGWifiApi.MenuOption
                    opcao.Indice = 2
                    opcao.Item = "Fechar Conta"
                    opcoes.Add(opcao)

                    opcao = New TEFApi.PGWifi.PGWifiApi.MenuOption
                    opcao.Indice = 3
                    opcao.Item = "Sair"
                    opcoes.Add(opcao)

                    Dim operador As String
                    ' Forces the title line to exactly 9 characters. "ANA" becomes "OP.ANA"
                    ' followed by three spaces, and "FERNANDO" becomes "OP.FERNAN".
                    operador = "OP." & mOperadorSelecionado.Nome
                    operador = operador.PadRight(9).Substring(0, 9)

                    Dim tituloMenu As String = $"{operador}{vbCr}{"SELECIONE:"}"

                    ' If the menu is cancelled, resultado stays False and the menu is shown again.
                    If (mTEFApi.SolicitarMenu(mDispositivoSelecionado, tituloMenu, opcoes, itemSelecionado)) Then
                        Select Case itemSelecionado
                            Case 0
                                resultado = SolicitarPreconta()
                            Case 1
                                resultado = SolicitarConta()
                            Case 2
                                resultado = SolicitarFechamento()
                            Case 3
                                resultado = False
                                Exit Do
                        End Select
                    Else
                        resultado = False
                    End If

                    ' An action that returns False (not found, cancelled or failed to print) shows
                    ' the menu again. True leaves the menu so IniciarMenu asks for a code again.
                    If (resultado = False) Then
                        Continue Do
                    End If

                    Exit Do

                Catch ex As Exception
                    resultado = False
                End Try
            Loop

            Return resultado
        End Function

        Private Function SolicitarPreconta() As Boolean
            Dim mesa As Mesa = SelecionarMesa()
            ' A missing table is passed on only so ImprimirConferenciaMesa shows the not-found
            ' message and returns False.
            If (mesa Is Nothing) Then
                Return ImprimirConferenciaMesa(mesa)
            End If

            Dim quantPessoas As Integer = 1

            ' The prompt result is discarded. The people count changes only the printout, because
            ' a partial bill is never saved.
            Dim result = mTEFApi.SolicitarCampo(mDispositivoSelecionado, $"Informe a quantidade{vbCr}    de pessoas:", quantPessoas, False, 0, 3)

            mesa.QtdPessoas = quantPessoas
            result = ImprimirConferenciaMesa(mesa)
            Return result
        End Function

        Private Function SelecionarMesa() As Mesa
            Dim mesa As Mesa

            Dim codigoMesa As String = String.Empty
            ' A cancelled prompt shows "CANCELADO" and throws, which aborts the whole action.
            Dim result = mTEFApi.SolicitarCampo(mDispositivoSelecionado, $"Informe a {mTipoCampo}:", codigoMesa, False, 0, 3)
            If (result = False) Then
                mTEFApi.MostrarMensagemDisplay(mDispositivoSelecionado, "CANCELADO")
                System.Threading.Thread.Sleep(1000)
                Throw New Exception("Cancelado")
            End If

            ' An empty code leaves mesa as Nothing. Non-numeric text makes CInt throw, and the
            ' menu loop catches that.
            If (String.IsNullOrEmpty(codigoMesa) = False) Then
                mesa = GetControleMesa().BuscarById(CInt(codigoMesa))
            End If

            If (mesa Is Nothing = False) Then

                ' The session's service rate is applied to every item before the total is checked
                ' and printed.
                For Each item In mesa.Itens
                    item.PercentualServico = Sessao.GetTaxaServico
                Next

                ' A table whose total is zero or negative aborts the action by throwing, just like
                ' a cancel.
                If (mesa.ValorTotal <= 0) Then
                    mTEFApi.MostrarMensagemDisplay(mDispositivoSelecionado, $"{mTipoCampo} sem valor")
                    System.Threading.Thread.Sleep(1000)
                    Throw New Exception("Cancelado")
                End If

            End If

            Return mesa

        End Function

        Private Function SolicitarConta() As Boolean
            Dim mesa As Mesa = SelecionarMesa()
            If (mesa Is Nothing) Then
                Return ImprimirConferenciaMesa(mesa)
            End If

            Dim quantPessoas As Integer = 1
            ' Keeps the stored count so that the number typed below affects only the printed bill,
            ' not the saved table.
            Dim quantPessoasInformadas As Integer = mesa.QtdPessoas

            Dim result = mTEFApi.SolicitarCampo(mDispositivoSelecionado, $"Informe a quantidade{vbCr}    de pessoas:", quantPessoas, False, 0, 3)

            mesa.QtdPessoas = quantPessoas
            result = ImprimirConferenciaMesa(mesa)
            ' Only after a successful print is the table marked as printed, given back its
            ' original count, sealed and saved.
            If (result = True) Then
                mesa.ImpressoConferencia = True
                mesa.QtdPessoas = quantPessoasInformadas
                mesa.Lacrar = True
                GetControleMesa.Atualizar(mesa)
            End If

            Return result
        End Function

        Private Function ImprimirConferenciaMesa(mMesa As Mesa) As Boolean

            If (mMesa Is Nothing) Then
                mTEFApi.MostrarMensagemDisplay(mDispositivoSelecionado, $"{mTipoCampo} nao{vbCr}encontrada!{vbCr}Informe uma {mTipoCampo}{vbCr}valida.")
                System.Threading.Thread.Sleep(1000)
                Return False
            End If

            Dim impressao As New ConferenciaMesa(mMesa)
            ' The bill is laid out 40 characters wide.
            impressao.QuantidadeCaracteres = 40

            mTEFApi.MostrarMensagemDisplay(mDispositivoSelecionado, "Imprimindo...")
            ' Returns the terminal's print result, which MostrarMenuMesa uses to decide whether to
            ' leave the menu.
            Return mTEFApi.ImprimirDocumento(mDispositivoSelecionado, impressao.GetImpressao, impressao.GetCabecalho)
        End Function

        Private Function SolicitarFechamento() As Boolean
            Dim mesa As Mesa = SelecionarMesa()

            If (mesa Is Nothing) Then
                mTEFApi.MostrarMensagemDisplay(mDispositivoSelecionado, $"{mTipoCampo} nao{vbCr}encontrada!{vbCr}Informe uma {mTipoCampo}{vbCr}valida.")
                System.Threading.Thread.Sleep(1000)
                Return False
            End If

            ' The closing step gets this terminal and the validated operator, with bill printing
            ' turned off. Its result is returned as-is to the menu.
            Dim fechamento As New FechamentoInterativo
            fechamento.mDispositivoSelecionado = mDispositivoSelecionado
            fechamento.mImprimirConferencia = False
            fechamento.mOperadorFechamento = mOperadorSelecionado

            Return fechamento.SolicitarFechamentoMesa(mesa)
        End Function

    End Class

End Namespace
