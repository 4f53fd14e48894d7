using System.ComponentModel;

namespace Mireria.Api.TEF.TEFs.SITEF.Tabelas
{
    /// <summary>
    /// Networks (institutions) by their SiTef code, each with its description; the same table as
    /// 036's DLL.Tabelas.Redes.
    /// </summary>
    internal enum Redes
    {
        [Description("Outra, não definida ")]
        [DefaultValue("00000")]
        OUTRA_NAO_DEFINIDA = 0,
        [Description("Tecban")]
        [DefaultValue("00001")]
        TECBAN = 1,
        [Description("ITAÚ")]
        [DefaultValue("00002")]
        ITAU = 2,
        [Description("BRADESCO")]
        [DefaultValue("00003")]
        BRADESCO = 3,
        [Description("Visanet")]
        [DefaultValue("00004")]
        VISANET = 4,
        [Description("Redecard")]
        [DefaultValue("00005")]
        REDECARD = 5,
        [Description("Amex")]
        [DefaultValue("00006")]
        AMEX = 6,
        [Description("SOLLO")]
        [DefaultValue("00007")]
        SOLLO = 7,
        [Description("E CAPTURE")]
        [DefaultValue("00008")]
        E_CAPTURE = 8,
        [Description("E Serasa")]
        [DefaultValue("00009")]
        SERASA = 9,
        [Description("SPC Brasil")]
        [DefaultValue("00010")]
        SPC_BRASIL = 10,
        [Description("SERASA DETALHADO")]
        [DefaultValue("00011")]
        SERASA_DETALHADO = 11,
        [Description("TELEDATA")]
        [DefaultValue("00012")]
        TELEDATA = 12,
        [Description("ACSP")]
        [DefaultValue("00013")]
        ACSP = 13,
        [Description("ACSP DETALHADO")]
        [DefaultValue("00014")]
        ACSP_DETALHADO = 14,
        [Description("TECBIZ")]
        [DefaultValue("00015")]
        TECBIZ = 15,
        [Description("CDL DF")]
        [DefaultValue("00016")]
        CDL_DF = 16,
        [Description("Repom")]
        [DefaultValue("00017")]
        REPOM = 17,
        [Description("STANDBY")]
        [DefaultValue("00018")]
        STANDBY = 18,
        [Description("EDMCARD")]
        [DefaultValue("00019")]
        EDMCARD = 19,
        [Description("CREDICESTA")]
        [DefaultValue("00020")]
        CREDICESTA = 20,
        [Description("Banrisul")]
        [DefaultValue("00021")]
        BANRISUL = 21,
        [Description("ACC CARD")]
        [DefaultValue("00022")]
        ACC_CARD = 22,
        [Description("Clubcard")]
        [DefaultValue("00023")]
        CLUBCARD = 23,
        [Description("ACPR")]
        [DefaultValue("00024")]
        ACPR = 24,
        [Description("Vidalink")]
        [DefaultValue("00025")]
        VIDALINK = 25,
        [Description("CCC_WEB")]
        [DefaultValue("00026")]
        CCC_WEB = 26,
        [Description("Ediguay")]
        [DefaultValue("00027")]
        EDIGUAY = 27,
        [Description("Carrefour")]
        [DefaultValue("00028")]
        CARREFOUR = 28,
        [Description("Softway")]
        [DefaultValue("00029")]
        SOFTWAY = 29,
        [Description("Multicheque")]
        [DefaultValue("00030")]
        MULTICHEQUE = 30,
        [Description("Ticket combustível")]
        [DefaultValue("00031")]
        TICKET_COMBUSTIVEL = 31,
        [Description("YAMADA")]
        [DefaultValue("00032")]
        YAMADA = 32,
        [Description("Citibank")]
        [DefaultValue("00033")]
        CITIBANK = 33,
        [Description("Infocard")]
        [DefaultValue("00034")]
        INFOCARD = 34,
        [Description("BESC")]
        [DefaultValue("00035")]
        BESC = 35,
        [Description("EMS")]
        [DefaultValue("00036")]
        EMS = 36,
        [Description("CHEQUE CASH")]
        [DefaultValue("00037")]
        CHEQUE_CASH = 37,
        [Description("Central Card")]
        [DefaultValue("00038")]
        CENTRAL_CARD = 38,
        [Description("Drogaraia")]
        [DefaultValue("00039")]
        DRIGARAIA = 39,
        [Description("OUTRO SERVIÇO")]
        [DefaultValue("00040")]
        OUTRO_SERVICO = 40,
        [Description("Accor")]
        [DefaultValue("00041")]
        ACCOR = 41,
        [Description("EPAY GIFT")]
        [DefaultValue("00042")]
        EPAY_GIFT = 42,
        [Description("Parati")]
        [DefaultValue("00043")]
        PARATI = 43,
        [Description("TOKORO")]
        [DefaultValue("00044")]
        TOKORO = 44,
        [Description("Coopercred")]
        [DefaultValue("00045")]
        COOPERCRED = 45,
        [Description("SERVCEL")]
        [DefaultValue("00046")]
        SERVCEL = 46,
        [Description("Sorocred")]
        [DefaultValue("00047")]
        SOROCRED = 47,
        [Description("Vital")]
        [DefaultValue("00048")]
        VITAL = 48,
        [Description("SAX FINANCEIRA")]
        [DefaultValue("00049")]
        SAX_FINANCEIRA = 49,
        [Description("Formosa")]
        [DefaultValue("00050")]
        FORMOSA = 50,
        [Description("Hipercard")]
        [DefaultValue("00051")]
        HIPERCARD = 51,
        [Description("Tricard")]
        [DefaultValue("00052")]
        TRICARD = 52,
        [Description("CHECK OK")]
        [DefaultValue("00053")]
        CHECK_OK = 53,
        [Description("Policard")]
        [DefaultValue("00054")]
        POLICARD = 54,
        [Description("Cetelem Carrefour")]
        [DefaultValue("00055")]
        CETELEM_CARREFOUR = 55,
        [Description("LEADER")]
        [DefaultValue("00056")]
        LEADER = 56,
        [Description("Consórcio Credicard Venezuela")]
        [DefaultValue("00057")]
        CONSORCIO_CREDICARD_VENEZUELA = 57,
        [Description("GAZINCRED")]
        [DefaultValue("00058")]
        GAZINCRED = 58,
        [Description("Telenet")]
        [DefaultValue("00059")]
        TELENET = 59,
        [Description("Cheque Pré")]
        [DefaultValue("00060")]
        CHEQUE_PRE = 60,
        [Description("Brasil Card")]
        [DefaultValue("00061")]
        BRASIL_CARD = 61,
        [Description("Epharma")]
        [DefaultValue("00062")]
        EPHARMA = 62,
        [Description("Total")]
        [DefaultValue("00063")]
        TOTAL = 63,
        [Description("Consórcio Amex Venezuela")]
        [DefaultValue("00064")]
        CONSORCIO_AMEX_VENEZUELA = 64,
        [Description("GAX")]
        [DefaultValue("00065")]
        GAX = 65,
        [Description("Peralta")]
        [DefaultValue("00066")]
        PERALTA = 66,
        [Description("SERVIDOR PAGAMENTO")]
        [DefaultValue("00067")]
        SERVIDOR_PAGAMENTO = 67,
        [Description("BANESE")]
        [DefaultValue("00068")]
        BANESE = 68,
        [Description("RESOMAQ")]
        [DefaultValue("00069")]
        RESOMAQ = 69,
        [Description("Sysdata")]
        [DefaultValue("00070")]
        SYSDATA = 70,
        [Description("CDL POA")]
        [DefaultValue("00071")]
        CDL_POA = 71,
        [Description("BIGCARD")]
        [DefaultValue("00072")]
        BIGCARD = 72,
        [Description("DTRANSFER")]
        [DefaultValue("00073")]
        DTRANSFER = 73,
        [Description("VIAVAREJO")]
        [DefaultValue("00074")]
        VIAVAREJO = 74,
        [Description("CHECK EXPRESS")]
        [DefaultValue("00075")]
        CHECK_EXPRESS = 75,
        [Description("Givex")]
        [DefaultValue("00076")]
        GIVEX = 76,
        [Description("Valecard")]
        [DefaultValue("00077")]
        VALECARD = 77,
        [Description("Portal Card")]
        [DefaultValue("00078")]
        PORTAL_CARD = 78,
        [Description("Banpara")]
        [DefaultValue("00079")]
        BANPARA = 79,
        [Description("SOFTNEX")]
        [DefaultValue("00080")]
        SOFTNEX = 80,
        [Description("SUPERCARD")]
        [DefaultValue("00081")]
        SUPERCARD = 81,
        [Description("GetNet")]
        [DefaultValue("00082")]
        GETNET = 82,
        [Description("Prevsaude")]
        [DefaultValue("00083")]
        PREVSAUDE = 83,
        [Description("BANCO POTTENCIAL")]
        [DefaultValue("00084")]
        BANCO_POTTENCIAL = 84,
        [Description("SOPHUS")]
        [DefaultValue("00085")]
        SOPHUS = 85,
        [Description("MARISA 2")]
        [DefaultValue("00086")]
        MARISA_2 = 86,
        [Description("MAXICRED")]
        [DefaultValue("00087")]
        MAXICRED = 87,
        [Description("BLACKHAWK")]
        [DefaultValue("00088")]
        BLACKHAWK = 88,
        [Description("EXPANSIVA")]
        [DefaultValue("00089")]
        EXPANSIVA = 89,
        [Description("SAS NT")]
        [DefaultValue("00090")]
        SAS_NT = 90,
        [Description("LEADER 2")]
        [DefaultValue("00091")]
        LEADER_2 = 91,
        [Description("SOMAR")]
        [DefaultValue("00092")]
        SOMAR = 92,
        [Description("CETELEM AURA")]
        [DefaultValue("00093")]
        CETELEM_AURA = 93,
        [Description("CABAL")]
        [DefaultValue("00094")]
        CABAL = 94,
        [Description("CREDSYSTEM")]
        [DefaultValue("00095")]
        CREDSYSTEM = 95,
        [Description("Banco Provincial")]
        [DefaultValue("00096")]
        BANCO_PROVINCIAL = 96,
        [Description("CARTESYS")]
        [DefaultValue("00097")]
        CARTESYSL = 97,
        [Description("CISA")]
        [DefaultValue("00098")]
        CISA = 98,
        [Description("TRNCENTRE")]
        [DefaultValue("00099")]
        TRNCENTRE = 99,
        [Description("ACPR D")]
        [DefaultValue("00100")]
        ACPR_D = 100,
        [Description("CARDCO")]
        [DefaultValue("00101")]
        CARDCO = 101,
        [Description("CHECK CHECK")]
        [DefaultValue("00102")]
        CHECK_CHECK = 102,
        [Description("CADASA")]
        [DefaultValue("00103")]
        CADASA = 103,
        [Description("PRIVATE BRADESCO")]
        [DefaultValue("00104")]
        PRIVATE_BRADESCO = 104,
        [Description("CREDMAIS")]
        [DefaultValue("00105")]
        CREDMAIS = 105,
        [Description("GWCEL")]
        [DefaultValue("00106")]
        GWCEL = 106,
        [Description("CHECK EXPRESS 2")]
        [DefaultValue("00107")]
        CHECK_EXPRESS_2 = 107,
        [Description("GETNET PBM")]
        [DefaultValue("00108")]
        GETNET_PBM = 108,
        [Description("USECRED")]
        [DefaultValue("00109")]
        USECRED = 109,
        [Description("SERV VOUCHER")]
        [DefaultValue("00110")]
        SERV_VOUCHER = 110,
        [Description("TREDENEXX")]
        [DefaultValue("00111")]
        TREDENEXX = 111,
        [Description("Bonus Presente Carrefour")]
        [DefaultValue("00112")]
        BONUS_PRESENTE_CARREFOUR = 112,
        [Description("CREDISHOP")]
        [DefaultValue("00113")]
        CREDISHOP = 113,
        [Description("ESTAPAR")]
        [DefaultValue("00114")]
        ESTAPAR = 114,
        [Description("Banco Ibi")]
        [DefaultValue("00115")]
        BANCO_IBI = 115,
        [Description("WORKERCARD")]
        [DefaultValue("00116")]
        WORKERCARD = 116,
        [Description("Telecheque")]
        [DefaultValue("00117")]
        TELECHEQUE = 117,
        [Description("OBOE")]
        [DefaultValue("00118")]
        OBOE = 118,
        [Description("PROTEGE")]
        [DefaultValue("00119")]
        PROTEGE = 119,
        [Description("SERASA CARDS")]
        [DefaultValue("00120")]
        SERASA_CARDS = 120,
        [Description("Hotcard")]
        [DefaultValue("00121")]
        HOTCARD = 121,
        [Description("Banco Panamericano")]
        [DefaultValue("00122")]
        BANCO_PANAMERICANO = 122,
        [Description("Banco Mercantil")]
        [DefaultValue("00123")]
        BANCO_MERCANTIL = 123,
        [Description("Sigacred")]
        [DefaultValue("00124")]
        SIGACRED = 124,
        [Description("Visanet - Especificação 4.1")]
        [DefaultValue("00125")]
        VISANET_4_1 = 125,
        [Description("SPTRANS")]
        [DefaultValue("00126")]
        SPTRANS = 126,
        [Description("PRESENTE MARISA")]
        [DefaultValue("00127")]
        PRESENTE_MARISA = 127,
        [Description("COOPLIFE")]
        [DefaultValue("00128")]
        COOPLIFE = 128,
        [Description("BOD")]
        [DefaultValue("00129")]
        BOD = 129,
        [Description("G CARD")]
        [DefaultValue("00130")]
        G_CARD = 130,
        [Description("TCREDIT")]
        [DefaultValue("00131")]
        TCREDIT = 131,
        [Description("SISCRED")]
        [DefaultValue("00132")]
        SISCRED = 132,
        [Description("FOXWINCARDS")]
        [DefaultValue("00133")]
        FOXWINCARDS = 133,
        [Description("Voucher")]
        [DefaultValue("00135")]
        VOUCHER = 135,
        [Description("EXPAND CARDS")]
        [DefaultValue("00136")]
        EXPAND_CARDS = 136,
        [Description("Ultragaz")]
        [DefaultValue("00137")]
        ULTRAGAZ = 137,
        [Description("Qualicard")]
        [DefaultValue("00138")]
        QUALICARD = 138,
        [Description("HSBC UK")]
        [DefaultValue("00139")]
        HSBC_UK = 139,
        [Description("Wappa")]
        [DefaultValue("00140")]
        WAPPA = 140,
        [Description("SQCF")]
        [DefaultValue("00141")]
        SQCF = 141,
        [Description("INTELLISYS")]
        [DefaultValue("00142")]
        INTELLISYS = 142,
        [Description("BOD DÉBITO")]
        [DefaultValue("00143")]
        BOD_DEBITO = 143,
        [Description("ACCREDITO")]
        [DefaultValue("00144")]
        ACCREDITO = 144,
        [Description("COMPROCARD")]
        [DefaultValue("00145")]
        COMPROCARD = 145,
        [Description("ORGCARD")]
        [DefaultValue("00146")]
        ORGCARD = 146,
        [Description("MINASCRED")]
        [DefaultValue("00147")]
        MINASCRED = 147,
        [Description("Farmácia Popular")]
        [DefaultValue("00148")]
        FARMACIA_POPULAR = 148,
        [Description("Fidelidade Mais")]
        [DefaultValue("00149")]
        FIDELIDADE_MAIS = 149,
        [Description("ITAÚ SHOPLINE")]
        [DefaultValue("00150")]
        ITAU_SHOPLINE = 150,
        [Description("CDL RIO")]
        [DefaultValue("00151")]
        CDL_RIO = 151,
        [Description("FORTCARD")]
        [DefaultValue("00152")]
        FORTCARD = 152,
        [Description("PAGGO")]
        [DefaultValue("00153")]
        PAGGO = 153,
        [Description("SMARTNET")]
        [DefaultValue("00154")]
        SMARTNET = 154,
        [Description("INTERFARMACIA")]
        [DefaultValue("00155")]
        INTERFARMACIA = 155,
        [Description("VALECON")]
        [DefaultValue("00156")]
        VALECON = 156,
        [Description("CARTÃO EVANGÉLICO")]
        [DefaultValue("00157")]
        CARTAO_EVANGELICO = 157,
        [Description("VEGASCARD")]
        [DefaultValue("00158")]
        VEGASCARD = 158,
        [Description("SCCARD")]
        [DefaultValue("00159")]
        SCCARD = 159,
        [Description("ORBITALL")]
        [DefaultValue("00160")]
        ORBITALL = 160,
        [Description("ICARDS")]
        [DefaultValue("00161")]
        ICARDS = 161,
        [Description("FACILCARD")]
        [DefaultValue("00162")]
        FACILCARD = 162,
        [Description("FIDELIZE")]
        [DefaultValue("00163")]
        FIDELIZE = 163,
        [Description("FINAMAX")]
        [DefaultValue("00164")]
        FINAMAX = 164,
        [Description("BANCO GE")]
        [DefaultValue("00165")]
        BANCO_GE = 165,
        [Description("UNIK")]
        [DefaultValue("00166")]
        UNIK = 166,
        [Description("TIVIT")]
        [DefaultValue("00167")]
        TIVIT = 167,
        [Description("VALIDATA")]
        [DefaultValue("00168")]
        VALIDATA = 168,
        [Description("BANESCARD")]
        [DefaultValue("00169")]
        BANESCARD = 169,
        [Description("CSU CARREFOUR")]
        [DefaultValue("00170")]
        CSU_CARREFOUR = 170,
        [Description("VALESHOP")]
        [DefaultValue("00171")]
        VALESHOP = 171,
        [Description("SOMAR CARD")]
        [DefaultValue("00172")]
        SOMAR_CARD = 172,
        [Description("OMNION")]
        [DefaultValue("00173")]
        OMNION = 173,
        [Description("CONDOR")]
        [DefaultValue("00174")]
        CONDOR = 174,
        [Description("STANDBYDUP")]
        [DefaultValue("00175")]
        STANDBYDUP = 175,
        [Description("BPAG BOLDCRON")]
        [DefaultValue("00176")]
        BPAG_BOLDCRON = 176,
        [Description("MARISA SAX SYSIN")]
        [DefaultValue("00177")]
        MARISA_SAX_SYSIN = 177,
        [Description("STARFICHE")]
        [DefaultValue("00178")]
        STARFICHE = 178,
        [Description("ACE SEGUROS")]
        [DefaultValue("00179")]
        ACE_SEGUROS = 179,
        [Description("TOP CARD")]
        [DefaultValue("00180")]
        TOP_CARD = 180,
        [Description("GETNET LAC")]
        [DefaultValue("00181")]
        GETNET_LAC = 181,
        [Description("UP SIGHT")]
        [DefaultValue("00182")]
        UP_SIGHT = 182,
        [Description("MAR")]
        [DefaultValue("00183")]
        MAR = 183,
        [Description("FUNCIONAL CARD")]
        [DefaultValue("00184")]
        FUNCIONAL_CARD = 184,
        [Description("PHARMA SYSTEM")]
        [DefaultValue("00185")]
        PHARMA_SYSTEM = 185,
        [Description("NEUS")]
        [DefaultValue("00186")]
        NEUS = 186,
        [Description("SICREDI")]
        [DefaultValue("00187")]
        SICREDI = 187,
        [Description("ESCALENA")]
        [DefaultValue("00188")]
        ESCALENA = 188,
        [Description("N SERVIÇOS")]
        [DefaultValue("00189")]
        N_SERVICOS = 189,
        [Description("CSF CARREFOUR")]
        [DefaultValue("00190")]
        CSF_CARREFOUR = 190,
        [Description("ATP")]
        [DefaultValue("00191")]
        ATP = 191,
        [Description("AVST")]
        [DefaultValue("00192")]
        AVST = 192,
        [Description("ALGORIX")]
        [DefaultValue("00193")]
        ALGORIX = 193,
        [Description("AMEX EMV")]
        [DefaultValue("00194")]
        AMEX_EMV = 194,
        [Description("COMPREMAX")]
        [DefaultValue("00195")]
        COMPREMAX = 195,
        [Description("LIBERCARD")]
        [DefaultValue("00196")]
        LIBERCARD = 196,
        [Description("SEICON")]
        [DefaultValue("00197")]
        SEICON = 197,
        [Description("SERASA AUTORIZ CRÉDITO")]
        [DefaultValue("00198")]
        SERASA_AUTORIZ_CREDITO = 198,
        [Description("SMARTN")]
        [DefaultValue("00199")]
        SMARTN = 199,
        [Description("PLATCO")]
        [DefaultValue("00200")]
        PLATCO = 200,
        [Description("SMARTNET EMV")]
        [DefaultValue("00201")]
        SMARTNET_EMV = 201,
        [Description("PROSA MÉXICO")]
        [DefaultValue("00202")]
        PROSA_MEXICO = 202,
        [Description("PEELA")]
        [DefaultValue("00203")]
        PEELA = 203,
        [Description("NUTRIK")]
        [DefaultValue("00204")]
        NUTRIK = 204,
        [Description("GOLDENFARMA PBM")]
        [DefaultValue("00205")]
        GOLDENFARMA_PBM = 205,
        [Description("GLOBAL PAYMENTS")]
        [DefaultValue("00206")]
        GLOBAL_PAYMENTS = 206,
        [Description("ELAVON")]
        [DefaultValue("00207")]
        ELAVON = 207,
        [Description("CTF")]
        [DefaultValue("00208")]
        CTF = 208,
        [Description("BANESTIK")]
        [DefaultValue("00209")]
        BANESTIK = 209,
        [Description("VISA ARG")]
        [DefaultValue("00210")]
        VISA_ARG = 210,
        [Description("AMEX ARG")]
        [DefaultValue("00211")]
        AMEX_ARG = 211,
        [Description("POSNET ARG")]
        [DefaultValue("00212")]
        POSNET_ARG = 212,
        [Description("AMEX MÉXICO")]
        [DefaultValue("00213")]
        AMEX_MEXICO = 213,
        [Description("ELETROZEMA")]
        [DefaultValue("00214")]
        ELETROZEMA = 214,
        [Description("BARIGUI")]
        [DefaultValue("00215")]
        BARIGUI = 215,
        [Description("SIMEC")]
        [DefaultValue("00216")]
        SIMEC = 216,
        [Description("SGF")]
        [DefaultValue("00217")]
        SGF = 217,
        [Description("HUG")]
        [DefaultValue("00218")]
        HUG = 218,
        [Description("CARTÃO CONSIGNUM CARTÃO METTACARD")]
        [DefaultValue("00219")]
        CARTAO_CONSIGNUM_CARTAO_METTACARD = 219,
        [Description("DDTOTAL")]
        [DefaultValue("00220")]
        DDTOTAL = 220,
        [Description("CARTÃO QUALIDADE")]
        [DefaultValue("00221")]
        CARTAO_QUALIDADE = 221,
        [Description("REDECONV")]
        [DefaultValue("00222")]
        REDECONV = 222,
        [Description("NUTRICARD")]
        [DefaultValue("00223")]
        NUTRICARD = 223,
        [Description("DOTZ")]
        [DefaultValue("00224")]
        DOTZ = 224,
        [Description("PREMIAÇÕES RAIZEN")]
        [DefaultValue("00225")]
        PREMIACOES_RAIZEN = 225,
        [Description("TROCO SOLIDÁRIO")]
        [DefaultValue("00226")]
        TROCO_SOLIDARIO = 226,
        [Description("AMBEV SÓCIO TORCEDOR")]
        [DefaultValue("00227")]
        AMBEV_SOCIO_TORCEDOR = 227,
        [Description("SEMPRE")]
        [DefaultValue("00228")]
        SEMPRE = 228,
        [Description("FIRST_DATA")]
        [DefaultValue("00229")]
        FIRST_DATA = 229,
        [Description("COCIPA")]
        [DefaultValue("00230")]
        COCIPA = 230,
        [Description("IBI MÉXICO")]
        [DefaultValue("00231")]
        IBI_MEXICO = 231,
        [Description("SIANET")]
        [DefaultValue("00232")]
        SIANET = 232,
        [Description("SGCARDS")]
        [DefaultValue("00233")]
        SGCARDS = 233,
        [Description("CIAGROUP")]
        [DefaultValue("00234")]
        CIAGROUP = 234,
        [Description("FILLIP")]
        [DefaultValue("00235")]
        FILLIP = 235,
        [Description("CONDUCTOR")]
        [DefaultValue("00236")]
        CONDUCTOR = 236,
        [Description("LTM RAIZEN")]
        [DefaultValue("00237")]
        LTM_RAIZEN = 237,
        [Description("INCOMM")]
        [DefaultValue("00238")]
        INCOMM = 238,
        [Description("VISA PASS FIRST")]
        [DefaultValue("00239")]
        VISA_PASS_FIRST = 239,
        [Description("CENCOSUD")]
        [DefaultValue("00240")]
        CENCOSUD = 240,
        [Description("HIPERLIFE")]
        [DefaultValue("00241")]
        HIPERLIFE = 241,
        [Description("SITPOS")]
        [DefaultValue("00242")]
        SITPOS = 242,
        [Description("AGT")]
        [DefaultValue("00243")]
        AGT = 243,
        [Description("MIRA")]
        [DefaultValue("00244")]
        MIRA = 244,
        [Description("AMBEV 2 SÓCIO TORCEDOR")]
        [DefaultValue("00245")]
        AMBEV_2_SOCIO_TORCEDOR = 245,
        [Description("JGV")]
        [DefaultValue("00246")]
        JGV = 246,
        [Description("CREDSAT")]
        [DefaultValue("00247")]
        CREDSAT = 247,
        [Description("BRAZILIAN CARD")]
        [DefaultValue("00248")]
        BRAZILIAN_CARD = 248,
        [Description("RIACHUELO")]
        [DefaultValue("00249")]
        RIACHUELO = 249,
        [Description("ITS RAIZEN")]
        [DefaultValue("00250")]
        ITS_RAIZEN = 250,
        [Description("SIMCRED")]
        [DefaultValue("00251")]
        SIMCRED = 251,
        [Description("BANCRED CARD")]
        [DefaultValue("00252")]
        BANCRED_CARD = 252,
        [Description("CONEKTA")]
        [DefaultValue("00253")]
        CONEKTA = 253,
        [Description("SOFTCARD")]
        [DefaultValue("00254")]
        SOFTCARD = 254,
        [Description("ECOPAG")]
        [DefaultValue("00255")]
        ECOPAG = 255,
        [Description("C&A AUTOMAÇÃO IBI")]
        [DefaultValue("00256")]
        CEA_AUTOMACAO_IBI = 256,
        [Description("C&A PARCERIAS BRADESCARD")]
        [DefaultValue("00257")]
        CEA_PARCERIAS_BRADESCARD = 257,
        [Description("OGLOBA")]
        [DefaultValue("00258")]
        OGLOBA = 258,
        [Description("BANESE VOUCHER")]
        [DefaultValue("00259")]
        BANESE_VOUCHER = 259,
        [Description("RAPP")]
        [DefaultValue("00260")]
        RAPP = 260,
        [Description("Monitora POS")]
        [DefaultValue("00261")]
        MINITORIA_POS = 261,
        [Description("SOLLUS")]
        [DefaultValue("00262")]
        SOLLUS = 262,
        [Description("FITCARD")]
        [DefaultValue("00263")]
        FITCARD = 263,
        [Description("ADIANTI")]
        [DefaultValue("00264")]
        ADIANTI = 264,
        [Description("STONE")]
        [DefaultValue("00265")]
        STONE = 265,
        [Description("DMCARD")]
        [DefaultValue("00266")]
        DMCARD = 266,
        [Description("ICATU 2")]
        [DefaultValue("00267")]
        ICATU_2 = 267,
        [Description("FARMASEG")]
        [DefaultValue("00268")]
        FARMASEG = 268,
        [Description("BIZ")]
        [DefaultValue("00269")]
        BIZ = 269,
        [Description("SEMPARAR RAIZEN")]
        [DefaultValue("00270")]
        SEMPARAR_RAIZEN = 270,
        [Description("PIX")]
        [DefaultValue("00271")]
        PIX = 271,
        [Description("PBM GLOBAL")]
        [DefaultValue("00272")]
        PBM_GLOBAL = 272,
        [Description("PAYSMART")]
        [DefaultValue("00273")]
        PAYSMART = 273,
        [Description("ONEBOX")]
        [DefaultValue("00275")]
        ONEBOX = 275,
        [Description("CARTO")]
        [DefaultValue("00276")]
        CARTO = 276,
        [Description("WAYUP")]
        [DefaultValue("00277")]
        WAYUP = 277,
    }
}
