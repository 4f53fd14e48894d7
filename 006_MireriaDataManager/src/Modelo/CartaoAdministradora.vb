' Holds the Administradora name and CNPJ as plain get/set properties over private fields on top of
' ModeloBase; the setters store values exactly as given, with no validation, trimming or
' formatting.
Namespace Modelo
    Public Class CartaoAdministradora
        Inherits ModeloBase

        Private _Administradora As String
        Private _CNPJ As String


        Public Property Administradora() As String
            Get
                Return _Administradora
            End Get
            Set(ByVal value As String)
                _Administradora = value
            End Set
        End Property

        Public Property CNPJ() As String
            Get
                Return _CNPJ
            End Get
            Set(ByVal value As String)
                _CNPJ = value
            End Set
        End Property

    End Class
End Namespace
