Namespace Modelo
    ''' <summary>
    ''' Contact of a company (table A_CAIXA_EMPRESA_CONTATOS), copied from the back office; the program reads
    ''' no column of its own.
    ''' </summary>
    <Serializable>
    Public Class EmpresaContato
        Inherits ModeloBase

    End Class
End Namespace
