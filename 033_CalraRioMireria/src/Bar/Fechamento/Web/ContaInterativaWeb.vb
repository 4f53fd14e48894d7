' Runs an endless interactive session on one payment terminal through the TEF API, letting an
' operator print or close the bill of a table or tab from the device. IniciarMenu loops:
' ValidarCodigoUsuario asks for an operator code and stores the matching Vendedor, then
' MostrarMenuMesa offers partial bill, bill, close and exit. Each bill action starts with
' SelecionarMesa, which reads the number, loads the Mesa from the bar database and cancels by
' throwing; the menu's Catch turns that into a new menu prompt. Printing goes through
' ImprimirConferenciaMesa, and closing is handed to FechamentoInterativo with the same terminal
' and operator.
Imports Mireria.Api.TEF.TEFs
Imports Mireria.Api.TEF.Modelo
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports TEFApi.PGWifi
Imports CalraRio.Mireria.Impressao
Imports Mireria.Configuracao

Namespace Bar.Fechamento.Web
Public Class ContaInterativaWeb
    ''' <summary>
    ''' Terminal id passed as TerminalId, or directly, on every TEF call this class makes.
    ''' </summary>
    Dim mDispositivoSelecionado As Integer
    Dim mTEFApi As NTKPGWeb.NTKPGWebTEFApi
    ''' <summary>
    ''' Set only by ValidarCodigoUsuario and read by the menu title and by SolicitarFechamento, so a
    ''' code must be validated before MostrarMenuMesa runs.
    ''' </summary>
    Dim mOperadorSelecionado As Vendedor
    ''' <summary>
    ''' Either "Comanda" or "Mesa", chosen once in the constructor and inserted into every prompt
    ''' and message about the table or tab.
    ''' </summary>
    Dim mTipoCampo As String

    Dim mControleVendedor As ControleVendedor
    ''' <summary>
    ''' Created on first use with a connection to the server database and reused for the life of
    ''' this instance.
    ''' </summary>
    Private Function GetControleVendedor() As ControleVendedor
        If (mControleVendedor Is Nothing) Then
            Dim xString = Global.Mireria.DataManager.Util.StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Server)
            mControleVendedor = New ControleVendedor(xString)
            mControleVendedor.Servidor = MireriaConfig.ServidorTipo
            mControleVendedor.Local = Enuns.TipoLocal.Server
        End If
        Return mControleVendedor
    End Function

    Dim mControleMesa As DataManager.Controle.ControleMesa
    ''' <summary>
    ''' Created on first use with a connection to the bar database, unlike the server connection
    ''' used for operators, and reused afterwards.
    ''' </summary>
    Private Function GetControleMesa() As DataManager.Controle.ControleMesa
        If (mControleMesa Is Nothing) Then
            Dim xString = Global.Mireria.DataManager.Util.StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Bar)
            mControleMesa = New DataManager.Controle.ControleMesa(xString)
            mControleMesa.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesa.Local = Enuns.TipoLocal.Bar
        End If
        Return mControleMesa
    End Function

    Sub New(mDispositivoSelecionado As Integer)
        Me.mDispositivoSelecionado = mDispositivoSelecionado
        mTEFApi = TEF.Util.GetTEFApi()
        If MireriaConfig.Vendas_PesquisarPorComanda Then
            mTipoCampo = "Comanda"
        Else
            mTipoCampo = "Mesa"
        End If
    End Sub
    ''' <summary>
    ''' Starts by disconnecting the terminal, then never returns: each pass asks for an operator
    ''' code, and a wrong code waits one second before asking again.
    ''' </summary>
    Public Sub IniciarMenu()
        mTEFApi.DesconectarDispositivo(New TerminalInfo With {
            .TerminalId = mDispositivoSelecionado
            })

        Dim xListErro As New List(Of PGWifiApi.MenuOption)
        ' After the menu returns, whether by a finished action or by Sair, the loop asks for an
        ' operator code again. Any exception is swallowed so the terminal keeps running.
        Do While True
            Try
                If ValidarCodigoUsuario() Then
                    MostrarMenuMesa()
                Else
                    Threading.Thread.Sleep(1000)
                    Continue Do
                End If

            Catch ex As Exception

            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Reads a numeric code into xCodigoUsuario, loads every Vendedor and keeps the first whose ID
    ''' matches. A wrong code shows an error for one second and returns False, as does any
    ''' exception.
    ''' </summary>
    Private Function ValidarCodigoUsuario() As Boolean
        Dim xCodigoUsuario As Integer = 0
        Dim xRetorno = False
        Try
            Dim xVendedores As List(Of Vendedor)
            mTEFApi.SolicitarCampo(mDispositivoSelecionado,
                                   String.Format("Por Favor, informe{0}    seu codigo:", vbCr),
                                   xCodigoUsuario, True, 1, 10)
            xVendedores = GetControleVendedor.BuscarTodos
            Dim xUser = (From p In xVendedores Where p.ID = xCodigoUsuario)
            If xUser.Count > 0 Then
                mOperadorSelecionado = (From p In xVendedores Where p.ID = xCodigoUsuario).ElementAtOrDefault(0)
                Return True
            End If
            mTEFApi.MostrarMensagemDisplay(New TerminalInfo With {
            .TerminalId = mDispositivoSelecionado
            }, String.Format("Codigo errado!{0}Informe um codigo{0}valido.", vbCr))
            Threading.Thread.Sleep(1000)
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Repeats the menu until an action returns True, which ends it with True, or Sair is chosen,
    ''' which ends it with False. A refused menu, a failed action or an exception, including the
    ''' cancel thrown by SelecionarMesa, shows the menu again.
    ''' </summary>
    Private Function MostrarMenuMesa() As Boolean
        Dim xSelecao As Integer
        Dim xRetorno = False
        While True
            Try
                Dim xOptionList = New List(Of SelecaoMenu)
                Dim xOption = New SelecaoMenu("Conta Parcial", "0")
                xOptionList.Add(xOption)
                xOption = New SelecaoMenu("Conta", "1")
                xOptionList.Add(xOption)
                xOption = New SelecaoMenu("Fechar Conta", "2")
                xOptionList.Add(xOption)
                xOption = New SelecaoMenu("Sair", CStr(3))
                xOptionList.Add(xOption)

                Dim xNomeOperador As String = "OP." & mOperadorSelecionado.Nome
                ' Pads or cuts the label to exactly 9 characters: "Ana" gives "OP.Ana   " and
                ' "Fernanda" gives "OP.Fernan".
                xNomeOperador = xNomeOperador.PadRight(9).Substring(0, 9)
                Dim xTitulo = String.Format("{0}{1}{2}",
                                            xNomeOperador,
                                            vbCr,
                                            "SELECIONE:")

                If mTEFApi.SolicitarMenu(New TerminalInfo With {
                    .TerminalId = mDispositivoSelecionado
                    },
                    xTitulo,
                    xOptionList,
                    xSelecao) Then
                    Select Case xSelecao
                        Case 0
                            xRetorno = SolicitarPreconta()
                        Case 1
                            xRetorno = SolicitarConta()
                        Case 2
                            xRetorno = SolicitarFechamento()
                        Case 3
                            xRetorno = False
                            Exit While
                    End Select
                Else
                    xRetorno = False
                End If

                If Not xRetorno Then
                    Continue While
                End If

            Catch ex As Exception
                xRetorno = False
                Continue While
            End Try
            Exit While
        End While

        Return xRetorno
    End Function

    ''' <summary>
    ''' Prints a conference receipt for the given number of people without saving anything to the
    ''' Mesa.
    ''' </summary>
    Private Function SolicitarPreconta() As Boolean
        Dim xMesa = SelecionarMesa()
        ' Passing Nothing makes ImprimirConferenciaMesa show the not-found message and return
        ' False.
        If xMesa Is Nothing Then Return ImprimirConferenciaMesa(xMesa)
        Dim xQtdPessoas = 1
        Dim xRetorno = mTEFApi.SolicitarCampo(mDispositivoSelecionado, String.Format("Informe a quantidade{0}    de pessoas:", vbCr),
                                           xQtdPessoas, False, 0, 3)
        ' The count starts at 1, so 1 is printed unless the field entry changes it.
        xMesa.QtdPessoas = CShort(xQtdPessoas)
        xRetorno = ImprimirConferenciaMesa(xMesa)

        Return xRetorno
    End Function

    ''' <summary>
    ''' Returns Nothing when the entry is empty or no Mesa has that id. Cancelling the entry, a
    ''' non-numeric entry or a Mesa whose total is zero or less ends in an exception instead.
    ''' </summary>
    Private Function SelecionarMesa() As Mesa
        Dim xCampo As String = String.Empty
        Dim xRetorno = mTEFApi.SolicitarCampo(mDispositivoSelecionado, String.Format("Informe a {0}:", mTipoCampo),
                                           xCampo, False, 0, 3)
        If Not xRetorno Then
            mTEFApi.MostrarMensagemDisplay(New TerminalInfo With {
                .TerminalId = mDispositivoSelecionado
                }, "CANCELADO")
            Threading.Thread.Sleep(1000)
            Throw New Exception("Cancelado")
        End If

        Dim xMesa As Mesa = Nothing
        If Not String.IsNullOrEmpty(xCampo) Then xMesa = GetControleMesa.BuscarById(CInt(xCampo))
        If xMesa IsNot Nothing Then
            ' The session's service rate is applied to every item before the total check and
            ' before the receipt is built.
            For Each item In xMesa.Itens
                item.PercentualServico = Global.CalraRio.Mireria.Util.Sessao.GetTaxaServico
            Next

            If xMesa.ValorTotal <= 0 Then
                mTEFApi.MostrarMensagemDisplay(New TerminalInfo With {
                .TerminalId = mDispositivoSelecionado
                }, String.Format("{0} sem valor", mTipoCampo))
                Threading.Thread.Sleep(1000)
                Throw New Exception("Cancelado")
            End If
        End If

        Return xMesa
    End Function

    ''' <summary>
    ''' Like SolicitarPreconta, but a successful print also marks the Mesa as printed and sealed and
    ''' saves it.
    ''' </summary>
    Private Function SolicitarConta() As Boolean
        Dim xMesa = SelecionarMesa()
        If xMesa Is Nothing Then Return ImprimirConferenciaMesa(xMesa)
        Dim xQtdPessoas = 1
        ' The typed people count is used only for the printout; the stored count is put back
        ' before saving.
        Dim xOldPessoas = xMesa.QtdPessoas
        Dim xRetorno = mTEFApi.SolicitarCampo(mDispositivoSelecionado, String.Format("Informe a quantidade{0}    de pessoas:", vbCr),
                                       xQtdPessoas, False, 0, 3)
        xMesa.QtdPessoas = CShort(xQtdPessoas)
        xRetorno = ImprimirConferenciaMesa(xMesa)
        If xRetorno Then
            xMesa.ImpressoConferencia = True
            xMesa.QtdPessoas = xOldPessoas
            xMesa.Lacrar = True
            GetControleMesa.Atualizar(xMesa)
        End If

        Return xRetorno
    End Function

    ''' <summary>
    ''' Returns False with an error message for Nothing; otherwise the result is whatever
    ''' ImprimirDocumento reports.
    ''' </summary>
    Private Function ImprimirConferenciaMesa(mMesa As Mesa) As Boolean
        Dim xRetorno = False

        If mMesa Is Nothing Then
            mTEFApi.MostrarMensagemDisplay(New TerminalInfo With {
                .TerminalId = mDispositivoSelecionado
                }, String.Format("{1} nao{0}encontrada!{0}Informe uma {1}{0}valida.", vbCr, mTipoCampo))
            Threading.Thread.Sleep(1000)
            Return False
        End If

        Dim xConferencia = New ConferenciaMesa(mMesa)
        ' Fixes the receipt line width at 40 characters.
        xConferencia.QuantidadeCaracteres = 40

        mTEFApi.MostrarMensagemDisplay(New TerminalInfo With {
            .TerminalId = mDispositivoSelecionado
            }, "Imprimindo...")

        Dim xListImpressao As New List(Of String)
        ' Header lines go first, then body lines, each reduced to its Texto.
        xConferencia.GetCabecalho.ForEach(Sub(l) xListImpressao.Add(l.Texto))
        xConferencia.GetImpressao.ForEach(Sub(l) xListImpressao.Add(l.Texto))
        xRetorno = mTEFApi.ImprimirDocumento(New TerminalInfo With {
                    .TerminalId = mDispositivoSelecionado
                    }, xListImpressao, 0)

        Return xRetorno
    End Function

    ''' <summary>
    ''' Delegates the close of the selected Mesa to FechamentoInterativo, sharing this terminal and
    ''' the validated operator.
    ''' </summary>
    Private Function SolicitarFechamento() As Boolean
        Dim xMesa = SelecionarMesa()
        If xMesa Is Nothing Then
            mTEFApi.MostrarMensagemDisplay(New TerminalInfo With {
                .TerminalId = mDispositivoSelecionado
                }, String.Format("{1} nao{0}encontrada!{0}Informe uma {1}{0}valida.", vbCr, mTipoCampo))
            Threading.Thread.Sleep(1000)
            Return False
        End If

        Dim xRetorno = False
        Dim xFechamento = New FechamentoInterativo()
        xFechamento.mDispositivoSelecionado = mDispositivoSelecionado
        ' No conference printing is requested from the closing flow.
        xFechamento.mImprimirConferencia = False
        xFechamento.mOperadorFechamento = mOperadorSelecionado

        xRetorno = xFechamento.SolicitarFechamentoMesa(xMesa)

        Return xRetorno
    End Function
End Class
End Namespace
