' Declares shared types that hold no state or logic: an implicitly numbered operation list, a
' two-member TipoViaTEF setting, a contract that yields a string-keyed map, and a table of card
' brands. System.ComponentModel supplies the Description and DefaultValue attributes placed on
' every Bandeiras member. Those attributes are metadata only and can be read back only through
' reflection.
Imports System.ComponentModel

Namespace Client.Tipos
    ''' <summary>
    ''' No member has an explicit value, so they take 0 through 9 in declaration order (ATV = 0, ADM
    ''' = 1, ..., ENF = 9). Inserting or reordering a member shifts every later value, which matters
    ''' wherever the number is stored or exchanged. The enum shares its name with the
    ''' Client.Operacoes namespace, so code inside Client may need the full Client.Tipos.Operacoes
    ''' name.
    ''' </summary>
    Public Enum Operacoes
        ATV
        ADM
        CHQ
        CRT
        CNC
        CNF
        NCN
        PAG
        CCT
        ENF
    End Enum
End Namespace
Namespace Client.Configuracao
    ''' <summary>
    ''' Values start at 1, so the enum's default 0, held by any unassigned variable of this type,
    ''' matches neither member. For that value Enum.IsDefined returns False and ToString gives "0".
    ''' </summary>
    Public Enum TipoViaTEF
        Diferenciada = 1
        Completa = 2
    End Enum
End Namespace
Namespace Client.Operacoes
    ''' <summary>
    ''' The contract fixes no key names, ordering or null rules for the map, so those belong to each
    ''' implementer and its callers.
    ''' </summary>
    Public Interface IOperacao
        ''' <summary>
        ''' Keys and values are both strings, the same shape carried by the ITEF RespostaCliente
        ''' event, so any numeric field has to be formatted and parsed as text.
        ''' </summary>
        Function GetIntPos() As Dictionary(Of String, String)
    End Interface
End Namespace

Namespace DLL.Tabelas
    ''' <summary>
    ''' Each member's DefaultValue is its integer written as a zero-padded five-character string,
    ''' e.g. VISA = 1 with "00001" and ELO_DEBITO = 20032 with "20032". Values fall in three bands
    ''' (0 to 71, 10001 to 10075, 20001 to 20075) and are not listed in numeric order, so look
    ''' members up by value, not position. Nothing ties the string to the integer, so keep both in
    ''' step when adding a member.
    ''' </summary>
    Public Enum Bandeiras As Integer
        ''' <summary>
        ''' OUTRO = 0 is also the enum's default, so an unassigned Bandeiras variable reads as
        ''' OUTRO.
        ''' </summary>
        <Description("Outro, não definido"), DefaultValue("00000")> OUTRO = 0
        <Description("VISA"), DefaultValue("00001")> VISA = 1
        <Description("VISA ELECTRON"), DefaultValue("20002")> VISA_ELECTRON = 20002
        <Description("MASTERCARD"), DefaultValue("00002")> MASTERCARD = 2
        <Description("Ticket"), DefaultValue("10001")> TIKET = 10001
        <Description("Visa Vale"), DefaultValue("10002")> VISA_VALE = 10002
        <Description("Sodexo"), DefaultValue("10003")> SODEXO = 10003
        <Description("Cabal"), DefaultValue("20003")> CABAL = 20003
        <Description("Nutricash"), DefaultValue("10004")> NUTRICASH = 10004
        <Description("Greencard"), DefaultValue("10005")> GREENCARD = 10005
        <Description("Planvale"), DefaultValue("10006")> PLANVALE = 10006
        <Description("Banquet"), DefaultValue("10007")> BANQUET = 10007
        <Description("Redeshop Credito"), DefaultValue("00008")> REDESHOP_CREDITO = 8
        <Description("Verocheque"), DefaultValue("10008")> VEROCHEQUE = 10008
        <Description("Sapore"), DefaultValue("10009")> SAPORE = 10009
        <Description("BNB Clube"), DefaultValue("10010")> BNB_CLUBE = 10010
        <Description("Valecard"), DefaultValue("10011")> VALECARD = 10011
        <Description("Cabal Voucher"), DefaultValue("10012")> CABAL_VOUCHER = 10012
        <Description("Cabal Debito"), DefaultValue("20012")> CABAL_DEBITO = 20012
        <Description("Elo Voucher"), DefaultValue("10013")> ELO_VOUCHER = 10013
        <Description("Goodcard"), DefaultValue("10015")> GOODCARD = 10015
        <Description("Policard"), DefaultValue("10016")> POLICARD = 10016
        <Description("Cardsystem"), DefaultValue("10017")> CARDSYSTEM = 10017
        <Description("Bonus CBA"), DefaultValue("10018")> BONUS_CBA = 10018
        <Description("Alelo"), DefaultValue("10019")> ALELO = 10019
        <Description("Banescard"), DefaultValue("10020")> BANESCARD = 10020
        <Description("Alelo Refeicao"), DefaultValue("10021")> ALELO_REFEICAO = 10021
        <Description("Alelo Alimentacao"), DefaultValue("10022")> ALELO_ALIMENTACAO = 10022
        <Description("Alelo Cultura"), DefaultValue("10023")> ALELO_Cultura = 10023
        <Description("Ticket Refeicao"), DefaultValue("10024")> TIKET_REFEICAO = 10024
        <Description("Ticket Alimentação"), DefaultValue("10025")> TIKET_ALIMENTACAO = 10025
        <Description("Ticket Parceiro"), DefaultValue("10026")> TIKET_PARCEIRO = 10026
        <Description("Ticket Cultura"), DefaultValue("10027")> TIKET_CULTURA = 10027
        <Description("Sodexo Refeicao"), DefaultValue("10028")> SODEXO_REFEICAO = 10028
        <Description("Sodexo Alimentacao"), DefaultValue("10029")> SODEXO_ALIENTACAO = 10029
        <Description("Sodexo Gift"), DefaultValue("10030")> SODEXO_GIFT = 10030
        <Description("Sodexo Premium"), DefaultValue("10031")> SODEXO_PREMIUM = 10031
        <Description("Sodexo Cultura"), DefaultValue("10032")> SODEXO_CULTURA = 10032
        <Description("Sodexo Combustivel"), DefaultValue("10033")> SODEXO_COMBUSTIVEL = 10033
        <Description("Planvale Cultura"), DefaultValue("10051")> PLANVALE_CULTURA = 10051
        <Description("Nutricash Cultura"), DefaultValue("10053")> NUTRICASH_CULTURA = 10053
        <Description("Ticket Combustivel"), DefaultValue("10054")> TIKET_COMBUSTIVEL = 10054
        <Description("Valecard Cultura"), DefaultValue("10055")> VALECARD_CULTURA = 10055
        <Description("Cabal Credito"), DefaultValue("00030")> CABAL_CREDITO = 30
        <Description("Elo Credito"), DefaultValue("00031")> ELO_CREDITO = 31
        <Description("Elo Debito"), DefaultValue("20032")> ELO_DEBITO = 20032
        <Description("Policard Credito"), DefaultValue("00033")> POLICAR_CREDITO = 33
        <Description("Policard Debito"), DefaultValue("20034")> POLICAR_CDEBITO = 20034
        <Description("Banescard Credito"), DefaultValue("00035")> BANESCAD_CREDITO = 35
        <Description("Banescard Debito"), DefaultValue("20036")> BANESCAD_DEBITO = 20036
        <Description("Sorocred Voucher"), DefaultValue("10037")> SOROCRED_VOUCHER = 10037
        <Description("Hipercard Debito"), DefaultValue("20037")> HIPERCARD_DEBITO = 20037
        <Description("Cetelem Credito"), DefaultValue("00038")> CETELEM_CREDITO = 38
        <Description("Valemulti"), DefaultValue("10039")> VALEMULTI_VOUCHER = 10039
        <Description("Valefrota Voucher"), DefaultValue("10040")> VALEFROTA = 10040
        <Description("Sicredi Credito"), DefaultValue("00041")> SICREDI_CREDITO = 41
        <Description("Sicredi Debito"), DefaultValue("20042")> SICREDI_DEBITO = 20042
        <Description("Coopercred Credito"), DefaultValue("00043")> COOPERCRED_CREDITO = 43
        <Description("Coopercred Voucher"), DefaultValue("10044")> COOPERCRED_VOUCHER = 10044
        ''' <summary>
        ''' A_VISTA and A_VISTA_CREDITO are both 45, so at runtime they are one value. A variable
        ''' holding 45 equals either name, and ToString or Enum.GetName returns just one of the two,
        ''' so the Description found for 45 depends on which field is picked. A value-to-label map
        ''' built from all fields meets 45 twice.
        ''' </summary>
        <Description("A Vista"), DefaultValue("00045")> A_VISTA = 45
        <Description("A Vista Credito"), DefaultValue("00045")> A_VISTA_CREDITO = 45
        <Description("Valefacil"), DefaultValue("10046")> VALEFACIL = 10046
        <Description("VR Refeicao"), DefaultValue("10047")> VR_REFEICAO = 10047
        <Description("VR Alimentação"), DefaultValue("10048")> VR_ALIMENTACAO = 10048
        <Description("VR Combustivel"), DefaultValue("10049")> VR_COMBUSTIVEL = 10049
        <Description("Banrisul"), DefaultValue("10052")> BANRISUL = 10052
        <Description("Credisystem"), DefaultValue("00057")> CREDISYSTEM = 57
        <Description("Banpara Credito"), DefaultValue("00058")> BANDAPA_CREDITO = 58
        <Description("Banpará Debito"), DefaultValue("20059")> BANDAPA_DEBITO = 20059
        <Description("Amazoncard"), DefaultValue("00060")> AMAZONCARD = 60
        <Description("Yamada"), DefaultValue("00061")> YAMADA = 61
        <Description("Goiascard"), DefaultValue("00062")> GIOASCARD = 62
        <Description("Credpar"), DefaultValue("00063")> CREDPAR = 63
        <Description("Boticario"), DefaultValue("00064")> CREDIPAR = 64
        <Description("Ascard"), DefaultValue("00065")> ASCARD = 65
        <Description("Jetpar"), DefaultValue("00066")> JETPAR = 66
        <Description("Maxxcard"), DefaultValue("00067")> MAXXCARD = 67
        <Description("Garantido"), DefaultValue("00068")> GARANTIDO = 68
        <Description("Amazon Prime"), DefaultValue("00069")> AMAZON_PRIME = 69
        <Description("CredZ"), DefaultValue("00070")> CREDZ = 70
        <Description("VR Beneficio"), DefaultValue("10070")> VR_BENEFICIO = 10070
        <Description("Credishop"), DefaultValue("00071")> CRED_SHOP = 71
        <Description("Sorocred Débito"), DefaultValue("20071")> SOROCRED_DEBITO = 20071
        <Description("Planvale Alimentacao"), DefaultValue("10072")> PLANVALE_ALIMENTACAO = 10072
        <Description("Planvale Refeicao"), DefaultValue("10073")> PLANVALE_REFEICAO = 10073
        <Description("Planvale Voucher"), DefaultValue("10074")> PLANVALE_COMBUSTIVEL = 10074
        <Description("Planvale Farmacia"), DefaultValue("10075")> PLANVALE_FARMACIA = 10075
        <Description("Maxxicard Debito"), DefaultValue("20072")> MAXXICARD_DEBITO = 20072
        <Description("Maxxicard Credito"), DefaultValue("20073")> MAXXICARD_CREDITO = 20073
        <Description("Maxxicard Gift"), DefaultValue("20074")> MAXXICARD_GIFT = 20074
        <Description("Maxxicard Combustivel"), DefaultValue("20075")> MAXXICARD_COMBUSTIVEL = 20075
        <Description("VR Cultura"), DefaultValue("10050")> VR_CULTURA = 10050
        <Description("Diners"), DefaultValue("00003")> DINERS = 3
        <Description("American Express"), DefaultValue("00004")> AMERICAN_EXPRESS = 4
        <Description("Sollo"), DefaultValue("00005")> SOLLO = 5
        <Description("Sidecard (Redecard)"), DefaultValue("00006")> SIDECARD = 6
        <Description("Private Label (Redecard)"), DefaultValue("00007")> PRIVATE_LABEL = 7
        <Description("MAESTRO"), DefaultValue("20001")> REDESHOP = 20001
        <Description("Pão de Açúcar"), DefaultValue("00009")> PAO_ACUCAR = 9
        <Description("Fininvest (Visanet)"), DefaultValue("00010")> FININVEST = 10
        <Description("JCB"), DefaultValue("00011")> JCB = 11
        <Description("HIPERCARD"), DefaultValue("00012")> HIPERCAD = 12
        <Description("Aura"), DefaultValue("00013")> AURA = 13
        <Description("Losango"), DefaultValue("00014")> LOSANGO = 14
        <Description("Sorocred"), DefaultValue("00015")> SOROCRED = 15
        ''' <summary>
        ''' DISCOVERY (10014) sits numerically between ELO_VOUCHER and GOODCARD though listed last.
        ''' Because every value is explicit, appending members at the end changes no existing value.
        ''' </summary>
        <Description("Discovery"), DefaultValue("10014")> DISCOVERY = 10014
    End Enum

End Namespace
