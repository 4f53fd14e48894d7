Imports System.Runtime.InteropServices

Namespace PGWifi
	''' <summary>
	''' Typed versions of the codes in Constantes, with the same values. No Enum has an As clause,
	''' so each has Integer as its underlying type, and a piRet value converts with CType(piRet,
	''' PGW_Retorno). That conversion accepts any Integer, including codes with no member, and
	''' [Enum].IsDefined tells those apart.
	''' </summary>
	Public Class Enums

		''' <summary>
		''' Return codes of the PG_WiFi.dll calls. 0 is the only success value and every failure is
		''' negative. The members fall in three ranges, -1 to -16, -50 to -58 and -100 to -106, so
		''' there is no contiguous span to loop over. The member with value -55 is spelled
		''' PGWRET_CTLSCARDER here but PGWRET_CTLSCARDERR in Constantes, so a search by name finds
		''' only one of them.
		''' </summary>
		Enum PGW_Retorno
			''' <summary>
			''' 0 - Sucesso
			''' </summary>
			PGWRET_OK = 0

			''' <summary>
			''' -1 - Parâmetro da função inválido
			''' </summary>
			PGWRET_INVPARAM = -1

			''' <summary>
			''' -2 - Sem conexão
			''' </summary>
			PGWRET_NOCONN = -2

			''' <summary>
			''' -3 - Dispositivo ocupado
			''' </summary>
			PGWRET_BUSY = -3

			''' <summary>
			''' -4 - Tempo esgotado
			''' </summary>
			PGWRET_TIMEOUT = -4

			''' <summary>
			''' -5 - Operação foi cancelada
			''' </summary>
			PGWRET_CANCEL = -5

			''' <summary>
			''' -6 - Ausência de dados ou dados incompletos
			''' </summary>
			PGWRET_NODATA = -6

			''' <summary>
			''' -7 - Estouro do buffer de entrada
			''' </summary>
			PGWRET_BUFOVRFLW = -7

			''' <summary>
			''' -8 - Erro de socket (erro na interface de rede)
			''' </summary>
			PGWRET_SOCKETERR = -8

			''' <summary>
			''' -9 - Erro na gravação de arquivo
			''' </summary>
			PGWRET_WRITEERR = -9

			''' <summary>
			''' -10 - Sequência incorreta de comandos de operação
			''' </summary>
			PGWRET_EFTERR = -10

			''' <summary>
			''' -11 - Erro interno ou de sistema
			''' </summary>
			PGWRET_INTERNALERR = -11

			''' <summary>
			''' -12 - Erro de protocolo PPC930
			''' </summary>
			PGWRET_PROTOCOLERR = -12

			''' <summary>
			''' -13 - Erro de segurança
			''' </summary>
			PGWRET_SECURITYERR = -13

			''' <summary>
			''' -14 - Erro de impressão (falha, sem papel)
			''' </summary>
			PGWRET_PRINTERR = -14

			''' <summary>
			''' -15 - Erro, sem papel
			''' </summary>
			PGWRET_NOPAPER = -15

			''' <summary>
			''' -16 - Erro de tecla pressionada
			''' </summary>
			PGWRET_KEYPRESS = -16

			''' <summary>
			''' -50 - Ausência de cartão sem contato na leitura
			''' </summary>
			PGWRET_CTLSNOCARD = -50

			''' <summary>
			''' -51 - Falha de autenticação sem contato
			''' </summary>
			PGWRET_CTLSAUTHFAIL = -51

			''' <summary>
			''' -52 - Erro de leitura sem contato
			''' </summary>
			PGWRET_CTLSREADERR = -52

			''' <summary>
			''' -53 - Erro de gravação sem contato
			''' </summary>
			PGWRET_CTLSWRITERR = -53

			''' <summary>
			''' -54 - Erro de interface sem contato
			''' </summary>
			PGWRET_CTLSIFERR = -54

			''' <summary>
			''' -55 - Cartão removido sem contato
			''' </summary>
			PGWRET_CTLSCARDER = -55

			''' <summary>
			''' -56 - Licença criptográfica inválida para chave de dados
			''' </summary>
			PGWRET_INVLICENSE = -56

			''' <summary>
			''' -57 - Função não suportada pelo terminal
			''' </summary>
			PGWRET_NOTSUPORTED = -57

			''' <summary>
			''' -58 - Erro na operação criptográfica
			''' </summary>
			PGWRET_CRYPTOGRAPHY = -58

			''' <summary>
			''' -100 - Erro na inicialização o canal seguro SSL
			''' </summary>
			PGWRET_SSLINITERR = -100

			''' <summary>
			''' -101 - Erro na configuração do canal seguro SSL
			''' </summary>
			PGWRET_SSLCREATERR = -101

			''' <summary>
			''' -102 - Erro no certificado SSL
			''' </summary>
			PGWRET_SSLCERTERR = -102

			''' <summary>
			''' -103 - Erro na chave privada do canal seguro SSL
			''' </summary>
			PGWRET_SSLKEYERR = -103

			''' <summary>
			''' -104 - Erro na checagem da chave privada SSL
			''' </summary>
			PGWRET_SSLCHECKERR = -104

			''' <summary>
			''' -105 - Erro no estabelecimento do canal seguro SSL
			''' </summary>
			PGWRET_SSLCONNERR = -105

			''' <summary>
			''' -106 - Conexão com canal criptográfico foi perdida
			''' </summary>
			PGWRET_SSLCONNDROP = -106

		End Enum

		''' <summary>
		''' Values read from piStatus of PGW_CheckStatus. Per its summary, PGWSTAT_BUSY (1) is the
		''' connected, ready state. PGWSTAT_IDLE (0) means disconnected or with no IP address and
		''' port configured.
		''' </summary>
		Enum PGW_Status


			''' <summary>
			''' 0 - Desconectado / sem conexão configurada
			''' (IP e porta)
			''' </summary>
			PGWSTAT_IDLE = 0

			''' <summary>
			''' 1 - Conectado / pronto para operação
			''' </summary>
			PGWSTAT_BUSY = 1

			''' <summary>
			''' 2 -Desconectado / tentando reconectar
			''' </summary>
			PGWSTAT_NOCONN = 2

			''' <summary>
			''' 3 - TCP server mode, POS not listening (PC firewall?)
			''' </summary>
			PGWSTAT_NOLISTEN = 3

		End Enum

		''' <summary>
		''' Converted to Integer for iOper of PGW_EFT_Start. The values 1, 2 and 4 are separate
		''' bits, the same pattern as PGW_ResultadoFinalOperacao.
		''' </summary>
		Enum PGW_Operacoes

			''' <summary>
			''' 1 - Sale / transfer / payment
			''' </summary>
			PGWOPER_SALE = 1

			''' <summary>
			''' 2 - Administrative: test, duplicate, reprint, closing
			''' </summary>
			PGWOPER_ADMIN = 2

			''' <summary>
			''' 4 - Cancellation
			''' </summary>
			PGWOPER_CANC = 4

		End Enum

		''' <summary>
		''' Codes for iParam of PGW_EFT_AddParam. The value paired with each code is always passed
		''' as a string. The numbering skips 8 to 11 and several other spans, so a range check on
		''' the number does not prove a code is listed.
		''' </summary>
		Enum PGW_OperacaoParametros

			''' <summary>' $ Optional: Information for fiscal keeping ID
			''' </summary>
			PGWPAR_FISCAL_REF = 1
			''' <summary>' $ Optional: Amount for cashback
			''' </summary>
			PGWPAR_CASHBACK = 2
			''' <summary>' $ Optional: Discount amount
			''' </summary>
			PGWPAR_DISCOUNT = 3
			''' <summary>' $ Optional: Field of different receipt
			''' </summary>
			PGWPAR_DIFRCPT = 4
			''' <summary>' $ Optional: Small receipt 30/32 digits
			''' </summary>
			PGWPAR_SMALLRCPT = 5
			''' <summary>    ' $ Mandatory: Amount to operate
			''' </summary>
			PGWPAR_AMOUNT = 6
			''' <summary>' $ Optional: Currency
			''' </summary>
			PGWPAR_CURRENCY = 7
			''' <summary>' $ Mandatory: Reference for the host / File content
			''' </summary>
			PGWPAR_REFHOST = 12
			''' <summary>' $ Mandatory: Autorization code
			''' </summary>
			PGWPAR_AUTORIZ = 13
			''' <summary>' $ Mandatory: Name of the acquirer
			''' </summary>
			PGWPAR_ACQUIRER = 16
			''' <summary>' $ Mandatory: Original date and time
			''' </summary>
			PGWPAR_ORIGTIME = 26
			''' <summary>' $ Optional: Card type (debit/credit/others)
			''' </summary>
			PGWPAR_CARDTYPE = 28
			''' <summary>    ' $ Optional: Type of funding (points/cashback/others)
			''' </summary>
			PGWPAR_FINTYPE = 29
			''' <summary>' $ Optional: Number of intallments (one or more)
			''' </summary>
			PGWPAR_INSTALLMENTS = 30
			''' <summary>' $ Optional: Additional data field 1
			''' </summary>
			PGWPAR_ADDDATA1 = 41
			''' <summary>' $ Optional: Additional data field 2
			''' </summary>
			PGWPAR_ADDDATA2 = 42
			''' <summary>' $ Optional: Additional data field 3
			''' </summary>
			PGWPAR_ADDDATA3 = 43
			''' <summary>' $ Optional: Additional data field 4
			''' </summary>
			PGWPAR_ADDDATA4 = 44
			''' <summary>' $ Priority language (iso 3166-1)
			''' </summary>
			PGWPAR_LANGUAGE = 45

		End Enum

		''' <summary>
		''' Codes for iInfo of PGW_EFT_GetInfo. Single fields run from 50 to 71, plus 100. The
		''' receipt copies use 1000, 2000, 3000 and 4000. The answer arrives in the byte buffer
		''' passed with the call, whose capacity is given in uiBufLen.
		''' </summary>
		Enum PGW_OperacaoInformacoes

			''' <summary> ' $ Message to show to the operator
			''' </summary>
			PGWINF_MSG = 50
			''' <summary>' $ Operation performed by terminal
			''' </summary>
			PGWINF_OPER = 51
			''' <summary>' $ System trace audit number
			''' </summary>
			PGWINF_STAN = 52
			''' <summary>' $ Reference for the host (file content)
			''' </summary>
			PGWINF_RRN = 53
			''' <summary>' $ Authorization code
			''' </summary>
			PGWINF_AUTHCODE = 54
			''' <summary>' $ Transaction date/time
			''' </summary>
			PGWINF_TIME = 55
			''' <summary>' $ Total amount
			''' </summary>
			PGWINF_AMNT_TOTAL = 56
			''' <summary>' $ ISO-4217 currency
			''' </summary>
			PGWINF_CURRENCY = 57
			''' <summary>' $ Card Type indicator (two bytes)
			''' </summary>
			PGWINF_CARDTYPE = 58
			''' <summary>' $ Funding type indicator (two bytes)
			''' </summary>
			PGWINF_FINTYPE = 59
			''' <summary>' $ Number of installments
			''' </summary>
			PGWINF_INSTALLMENTS = 60
			''' <summary>' $ First payment date
			''' </summary>
			PGWINF_PAYMENTDATE = 61
			''' <summary>' $ Card brand name
			''' </summary>
			PGWINF_CARDNAME = 62
			''' <summary>' $ Original trace audit number
			''' </summary>
			PGWINF_ORIGSTAN = 63
			''' <summary>' $ Original reference for the host (file content)
			''' </summary>
			PGWINF_ORIGRRN = 64
			''' <summary>' $ Original date/time
			''' </summary>
			PGWINF_ORIGTIME = 65
			''' <summary>' $ Acquiring institution name
			''' </summary>
			PGWINF_ACQUIRER = 66
			''' <summary>' $ Discount amount
			''' </summary>
			PGWINF_AMNT_DISCOUNT = 67
			''' <summary>' $ Amount for cashback
			''' </summary>
			PGWINF_AMNT_CASHBACK = 68
			''' <summary>' $ Response code of the operation
			''' </summary>
			PGWINF_RESPCODE = 69
			''' <summary>' $ Terminal ID provided by the acquirer
			''' </summary>
			PGWINF_TERMID = 70
			''' <summary>' $ Merchant ID provided by the acquirer
			''' </summary>
			PGWINF_MERCHID = 71
			''' <summary>' $ Informs to Automation if operation is completed or canc
			''' </summary>
			PGWINF_RESULT = 100
			''' <summary>' $ Files lines (optional: use PGW_GetLine to the next lines)
			''' </summary>
			PGWINF_RCPTSHORT = 1000
			''' <summary>' $ Client copy (if exists file field delimited )
			''' </summary>
			PGWINF_RCPTCHOLDER = 2000
			''' <summary>' $ Full copy (if exists file field delimited by tab)
			''' </summary>
			PGWINF_RCPTFULL = 3000
			''' <summary>' $ Retailer copy (if exists file, field delimited by line feed)
			''' </summary>
			PGWINF_RCPTRETAILER = 4000

		End Enum

		''' <summary>
		''' Values for iResult of PGW_EFT_Confirm, which reports how the operation ended on the
		''' automation side, including a failed receipt print.
		''' </summary>
		Enum PGW_ResultadoFinalOperacao

			''' <summary>' $ Success
			''' </summary>
			PGWCNF_SUCCESS = 1
			''' <summary>' $ Receipt printing failure
			''' </summary>
			PGWCNF_PRINTERR = 2
			''' <summary>' $ Failure reported by automation
			''' </summary>
			PGWCNF_OTHERERR = 4

		End Enum

	End Class
End Namespace
