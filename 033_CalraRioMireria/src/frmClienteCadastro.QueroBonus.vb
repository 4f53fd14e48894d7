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

End Class
