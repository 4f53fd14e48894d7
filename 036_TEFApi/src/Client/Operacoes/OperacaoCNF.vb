' Builds the map for a confirmation (CNF) operation from a TransacaoTD. GetIntPos writes the
' identification, linked coupon, formatted amount, network, NSU, finalization and trailer, without
' the date and time that the cancellation adds. When the object is built from a map instead, no
' transaction is kept and GetIntPos returns mIntPos unchanged.
Namespace Client.Operacoes

    ''' <summary>
    ''' Operação de Confirmação
    ''' </summary>
    <Serializable()> Public Class OperacaoCNF
        Inherits OperacaoBase

        Private mTransacao As Mireria.DataManager.ModeloTEF.TransacaoTD

#Region "Construtores"

        Public Sub New(Optional mOperacao As Dictionary(Of String, String) = Nothing)
            MyBase.New(mOperacao)

            Tipo = Tipos.Operacoes.CNF
        End Sub

        Public Sub New(Transacao As Mireria.DataManager.ModeloTEF.TransacaoTD)
            MyBase.New(Nothing)

            mTransacao = Transacao
            Tipo = Tipos.Operacoes.CNF
        End Sub

#End Region

#Region "Métodos"

        ''' <summary>
        ''' Each call replaces mIntPos with a fresh map, so earlier entries are dropped and Add sees
        ''' no duplicates.
        ''' </summary>
        Public Overrides Function GetIntPos() As Dictionary(Of String, String)

            If mTransacao IsNot Nothing Then

                mIntPos = New Dictionary(Of String, String)

                mIntPos.Add("000-000", Tipos.Operacoes.CNF.ToString)
                mIntPos.Add("001-000", mTransacao.Identificacao)
                mIntPos.Add("002-000", mTransacao.CupomVinculado)
                mIntPos.Add("003-000", Util.GetValorStringFormatado(mTransacao.Valor))
                mIntPos.Add("010-000", mTransacao.Rede)
                mIntPos.Add("012-000", mTransacao.NSU)
                mIntPos.Add("027-000", mTransacao.Finalizacao)
                mIntPos.Add("999-999", IIf(String.IsNullOrEmpty(mTransacao.Trailer), 0, mTransacao.Trailer))

            End If

            Return mIntPos

        End Function

#End Region

    End Class

End Namespace
