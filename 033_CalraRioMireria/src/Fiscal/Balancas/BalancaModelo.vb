Namespace Fiscal.Balancas
	''' <summary>
	''' Values are implicit from zero in order, so reordering or inserting members shifts their
	''' numbers.
	''' </summary>
	Public Enum BalancaModelo
		'Enumerados de acordo com o numero da balanca cadastrado no banco de dados
		BP6
		T8217
		CS15
		T9094
		SA110615
        UDC30SE
        POPZ_G
        POPZ_F
        FILIZOLA_MF
        DP3005
        UPX_WIND_D3

    End Enum
End Namespace
