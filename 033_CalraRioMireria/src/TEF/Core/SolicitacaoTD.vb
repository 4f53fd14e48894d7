Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports Mireria.Configuracao
Imports Mireria.DataManager.ModeloTEF

Namespace TEF.Core
    ''' <summary>
    ''' A request of the TEF-discado exchange (the "Gerenciador Padrão" intpos.001 file): its lines
    ''' "NNN-NNN = value" in Buffer, under a new identification (001-000) that the manager's reply
    ''' carries back. 000-000 names the operation; 999-999 closes the file.
    ''' </summary>
    Public MustInherit Class SolicitacaoTD

        Private Shared mUltimaIdentificacao As Long = Long.Parse(DateTime.Now.ToString("MMddHHmmss"))

        Public ReadOnly Property Identificacao As Long
        Public ReadOnly Property Buffer As New ArrayList

        Protected Sub New(operacao As String)
            Identificacao = Interlocked.Increment(mUltimaIdentificacao)
            Adicionar("000-000", operacao)
            Adicionar("001-000", Identificacao.ToString())
        End Sub

        Protected Sub Adicionar(campo As String, valor As String)
            Buffer.Add(campo & " = " & valor)
        End Sub

        ''' <summary>12.50 as the manager takes amounts: cents, "000000001250".</summary>
        Protected Shared Function Centavos(valor As Decimal) As String
            Return Decimal.Round(valor * 100D).ToString("000000000000", CultureInfo.InvariantCulture)
        End Function

        Protected Sub Fechar()
            Adicionar("999-999", "0")
        End Sub
    End Class

    ''' <summary>
    ''' A request about an earlier transaction (confirmation, non-confirmation, cancellation): it
    ''' names the transaction by network, NSU and amount and goes through the files of the exchange
    ''' that transaction came from (the TEF-discado folders of the settings when it has none).
    ''' </summary>
    Public MustInherit Class SolicitacaoTransacaoTD
        Inherits SolicitacaoTD

        Public ReadOnly Property ArquivoSolicitacao As String
        Public ReadOnly Property ArquivoResposta As String
        Public ReadOnly Property ArquivoStatus As String
        Public ReadOnly Property Rede As String
        Public ReadOnly Property NSU As String

        Protected Sub New(operacao As String, transacao As TransacaoTD, Optional comDataHora As Boolean = False)
            MyBase.New(operacao)
            ArquivoSolicitacao = If(transacao.ArquivoSolicitacao, Path.Combine(Global.Mireria.Configuracao.MireriaConfig.TEF_TDREQ, "intpos.001"))
            ArquivoResposta = If(transacao.ArquivoResposta, Path.Combine(Global.Mireria.Configuracao.MireriaConfig.TEF_TDRESP, "intpos.001"))
            ArquivoStatus = If(transacao.ArquivoStatus, Path.Combine(Global.Mireria.Configuracao.MireriaConfig.TEF_TDRESP, "intpos.sts"))
            Rede = transacao.Rede
            NSU = transacao.NSU
            Adicionar("002-000", transacao.CupomVinculado)
            Adicionar("003-000", Centavos(transacao.Valor))
            Adicionar("010-000", transacao.Rede)
            Adicionar("012-000", transacao.NSU)
            If comDataHora Then
                Adicionar("022-000", transacao.Data)
                Adicionar("023-000", transacao.Hora)
            End If
            Adicionar("027-000", transacao.Finalizacao)
            Fechar()
        End Sub
    End Class

    ''' <summary>ADM: the manager's administrative menu.</summary>
    Public Class SolicitacaoAdministrativaTD
        Inherits SolicitacaoTD
        Public Sub New()
            MyBase.New("ADM")
            Fechar()
        End Sub
    End Class

    ''' <summary>ATV: whether the manager is running (it only acknowledges with intpos.sts).</summary>
    Public Class SolicitacaoAtivoTD
        Inherits SolicitacaoTD
        Public Sub New()
            MyBase.New("ATV")
            Fechar()
        End Sub
    End Class

    ''' <summary>CRT: a credit or debit card sale of the amount, linked to the coupon.</summary>
    Public Class SolicitacaoCartaoTD
        Inherits SolicitacaoTD

        Public ReadOnly Property CupomVinculado As String
        Public ReadOnly Property Valor As Decimal

        Public Sub New(cupom As String, valor As Decimal)
            MyBase.New("CRT")
            CupomVinculado = cupom
            Me.Valor = valor
            Adicionar("002-000", cupom)
            Adicionar("003-000", Centavos(valor))
            Adicionar("004-000", "0")
            Adicionar("701-000", String.Format("{0} - {1}", Global.Mireria.Configuracao.Informacoes.NomeComercial, Global.Mireria.Configuracao.Informacoes.Versao))
            Adicionar("706-000", "2")
            Adicionar("716-000", Global.Mireria.Configuracao.Informacoes.RazaoSocial())
            Fechar()
        End Sub
    End Class

    ''' <summary>CHQ: a cheque query of the amount, linked to the coupon.</summary>
    Public Class SolicitacaoChequeTD
        Inherits SolicitacaoTD

        Public ReadOnly Property CupomVinculado As String
        Public ReadOnly Property Valor As Decimal

        Public Sub New(cupom As String, valor As Decimal)
            MyBase.New("CHQ")
            CupomVinculado = cupom
            Me.Valor = valor
            Adicionar("002-000", cupom)
            Adicionar("003-000", Centavos(valor))
            Adicionar("004-000", "0")
            Fechar()
        End Sub
    End Class

    ''' <summary>CNF: confirms the transaction once its receipt is printed.</summary>
    Public Class SolicitacaoConfirmacaoTD
        Inherits SolicitacaoTransacaoTD
        Public Sub New(transacao As TransacaoTD)
            MyBase.New("CNF", transacao)
        End Sub
    End Class

    ''' <summary>NCN: undoes a transaction that was approved but not completed.</summary>
    Public Class SolicitacaoNaoConfirmacaoTD
        Inherits SolicitacaoTransacaoTD
        Public Sub New(transacao As TransacaoTD)
            MyBase.New("NCN", transacao)
        End Sub
    End Class

    ''' <summary>CNC: cancels a confirmed transaction (also by its original date and time).</summary>
    Public Class SolicitacaoCancelamentoTD
        Inherits SolicitacaoTransacaoTD
        Public Sub New(transacao As TransacaoTD)
            MyBase.New("CNC", transacao, True)
        End Sub
    End Class
End Namespace
