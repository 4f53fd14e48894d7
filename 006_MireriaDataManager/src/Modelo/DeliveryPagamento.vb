' Models one payment entry of a delivery order, with a numeric payment code, amounts rounded to
' two decimals, and online-transaction details. Each constructor gives the record a GUID-string
' Uuid, and only one also links it to its parent through DeliveryUuid. The nested CodigoEnum names
' the payment codes, with a Description caption on most members, and CodigoChoice lets callers
' read and write the stored Integer Codigo through that enum. Clone produces an independent deep
' copy by serializing the object graph in memory and reading it back, which is why the class is
' marked Serializable.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.ComponentModel

Namespace Modelo

''' <summary>
''' Clone relies on BinaryFormatter, which throws a SerializationException for any type in the graph
''' that lacks this attribute, so the base class and any field types added later must also be
''' serializable.
''' </summary>
<Serializable()>
Public Class DeliveryPagamento
    Inherits ModeloBase
    Implements ICloneable

    ''' <summary>
    ''' Identity of this payment, always set by the constructors and copied unchanged by Clone, so a
    ''' clone shares the original's Uuid.
    ''' </summary>
    Public Property Uuid As String
    ''' <summary>
    ''' Stays Nothing unless the deliveryUuid constructor is used or a caller assigns it.
    ''' </summary>
    Public Property DeliveryUuid As String


    ''' <summary>
    ''' Raw stored payment code; any Integer is accepted, including values that no CodigoEnum member
    ''' names.
    ''' </summary>
    Public Property Codigo As Integer

    ''' <summary>
    ''' Reads and writes the same Integer as Codigo, so setting CodigoChoice = CodigoEnum.PIX stores
    ''' 120 in Codigo, and Codigo = 0 reads back as NENHUM.
    ''' </summary>
    <IgnorarPropriedade()>
    Public Property CodigoChoice As CodigoEnum
        Get
            Return Codigo
        End Get
        Set(ByVal value As CodigoEnum)
            Codigo = value
        End Set
    End Property
    ''' <summary>
    ''' Free text; nothing in this class fills it from the enum's Description captions.
    ''' </summary>
    Public Property Descricao As String
    ''' <summary>
    ''' Valor, TrocoPara and Troco each keep a rounded backing field, so the getter returns exactly
    ''' what the setter stored after rounding.
    ''' </summary>
    Private valorValue As Double
    Public Property Valor As Double
        Get
            Return valorValue
        End Get
        Set(ByVal value As Double)
            ' Math.Round with two decimals uses the default to-even midpoint rule, so 0.125 is
            ' stored as 0.12, not 0.13.
            valorValue = Math.Round(value, 2)
        End Set
    End Property
    ''' <summary>
    ''' Rounded the same way as Valor; no member derives TrocoPara, Troco or Valor from one another,
    ''' so callers keep them consistent.
    ''' </summary>
    Private trocoParaValue As Double
    Public Property TrocoPara As Double
        Get
            Return trocoParaValue
        End Get
        Set(ByVal value As Double)
            trocoParaValue = Math.Round(value, 2)
        End Set
    End Property
    Private trocoValue As Double
    Public Property Troco As Double
        Get
            Return trocoValue
        End Get
        Set(ByVal value As Double)
            trocoValue = Math.Round(value, 2)
        End Set
    End Property
    ''' <summary>
    ''' Set independently of Codigo; nothing here checks it against the ONLINE/OFFLINE wording in
    ''' the enum captions.
    ''' </summary>
    Public Property PagoOnLine As Boolean
    ''' <summary>
    ''' CodigoTransacao, CodigoAutorizacao and Bandeira are stored as given, with no validation or
    ''' formatting.
    ''' </summary>
    Public Property CodigoTransacao As String
    Public Property CodigoAutorizacao As String
    Public Property Bandeira As String

#Region "Construtores"
    ''' <summary>
    ''' A parameterless construction always yields a fresh Uuid in the 36-character hyphenated GUID
    ''' form, with DeliveryUuid left Nothing.
    ''' </summary>
    Public Sub New()
        Uuid = Guid.NewGuid().ToString()
    End Sub
    ''' <summary>
    ''' A call with a single String argument binds here, not to the deliveryUuid overload, because
    ''' Visual Basic prefers the candidate that needs no omitted optional argument; that one
    ''' argument therefore becomes this record's Uuid.
    ''' </summary>
    Public Sub New(ByVal uuid As String)
        ' Both Nothing and an empty string fall back to a new GUID, so Uuid is never left empty.
        If String.IsNullOrEmpty(uuid) Then
            uuid = Guid.NewGuid().ToString()
        End If
        Me.Uuid = uuid
    End Sub
    ''' <summary>
    ''' Only reachable with two arguments or named arguments; an empty or omitted uuid again gets a
    ''' new GUID while deliveryUuid is stored as passed, even if it is Nothing.
    ''' </summary>
    Public Sub New(ByVal deliveryUuid As String, Optional ByVal uuid As String = "")
        If String.IsNullOrEmpty(uuid) Then
            uuid = Guid.NewGuid().ToString()
        End If
        Me.Uuid = uuid
        Me.DeliveryUuid = deliveryUuid
    End Sub
