' Plain ModeloBase-derived model holding four string properties and no logic of its own.
Imports Mireria.DataManager.Modelo

Namespace ModeloPAF
    Public Class TotalizadorST
        Inherits ModeloBase

        Public Property CodigoMireria As String 'F¦
        Public Property CodigoCancelado As String 'T¦
        Public Property CodigoSPED As String 'D2¦
        Public Property Tributacao As String
    End Class
End Namespace
