Namespace Versionamento
    ''' <summary>
    ''' Versão do banco a partir da qual a coluna existe.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property)>
    Public Class VersaoBancoDados
        Inherits Attribute

        Public ReadOnly Property Versao As VersaoBanco

        Public Sub New(versao As VersaoBanco)
            Me.Versao = versao
        End Sub
    End Class
End Namespace
