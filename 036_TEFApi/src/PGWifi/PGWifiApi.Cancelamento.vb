Imports Mireria.DataManager.ModeloTEF
Imports TEFApi.PGWifi.Enums

Namespace PGWifi
    ''' <summary>The rest of the terminal's ITEF members: cancellation on the POS and what the POS has no use for.</summary>
    Partial Public Class PGWifiApi

        ''' <summary>
        ''' Cancels a sale on a chosen terminal by its authorization code, host reference and amount;
        ''' the terminal prints the cancellation receipt. An empty authorization code marks a refused one.
        ''' </summary>
        Public Function Cancelar(transacaoCancelar As TransacaoTD) As TransacaoTD Implements ITEF.Cancelar
            Dim mRetorno As PGW_Retorno
            Dim mFormSelecionar As New frmSelecionarDispositivo(mConfig.NumeroTerminais)
            If mFormSelecionar.ShowDialog = Windows.Forms.DialogResult.OK Then
                mDispositivoSelecionado = mFormSelecionar.IDTerminalSelecionado
            Else
                Throw New Exception("CANCELADO PELO USUÁRIO")
            End If

            Declaracoes.PGW_ClearKey(mDispositivoSelecionado, mRetorno)
            TratarRetorno(mRetorno)
            Declaracoes.PGW_EFT_Start(mDispositivoSelecionado, PGW_Operacoes.PGWOPER_CANC, mRetorno)
            TratarRetorno(mRetorno)
            Declaracoes.PGW_EFT_AddParam(mDispositivoSelecionado, PGW_OperacaoParametros.PGWPAR_AMOUNT, transacaoCancelar.Valor.ToString("0.00").Replace(",", "").Replace(".", ""), mRetorno)
            TratarRetorno(mRetorno)
            Declaracoes.PGW_EFT_AddParam(mDispositivoSelecionado, PGW_OperacaoParametros.PGWPAR_AUTORIZ, transacaoCancelar.CodigoAutorizacao, mRetorno)
            TratarRetorno(mRetorno)
            Declaracoes.PGW_EFT_AddParam(mDispositivoSelecionado, PGW_OperacaoParametros.PGWPAR_REFHOST, transacaoCancelar.NSU, mRetorno)
            TratarRetorno(mRetorno)
            Declaracoes.PGW_EFT_Exec(mDispositivoSelecionado, mRetorno)

            Dim mTransacao As New TransacaoTD
            PopularTransacao(mDispositivoSelecionado, mTransacao)
            If mRetorno = PGW_Retorno.PGWRET_OK Then
                Declaracoes.PGW_EFT_PrintReceipt(mDispositivoSelecionado, mRetorno)
            Else
                mTransacao.CodigoAutorizacao = ""
                DefinirMensagemEmpresaDisplay(mDispositivoSelecionado)
            End If
            Return mTransacao
        End Function

        ''' <summary>Whether any terminal is connected and idle.</summary>
        Public Function GetAtivo() As Boolean Implements ITEF.GetAtivo
            For i = 0 To mConfig.NumeroTerminais - 1
                If GetStatusTerminal(i) = PGW_Status.PGWSTAT_IDLE Then Return True
            Next
            Return False
        End Function

        ''' <summary>Asks the customer for a field on the selected terminal.</summary>
        Public Function SolicitarCampoPinpad(MensagemColeta As String, MensagemConfirmacao As String, TamanhoMinimo As Integer, TamanhoMaximo As Integer, ByRef Retorno As String) As Boolean Implements ITEF.SolicitarCampoPinpad
            Return SolicitarCampo(mDispositivoSelecionado, MensagemColeta, Retorno, False, TamanhoMinimo, TamanhoMaximo)
        End Function

        ' The POS sells and administers only: no top-ups or banking.
        Public Function RecargaCelular() As TransacaoTD Implements ITEF.RecargaCelular
            Throw New NotSupportedException("O terminal PG Wi-Fi não faz recarga de celular.")
        End Function

        Public Function CorrespondenteBancario() As TransacaoTD Implements ITEF.CorrespondenteBancario
            Throw New NotSupportedException("O terminal PG Wi-Fi não faz correspondente bancário.")
        End Function

        ''' <summary>Ends the terminal server (PGW_End) opened by the constructor.</summary>
        Public Function FecharConexaoServidor() As Boolean Implements ITEF.FecharConexaoServidor
            Return Declaracoes.PGW_End() = 0
        End Function
    End Class
End Namespace