#End Region
#Region "MÃ©todos"
    ''' <summary>
    ''' Deep copy: every object reachable from this instance is duplicated, so changing the clone
    ''' never affects the original.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Using stream As MemoryStream = New MemoryStream()
            Dim formatter As BinaryFormatter = New BinaryFormatter()

            ' Writes the whole object graph, including base-class fields, into the memory buffer.
            formatter.Serialize(stream, Me)

            ' Rewinding is required because Serialize leaves the position at the end;
            ' deserializing from there would find no data and throw.
            stream.Position = 0
            ' The result is cast back to DeliveryPagamento but returned as Object to satisfy
            ' ICloneable, so callers cast again.
            Return CType(formatter.Deserialize(stream), DeliveryPagamento)
        End Using
    End Function
#End Region

    ''' <summary>
    ''' Payment codes stored in Codigo; the readable captions come from the Description attributes,
    ''' which TypeDescriptor or reflection can read per member.
    ''' </summary>
    Public Enum CodigoEnum

        ''' <summary>
        ''' Zero is the default of an Integer field, so a new instance's Codigo reads as NENHUM
        ''' until set.
        ''' </summary>
        <Description("Nenhum")>
        NENHUM = 0
        <Description("CARTAO REFEICAO VR SMART - OFFLINE")>
        VR_SMA = 1
        <Description("CARTAO CREDITO DINERS - OFFLINE")>
        DNREST = 2
        <Description("CARTAO DEBITO MASTERCARD - OFFLINE")>
        MEREST = 3
        <Description("CARTAO REFEICAO TICKET - OFFLINE")>
        TRE = 4
        <Description("CARTAO DEBITO VISA - OFFLINE")>
        VIREST = 5
        <Description("CARTAO REFEICAO ALELO - OFFLINE")>
        VVREST = 6
        <Description("VOUCHER - OFFLINE")>
        VOUCHER = 7
        <Description("CARTAO CREDITO DINERS - ONLINE")>
        DNR = 8
        ''' <summary>
        ''' Cash is one of the few codes without a card brand; CASH = 119 later carries the same
        ''' "DINHEIRO" caption under a different number.
        ''' </summary>
        <Description("DINHEIRO")>
        DIN = 9
        <Description("CARTAO CREDITO VISA - ONLINE")>
        VIS = 10
        <Description("CHEQUE")>
        CHE = 11
        <Description("CARTAO CREDITO AMEX - ONLINE")>
        AM = 12
        <Description("CARTAO CREDITO MASTERCARD - ONLINE")>
        MC = 13
        <Description("DESCONTO")>
        BON = 14
        <Description("CARTAO CREDITO AMEX - OFFLINE")>
        RAM = 15
        <Description("CARTAO REFEICAO GREEN CARD - OFFLINE")>
        GRNCAR = 16
        <Description("CARTAO REFEICAO SODEXO - OFFLINE")>
        RSODEX = 17
        <Description("CARTAO CREDITO VISA - OFFLINE")>
        VSREST = 18
        <Description("CARTAO CREDITO MASTERCARD - OFFLINE")>
        RDREST = 19
        <Description("CARTAO CREDITO HIPERCARD - OFFLINE")>
        RHIP = 20
        <Description("CARTAO CREDITO ELO - OFFLINE")>
        REC = 21
        <Description("CARTAO DEBITO ELO - OFFLINE")>
        RED = 22
        <Description("CARTAO CREDITO ELO - ONLINE")>
        ELO = 23
        <Description("CARTAO REFEICAO VALE CARD - OFFLINE")>
        VALECA = 24
        <Description("CARTAO REFEICAO VEROCARD - OFFLINE")>
        TVER = 25
        <Description("CARTAO REFEICAO REFEISUL - OFFLINE")>
        RSELE = 26
        <Description("CARTAO CREDITO BANRICOMPRAS - OFFLINE")>
        BANRC = 27
        <Description("CARTAO DEBITO BANRICOMPRAS - OFFLINE")>
        BANRD = 28
        <Description("CARTAO CREDITO GOODCARD - OFFLINE")>
        GOODC = 29
        <Description("CARTAO CREDITO VERDECARD - OFFLINE")>
        VERDEC = 30
        <Description("PAYPAL - ONLINE")>
        PAY = 31
        <Description("CARTAO REFEICAO COOPER CARD - OFFLINE")>
        CPRCAR = 32
        <Description("TERMINAL BANCARIA CONTRA ENTREGA - OFFLINE")>
        GER_CT = 33
        <Description("VALE REFEICAO GREEN CARD - OFFLINE")>
        GRNCPL = 34
        <Description("CARTAO DEBITO VISA - ONLINE")>
        VISE = 35
        <Description("CARTAO DEBITO MASTERCARD - ONLINE")>
        MCMA = 36
        <Description("CARTAO CREDITO HIPERCARD - ONLINE")>
        HIPER = 37
        <Description("IFOOD OFFICE - ONLINE")>
        IFE = 38
        <Description("VALE REFEICAO VR - ONLINE")>
        VRO = 39
        <Description("CARTAO REFEICAO TICKET - ONLINE")>
        TRO = 40
        <Description("CARTAO REFEICAO SODEXO - ONLINE")>
        SRP = 41
        <Description("CARTAO REFEICAO ALELO - ONLINE")>
        ALR = 42
        <Description("CARTÃO REFEIÇÃO ALELO - ONLINE")>
        ALA = 43
        <Description("APPLE PAY MASTER - ONLINE")>
        APL_MC = 44
        <Description("APPLE PAY VISA - ONLINE")>
        APL_VIS = 45
        <Description("BEN VISA REFEIÇÃO - OFFLINE")>
        BENVVR = 46
        <Description("CARNET - ONLINE")>
        CARNET = 47
        <Description("CHEF CARD - ONLINE")>
        CHF = 48
        <Description("CREDITO - OFFLINE")>
        CRE = 49
        <Description("ELO DÉBITO - ONLINE")>
        ELOD = 50
        GER_CC = 51
        <Description("DÉBITO (MÁQUINA) - OFFLINE")>
        GER_DC = 52
        <Description("GOOGLE PAY ELO - ONLINE")>
        GPY_ELO = 53
        <Description("GOOGLE PAY MASTER - ONLINE")>
        GPY_MC = 54
        <Description("GOOGLE PAY MASTER - ONLINE")>
        GPY_MXMC = 55
        <Description("GOOGLE PAY VISA - ONLINE")>
        GPY_MXVIS = 56
        <Description("GOOGLE PAY VISA - ONLINE")>
        GPY_VIS = 57
        <Description("LOOP CLUB - ONLINE")>
        LPCLUB = 58
        <Description("MOVILE PAY AMEX - ONLINE")>
        MOVPAY_AM = 59
        <Description("MOVILE PAY DINERS - ONLINE")>
        MOVPAY_DRN = 60
        <Description("MOVILE PAY ELO - ONLINE")>
        MOVPAY_ELO = 61
        <Description("MOVILE PAY HIPERCARD - ONLINE")>
        MOVPAY_HIPER = 62
        <Description("Movile Pay Master - ONLINE")>
        MOVPAY_MC = 63
        <Description("MOVILE PAY VISA - ONLINE")>
        MOVPAY_VIS = 64
        <Description("MOVILE PAY - ONLINE")>
        MPAY = 65
        <Description("AMERICAN EXPRESS - ONLINE")>
        MXAM = 66
        <Description("MASTERCARD - OLINE")>
        MXMC = 67
        <Description("VISA - ONLINE")>
        MXVIX = 68
        <Description("CRÉDITO - NUGO (MÁQUINA) - OFFLINE")>
        NUGO = 67
        <Description("NUTRICARD REFEICÃO E ALIMENTAÇÃO - OFFLINE")>
        NUTCRD = 68
        <Description("PSE - OFFLINE")>
        PSE = 69
        <Description("QR CODE - OFFLINE")>
        QRC = 70
        <Description("SODEXO ALIMENTACAO - ONLINE")>
        SAP = 71
        <Description("TICKET ALIMENTACAO - ONLINE" & Chr(9))>
        TAO = 72
        <Description("TODITO CASH - ONLINE")>
        TOD = 73
        <Description("VA - OFFLINE")>
        VA_OFF = 74
        <Description("VA - ONLINE")>
        VA_ON = 75
        <Description("VISA REFEIÇÃO - OFFLINE")>
        VISAVR = 76
        <Description("Cartão de Crédito Master Máquina")>
        CCMAM = 77
        <Description("Cartão de Crédito Visa Máquina")>
        CCVIM = 78
        <Description("Cartão de Crédito American Express Máquina")>
        CCAEM = 79
        <Description("Cartão de Crédito Diners Club Máquina")>
        CCDCM = 80
        <Description("Cartão de Crédito Elo Máquina")>
        CCELM = 81
        <Description("Cartão de Crédito Hipercard Máquina")>
        CCHIM = 82
        <Description("Cartão de Débito Master Máquina")>
        CDMAM = 83
        <Description("Cartão de Débito Visa Máquina")>
        CDVIM = 84
        <Description("Cartão de Débito Elo Máquina")>
        CDELM = 85
        <Description("Cartão de Crédito Master OnLine")>
        CCMAO = 86
        <Description("Cartão de Crédito Visa OnLine")>
        CCVIO = 87
        <Description("Cartão de Crédito American Express OnLine")>
        CCAEO = 88
        <Description("Cartão de Crédito Diners Club OnLine")>
        CCDCO = 89
        <Description("Cartão de Crédito Hipercard OnLine")>
        CCHIO = 90
        <Description("Cartão de Crédito Elo OnLine")>
        CCELO = 91
        <Description("Cartão Vale Alimentação Alelo Máquina")>
        CVAALM = 92
        <Description("Cartão Vale Refeição Alelo Máquina")>
        CVRALM = 93
        <Description("Cartão Vale Refeição Sodexo Máquina")>
        CVRSOM = 94
        <Description("Cartão Vale Refeição VRSmart Máquina")>
        CVRVRM = 95
        <Description("Cartão Vale Refeição Visa Máquina")>
        CVRVIM = 96
        <Description("Cartão Vale Refeição Ticket Máquina")>
        CVRTIM = 97
        <Description("Transferência/Depósito Bancário")>
        TRANS = 98
        <Description("VISA REFEIÇÃO - OFFLINE")>
        BOL = 99
        ''' <summary>
        ''' Numbering jumps from 99 to 103 here, so 100 to 102 have no member and would read back as
        ''' bare numbers through CodigoChoice.
        ''' </summary>
        <Description("Cartão Vale Alimentação Sodexo Máquina")>
        CVASOM = 103
        <Description("Cartão Vale Alimentação Ticket Máquina")>
        CVATIM = 104
        <Description("Cartão Vale Alimentação Visa Máquina")>
        CVAVIM = 105
        <Description("Cartão Vale Alimentação VRSmart Máquina")>
        CVAVRM = 106
        ''' <summary>
        ''' From here the members carry short generic captions rather than the earlier "brand -
        ''' ONLINE/OFFLINE" pattern.
        ''' </summary>
        <Description("CARTÃO")>
        CARD = 107
        <Description("CARTÃO POS")>
        POS = 108
        <Description("ONLINE")>
        ONLINE = 109
        <Description("IFOOD ONLINE")>
        IFOOD_ONLINE = 110
        ''' <summary>
        ''' Several captions in this range repeat those of other members, for example VISACREDITO =
        ''' 121 is also "VISA CRÉDITO", so a caption alone cannot identify one code when mapping
        ''' text back to a value.
        ''' </summary>
        <Description("VISA CRÉDITO")>
        AIQFOME_VISCRED = 111
        <Description("MASTERCARD CRÉDITO")>
        AIQFOME_MASCRED = 112
        <Description("ELO DÉBITO")>
        AIQFOME_ELODEB = 113
        <Description("ELO CRÉDITO")>
        AIQFOME_ELOCRED = 114
        <Description("MASTERCARD DÉBITO")>
        AIQFOME_MASDEB = 115
        <Description("VISA DÉBITO")>
        AIQFOME_VISDEB = 116
        <Description("CARTÃO CREDITO")>
        CREDIT = 117
        <Description("CARTÃO DEBITO")>
        DEBIT = 118
        <Description("DINHEIRO")>
        CASH = 119
        <Description("PIX")>
        PIX = 120
        <Description("VISA CRÉDITO")>
        VISACREDITO = 121
        <Description("AMERICAN EXPRESS")>
        AMERICANEXPRESS = 122
        <Description("ALELO ALIMENTAÇÃO")>
        ALELOALIMENTACAO = 123
        <Description("VR")>
        VR = 124
        <Description("AGIPLAN")>
        AGIPLAN = 125
        <Description("MAIS!")>
        MAIS = 126
        <Description("AVISTA")>
        AVISTA = 127
        <Description("MASTERCARD CRÉDITO")>
        MASTERCARDCREDITO = 128
        <Description("DINNERS")>
        DINNERS = 129
        <Description("SODEXO REFEIÇÃO")>
        SODEXOREFEICAO = 130
        <Description("POLICARD")>
        POLICARD = 131
        <Description("CREDZ")>
        CREDZ = 132
        <Description("CABAL")>
        CABAL = 133
        <Description("AURA")>
        AURA = 134
        <Description("ELO CRÉDITO")>
        ELOCREDITO = 135
        <Description("DISCOVER")>
        DISCOVER = 136
        <Description("BANES CARD")>
        BANESCARD = 137
        <Description("VALE CARD")>
        VALECARD = 138
        <Description("JCB")>
        JCB = 139
        <Description("SORO CRED")>
        SOROCRED = 140
        <Description("HIPERCARD")>
        HIPERCARD = 141
        <Description("MASTERCARD DÉBITO")>
        MASTERCARDDEBITO = 142
        <Description("VISA DÉBITO")>
        VISADEBITO = 143
        <Description("ELO DÉBITO")>
        ELODEBITO = 144
        <Description("BRASILCARD")>
        BRASILCARD = 145
        <Description("COMPRE MAX")>
        COMPREMAX = 146
        <Description("ALELO REFEIÇÃO")>
        ALELOREFEICAO = 147
        <Description("VEROCARD")>
        VEROCARD = 148
        <Description("CONVÊNIOS CARD")>
        CONVENIOSCARD = 149
        <Description("TICKET RESTAURANTE")>
        TICKETRESTAURANTE = 150
        <Description("SODEXO ALIMENTAÇÃO")>
        SODEXOALIMENTACAO = 151
        <Description("BANRICOMPRAS")>
        BANRICOMPRAS = 152
        <Description("VERDECARD")>
        VERDECARD = 153
        <Description("GREENCARD")>
        GREENCARD = 154
        <Description("PITCARD")>
        PITCARD = 155
        <Description("SYSPRO CARD")>
        SYSPROCARD = 156
        <Description("BEN VISA VALE")>
        BENVISAVALE = 157
        <Description("CARTAO REFEICAO")>
        MEAL_VOUCHER = 158
        <Description("VALE ALIMENTACAO")>
        FOOD_VOUCHER = 159
        <Description("CARTEIRA DIGITAL")>
        DIGITAL_WALLET = 160
        <Description("CREDITO DEBITO")>
        CREDIT_DEBIT = 161
        <Description("CUPOM")>
        COUPON = 162
        <Description("RESGATE")>
        REDEEM = 163
        <Description("RESGATE PRE-PAGO")>
        PREPAID_REDEEM = 164
        <Description("OUTROS")>
        OTHER = 165
        ''' <summary>
        ''' The last two members sit far outside the running sequence and are not in ascending
        ''' order, so code must not assume the enum values are contiguous or sorted.
        ''' </summary>
        <Description("DUPLICATA")>
        DUPLICATA = 77777
        <Description("PIX OFF")>
        PIX_OFF = 19999
    End Enum
End Class
End Namespace
