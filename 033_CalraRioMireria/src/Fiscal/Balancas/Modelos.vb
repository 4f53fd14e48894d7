Option Compare Text

Namespace Fiscal.Balancas
''' <summary>
''' Classe com a relação de modelos homologados para a comunicação via porta serial
''' </summary>
Public Class Modelos

    ''' <summary>
    ''' Valida um determinado modelo de balança e mapeia para um tipo Enumerado da plataforma
    ''' </summary>
    Public Shared Function TryParse(modeloBalanca As String) As BalancaModelo

        If modeloBalanca.ToUpper = "BP6" Then
            Return BalancaModelo.BP6
        End If

        If modeloBalanca.ToUpper = "CS15" Then
            Return BalancaModelo.CS15
        End If

        If modeloBalanca.ToUpper = "T9094" Then
            Return BalancaModelo.T9094
        End If

        If modeloBalanca.ToUpper = "T8217" Then
            Return BalancaModelo.T8217
        End If


        If modeloBalanca.ToUpper = "SA110615" Then
            Return BalancaModelo.SA110615
        End If

        If modeloBalanca.ToUpper = "UDC30SE" Then
            Return BalancaModelo.UDC30SE
        End If


        If modeloBalanca.ToUpper = "POPZ_G" Then
            Return BalancaModelo.POPZ_G
        End If

        If modeloBalanca.ToUpper = "POPZ_F" Then
            Return BalancaModelo.POPZ_F
        End If

        If modeloBalanca.ToUpper = "FILIZOLA_MF" Then
            Return BalancaModelo.FILIZOLA_MF
        End If

        If modeloBalanca.ToUpper = "UPX_WIND_D3" Then
            Return BalancaModelo.UPX_WIND_D3
        End If

        If modeloBalanca.ToUpper = "DP3005" Then
            Return BalancaModelo.DP3005
        End If

        Return BalancaModelo.BP6

    End Function

End Class
End Namespace
