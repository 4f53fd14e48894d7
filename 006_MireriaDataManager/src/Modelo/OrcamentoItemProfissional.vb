Namespace Modelo
    ''' <summary>
    ''' Professional of a quote item (table A_CAIXA_ORCAMENTO_ITEM_PROFISSIONAL); only declared by
    ''' frmTelaCaixa, no column is read.
    ''' </summary>
    <Serializable>
    Public Class OrcamentoItemProfissional
        Inherits ModeloBase

    End Class
End Namespace
