' Holds one product record: identifiers, prices, promotion rules, tax codes, stock and delivery
' flags, with JSON names given through Newtonsoft attributes. The price getters depend on
' promotion state. PrecoVenda and DescontoPromocaoPadraoValor call EmPromocao, which checks
' PromocaoAtiva, then the weekday flags through DiaDePromocao and ValidarPromocaoLegada, then the
' validity date and the daily hour window. The reference time is DataBasePromocao unless a date is
' passed in. Several string getters normalise what is stored, trimming it or swapping empty values
' for defaults, and Clone makes a deep copy through a binary serialization round trip.
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports Mireria.DataManager.Versionamento

Namespace Modelo
    ''' <summary>
    ''' Clone depends on this attribute, and every object reachable from an instance must be
    ''' serializable too, including the base class and any value held in the Object-typed
    ''' properties; otherwise serialization throws.
    ''' </summary>
    <Serializable>
    Public Class Mercadoria
        Inherits ModeloBase
        Implements ICloneable

        <IgnorarNaAtualizacao()>
        <JsonProperty("produto_id")>
        Public Property Codigo As String
        <JsonProperty("nome")>
        Public Property Descricao As String
        <JsonProperty("nome_original")>
        Public Property DescricaoIngles As String
        Dim mDefinido As Boolean
        Dim _codigoBarra As String
        ''' <summary>
        ''' Código de barras.
        ''' </summary>
        <JsonProperty("codigo_barras")>
        Public Property CodigoBarra As String
            Get
                ' A null or empty stored code reads back as an empty string, never Nothing. Any
                ' other value is trimmed on every read, so "  789 " reads as "789".
                If String.IsNullOrEmpty(_codigoBarra) Then
                    Return String.Empty
                Else
                    Return _codigoBarra.Trim()
                End If

            End Get
            Set(value As String)
                ' The raw value is stored untrimmed; trimming happens only in the getter.
                _codigoBarra = value
            End Set
        End Property
        <IgnorarPropriedade>
        Public Property CodigoBarraOriginal As String
        ''' <summary>
        ''' Grupo usado para separar itens definidos como promoção.
        ''' </summary>
        <IgnorarPropriedade>
        Public Property MercadoriaPromocao As MercadoriaPromocao
        Public Property Lancamento_DataHora As DateTime

        ''' <summary>
        ''' Código de referência usado por alguns clientes para identificar melhor o produto.
        ''' </summary>
        <JsonProperty("referencia")>
        Public Property Referencia As String
            Get
                ' Nothing reads as an empty string and anything else is trimmed, so a value of
                ' only spaces also reads as empty. Unlike CodigoBarra, an empty string goes
                ' through Trim rather than the early return, with the same result.
                If mReferencia Is Nothing Then
                    Return String.Empty
                Else
                    Return mReferencia.Trim()
                End If
            End Get
            Set(value As String)
                mReferencia = value
            End Set
        End Property
        Dim mReferencia As String
        <IgnorarPropriedade>
        Public ReadOnly Property PrecoVendaOriginal As Decimal
            Get
                ' Always the stored base price from the PrecoVenda setter, whatever the promotion
                ' state, so callers can show the normal price next to a promotional one.
                Return mPrecoVenda
            End Get
        End Property
        ''' <summary>
        ''' When set, PrecoVenda and DescontoPromocaoPadraoValor ignore any promotion, but
        ''' EmPromocao itself does not read this flag and can still return True.
        ''' </summary>
        <IgnorarPropriedade>
        Public Property InibirPromocao As Boolean
        <JsonProperty("preco_compra")>
        Public Property PrecoCompra As Decimal
        <VersaoBancoDados(VersaoBanco.V22)>
        Public Property PrecoCompraEquilibrio As Decimal
        ''' <summary>
        ''' Newtonsoft reads through the getter when serializing, so the JSON "preco_venda" can
        ''' carry the promotional price, while deserializing writes the base price through the
        ''' setter.
        ''' </summary>
        <JsonProperty("preco_venda")>
        Public Property PrecoVenda As Decimal
            Get
                Dim valor As Decimal

                ' The promotional price replaces the base price only for plain promotions, meaning
                ' an empty PromocaoQuantidadeTipo. Quantity promotions leave the unit price alone.
                ' With base 10.00, promotion 8.00 and an active plain promotion, this returns
                ' 8.00. Because EmPromocao reads the clock, two reads can differ.
                If Not Me.InibirPromocao AndAlso (Me.EmPromocao And Me.PromocaoQuantidadeTipo = String.Empty) Then
                    valor = mPrecoPromocao
                Else
                    valor = mPrecoVenda
                End If

                Return valor
            End Get
            Set(value As Decimal)
                ' The setter writes only the base price, so assigning the value just read during a
                ' promotion would overwrite the base with the promotional price.
                mPrecoVenda = value
            End Set
        End Property
        Dim mPrecoVenda As Decimal
        <IgnorarPropriedade>
        Public ReadOnly Property DescontoPromocaoPadraoValor As Decimal
            Get
                Dim desconto As Decimal

                ' Uses the same condition as PrecoVenda. With base 10.00 and promotion 8.00 the
                ' discount is 2.00. The difference is not clamped, so a promotional price above
                ' the base price gives a negative value.
                If Not Me.InibirPromocao AndAlso (Me.EmPromocao And Me.PromocaoQuantidadeTipo = String.Empty) Then
                    desconto = mPrecoVenda - mPrecoPromocao
                Else
                    desconto = 0
                End If

                Return desconto
            End Get
        End Property
        <IgnorarPropriedade>
        Public Property DataBasePromocao As DateTime
            Get
                ' When no date was assigned, each read returns the current local time truncated to
                ' whole seconds, so the reference moves with the clock. Once a value is set, it
                ' stays fixed.
                If Not _dataBasePromocao.HasValue Then
                    Dim agora As DateTime = DateTime.Now
                    Return New DateTime(agora.Year, agora.Month, agora.Day, agora.Hour, agora.Minute, agora.Second)
                Else
                    Return _dataBasePromocao.Value
                End If
            End Get
            Set(value As DateTime)
                _dataBasePromocao = value
            End Set
        End Property
        ''' <summary>
        ''' Nothing here means "use the current time" in the DataBasePromocao getter.
        ''' </summary>
        Dim _dataBasePromocao As DateTime? = Nothing
        <VersaoBancoDados(VersaoBanco.v69)>
        <JsonProperty("preco_a_partir_de")>
        Public Property preco_a_partir_de As Decimal
        ''' <summary>
        ''' Retorna Verdadeiro se o mercadoria está em promoção no dia da semana atual.
        ''' </summary>
        Private Function DiaDePromocao() As Boolean

            ' Products with no weekday configuration at all count as promoted on every day.
            If ValidarPromocaoLegada() Then Return True

            ' The weekday always comes from the current clock, not from DataBasePromocao or the
            ' date passed to EmPromocao. A day flag left as Nothing counts as False once any other
            ' day flag is set.
            Select Case Date.Now.DayOfWeek
                Case DayOfWeek.Sunday : Return Me.DiaDomingo.GetValueOrDefault()
                Case DayOfWeek.Monday : Return Me.DiaSegunda.GetValueOrDefault()
                Case DayOfWeek.Tuesday : Return Me.DiaTerca.GetValueOrDefault()
                Case DayOfWeek.Wednesday : Return Me.DiaQuarta.GetValueOrDefault()
                Case DayOfWeek.Thursday : Return Me.DiaQuinta.GetValueOrDefault()
                Case DayOfWeek.Friday : Return Me.DiaSexta.GetValueOrDefault()
                Case DayOfWeek.Saturday : Return Me.DiaSabado.GetValueOrDefault()
            End Select

            ' Reached only for a DayOfWeek value outside the seven named days.
            Return False
        End Function
        Private Function ValidarPromocaoLegada() As Boolean

            ' Returns True only when all seven day flags are Nothing. Setting any single flag,
            ' even to False, switches the product to per-day rules.
            If DiaDomingo IsNot Nothing Then Return False
            If DiaSegunda IsNot Nothing Then Return False
            If DiaTerca IsNot Nothing Then Return False
            If DiaQuarta IsNot Nothing Then Return False
            If DiaQuinta IsNot Nothing Then Return False
            If DiaSexta IsNot Nothing Then Return False
            If DiaSabado IsNot Nothing Then Return False

            Return True
        End Function
        ''' <summary>
        ''' Checks run in a fixed order: the PromocaoAtiva switch, the weekday, the validity date
        ''' with its end time, and then the optional daily hour window. The first failing check
        ''' returns False.
        ''' </summary>
        Public Function EmPromocao(Optional dataBase As Object = Nothing) As Boolean
            If PromocaoAtiva = False Then Return False

            If Not DiaDePromocao() Then Return False

            Dim dataBase_verificao = Me.DataBasePromocao

            ' A caller-supplied date replaces DataBasePromocao as the reference. CDate throws if
            ' the object cannot be converted to a date.
            If dataBase IsNot Nothing Then
                dataBase_verificao = CDate(dataBase)
            End If

            Dim dataValidade As DateTime

            ' An end time whose hour is 0 counts as "no end time", so validity runs to 23:59:59 of
            ' PromocaoValidade. For example, an end time of 00:30 is also treated as 23:59:59.
            If PromocaoValidadeHoraFim.Hour = 0 Then
                dataValidade = New DateTime(PromocaoValidade.Year, PromocaoValidade.Month, PromocaoValidade.Day, 23, 59, 59)
            Else
                dataValidade = New DateTime(PromocaoValidade.Year, PromocaoValidade.Month, PromocaoValidade.Day, PromocaoValidadeHoraFim.Hour, PromocaoValidadeHoraFim.Minute, PromocaoValidadeHoraFim.Second)
            End If

            ' The reference time must not be past the validity moment. The comparison includes the
            ' date, so a promotion valid until 10/05 at 18:00 fails at 10/05 18:00:01.
            If dataValidade >= dataBase_verificao Then
                ' Both window hours being 0 means the promotion has no daily window and holds all
                ' day.
                If PromocaoHoraInicio.Hour = 0 And PromocaoHoraFim.Hour = 0 Then
                    Return True
                Else
                    ' Only the time of day is compared, and both ends are inclusive. With a window
                    ' of 11:00 to 14:00, 13:30 matches and 14:00:01 does not. A window whose start
                    ' is later than its end never matches.
                    Dim hora_verificacao = TimeSerial(dataBase_verificao.Hour, dataBase_verificao.Minute, dataBase_verificao.Second)

                    If hora_verificacao >= TimeSerial(PromocaoHoraInicio.Hour, PromocaoHoraInicio.Minute, PromocaoHoraInicio.Second) And hora_verificacao <= TimeSerial(PromocaoHoraFim.Hour, PromocaoHoraFim.Minute, PromocaoHoraFim.Second) Then
                        Return True
                    Else
                        Return False
                    End If

                End If
            Else
                ' After the validity moment has passed, quantity promotions stay on in two cases:
                ' when PromocaoValidade was never set, or when the end time has hour 0. Plain
                ' promotions always end here.
                If Not String.IsNullOrEmpty(Me.PromocaoQuantidadeTipo) And Me.PromocaoValidade = Nothing Then
                    Return True
                ElseIf Not String.IsNullOrEmpty(Me.PromocaoQuantidadeTipo) And Me.PromocaoValidadeHoraFim.Hour = 0 Then
                    Return True
                End If
                Return False
            End If

        End Function

        <JsonProperty("preco_a")>
        Public Property PrecoA As Decimal
        <JsonProperty("preco_b")>
        Public Property PrecoB As Decimal
        <JsonProperty("preco_c")>
        Public Property PrecoC As Decimal

        <VersaoBancoDados(VersaoBanco.v68)>
        Public Property PromocaoQuantidadePreco As Decimal
        ''' <summary>
        ''' Backing store shared by PromocaoPreco and the two promotion getters above.
        ''' </summary>
        Dim mPrecoPromocao As Decimal
        <JsonProperty("promocao_preco")>
        Public Property PromocaoPreco As Decimal
            Get
                Return mPrecoPromocao
            End Get
            Set(value As Decimal)
                mPrecoPromocao = value
            End Set
        End Property
        ''' <summary>
        ''' Only the hour, minute and second of these DateTime values are used. Their date part is
        ''' ignored by EmPromocao.
        ''' </summary>
        Public Property PromocaoHoraInicio As DateTime
        Public Property PromocaoHoraFim As DateTime
        Public Property PromocaoValidadeHoraFim As DateTime

        ''' <summary>
        ''' Each flag has three states. Nothing on all seven means promoted every day; otherwise
        ''' True marks a promotion day.
        ''' </summary>
        <VersaoBancoDados(VersaoBanco.v68)>
        Public Property DiaSegunda As Boolean?
        <VersaoBancoDados(VersaoBanco.v68)>
        Public Property DiaTerca As Boolean?
        <VersaoBancoDados(VersaoBanco.v68)>
        Public Property DiaQuarta As Boolean?
        <VersaoBancoDados(VersaoBanco.v68)>
        Public Property DiaQuinta As Boolean?
        <VersaoBancoDados(VersaoBanco.v68)>
        Public Property DiaSexta As Boolean?
        <VersaoBancoDados(VersaoBanco.v68)>
        Public Property DiaSabado As Boolean?
        <VersaoBancoDados(VersaoBanco.v68)>
        Public Property DiaDomingo As Boolean?


        <VersaoBancoDados(VersaoBanco.v68)>
        <JsonProperty("tipo_combo")>
        Public Property tipo_combo As Integer
        <VersaoBancoDados(VersaoBanco.v68)>
        <JsonProperty("tipo_faturamento")>
        Public Property tipo_faturamento As Integer

        <JsonProperty("cobrar_taxa_servico")>
        Public Property NaoCobrarTaxaServico As Boolean
        ''' <summary>
        ''' DefaultValue is metadata only and does not initialise the property, which still starts
        ''' as Nothing unless it is assigned.
        ''' </summary>
        <DefaultValue("NAO INFORMADO")>
        Public Property Grupo As String
        Public Property SubGrupo As Integer
        <DefaultValue("NAO INFORMADO")>
        Public Property Fabricante As String
        <DefaultValue("NAO INFORMADO")>
        Public Property Fornecedor As String
        <JsonProperty("promocao_validade")>
        Public Property PromocaoValidade As DateTime

        <VersaoBancoDados(VersaoBanco.V10)>
        Public Property SemDescontoConvenio As Boolean
        ''' <summary>
        ''' Newtonsoft serializes this private field directly because it carries JsonProperty, so
        ''' "unidade_medida" holds the raw stored unit without the defaults the Unidade getter
        ''' applies.
        ''' </summary>
        <JsonProperty("unidade_medida")>
        Dim mUnidade As String
        Public Property Unidade As String
            Get
                ' This specific Comb_cProdANP code forces "kg" whatever unit is stored.
                If Comb_cProdANP = "210203001" Then
                    Return "kg"
                End If

                ' Nothing, empty or whitespace-only units read as "UND". Other values are trimmed,
                ' so " cx " reads as "cx".
                If String.IsNullOrEmpty(mUnidade) Then
                    Return "UND"
                Else
                    If mUnidade.Trim = "" Then
                        Return "UND"
                    End If
                    Return mUnidade.Trim()
                End If
            End Get
            Set(value As String)
                mUnidade = value
            End Set
        End Property

        <IgnorarPropriedade>
        <DefaultValue("UND")>
        Public Property Tamanho As String

        <IgnorarPropriedade>
        <DefaultValue("")>
        Public Property Cor As String
        <IgnorarPropriedade>
        Public Property Serial As String
        <JsonProperty("self_service")>
        Public Property ConverterEmKg As Boolean
        <JsonProperty("estoque")>
        Public Property Estoque As Double
        Public Property EstoqueMinimo As Double
        <IgnorarPropriedade>
        Public Property EstoqueLojas As List(Of EstoqueLoja)
        <DefaultValue("01")>
        Public Property AliquotaCodigo As String
        Dim mNFCe_Aliquota As Decimal
        Public Property NFCe_Aliquota As Decimal
            Get
                Return mNFCe_Aliquota
            End Get
            Set(value As Decimal)
                mNFCe_Aliquota = value
            End Set
        End Property
        Public Property NFCe_CFOP As Short
        <IgnorarPropriedade>
        Public Property AliquotaValor As Decimal
        <JsonProperty("percentual_comissao_produto")>
        Public Property ComissaoMercadoria As Decimal
        <VersaoBancoDados(VersaoBanco.V15)>
        Public Property Restaurante_Pizza As Boolean
        <VersaoBancoDados(VersaoBanco.V15)>
        Public Property Restaurante_TipoCalculo As Integer
        <VersaoBancoDados(VersaoBanco.V18)>
        Public Property IdRestauranteSetor As Integer
        <IgnorarPropriedade>
        Public ReadOnly Property IsServico As Boolean
            Get
                ' A product counts as a service if its group is "SERVICOS" in any letter case, if
                ' SPED_TipoItem is 10, or if it has a service list item.
                If "SERVICOS".Equals(Me.Grupo, StringComparison.OrdinalIgnoreCase) Or 10 = SPED_TipoItem Then
                    Return True
                End If

                If Not String.IsNullOrEmpty(ItemListaServico) Then
                    Return True
                End If

                Return False
            End Get
        End Property

        Dim mItemListaServico As String
        Public Property ItemListaServico As String
            Get
                Return mItemListaServico
            End Get
            Set(value As String)
                ' "0" is stored as an empty string, so it does not make IsServico True. Values
                ' such as " 0" are kept as given.
                If Not String.IsNullOrEmpty(value) Then
                    If value = "0" Then
                        value = ""
                    End If
                End If

                mItemListaServico = value
            End Set
        End Property
        <JsonProperty("habilitar_acompanhamento")>
        Public Property TemAcompanhamento As Boolean

        <VersaoBancoDados(VersaoBanco.V24)>
        <JsonProperty("perguntar_adicionais")>
        Public Property PerguntarAdicional As Boolean

        Public Property SolicitarSerial As Boolean
        <JsonProperty("vender")>
        Public Property NaoVender As Boolean
        Public Property NaoControlarEstoque As Boolean
        Public Property CartaoPresente As Boolean
        Public Property Desativado As Boolean
        <JsonProperty("cobrar_taxa_entrega")>
        Public Property TaxaEntrega As Boolean

        <VersaoBancoDados(VersaoBanco.v58)>
        <JsonProperty("taxa_adicional_delivery")>
        Public Property Delivery_TaxaAdicional As Boolean

        <JsonProperty("nao_enviar_comanda")>
        Public Property SM_NaoEnviarPalm As Boolean
        Public Property QuantidadeMultiplos As Integer
        <JsonProperty("promocao_quantidade")>
        Public Property PromocaoQuantidadeBonificada As Integer
        Public Property QuantidadeAcompanhamentos As Integer
        Public Property PercentualCustoAproximado As Decimal
        <JsonProperty("tributos_federais")>
        Public Property PercentualTributosAproxFederal As Decimal
        <JsonProperty("tributos_municipais")>
        Public Property PercentualTributosAproxMunicipal As Decimal
        <JsonProperty("tributos_estaduais")>
        Public Property PercentualTributosAproxEstadual As Decimal
        <DefaultValue("A")>
        Public Property IAT As String

        <DefaultValue("T")>
        Public Property IPPT As String

        <IgnorarPropriedade>
        Public Property Alterado As String
        Dim mPromocaoQuantidadeTipo As String
        Public Property PromocaoQuantidadeTipo As String
            Get
                ' Nothing reads as an empty string, but the value is not trimmed, so a single
                ' space still counts as a quantity promotion type in PrecoVenda and EmPromocao.
                If mPromocaoQuantidadeTipo Is Nothing Then
                    Return String.Empty
                Else
                    Return mPromocaoQuantidadeTipo
                End If
            End Get
            Set(value As String)
                mPromocaoQuantidadeTipo = value
            End Set
        End Property
        ''' <summary>
        ''' Guarda o código NCM.
        ''' </summary>
        <DefaultValue("01019000")>
        Public Property NCM As String
        <JsonProperty("origem")>
        Public Property Origem As UInt16
        Dim _CST As UInt16
        <DefaultValue(1)>
        Public Property CST() As UInt16
            Get
                Return _CST
            End Get
            Set(value As UInt16)
                _CST = value

            End Set
        End Property

        <DefaultValue(0)>
        Public Property PercentualReducaoBaseICMS As Decimal
        ''' <summary>
        ''' This field is public, so writing it directly skips the shift done in the
        ''' ModalidadeBaseICMS setter.
        ''' </summary>
        Public mModalidadeBaseICMS As Short

        <DefaultValue(3)>
        Public Property ModalidadeBaseICMS As Short
            Get
                Return Me.mModalidadeBaseICMS
            End Get
            Set(value As Short)
                ' The setter shifts the value down by one and the getter returns it unchanged, so
                ' assigning 2 reads back as 1. Assigning 0 or any negative value stores 3.
                value -= 1

                If value < 0 Then
                    Me.mModalidadeBaseICMS = 3
                    Return
                End If

                Me.mModalidadeBaseICMS = value

            End Set
        End Property

        ''' <summary>
        ''' Stores the value as given, with no shift and no fallback, unlike the ModalidadeBaseICMS
        ''' setter.
        ''' </summary>
        <IgnorarPropriedade>
        Public WriteOnly Property BriveVoSetModalidadeBaseICMS As UInt16
            Set(value As UInt16)
                Me.mModalidadeBaseICMS = value
            End Set
        End Property
        <DefaultValue(6)>
        Public Property TipoPIS As Integer
        <DefaultValue(0)>
        Public Property PISAliq As Decimal
        <DefaultValue(6)>
        Public Property TipoCOFINS As Integer
        <DefaultValue(0)>
        Public Property COFINSAliq As Decimal


        Dim _CCEST As String
        <JsonProperty("cest")>
        Public Property CCEST As String
            Get
                ' Nothing stays Nothing. The getter also writes the trimmed value back to the
                ' field, so reading changes what is stored.
                If _CCEST Is Nothing Then
                    Return _CCEST
                End If

                _CCEST = _CCEST.Trim()

                ' A code that is empty after trimming reads as Nothing rather than an empty
                ' string.
                If String.IsNullOrEmpty(_CCEST) Then
                    Return Nothing
                End If

                ' Short codes are left-padded with zeros to seven characters, so "12345" reads as
                ' "0012345". Longer codes are returned unchanged.
                Return _CCEST.Trim.PadLeft(7, "0"c)
            End Get
            Set(value As String)
                _CCEST = value
            End Set
        End Property
        <VersaoBancoDados(VersaoBanco.V25)>
        Public Property Comb_cProdANP As String
        <VersaoBancoDados(VersaoBanco.V27)>
        <JsonProperty("codigo_beneficio_fiscal")>
        Public Property CodigoBeneficio As String

        <VersaoBancoDados(VersaoBanco.v41)>
        Public Property Comb_pGLP As Decimal
        <VersaoBancoDados(VersaoBanco.v41)>
        Public Property Comb_pGNn As Decimal
        <VersaoBancoDados(VersaoBanco.v41)>
        Public Property Comb_pGNi As Decimal
        <VersaoBancoDados(VersaoBanco.v41)>
        Public Property Comb_vPart As Decimal
        <VersaoBancoDados(VersaoBanco.v51)>
        Public Property EmbalagemTaxa As Boolean

        Public Property SPED_TipoItem As Integer

        <VersaoBancoDados(VersaoBanco.v60)>
        Public Property cProdAnvisa As String
        <VersaoBancoDados(VersaoBanco.v60)>
        Public Property TipoEspecifico As String
        <VersaoBancoDados(VersaoBanco.v60)>
        Public Property xMotivoIsencao As String
        <VersaoBancoDados(VersaoBanco.V66)>
        Public Property ClasseTerapeutica As Integer
        <VersaoBancoDados(VersaoBanco.v69)>
        Public Property ICMS_adRemICMSRet As Decimal
        <VersaoBancoDados(VersaoBanco.v69)>
        Public Property pBio As Decimal

        <VersaoBancoDados(VersaoBanco.v69)>
        Public Property AgruparImpressaoItemCombo As Boolean

        ''' <summary>
        ''' New instances start with promotions switched on. Setting this to False makes EmPromocao
        ''' return False before any other check.
        ''' </summary>
        <VersaoBancoDados(VersaoBanco.v72)>
        Public Property PromocaoAtiva As Boolean = True
        Public Property PAF_Codigo As String
        Public Property PAF_Descricao As String
        Public Property PAF_Estoque As Decimal
        Public Property PAF_Aplicativo As String
        Public Property PAF_ST As String
        Public Property PAF_Aliquota As Decimal
        Public Property PAF_Valor As Decimal
        <IgnorarNoRemoto()>
        <VersaoBancoDados(VersaoBanco.V29)>
        Public Property BriveVo_id As Long
        Dim _balanca_tara As Integer
        <IgnorarNoRemoto()>
        <VersaoBancoDados(VersaoBanco.v81)>
        Public Property balanca_tara As Integer
            Get
                Return _balanca_tara
            End Get
            Set(value As Integer)
                _balanca_tara = value
            End Set
        End Property
        <VersaoBancoDados(VersaoBanco.v80)>
        Public Property kds_tempo_preparo As Integer
        <JsonProperty("tabela_precos")>
        <IgnorarNoRemoto()>
        <IgnorarPropriedade()>
        Public Property TabelaPrecos As Object
        <JsonProperty("servico")>
        <IgnorarNoRemoto()>
        <IgnorarPropriedade()>
        Public Property BriveVoServico As Boolean
        <JsonProperty("item_lista_servico")>
        <IgnorarNoRemoto()>
        <IgnorarPropriedade()>
        Public Property BriveVoItemListaServico As String

        <JsonProperty("taxa_entrega")>
        <IgnorarNoRemoto()>
        <IgnorarPropriedade()>
        Public Property BriveVoTaxaEntrega As Boolean

        <JsonProperty("vinculos_fiscais")>
        <IgnorarNoRemoto()>
        <IgnorarPropriedade()>
        Public Property VinculoFiscal As Object
        <IgnorarNoRemoto()>
        <IgnorarPropriedade()>
        Public Property MercadoriaLoja As MercadoriaLoja

        <JsonProperty("sku")>
        <IgnorarNoRemoto()>
        <IgnorarPropriedade()>
        Public Property sku_atributo As String
        <IgnorarNoRemoto()>
        <IgnorarPropriedade()>
        Public Property codigo_barras_grade As String
        <IgnorarNoRemoto()>
        <IgnorarPropriedade()>
        Public Property grupo_id As String
        <IgnorarNoRemoto()>
        <IgnorarPropriedade()>
        Public Property controlar_estoque As Boolean
        <IgnorarNoRemoto()>
        <IgnorarPropriedade()>
        Public Property controlar_estoque_composicao As Boolean
        <JsonProperty("especifico")>
        <IgnorarNoRemoto()>
        <IgnorarPropriedade()>
        Public Property Especifico As Object
        Public Property DtUltimaAlteracao As DateTime

        <VersaoBancoDados(VersaoBanco.v48)>
        Public Property FiltroMemoriaFiscalLoja As String

        <VersaoBancoDados(VersaoBanco.v48)>
        Public Property PisCofins_NaturezaReceita As String
        <VersaoBancoDados(VersaoBanco.v48)>
        <Description("Uber_TaxaPedidoPequeno")>
        Public Property UberTaxaPedidoPequeno As Boolean

        ''' <summary>
        ''' Makes a deep copy by writing the whole object graph to memory and reading it back, so
        ''' the copy shares no mutable references with the original.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Using stream As New System.IO.MemoryStream
                Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                formatter.Serialize(stream, Me)
                ' The stream is rewound so that Deserialize reads from the start of what Serialize
                ' just wrote.
                stream.Position = 0
                Return CType(formatter.Deserialize(stream), Mercadoria)
            End Using
        End Function

    End Class

End Namespace
