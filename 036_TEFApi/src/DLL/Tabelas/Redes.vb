' Holds the table of networks as one Integer-backed enum, so each network can travel as a plain
' number and still be looked up by name. Every member carries two System.ComponentModel
' attributes: Description holds the readable label, and DefaultValue holds a five-character string
' code. These attributes belong to the enum's fields, not to its values, so reading them means
' getting the field that matches a value through reflection. A value that matches no member, such
' as a cast of 134 or 274, has no field and so no label or code.
Namespace DLL.Tabelas
    ''' <summary>
    ''' Each member's DefaultValue string is its Integer value padded on the left with zeros to five
    ''' digits. For example, BANRISUL = 21 carries "00021", and PIX = 271 carries "00271". Code that
    ''' reads the number and code that reads the string only agree while the two stay in step, so a
    ''' new member needs both set together. The values run upward with no repeats, but 134 and 274
    ''' are left unused. Enum.IsDefined returns False for those two, and ToString gives the bare
    ''' digits instead of a member name.
    ''' </summary>
    Public Enum Redes As Integer
        ''' <summary>
        ''' Zero is the default value of any Redes variable or field that is never assigned, and it
        ''' is also what a Nothing assigned to Redes becomes. An uninitialized network therefore
        ''' reads as OUTRA_NAO_DEFINIDA rather than failing. Giving another member the value 0, or
        ''' removing this one, would change what every unset Redes means.
        ''' </summary>
        <System.ComponentModel.Description("Outra, não definida ")>
        <System.ComponentModel.DefaultValue("00000")>
        OUTRA_NAO_DEFINIDA = 0
        '1
        <System.ComponentModel.Description("Tecban")>
        <System.ComponentModel.DefaultValue("00001")>
        TECBAN = 1
        '2
        <System.ComponentModel.Description("ITAÚ")>
        <System.ComponentModel.DefaultValue("00002")>
        ITAU = 2
        '3
        <System.ComponentModel.Description("BRADESCO")>
        <System.ComponentModel.DefaultValue("00003")>
        BRADESCO = 3
        '4
        <System.ComponentModel.Description("Visanet")>
        <System.ComponentModel.DefaultValue("00004")>
        VISANET = 4
        '5
        <System.ComponentModel.Description("Redecard")>
        <System.ComponentModel.DefaultValue("00005")>
        REDECARD = 5
        '6
        <System.ComponentModel.Description("Amex")>
        <System.ComponentModel.DefaultValue("00006")>
        AMEX = 6
        '7
        <System.ComponentModel.Description("SOLLO")>
        <System.ComponentModel.DefaultValue("00007")>
        SOLLO = 7
        '8
        <System.ComponentModel.Description("E CAPTURE")>
        <System.ComponentModel.DefaultValue("00008")>
        E_CAPTURE = 8
        '9
        <System.ComponentModel.Description("E Serasa")>
        <System.ComponentModel.DefaultValue("00009")>
        SERASA = 9
        '10
        <System.ComponentModel.Description("SPC Brasil")>
        <System.ComponentModel.DefaultValue("00010")>
        SPC_BRASIL = 10
        '11
        <System.ComponentModel.Description("SERASA DETALHADO")>
        <System.ComponentModel.DefaultValue("00011")>
        SERASA_DETALHADO = 11
        '12
        <System.ComponentModel.Description("TELEDATA")>
        <System.ComponentModel.DefaultValue("00012")>
        TELEDATA = 12
        '13
        <System.ComponentModel.Description("ACSP")>
        <System.ComponentModel.DefaultValue("00013")>
        ACSP = 13
        '14
        <System.ComponentModel.Description("ACSP DETALHADO")>
        <System.ComponentModel.DefaultValue("00014")>
        ACSP_DETALHADO = 14
        '15
        <System.ComponentModel.Description("TECBIZ")>
        <System.ComponentModel.DefaultValue("00015")>
        TECBIZ = 15
        '16
        <System.ComponentModel.Description("CDL DF")>
        <System.ComponentModel.DefaultValue("00016")>
        CDL_DF = 16
        '17
        <System.ComponentModel.Description("Repom")>
        <System.ComponentModel.DefaultValue("00017")>
        REPOM = 17
        '18
        <System.ComponentModel.Description("STANDBY")>
        <System.ComponentModel.DefaultValue("00018")>
        STANDBY = 18
        '19
        <System.ComponentModel.Description("EDMCARD")>
        <System.ComponentModel.DefaultValue("00019")>
        EDMCARD = 19
        '20
        <System.ComponentModel.Description("CREDICESTA")>
        <System.ComponentModel.DefaultValue("00020")>
        CREDICESTA = 20
        '21
        <System.ComponentModel.Description("Banrisul")>
        <System.ComponentModel.DefaultValue("00021")>
        BANRISUL = 21
        '22
        <System.ComponentModel.Description("ACC CARD")>
        <System.ComponentModel.DefaultValue("00022")>
        ACC_CARD = 22
        '23
        <System.ComponentModel.Description("Clubcard")>
        <System.ComponentModel.DefaultValue("00023")>
        CLUBCARD = 23
        '24
        <System.ComponentModel.Description("ACPR")>
        <System.ComponentModel.DefaultValue("00024")>
        ACPR = 24
        '25
        <System.ComponentModel.Description("Vidalink")>
        <System.ComponentModel.DefaultValue("00025")>
        VIDALINK = 25
        '26
        <System.ComponentModel.Description("CCC_WEB")>
        <System.ComponentModel.DefaultValue("00026")>
        CCC_WEB = 26
        '27
        <System.ComponentModel.Description("Ediguay")>
        <System.ComponentModel.DefaultValue("00027")>
        EDIGUAY = 27
        '28
        <System.ComponentModel.Description("Carrefour")>
        <System.ComponentModel.DefaultValue("00028")>
        CARREFOUR = 28
        '29
        <System.ComponentModel.Description("Softway")>
        <System.ComponentModel.DefaultValue("00029")>
        SOFTWAY = 29
        '30
        <System.ComponentModel.Description("Multicheque")>
        <System.ComponentModel.DefaultValue("00030")>
        MULTICHEQUE = 30
        '31
        <System.ComponentModel.Description("Ticket combustível")>
        <System.ComponentModel.DefaultValue("00031")>
        TICKET_COMBUSTIVEL = 31
        '32
        <System.ComponentModel.Description("YAMADA")>
        <System.ComponentModel.DefaultValue("00032")>
        YAMADA = 32
        '33
        <System.ComponentModel.Description("Citibank")>
        <System.ComponentModel.DefaultValue("00033")>
        CITIBANK = 33
        '34
        <System.ComponentModel.Description("Infocard")>
        <System.ComponentModel.DefaultValue("00034")>
        INFOCARD = 34
        '35
        <System.ComponentModel.Description("BESC")>
        <System.ComponentModel.DefaultValue("00035")>
        BESC = 35
        '36
        <System.ComponentModel.Description("EMS")>
        <System.ComponentModel.DefaultValue("00036")>
        EMS = 36
        '37
        <System.ComponentModel.Description("CHEQUE CASH")>
        <System.ComponentModel.DefaultValue("00037")>
        CHEQUE_CASH = 37
        '38
        <System.ComponentModel.Description("Central Card")>
        <System.ComponentModel.DefaultValue("00038")>
        CENTRAL_CARD = 38
        '39
        <System.ComponentModel.Description("Drogaraia")>
        <System.ComponentModel.DefaultValue("00039")>
        DRIGARAIA = 39
        '40
        <System.ComponentModel.Description("OUTRO SERVIÇO")>
        <System.ComponentModel.DefaultValue("00040")>
        OUTRO_SERVICO = 40
        '41
        <System.ComponentModel.Description("Accor")>
        <System.ComponentModel.DefaultValue("00041")>
        ACCOR = 41
        '42
        <System.ComponentModel.Description("EPAY GIFT")>
        <System.ComponentModel.DefaultValue("00042")>
        EPAY_GIFT = 42
        '43
        <System.ComponentModel.Description("Parati")>
        <System.ComponentModel.DefaultValue("00043")>
        PARATI = 43
        '44
        <System.ComponentModel.Description("TOKORO")>
        <System.ComponentModel.DefaultValue("00044")>
        TOKORO = 44
        '45
        <System.ComponentModel.Description("Coopercred")>
        <System.ComponentModel.DefaultValue("00045")>
        COOPERCRED = 45
        '46
        <System.ComponentModel.Description("SERVCEL")>
        <System.ComponentModel.DefaultValue("00046")>
        SERVCEL = 46
        '47
        <System.ComponentModel.Description("Sorocred")>
        <System.ComponentModel.DefaultValue("00047")>
        SOROCRED = 47
        '48
        <System.ComponentModel.Description("Vital")>
        <System.ComponentModel.DefaultValue("00048")>
        VITAL = 48
        '49
        <System.ComponentModel.Description("SAX FINANCEIRA")>
        <System.ComponentModel.DefaultValue("00049")>
        SAX_FINANCEIRA = 49
        '50
        <System.ComponentModel.Description("Formosa")>
        <System.ComponentModel.DefaultValue("00050")>
        FORMOSA = 50
        '51
        <System.ComponentModel.Description("Hipercard")>
        <System.ComponentModel.DefaultValue("00051")>
        HIPERCARD = 51
        '52
        <System.ComponentModel.Description("Tricard")>
        <System.ComponentModel.DefaultValue("00052")>
        TRICARD = 52
        '53
        <System.ComponentModel.Description("CHECK OK")>
        <System.ComponentModel.DefaultValue("00053")>
        CHECK_OK = 53
        '54
        <System.ComponentModel.Description("Policard")>
        <System.ComponentModel.DefaultValue("00054")>
        POLICARD = 54
        '55
        <System.ComponentModel.Description("Cetelem Carrefour")>
        <System.ComponentModel.DefaultValue("00055")>
        CETELEM_CARREFOUR = 55
        '56
        <System.ComponentModel.Description("LEADER")>
        <System.ComponentModel.DefaultValue("00056")>
        LEADER = 56
        '57
        <System.ComponentModel.Description("Consórcio Credicard Venezuela")>
        <System.ComponentModel.DefaultValue("00057")>
        CONSORCIO_CREDICARD_VENEZUELA = 57
        '58
        <System.ComponentModel.Description("GAZINCRED")>
        <System.ComponentModel.DefaultValue("00058")>
        GAZINCRED = 58
        '59
        <System.ComponentModel.Description("Telenet")>
        <System.ComponentModel.DefaultValue("00059")>
        TELENET = 59
        '60
        <System.ComponentModel.Description("Cheque Pré")>
        <System.ComponentModel.DefaultValue("00060")>
        CHEQUE_PRE = 60
        '61
        <System.ComponentModel.Description("Brasil Card")>
        <System.ComponentModel.DefaultValue("00061")>
        BRASIL_CARD = 61
        '62
        <System.ComponentModel.Description("Epharma")>
        <System.ComponentModel.DefaultValue("00062")>
        EPHARMA = 62
        '63
        <System.ComponentModel.Description("Total")>
        <System.ComponentModel.DefaultValue("00063")>
        TOTAL = 63
        '64
        <System.ComponentModel.Description("Consórcio Amex Venezuela")>
        <System.ComponentModel.DefaultValue("00064")>
        CONSORCIO_AMEX_VENEZUELA = 64
        '65
        <System.ComponentModel.Description("GAX")>
        <System.ComponentModel.DefaultValue("00065")>
        GAX = 65
        '66
        <System.ComponentModel.Description("Peralta")>
        <System.ComponentModel.DefaultValue("00066")>
        PERALTA = 66
        '67
        <System.ComponentModel.Description("SERVIDOR PAGAMENTO")>
        <System.ComponentModel.DefaultValue("00067")>
        SERVIDOR_PAGAMENTO = 67
        '68
        <System.ComponentModel.Description("BANESE")>
        <System.ComponentModel.DefaultValue("00068")>
        BANESE = 68
        '69
        <System.ComponentModel.Description("RESOMAQ")>
        <System.ComponentModel.DefaultValue("00069")>
        RESOMAQ = 69
        '70
        <System.ComponentModel.Description("Sysdata")>
        <System.ComponentModel.DefaultValue("00070")>
        SYSDATA = 70
        '71
        <System.ComponentModel.Description("CDL POA")>
        <System.ComponentModel.DefaultValue("00071")>
        CDL_POA = 71
        '72
        <System.ComponentModel.Description("BIGCARD")>
        <System.ComponentModel.DefaultValue("00072")>
        BIGCARD = 72
        '73
        <System.ComponentModel.Description("DTRANSFER")>
        <System.ComponentModel.DefaultValue("00073")>
        DTRANSFER = 73
        '74
        <System.ComponentModel.Description("VIAVAREJO")>
        <System.ComponentModel.DefaultValue("00074")>
        VIAVAREJO = 74
        '75
        <System.ComponentModel.Description("CHECK EXPRESS")>
        <System.ComponentModel.DefaultValue("00075")>
        CHECK_EXPRESS = 75
        '76
        <System.ComponentModel.Description("Givex")>
        <System.ComponentModel.DefaultValue("00076")>
        GIVEX = 76
        '77
        <System.ComponentModel.Description("Valecard")>
        <System.ComponentModel.DefaultValue("00077")>
        VALECARD = 77
        '78
        <System.ComponentModel.Description("Portal Card")>
        <System.ComponentModel.DefaultValue("00078")>
        PORTAL_CARD = 78
        '79
        <System.ComponentModel.Description("Banpara")>
        <System.ComponentModel.DefaultValue("00079")>
        BANPARA = 79
        '80
        <System.ComponentModel.Description("SOFTNEX")>
        <System.ComponentModel.DefaultValue("00080")>
        SOFTNEX = 80
        '81
        <System.ComponentModel.Description("SUPERCARD")>
        <System.ComponentModel.DefaultValue("00081")>
        SUPERCARD = 81
        '82
        <System.ComponentModel.Description("GetNet")>
        <System.ComponentModel.DefaultValue("00082")>
        GETNET = 82
        '83
        <System.ComponentModel.Description("Prevsaude")>
        <System.ComponentModel.DefaultValue("00083")>
        PREVSAUDE = 83
        '84
        <System.ComponentModel.Description("BANCO POTTENCIAL")>
        <System.ComponentModel.DefaultValue("00084")>
        BANCO_POTTENCIAL = 84
        '85
        <System.ComponentModel.Description("SOPHUS")>
        <System.ComponentModel.DefaultValue("00085")>
        SOPHUS = 85
        '86
        <System.ComponentModel.Description("MARISA 2")>
        <System.ComponentModel.DefaultValue("00086")>
        MARISA_2 = 86
        '87
        <System.ComponentModel.Description("MAXICRED")>
        <System.ComponentModel.DefaultValue("00087")>
        MAXICRED = 87
        '88
        <System.ComponentModel.Description("BLACKHAWK")>
        <System.ComponentModel.DefaultValue("00088")>
        BLACKHAWK = 88
        '89
        <System.ComponentModel.Description("EXPANSIVA")>
        <System.ComponentModel.DefaultValue("00089")>
        EXPANSIVA = 89
        '90
        <System.ComponentModel.Description("SAS NT")>
        <System.ComponentModel.DefaultValue("00090")>
        SAS_NT = 90
        '91
        <System.ComponentModel.Description("LEADER 2")>
        <System.ComponentModel.DefaultValue("00091")>
        LEADER_2 = 91
        '92
        <System.ComponentModel.Description("SOMAR")>
        <System.ComponentModel.DefaultValue("00092")>
        SOMAR = 92
        '93
        <System.ComponentModel.Description("CETELEM AURA")>
        <System.ComponentModel.DefaultValue("00093")>
        CETELEM_AURA = 93
        '94
        <System.ComponentModel.Description("CABAL")>
        <System.ComponentModel.DefaultValue("00094")>
        CABAL = 94
        '95
        <System.ComponentModel.Description("CREDSYSTEM")>
        <System.ComponentModel.DefaultValue("00095")>
        CREDSYSTEM = 95
        '96
        <System.ComponentModel.Description("Banco Provincial")>
        <System.ComponentModel.DefaultValue("00096")>
        BANCO_PROVINCIAL = 96
        '97
        <System.ComponentModel.Description("CARTESYS")>
        <System.ComponentModel.DefaultValue("00097")>
        CARTESYSL = 97
        '98
        <System.ComponentModel.Description("CISA")>
        <System.ComponentModel.DefaultValue("00098")>
        CISA = 98
        '99
        <System.ComponentModel.Description("TRNCENTRE")>
        <System.ComponentModel.DefaultValue("00099")>
        TRNCENTRE = 99
        '100
        <System.ComponentModel.Description("ACPR D")>
        <System.ComponentModel.DefaultValue("00100")>
        ACPR_D = 100
        '101
        <System.ComponentModel.Description("CARDCO")>
        <System.ComponentModel.DefaultValue("00101")>
        CARDCO = 101
        '102
        <System.ComponentModel.Description("CHECK CHECK")>
        <System.ComponentModel.DefaultValue("00102")>
        CHECK_CHECK = 102
        '103
        <System.ComponentModel.Description("CADASA")>
        <System.ComponentModel.DefaultValue("00103")>
        CADASA = 103
        '104
        <System.ComponentModel.Description("PRIVATE BRADESCO")>
        <System.ComponentModel.DefaultValue("00104")>
        PRIVATE_BRADESCO = 104
        '105
        <System.ComponentModel.Description("CREDMAIS")>
        <System.ComponentModel.DefaultValue("00105")>
        CREDMAIS = 105
        '106
        <System.ComponentModel.Description("GWCEL")>
        <System.ComponentModel.DefaultValue("00106")>
        GWCEL = 106
        '107
        <System.ComponentModel.Description("CHECK EXPRESS 2")>
        <System.ComponentModel.DefaultValue("00107")>
        CHECK_EXPRESS_2 = 107
        '108
        <System.ComponentModel.Description("GETNET PBM")>
        <System.ComponentModel.DefaultValue("00108")>
        GETNET_PBM = 108
        '109
        <System.ComponentModel.Description("USECRED")>
        <System.ComponentModel.DefaultValue("00109")>
        USECRED = 109
        '110
        <System.ComponentModel.Description("SERV VOUCHER")>
        <System.ComponentModel.DefaultValue("00110")>
        SERV_VOUCHER = 110
        '111
        <System.ComponentModel.Description("TREDENEXX")>
        <System.ComponentModel.DefaultValue("00111")>
        TREDENEXX = 111
        '112
        <System.ComponentModel.Description("Bonus Presente Carrefour")>
        <System.ComponentModel.DefaultValue("00112")>
        BONUS_PRESENTE_CARREFOUR = 112
        '113
        <System.ComponentModel.Description("CREDISHOP")>
        <System.ComponentModel.DefaultValue("00113")>
        CREDISHOP = 113
        '114
        <System.ComponentModel.Description("ESTAPAR")>
        <System.ComponentModel.DefaultValue("00114")>
        ESTAPAR = 114
        '115
        <System.ComponentModel.Description("Banco Ibi")>
        <System.ComponentModel.DefaultValue("00115")>
        BANCO_IBI = 115
        '116
        <System.ComponentModel.Description("WORKERCARD")>
        <System.ComponentModel.DefaultValue("00116")>
        WORKERCARD = 116
        '117
        <System.ComponentModel.Description("Telecheque")>
        <System.ComponentModel.DefaultValue("00117")>
        TELECHEQUE = 117
        '118
        <System.ComponentModel.Description("OBOE")>
        <System.ComponentModel.DefaultValue("00118")>
        OBOE = 118
        '119
        <System.ComponentModel.Description("PROTEGE")>
        <System.ComponentModel.DefaultValue("00119")>
        PROTEGE = 119
        '120
        <System.ComponentModel.Description("SERASA CARDS")>
        <System.ComponentModel.DefaultValue("00120")>
        SERASA_CARDS = 120
        '121
        <System.ComponentModel.Description("Hotcard")>
        <System.ComponentModel.DefaultValue("00121")>
        HOTCARD = 121
        '122
        <System.ComponentModel.Description("Banco Panamericano")>
        <System.ComponentModel.DefaultValue("00122")>
        BANCO_PANAMERICANO = 122
        '123
        <System.ComponentModel.Description("Banco Mercantil")>
        <System.ComponentModel.DefaultValue("00123")>
        BANCO_MERCANTIL = 123
        '124
        <System.ComponentModel.Description("Sigacred")>
        <System.ComponentModel.DefaultValue("00124")>
        SIGACRED = 124
        '125
        <System.ComponentModel.Description("Visanet - Especificação 4.1")>
        <System.ComponentModel.DefaultValue("00125")>
        VISANET_4_1 = 125
        '126
        <System.ComponentModel.Description("SPTRANS")>
        <System.ComponentModel.DefaultValue("00126")>
        SPTRANS = 126
        '127
        <System.ComponentModel.Description("PRESENTE MARISA")>
        <System.ComponentModel.DefaultValue("00127")>
        PRESENTE_MARISA = 127
        '128
        <System.ComponentModel.Description("COOPLIFE")>
        <System.ComponentModel.DefaultValue("00128")>
        COOPLIFE = 128
        '129
        <System.ComponentModel.Description("BOD")>
        <System.ComponentModel.DefaultValue("00129")>
        BOD = 129
        '130
        <System.ComponentModel.Description("G CARD")>
        <System.ComponentModel.DefaultValue("00130")>
        G_CARD = 130
        '131
        <System.ComponentModel.Description("TCREDIT")>
        <System.ComponentModel.DefaultValue("00131")>
        TCREDIT = 131
        '132
        <System.ComponentModel.Description("SISCRED")>
        <System.ComponentModel.DefaultValue("00132")>
        SISCRED = 132
        '133
        <System.ComponentModel.Description("FOXWINCARDS")>
        <System.ComponentModel.DefaultValue("00133")>
        FOXWINCARDS = 133
        '135
        <System.ComponentModel.Description("Voucher")>
        <System.ComponentModel.DefaultValue("00135")>
        VOUCHER = 135
        '136
        <System.ComponentModel.Description("EXPAND CARDS")>
        <System.ComponentModel.DefaultValue("00136")>
        EXPAND_CARDS = 136
        '137
        <System.ComponentModel.Description("Ultragaz")>
        <System.ComponentModel.DefaultValue("00137")>
        ULTRAGAZ = 137
        '138
        <System.ComponentModel.Description("Qualicard")>
        <System.ComponentModel.DefaultValue("00138")>
        QUALICARD = 138
        '139
        <System.ComponentModel.Description("HSBC UK")>
        <System.ComponentModel.DefaultValue("00139")>
        HSBC_UK = 139
        '140
        <System.ComponentModel.Description("Wappa")>
        <System.ComponentModel.DefaultValue("00140")>
        WAPPA = 140
        '141
        <System.ComponentModel.Description("SQCF")>
        <System.ComponentModel.DefaultValue("00141")>
        SQCF = 141
        '142
        <System.ComponentModel.Description("INTELLISYS")>
        <System.ComponentModel.DefaultValue("00142")>
        INTELLISYS = 142
        '143
        <System.ComponentModel.Description("BOD DÉBITO")>
        <System.ComponentModel.DefaultValue("00143")>
        BOD_DEBITO = 143
        '144
        <System.ComponentModel.Description("ACCREDITO")>
        <System.ComponentModel.DefaultValue("00144")>
        ACCREDITO = 144
        '145
        <System.ComponentModel.Description("COMPROCARD")>
        <System.ComponentModel.DefaultValue("00145")>
        COMPROCARD = 145
        '146
        <System.ComponentModel.Description("ORGCARD")>
        <System.ComponentModel.DefaultValue("00146")>
        ORGCARD = 146
        '147
        <System.ComponentModel.Description("MINASCRED")>
        <System.ComponentModel.DefaultValue("00147")>
        MINASCRED = 147
        '148
        <System.ComponentModel.Description("Farmácia Popular")>
        <System.ComponentModel.DefaultValue("00148")>
        FARMACIA_POPULAR = 148
        '149
        <System.ComponentModel.Description("Fidelidade Mais")>
        <System.ComponentModel.DefaultValue("00149")>
        FIDELIDADE_MAIS = 149
        '150
        <System.ComponentModel.Description("ITAÚ SHOPLINE")>
        <System.ComponentModel.DefaultValue("00150")>
        ITAU_SHOPLINE = 150
        '151
        <System.ComponentModel.Description("CDL RIO")>
        <System.ComponentModel.DefaultValue("00151")>
        CDL_RIO = 151
        '152
        <System.ComponentModel.Description("FORTCARD")>
        <System.ComponentModel.DefaultValue("00152")>
        FORTCARD = 152
        '153
        <System.ComponentModel.Description("PAGGO")>
        <System.ComponentModel.DefaultValue("00153")>
        PAGGO = 153
        '154
        <System.ComponentModel.Description("SMARTNET")>
        <System.ComponentModel.DefaultValue("00154")>
        SMARTNET = 154
        '155
        <System.ComponentModel.Description("INTERFARMACIA")>
        <System.ComponentModel.DefaultValue("00155")>
        INTERFARMACIA = 155
        '156
        <System.ComponentModel.Description("VALECON")>
        <System.ComponentModel.DefaultValue("00156")>
        VALECON = 156
        '157
        <System.ComponentModel.Description("CARTÃO EVANGÉLICO")>
        <System.ComponentModel.DefaultValue("00157")>
        CARTAO_EVANGELICO = 157
        '158
        <System.ComponentModel.Description("VEGASCARD")>
        <System.ComponentModel.DefaultValue("00158")>
        VEGASCARD = 158
        '159
        <System.ComponentModel.Description("SCCARD")>
        <System.ComponentModel.DefaultValue("00159")>
        SCCARD = 159
        '160
        <System.ComponentModel.Description("ORBITALL")>
        <System.ComponentModel.DefaultValue("00160")>
        ORBITALL = 160
        '161
        <System.ComponentModel.Description("ICARDS")>
        <System.ComponentModel.DefaultValue("00161")>
        ICARDS = 161
        '162
        <System.ComponentModel.Description("FACILCARD")>
        <System.ComponentModel.DefaultValue("00162")>
        FACILCARD = 162
        '163
        <System.ComponentModel.Description("FIDELIZE")>
        <System.ComponentModel.DefaultValue("00163")>
        FIDELIZE = 163
        '164
        <System.ComponentModel.Description("FINAMAX")>
        <System.ComponentModel.DefaultValue("00164")>
        FINAMAX = 164
        '165
        <System.ComponentModel.Description("BANCO GE")>
        <System.ComponentModel.DefaultValue("00165")>
        BANCO_GE = 165
        '166
        <System.ComponentModel.Description("UNIK")>
        <System.ComponentModel.DefaultValue("00166")>
        UNIK = 166
        '167
        <System.ComponentModel.Description("TIVIT")>
        <System.ComponentModel.DefaultValue("00167")>
        TIVIT = 167
        '168
        <System.ComponentModel.Description("VALIDATA")>
        <System.ComponentModel.DefaultValue("00168")>
        VALIDATA = 168
        '169
        <System.ComponentModel.Description("BANESCARD")>
        <System.ComponentModel.DefaultValue("00169")>
        BANESCARD = 169
        '170
        <System.ComponentModel.Description("CSU CARREFOUR")>
        <System.ComponentModel.DefaultValue("00170")>
        CSU_CARREFOUR = 170
        '171
        <System.ComponentModel.Description("VALESHOP")>
        <System.ComponentModel.DefaultValue("00171")>
        VALESHOP = 171
        '172
        <System.ComponentModel.Description("SOMAR CARD")>
        <System.ComponentModel.DefaultValue("00172")>
        SOMAR_CARD = 172
        '173
        <System.ComponentModel.Description("OMNION")>
        <System.ComponentModel.DefaultValue("00173")>
        OMNION = 173
        '174
        <System.ComponentModel.Description("CONDOR")>
        <System.ComponentModel.DefaultValue("00174")>
        CONDOR = 174
        '175
        <System.ComponentModel.Description("STANDBYDUP")>
        <System.ComponentModel.DefaultValue("00175")>
        STANDBYDUP = 175
        '176
        <System.ComponentModel.Description("BPAG BOLDCRON")>
        <System.ComponentModel.DefaultValue("00176")>
        BPAG_BOLDCRON = 176
        '177
        <System.ComponentModel.Description("MARISA SAX SYSIN")>
        <System.ComponentModel.DefaultValue("00177")>
        MARISA_SAX_SYSIN = 177
        '178
        <System.ComponentModel.Description("STARFICHE")>
        <System.ComponentModel.DefaultValue("00178")>
        STARFICHE = 178
        '179
        <System.ComponentModel.Description("ACE SEGUROS")>
        <System.ComponentModel.DefaultValue("00179")>
        ACE_SEGUROS = 179
        '180
        <System.ComponentModel.Description("TOP CARD")>
        <System.ComponentModel.DefaultValue("00180")>
        TOP_CARD = 180
        '181
        <System.ComponentModel.Description("GETNET LAC")>
        <System.ComponentModel.DefaultValue("00181")>
        GETNET_LAC = 181
        '182
        <System.ComponentModel.Description("UP SIGHT")>
        <System.ComponentModel.DefaultValue("00182")>
        UP_SIGHT = 182
        '183
        <System.ComponentModel.Description("MAR")>
        <System.ComponentModel.DefaultValue("00183")>
        MAR = 183
        '184
        <System.ComponentModel.Description("FUNCIONAL CARD")>
        <System.ComponentModel.DefaultValue("00184")>
        FUNCIONAL_CARD = 184
        '185
        <System.ComponentModel.Description("PHARMA SYSTEM")>
        <System.ComponentModel.DefaultValue("00185")>
        PHARMA_SYSTEM = 185
        '186
        <System.ComponentModel.Description("NEUS")>
        <System.ComponentModel.DefaultValue("00186")>
        NEUS = 186
        '187
        <System.ComponentModel.Description("SICREDI")>
        <System.ComponentModel.DefaultValue("00187")>
        SICREDI = 187
        '188
        <System.ComponentModel.Description("ESCALENA")>
        <System.ComponentModel.DefaultValue("00188")>
        ESCALENA = 188
        '189
        <System.ComponentModel.Description("N SERVIÇOS")>
        <System.ComponentModel.DefaultValue("00189")>
        N_SERVICOS = 189
        '190
        <System.ComponentModel.Description("CSF CARREFOUR")>
        <System.ComponentModel.DefaultValue("00190")>
        CSF_CARREFOUR = 190
        '191
        <System.ComponentModel.Description("ATP")>
        <System.ComponentModel.DefaultValue("00191")>
        ATP = 191
        '192
        <System.ComponentModel.Description("AVST")>
        <System.ComponentModel.DefaultValue("00192")>
        AVST = 192
        '193
        <System.ComponentModel.Description("ALGORIX")>
        <System.ComponentModel.DefaultValue("00193")>
        ALGORIX = 193
        '194
        <System.ComponentModel.Description("AMEX EMV")>
        <System.ComponentModel.DefaultValue("00194")>
        AMEX_EMV = 194
        '195
        <System.ComponentModel.Description("COMPREMAX")>
        <System.ComponentModel.DefaultValue("00195")>
        COMPREMAX = 195
        '196
        <System.ComponentModel.Description("LIBERCARD")>
        <System.ComponentModel.DefaultValue("00196")>
        LIBERCARD = 196
        '197
        <System.ComponentModel.Description("SEICON")>
        <System.ComponentModel.DefaultValue("00197")>
        SEICON = 197
        '198
        <System.ComponentModel.Description("SERASA AUTORIZ CRÉDITO")>
        <System.ComponentModel.DefaultValue("00198")>
        SERASA_AUTORIZ_CREDITO = 198
        '199
        <System.ComponentModel.Description("SMARTN")>
        <System.ComponentModel.DefaultValue("00199")>
        SMARTN = 199
        '200
        <System.ComponentModel.Description("PLATCO")>
        <System.ComponentModel.DefaultValue("00200")>
        PLATCO = 200
        '201
        <System.ComponentModel.Description("SMARTNET EMV")>
        <System.ComponentModel.DefaultValue("00201")>
        SMARTNET_EMV = 201
        '202
        <System.ComponentModel.Description("PROSA MÉXICO")>
        <System.ComponentModel.DefaultValue("00202")>
        PROSA_MEXICO = 202
        '203
        <System.ComponentModel.Description("PEELA")>
        <System.ComponentModel.DefaultValue("00203")>
        PEELA = 203
        '204
        <System.ComponentModel.Description("NUTRIK")>
        <System.ComponentModel.DefaultValue("00204")>
        NUTRIK = 204
        '205
        <System.ComponentModel.Description("GOLDENFARMA PBM")>
        <System.ComponentModel.DefaultValue("00205")>
        GOLDENFARMA_PBM = 205
        '206
        <System.ComponentModel.Description("GLOBAL PAYMENTS")>
        <System.ComponentModel.DefaultValue("00206")>
        GLOBAL_PAYMENTS = 206
        '207
        <System.ComponentModel.Description("ELAVON")>
        <System.ComponentModel.DefaultValue("00207")>
        ELAVON = 207
        '208
        <System.ComponentModel.Description("CTF")>
        <System.ComponentModel.DefaultValue("00208")>
        CTF = 208
        '209
        <System.ComponentModel.Description("BANESTIK")>
        <System.ComponentModel.DefaultValue("00209")>
        BANESTIK = 209
        '210
        <System.ComponentModel.Description("VISA ARG")>
        <System.ComponentModel.DefaultValue("00210")>
        VISA_ARG = 210
        '211
        <System.ComponentModel.Description("AMEX ARG")>
        <System.ComponentModel.DefaultValue("00211")>
        AMEX_ARG = 211
        '212
        <System.ComponentModel.Description("POSNET ARG")>
        <System.ComponentModel.DefaultValue("00212")>
        POSNET_ARG = 212
        '213
        <System.ComponentModel.Description("AMEX MÉXICO")>
        <System.ComponentModel.DefaultValue("00213")>
        AMEX_MEXICO = 213
        '214
        <System.ComponentModel.Description("ELETROZEMA")>
        <System.ComponentModel.DefaultValue("00214")>
        ELETROZEMA = 214
        '215
        <System.ComponentModel.Description("BARIGUI")>
        <System.ComponentModel.DefaultValue("00215")>
        BARIGUI = 215
        '216
        <System.ComponentModel.Description("SIMEC")>
        <System.ComponentModel.DefaultValue("00216")>
        SIMEC = 216
        '217
        <System.ComponentModel.Description("SGF")>
        <System.ComponentModel.DefaultValue("00217")>
        SGF = 217
        '218
        <System.ComponentModel.Description("HUG")>
        <System.ComponentModel.DefaultValue("00218")>
        HUG = 218
        '219
        <System.ComponentModel.Description("CARTÃO CONSIGNUM CARTÃO METTACARD")>
        <System.ComponentModel.DefaultValue("00219")>
        CARTAO_CONSIGNUM_CARTAO_METTACARD = 219
        '220
        <System.ComponentModel.Description("DDTOTAL")>
        <System.ComponentModel.DefaultValue("00220")>
        DDTOTAL = 220
        '221
        <System.ComponentModel.Description("CARTÃO QUALIDADE")>
        <System.ComponentModel.DefaultValue("00221")>
        CARTAO_QUALIDADE = 221
        '222
        <System.ComponentModel.Description("REDECONV")>
        <System.ComponentModel.DefaultValue("00222")>
        REDECONV = 222
        '223
        <System.ComponentModel.Description("NUTRICARD")>
        <System.ComponentModel.DefaultValue("00223")>
        NUTRICARD = 223
        '224
        <System.ComponentModel.Description("DOTZ")>
        <System.ComponentModel.DefaultValue("00224")>
        DOTZ = 224
        '225
        <System.ComponentModel.Description("PREMIAÇÕES RAIZEN")>
        <System.ComponentModel.DefaultValue("00225")>
        PREMIACOES_RAIZEN = 225
        '226
        <System.ComponentModel.Description("TROCO SOLIDÁRIO")>
        <System.ComponentModel.DefaultValue("00226")>
        TROCO_SOLIDARIO = 226
        '227
        <System.ComponentModel.Description("AMBEV SÓCIO TORCEDOR")>
        <System.ComponentModel.DefaultValue("00227")>
        AMBEV_SOCIO_TORCEDOR = 227
        '228
        <System.ComponentModel.Description("SEMPRE")>
        <System.ComponentModel.DefaultValue("00228")>
        SEMPRE = 228
        '229
        <System.ComponentModel.Description("FIRST_DATA")>
        <System.ComponentModel.DefaultValue("00229")>
        FIRST_DATA = 229
        '230
        <System.ComponentModel.Description("COCIPA")>
        <System.ComponentModel.DefaultValue("00230")>
        COCIPA = 230
        '231
        <System.ComponentModel.Description("IBI MÉXICO")>
        <System.ComponentModel.DefaultValue("00231")>
        IBI_MEXICO = 231
        '232
        <System.ComponentModel.Description("SIANET")>
        <System.ComponentModel.DefaultValue("00232")>
        SIANET = 232
        '233
        <System.ComponentModel.Description("SGCARDS")>
        <System.ComponentModel.DefaultValue("00233")>
        SGCARDS = 233
        '234
        <System.ComponentModel.Description("CIAGROUP")>
        <System.ComponentModel.DefaultValue("00234")>
        CIAGROUP = 234
        '235
        <System.ComponentModel.Description("FILLIP")>
        <System.ComponentModel.DefaultValue("00235")>
        FILLIP = 235
        '236
        <System.ComponentModel.Description("CONDUCTOR")>
        <System.ComponentModel.DefaultValue("00236")>
        CONDUCTOR = 236
        '237
        <System.ComponentModel.Description("LTM RAIZEN")>
        <System.ComponentModel.DefaultValue("00237")>
        LTM_RAIZEN = 237
        '238
        <System.ComponentModel.Description("INCOMM")>
        <System.ComponentModel.DefaultValue("00238")>
        INCOMM = 238
        '239
        <System.ComponentModel.Description("VISA PASS FIRST")>
        <System.ComponentModel.DefaultValue("00239")>
        VISA_PASS_FIRST = 239
        '240
        <System.ComponentModel.Description("CENCOSUD")>
        <System.ComponentModel.DefaultValue("00240")>
        CENCOSUD = 240
        '241
        <System.ComponentModel.Description("HIPERLIFE")>
        <System.ComponentModel.DefaultValue("00241")>
        HIPERLIFE = 241
        '242
        <System.ComponentModel.Description("SITPOS")>
        <System.ComponentModel.DefaultValue("00242")>
        SITPOS = 242
        '243
        <System.ComponentModel.Description("AGT")>
        <System.ComponentModel.DefaultValue("00243")>
        AGT = 243
        '244
        <System.ComponentModel.Description("MIRA")>
        <System.ComponentModel.DefaultValue("00244")>
        MIRA = 244
        '245
        <System.ComponentModel.Description("AMBEV 2 SÓCIO TORCEDOR")>
        <System.ComponentModel.DefaultValue("00245")>
        AMBEV_2_SOCIO_TORCEDOR = 245
        '246
        <System.ComponentModel.Description("JGV")>
        <System.ComponentModel.DefaultValue("00246")>
        JGV = 246
        '247
        <System.ComponentModel.Description("CREDSAT")>
        <System.ComponentModel.DefaultValue("00247")>
        CREDSAT = 247
        '248
        <System.ComponentModel.Description("BRAZILIAN CARD")>
        <System.ComponentModel.DefaultValue("00248")>
        BRAZILIAN_CARD = 248
        '249
        <System.ComponentModel.Description("RIACHUELO")>
        <System.ComponentModel.DefaultValue("00249")>
        RIACHUELO = 249
        '250
        <System.ComponentModel.Description("ITS RAIZEN")>
        <System.ComponentModel.DefaultValue("00250")>
        ITS_RAIZEN = 250
        '251
        <System.ComponentModel.Description("SIMCRED")>
        <System.ComponentModel.DefaultValue("00251")>
        SIMCRED = 251
        '252
        <System.ComponentModel.Description("BANCRED CARD")>
        <System.ComponentModel.DefaultValue("00252")>
        BANCRED_CARD = 252
        '253
        <System.ComponentModel.Description("CONEKTA")>
        <System.ComponentModel.DefaultValue("00253")>
        CONEKTA = 253
        '254
        <System.ComponentModel.Description("SOFTCARD")>
        <System.ComponentModel.DefaultValue("00254")>
        SOFTCARD = 254
        '255
        <System.ComponentModel.Description("ECOPAG")>
        <System.ComponentModel.DefaultValue("00255")>
        ECOPAG = 255
        '256
        <System.ComponentModel.Description("C&A AUTOMAÇÃO IBI")>
        <System.ComponentModel.DefaultValue("00256")>
        CEA_AUTOMACAO_IBI = 256
        '257
        <System.ComponentModel.Description("C&A PARCERIAS BRADESCARD")>
        <System.ComponentModel.DefaultValue("00257")>
        CEA_PARCERIAS_BRADESCARD = 257
        '258
        <System.ComponentModel.Description("OGLOBA")>
        <System.ComponentModel.DefaultValue("00258")>
        OGLOBA = 258
        '259
        <System.ComponentModel.Description("BANESE VOUCHER")>
        <System.ComponentModel.DefaultValue("00259")>
        BANESE_VOUCHER = 259
        '260
        <System.ComponentModel.Description("RAPP")>
        <System.ComponentModel.DefaultValue("00260")>
        RAPP = 260
        '261
        <System.ComponentModel.Description("Monitora POS")>
        <System.ComponentModel.DefaultValue("00261")>
        MINITORIA_POS = 261
        '262
        <System.ComponentModel.Description("SOLLUS")>
        <System.ComponentModel.DefaultValue("00262")>
        SOLLUS = 262
        '263
        <System.ComponentModel.Description("FITCARD")>
        <System.ComponentModel.DefaultValue("00263")>
        FITCARD = 263
        '264
        <System.ComponentModel.Description("ADIANTI")>
        <System.ComponentModel.DefaultValue("00264")>
        ADIANTI = 264
        '265
        <System.ComponentModel.Description("STONE")>
        <System.ComponentModel.DefaultValue("00265")>
        STONE = 265
        '266
        <System.ComponentModel.Description("DMCARD")>
        <System.ComponentModel.DefaultValue("00266")>
        DMCARD = 266
        '267
        <System.ComponentModel.Description("ICATU 2")>
        <System.ComponentModel.DefaultValue("00267")>
        ICATU_2 = 267
        '268
        <System.ComponentModel.Description("FARMASEG")>
        <System.ComponentModel.DefaultValue("00268")>
        FARMASEG = 268
        '269
        <System.ComponentModel.Description("BIZ")>
        <System.ComponentModel.DefaultValue("00269")>
        BIZ = 269
        '270
        <System.ComponentModel.Description("SEMPARAR RAIZEN")>
        <System.ComponentModel.DefaultValue("00270")>
        SEMPARAR_RAIZEN = 270
        '271
        <System.ComponentModel.Description("PIX")>
        <System.ComponentModel.DefaultValue("00271")>
        PIX = 271
        '272
        <System.ComponentModel.Description("PBM GLOBAL")>
        <System.ComponentModel.DefaultValue("00272")>
        PBM_GLOBAL = 272
        '273
        <System.ComponentModel.Description("PAYSMART")>
        <System.ComponentModel.DefaultValue("00273")>
        PAYSMART = 273
        '275
        <System.ComponentModel.Description("ONEBOX")>
        <System.ComponentModel.DefaultValue("00275")>
        ONEBOX = 275
        '276
        <System.ComponentModel.Description("CARTO")>
        <System.ComponentModel.DefaultValue("00276")>
        CARTO = 276
        '277
        <System.ComponentModel.Description("WAYUP")>
        <System.ComponentModel.DefaultValue("00277")>
        WAYUP = 277
    End Enum
End Namespace
