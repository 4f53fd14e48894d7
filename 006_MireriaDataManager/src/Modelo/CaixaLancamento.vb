Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Versionamento

Imports Newtonsoft.Json

Namespace Modelo
	''' <summary>
	''' One cash-register movement. Data, ValorEntrada and ValorSaida are value types, so an
	''' unassigned entry carries Date.MinValue and 0. IntegracaoCaixaId is nullable, so Nothing and
	''' 0 are distinct values.
	''' </summary>
	Public Class CaixaLancamento
		Inherits ModeloBase
		Implements ICloneable

#Region " IMPLEMENTAÇÃO DA CLASSE "

		''' <summary>
		'''  TIPO DE LANÇAMENTO
		''' </summary>
		''' <remarks>4d é saida, 3c é entrada</remarks>
		Private _Tipo As String
		''' <summary>
		''' HISTÓRICO
		''' </summary>
		''' <remarks>String informando a origem do lanscamento</remarks>
		Private _Historico As String
		''' <summary>
		''' Data
		''' </summary>
		Private _Data As Date
		''' <summary>
		''' Valor de Entrada
		''' </summary>
		Private _ValorEntrada As Decimal
		''' <summary>
		''' Valor de Saída
		''' </summary>
		Private _ValorSaida As Decimal
		Private _Lacrar As Boolean
		''' <summary>
		''' Operador que Registrou
		''' </summary>
		Private _Usuario As Long
		Private _LojaOrigem As String
		''' <summary>
		''' Turno que Ocorreu o lançamento
		''' </summary>
		Private _Turno As String
		''' <summary>
		''' ID do caixa no integração
		''' </summary>
		Private _IntegracaoCaixaId As Integer?
		''' <summary>
		''' Serie da ECF Emmisora.
		''' </summary>
		Private _SerieECF As String
		Private _CacheEnviado As Boolean
		''' <summary>
		''' resumo dos pagamentos do caixa
		''' </summary>
		Private _FormasPagamento As List(Of Pagamento)
		''' <summary>
		''' Saldo de cartão de crédito
		''' </summary>
		''' <remarks>O Usuario não informa o caixa. E ele não foi integrado a SS-Interface. Ele fica apenas no Cliente AdmPDV</remarks>
		Private _SaldoCartao As List(Of Pagamento)

		''' <summary>
		''' Controle de Redundancia de Caixa Virtual. 
		''' </summary>
		Private _Origem As EnumCaixaLancamentoOrigem

		Private _Sequencia As Integer

#End Region

#Region "PROPRIEDADES"
		''' <summary>
		''' TIPO DE LANÇAMENTO 
		'''17d - LACRAÇÃO
		'''3c - ENTRADA
		'''4d - SAÍDA
		'''82e - ENTRADA
		'''43d - SAÍDA
		''' </summary>
		Public Property Tipo() As String
			Get
				Return _Tipo
			End Get
			Set(value As String)
				_Tipo = value
			End Set
		End Property

		''' <summary>
		''' HISTÓRICO
		''' </summary>
		Public Property Historico() As String
			Get
				Return _Historico
			End Get
			Set(value As String)
				_Historico = value
			End Set
		End Property

		''' <summary>
		''' DATA
		''' </summary>
		Public Property Data() As Date
			Get
				Return _Data
			End Get
			Set(value As Date)
				_Data = value
			End Set
		End Property

		''' <summary>
		''' VALOR DE ENTRADA
		''' </summary>
		Public Property ValorEntrada() As Decimal
			Get
				Return _ValorEntrada
			End Get
			Set(value As Decimal)
				_ValorEntrada = value
			End Set
		End Property

		''' <summary>
		''' VALOR DE SAÍDA
		''' </summary>
		Public Property ValorSaida() As Decimal
			Get
				Return _ValorSaida
			End Get
			Set(value As Decimal)
				_ValorSaida = value
			End Set
		End Property

		Public Property Lacrar() As Boolean
			Get
				Return _Lacrar
			End Get
			Set(value As Boolean)
				_Lacrar = value
			End Set
		End Property

		''' <summary>
		''' OPERADOR
		''' </summary>
		Public Property Usuario() As Long
			Get
				Return _Usuario
			End Get
			Set(value As Long)
				_Usuario = value
			End Set
		End Property

		''' <summary>
		''' LOJA DE ORIGEM
		''' </summary>
		Public Property LojaOrigem() As String
			Get
				Return _LojaOrigem
			End Get
			Set(value As String)
				_LojaOrigem = value
			End Set
		End Property

		''' <summary>
		''' TURNO
		''' </summary>
		Public Property Turno() As String
			Get
				Return _Turno
			End Get
			Set(value As String)
				_Turno = value
			End Set
		End Property


		''' <summary>
		''' CODIGO DO CAIXA NA SS-INTERFACE
		''' </summary>
		<VersaoBancoDados(VersaoBanco.v63)>
		<IgnorarNoRemoto()>
		Public Property IntegracaoCaixaId As Integer?
			Get
				Return _IntegracaoCaixaId
			End Get
			Set(value As Integer?)
				_IntegracaoCaixaId = value
			End Set
		End Property


		''' <summary>
		''' ID da ECF Emmisora.
		''' </summary>
		Public Property SerieECF As String
			Get
				Return _SerieECF
			End Get
			Set(value As String)
				_SerieECF = value
			End Set
		End Property

		Public Property CacheEnviado() As Boolean
			Get
				Return _CacheEnviado
			End Get
			Set(value As Boolean)
				_CacheEnviado = value
			End Set
		End Property


		''' <summary>
		''' Resumo dos pagamentos lançados dentro deste caixa
		''' </summary>
		<IgnorarPropriedade()>
		Public Property FormasPagamento() As List(Of Pagamento)
			Get
				' Nothing until assigned, because no constructor fills FormasPagamento or
				' SaldoCartao. Check for Nothing before iterating either list.
				Return _FormasPagamento
			End Get
			Set(value As List(Of Pagamento))
				_FormasPagamento = value
			End Set
		End Property


		''' <summary>
		''' Saldo de cartão de crédito
		''' </summary>
		''' <remarks>O Usuario não informa o caixa. E ele não foi integrado a SS-Interface. Ele fica apenas no Cliente AdmPDV</remarks>
		<IgnorarPropriedade()>
		Public Property SaldoCartao() As List(Of Pagamento)
			Get
				Return _SaldoCartao
			End Get
			Set(ByVal value As List(Of Pagamento))
				_SaldoCartao = value
			End Set
		End Property

		<IgnorarPropriedade()>
		Public Property Origem() As EnumCaixaLancamentoOrigem
			Get
				Return _Origem
			End Get
			Set(value As EnumCaixaLancamentoOrigem)
				_Origem = value
			End Set
		End Property


		<VersaoBancoDados(VersaoBanco.v42)>
		Public Property Sequencia() As Integer
			Get
				Return _Sequencia
			End Get
			Set(ByVal value As Integer)
				_Sequencia = value
			End Set
		End Property

#End Region

#Region "IMPLEMENTAÇÃO DE INTERFACES"
		Public Function Clone() As Object Implements ICloneable.Clone
			' JSON round trip. FormasPagamento and SaldoCartao come back as new lists of new
			' objects, so editing the copy's lists leaves the original's untouched. Members
			' Json.NET does not write and read back are lost.
			Return JsonConvert.DeserializeObject(Of CaixaLancamento)(JsonConvert.SerializeObject(Me))
		End Function
#End Region

	End Class
End Namespace
