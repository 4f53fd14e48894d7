Imports System.Runtime.InteropServices

Namespace PGWifi
	''' <summary>
	''' Shared constants for the PG_WiFi.dll calls declared in Declaracoes. No member has an As
	''' clause, so each takes the type of its literal: numbers are Integer, quoted values are
	''' String. The return, status, operation, parameter, information and confirmation values repeat
	''' those in Enums, so a change here has to be made there as well.
	''' </summary>
	Public Class Constantes
		''' <summary>
		''' Every entry point reports through piRet. 0 is the only success value and every failure
		''' is negative, so a negative test catches all of them. The codes fall in separate ranges
		''' (-1 to -16, -50 to -58, -100 to -106), so they cannot be walked as one sequence.
		''' </summary>
		Public Const PGWRET_OK = 0				' $ 0
		Public Const PGWRET_INVPARAM = -1			' $ Invalid function parameter
		Public Const PGWRET_NOCONN = -2			' $ No connection
		Public Const PGWRET_BUSY = -3				' $ Device busy
		Public Const PGWRET_TIMEOUT = -4			' $ Timeout with no response (in unload device configuration)
		Public Const PGWRET_CANCEL = -5			' $ Operation canceled
		Public Const PGWRET_NODATA = -6			' $ No data or incomplete data
		Public Const PGWRET_BUFOVRFLW = -7		' $ Input buffer overflow
		Public Const PGWRET_SOCKETERR = -8		' $ Socket error (network interface error)
		Public Const PGWRET_WRITEERR = -9			' $ Error in writing file
		Public Const PGWRET_EFTERR = -10			' $ Invalid EFT operation sequence
		Public Const PGWRET_INTERNALERR = -11		' $ Internal/System error (POS dependent error)
		Public Const PGWRET_PROTOCOLERR = -12		' $ PPC930 protocol error
		Public Const PGWRET_SECURITYERR = -13		' $ Security error
		Public Const PGWRET_PRINTERR = -14		' $ Print error
		Public Const PGWRET_NOPAPER = -15		' $ No paper
		Public Const PGWRET_KEYPRESS = -16		' $ Keypress error
		Public Const PGWRET_CTLSNOCARD = -50		' $ Contactless no card
		Public Const PGWRET_CTLSAUTHFAIL = -51	' $ Contactless authentication fail
		Public Const PGWRET_CTLSREADERR = -52		' $ Contactless read error
		Public Const PGWRET_CTLSWRITERR = -53		' $ Contactless write error
		Public Const PGWRET_CTLSIFERR = -54		' $ Contactless interface error
		''' <summary>
		''' Enums.PGW_Retorno names this same value -55 PGWRET_CTLSCARDER.
		''' </summary>
		Public Const PGWRET_CTLSCARDERR = -55		' $ Unexpected contactless card error (card removed)
		Public Const PGWRET_INVLICENSE = -56		' $ Invalid cryptographic license for Data Key Separately
		Public Const PGWRET_NOTSUPORTED = -57		' $ Function is not supported by the terminal
		Public Const PGWRET_CRYPTOGRAPHY = -58	' $ Cryptography operation failed
		Public Const PGWRET_SSLINITERR = -100		' $ Erro na inicialização o canal seguro SSL
		Public Const PGWRET_SSLCREATERR = -101	' $ Erro na configuração do canal seguro SSL
		Public Const PGWRET_SSLCERTERR = -102	' $ Erro no certificado SSL
		Public Const PGWRET_SSLKEYERR = -103		' $ Erro na chave privada do canal seguro SSL
		Public Const PGWRET_SSLCHECKERR = -104	' $ Erro na checagem da chave privada SSL
		Public Const PGWRET_SSLCONNERR = -105	' $ Erro no estabelecimento do canal seguro SSL
		Public Const PGWRET_SSLCONNDROP = -106	' $ Conexão com canal criptográfico foi perdida

		''' <summary>
		''' Read from piStatus of PGW_CheckStatus. Its comment makes status 1 the connected and idle
		''' state, whatever the name suggests.
		''' </summary>
		Public Const PGWSTAT_IDLE = 0				' $ Disconnected / no connection configured (IP address and port)
		Public Const PGWSTAT_BUSY = 1				' $ Connected / TEF available / idle
		Public Const PGWSTAT_NOCONN = 2			' $ Not connected / reconnecting
		Public Const PGWSTAT_NOLISTEN = 3		' $ Automation in connecting mode but POS is not listening (PC firewall?)

		''' <summary>
		''' Passed as iType to PGW_Beep.
		''' </summary>
		Public Const PGWBEEP_OK = 0				' $ Ok / success
		Public Const PGWBEEP_WARNING = 1			' $ Defined by "Warning" on Speaker / Buzzer configuration 
		Public Const PGWBEEP_ERROR = 2			' $ Defined by "Error" on Speaker / Buzzer configuration

		''' <summary>
		''' Passed as iOper to PGW_EFT_Start. The values are single bits: 1, 2 and 4.
		''' </summary>
		Public Const PGWOPER_SALE = 1				' $ Sale / transfer / payment
		Public Const PGWOPER_ADMIN = 2			' $ Administrative: test, duplicate, reprint, closing
		Public Const PGWOPER_CANC = 4				' $ Cancellation

		''' <summary>
		''' Passed as iSymbology to PGW_PrnSymbolCode together with the text to encode.
		''' </summary>
		Public Const CODESYMB_EAN13 = 13			' $ Barcode EAN-13
		Public Const CODESYMB_QRCODE = 58			' $ QR(Quick Response) Code
		Public Const CODESYMB_ITF14 = 89			' $ Barcode ITF-14

		' Operation parameters for PGW_EFT_AddParam -------------------
		Public Const PGWPAR_FISCAL_REF = 1	 	' $ Optional: Information for fiscal keeping ID
		''' <summary>
		''' These codes go as iParam to PGW_EFT_AddParam, and the value always travels as a string,
		''' so amounts and counts are formatted by the caller. The numbering has gaps (8 to 11 are
		''' unused here).
		''' </summary>
		Public Const PGWPAR_CASHBACK = 2			' $ Optional: Amount for cashback
		Public Const PGWPAR_DISCOUNT = 3			' $ Optional: Discount amount
		Public Const PGWPAR_DIFRCPT = 4			' $ Optional: Field of different receipt
		Public Const PGWPAR_SMALLRCPT = 5		' $ Optional: Small receipt 30/32 digits
		Public Const PGWPAR_AMOUNT = 6			    ' $ Mandatory: Amount to operate
		Public Const PGWPAR_CURRENCY = 7			' $ Optional: Currency
		Public Const PGWPAR_REFHOST = 12			' $ Mandatory: Reference for the host / File content
		Public Const PGWPAR_AUTORIZ = 13			' $ Mandatory: Autorization code
		Public Const PGWPAR_ACQUIRER = 16		' $ Mandatory: Name of the acquirer
		Public Const PGWPAR_ORIGTIME = 26		' $ Mandatory: Original date and time
		Public Const PGWPAR_CARDTYPE = 28		' $ Optional: Card type (debit/credit/others)
		Public Const PGWPAR_FINTYPE = 29		    ' $ Optional: Type of funding (points/cashback/others)
		Public Const PGWPAR_INSTALLMENTS = 30	' $ Optional: Number of intallments (one or more)
		Public Const PGWPAR_ADDDATA1 = 41		' $ Optional: Additional data field 1
		Public Const PGWPAR_ADDDATA2 = 42		' $ Optional: Additional data field 2
		Public Const PGWPAR_ADDDATA3 = 43		' $ Optional: Additional data field 3
		Public Const PGWPAR_ADDDATA4 = 44		' $ Optional: Additional data field 4
		Public Const PGWPAR_LANGUAGE = 45		' $ Priority language (iso 3166-1)

		' Operation information for PGW_EFT_GetData -----------------
		Public Const PGWINF_MSG = 50				' $ Message to show to the operator
		''' <summary>
		''' Passed as iInfo to PGW_EFT_GetInfo, which writes the answer into the byte buffer
		''' supplied by the caller.
		''' </summary>
		Public Const PGWINF_OPER = 51			' $ Operation performed by terminal
		Public Const PGWINF_STAN = 52			' $ System trace audit number
		Public Const PGWINF_RRN = 53				' $ Reference for the host (file content)
		Public Const PGWINF_AUTHCODE = 54		' $ Authorization code
		Public Const PGWINF_TIME = 55			' $ Transaction date/time
		Public Const PGWINF_AMNT_TOTAL = 56		' $ Total amount
		Public Const PGWINF_CURRENCY = 57		' $ ISO-4217 currency
		Public Const PGWINF_CARDTYPE = 58		' $ Card Type indicator (two bytes)
		Public Const PGWINF_FINTYPE = 59			' $ Funding type indicator (two bytes)
		Public Const PGWINF_INSTALLMENTS = 60	' $ Number of installments
		Public Const PGWINF_PAYMENTDATE = 61	' $ First payment date
		Public Const PGWINF_CARDNAME = 62		' $ Card brand name
		Public Const PGWINF_ORIGSTAN = 63		' $ Original trace audit number
		Public Const PGWINF_ORIGRRN = 64			' $ Original reference for the host (file content)
		Public Const PGWINF_ORIGTIME = 65		' $ Original date/time
		Public Const PGWINF_ACQUIRER = 66		' $ Acquiring institution name
		Public Const PGWINF_AMNT_DISCOUNT = 67	' $ Discount amount
		Public Const PGWINF_AMNT_CASHBACK = 68	' $ Amount for cashback
		Public Const PGWINF_RESPCODE = 69		' $ Response code of the operation
		Public Const PGWINF_TERMID = 70			' $ Terminal ID provided by the acquirer
		Public Const PGWINF_MERCHID = 71			' $ Merchant ID provided by the acquirer
		Public Const PGWINF_RESULT = 100			' $ Informs to Automation if operation is completed or canc
		''' <summary>
		''' Receipt codes step by 1000 (1000, 2000, 3000, 4000), well apart from the single-field
		''' codes 50 to 71 and 100.
		''' </summary>
		Public Const PGWINF_RCPTSHORT = 1000		' $ Files lines (optional: use PGW_GetLine to the next lines)
		Public Const PGWINF_RCPTCHOLDER = 2000	' $ Client copy (if exists file field delimited )
		Public Const PGWINF_RCPTFULL = 3000		' $ Full copy (if exists file field delimited by tab)
		Public Const PGWINF_RCPTRETAILER = 4000	' $ Retailer copy (if exists file, field delimited by line feed)

		' Operation confirmations for PGW_EFT_Confirm -----------------
		Public Const PGWCNF_SUCCESS = 1			' $ Success
		''' <summary>
		''' Passed as iResult to PGW_EFT_Confirm. Like the operation codes, these are single bits.
		''' </summary>
		Public Const PGWCNF_PRINTERR = 2			' $ Receipt printing failure
		Public Const PGWCNF_OTHERERR = 4			' $ Failure reported by automation

		' Key values: numbers / commands / navigation -----------------
		Public Const PGWKEY_0 = "0"
		''' <summary>
		''' The digit, star, hash and dot keys are String constants, while the remaining keys are
		''' Integer. PGW_WaitKey and PGW_CtlsCardWait return the key in an Integer.
		''' </summary>
		Public Const PGWKEY_1 = "1"
		Public Const PGWKEY_2 = "2"
		Public Const PGWKEY_3 = "3"
		Public Const PGWKEY_4 = "4"
		Public Const PGWKEY_5 = "5"
		Public Const PGWKEY_6 = "6"
		Public Const PGWKEY_7 = "7"
		Public Const PGWKEY_8 = "8"
		Public Const PGWKEY_9 = "9"
		Public Const PGWKEY_STAR = "*"
		Public Const PGWKEY_HASH = "#"
		Public Const PGWKEY_DOT = "."
		Public Const PGWKEY_00 = 37
		''' <summary>
		''' 8, 13 and 27 are the ASCII codes of backspace, carriage return and escape.
		''' </summary>
		Public Const PGWKEY_BACKSP = 8
		Public Const PGWKEY_OK = 13
		Public Const PGWKEY_CANCEL = 27
		Public Const PGWKEY_FUNC0 = 97
		Public Const PGWKEY_FUNC1 = 98
		Public Const PGWKEY_FUNC2 = 99
		Public Const PGWKEY_FUNC3 = 100
		Public Const PGWKEY_FUNC4 = 101
		Public Const PGWKEY_FUNC5 = 102
		Public Const PGWKEY_FUNC6 = 103
		Public Const PGWKEY_FUNC7 = 104
		Public Const PGWKEY_FUNC8 = 105
		Public Const PGWKEY_FUNC9 = 106
		Public Const PGWKEY_FUNC10 = 107
		Public Const PGWKEY_ALPHA = 38
	End Class
End Namespace
