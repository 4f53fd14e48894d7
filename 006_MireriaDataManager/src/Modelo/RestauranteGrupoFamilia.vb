Namespace Modelo
    ''' <summary>
    ''' Family of bar and restaurant product groups (table A_CAIXA_RESTAURANTE_GRUPO_FAMILIA), copied from
    ''' the back office; the program reads no column of its own.
    ''' </summary>
    <Serializable>
    Public Class RestauranteGrupoFamilia
        Inherits ModeloBase

    End Class
End Namespace
