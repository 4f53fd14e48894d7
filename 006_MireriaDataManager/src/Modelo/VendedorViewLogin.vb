Namespace Modelo
    ''' <summary>
    ''' Login view of a seller (table [cadastro de vendedores]).
    ''' </summary>
    <Serializable>
    Public Class VendedorViewLogin
        Inherits ModeloBase

        Public Property Nome As String
        Public Property Senha As String
    End Class
End Namespace
