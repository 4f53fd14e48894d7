Partial Public Class frmClienteCadastro

    ''' <summary>
    ''' Why the customer form opens: a plain registration, or one for the QueroBonus programme (from
    ''' frmQueroBonusAutenticarCliente), which comes with the phone (and the programme's CPF and name)
    ''' filled in and needs a person's CPF.
    ''' </summary>
    Public Enum TipoCadastro
        NORMAL = 0
        QUERO_BONUS = 1
    End Enum

    ''' <summary>The register opened on a client, for the programme tipo names.</summary>
    Public Sub New(cliente As Global.Mireria.DataManager.Modelo.Cliente, tipo As TipoCadastro)
        Me.New(cliente, False)
        mTipoCadastro = tipo
        mRetornarAposCadastrarCliente = True
    End Sub

    ''' <summary>A new client with the phone, CPF and name the programme already holds.</summary>
    Public Sub New(ddd As String, fone As String, cpf As String, nome As String, tipo As TipoCadastro)
        Me.New(Nothing, False)
        mDDDPreCadastro = ddd
        mFonePreCadastro = fone
        mCPF = cpf
        mNome = nome
        mTipoCadastro = tipo
        mRetornarAposCadastrarCliente = True
    End Sub

End Class
