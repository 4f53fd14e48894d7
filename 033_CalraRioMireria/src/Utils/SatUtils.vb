Imports Mireria.Configuracao
Imports SAT.Api.Controller

Namespace Utils
    ''' <summary>The SAT of the settings.</summary>
    Public NotInheritable Class SatUtils

        ''' <summary>An MF-e (Ceará) when the settings make the SAT one (SAT_MFE), else the SAT of São Paulo.</summary>
        Public Shared Function GetTipoSat() As Enum_SAT_TipoSAT
            Return If(MireriaConfig.SAT_MFE, Enum_SAT_TipoSAT.MFE_CE, Enum_SAT_TipoSAT.SAT_SP)
        End Function

    End Class
End Namespace
