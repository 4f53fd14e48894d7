Namespace Controle
    ''' <summary>
    ''' Controles com este atributo não são escolhidos por Util.ControleFactory.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public Class IgnorarControleFactory
        Inherits Attribute
    End Class
End Namespace
