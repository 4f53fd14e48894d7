Namespace Modelo
    ''' <summary>
    ''' Seller as the tables database keeps it for the waiters' log-in (table mesausuario), copied from
    ''' A_CAIXA_VENDEDORES.
    ''' </summary>
    <Serializable>
    <BaseRestaurante>
    Public Class MesaUsuario
        Inherits ModeloBase

        Public Property Codigo As Integer
        Public Property Nome As String
        Public Property Senha As String
        Public Property TipoViaImpressao As Integer
        Public Property HabilitarGarcom As Integer
    End Class
End Namespace
