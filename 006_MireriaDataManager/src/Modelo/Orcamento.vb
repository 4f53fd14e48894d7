Namespace Modelo
    ''' <summary>
    ''' Quote (table A_CAIXA_ORCAMENTO); only declared by frmTelaCaixa, no column is read.
    ''' </summary>
    <Serializable>
    Public Class Orcamento
        Inherits ModeloBase

    End Class
End Namespace
