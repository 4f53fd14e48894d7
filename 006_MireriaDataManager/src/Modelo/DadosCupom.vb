Namespace Modelo
    ''' <summary>
    ''' Fiscal receipt data kept for the PAF-ECF (table A_CAIXA_DADOS_CUPOM), found by TEFCV and marked
    ''' cancelled with who and when.
    ''' </summary>
    <Serializable>
    Public Class DadosCupom
        Inherits ModeloBase

        Public Property TEFCV As String
        Public Property TEFCCF As String
        Public Property Cancelado As Boolean
        Public Property CancelamentoDataHora As Date
        Public Property CancelamentoUsuario As String
        Public Property UsuarioCaixa As String
        Public Property UsuarioCaixaCod As String
    End Class
End Namespace
