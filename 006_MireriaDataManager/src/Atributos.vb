''' <summary>
''' Marcadores lidos por SQLCreator e pelos controles para decidir quais propriedades viram colunas.
''' </summary>
<AttributeUsage(AttributeTargets.Property)>
Public Class IgnorarPropriedade
    Inherits Attribute
End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class IgnorarNoRemoto
    Inherits Attribute
End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class IgnorarNaAtualizacao
    Inherits Attribute
End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class IgnorarAoInserir
    Inherits Attribute
End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class MemoPropriedade
    Inherits Attribute
End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class IdTabela
    Inherits Attribute
End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class RetirarDaInstrucaoSqlSeNulo
    Inherits Attribute
End Class

<AttributeUsage(AttributeTargets.Property)>
Public Class ManterCasasDecimais
    Inherits Attribute
End Class

''' <summary>
''' Modelos do banco de restaurante: suas colunas versionadas usam SQLCreator.VersaoBancoRestaurante.
''' </summary>
<AttributeUsage(AttributeTargets.Class)>
Public Class BaseRestaurante
    Inherits Attribute
End Class

<AttributeUsage(AttributeTargets.Class)>
Public Class IgnorarControleCache
    Inherits Attribute
End Class
