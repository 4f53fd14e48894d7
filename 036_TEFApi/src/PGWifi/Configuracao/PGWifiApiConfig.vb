' Holds the settings given at construction (company name, automation version, log folder, base
' port and terminal count) as writable properties.
Namespace PGWifi.Configuracao
    Public Class PGWifiApiConfig
        Public Property NomeEmpresa As String
        Public Property VersaoAutomacao As String
        Public Property PastaLog As String
        Public Property PortaBase As UShort
        Public Property NumeroTerminais As UShort

        Public Sub New(NomeEmpresa As String, VersaoAutomacao As String, PastaLog As String, PortaBase As Integer, NumeroTerminais As Integer)
            Me.NomeEmpresa = NomeEmpresa
            Me.VersaoAutomacao = VersaoAutomacao
            Me.PastaLog = PastaLog
            ' The Integer arguments narrow to UShort here; under default overflow checking, a
            ' value outside 0–65535 throws OverflowException.
            Me.PortaBase = CType(PortaBase, UShort)
            Me.NumeroTerminais = CType(NumeroTerminais, UShort)
        End Sub
    End Class
End Namespace
