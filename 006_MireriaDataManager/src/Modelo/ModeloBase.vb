Namespace Modelo
    ''' <summary>
    ''' Base dos modelos: ID é a chave que SQLCreator usa nas atualizações.
    ''' </summary>
    <Serializable()>
    Public Class ModeloBase
        Public Overridable Property ID As Integer
    End Class
End Namespace
