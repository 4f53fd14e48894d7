' Data model deriving from ModeloBase that carries a code and a description, and marks its
' inherited ID with IgnorarPropriedade.
Imports Mireria.DataManager.Modelo

Public Class ClienteTipo
    Inherits Mireria.DataManager.Modelo.ModeloBase

    <IgnorarPropriedade()>
    Public Overrides Property ID As Integer
        Get
            Return MyBase.ID
        End Get
        Set(value As Integer)
            MyBase.ID = value
        End Set
    End Property

    '       GRP_COD
    <IgnorarNoRemoto()>
    Public Property GRP_COD As Integer
    '       GRP_DESCRI
    Public Property GRP_DESCRI As String

End Class
