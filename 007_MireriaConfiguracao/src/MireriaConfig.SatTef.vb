' This partial class exposes shared properties that read and write straight through to the
' application's My.Settings store, so the settings object holds all state and the class keeps no
' fields of its own here. Most members carry JsonProperty so Json.NET picks them up; several SAT
' and TEF members lack it and stay out of serialized output. A few getters compute or fix their
' result instead of passing through: SAT_CNPJ falls back to NFCe_CNPJ, SAT_MFE combines three
' other settings, and some return constants. GetConfigurationValue and SetConfiguracao reach any
' setting by its name string, with SetConfiguracao converting the value to the setting's declared
' type first. No member here calls My.Settings.Save, so changes last only in memory until
' something saves the settings.
Imports Newtonsoft.Json

Public Partial Class MireriaConfig

    ''' <summary>
    ''' Like most members below, the getter returns the My.Settings value and the setter assigns it
    ''' with no validation, so Nothing, empty or malformed strings are stored exactly as given.
    ''' </summary>
    <JsonProperty()>
    Public Shared Property Softconnect_ClientSecret() As String
        Get
            Return My.Settings.Softconnect_ClientSecret
        End Get
        Set(ByVal value As String)
            My.Settings.Softconnect_ClientSecret = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property Softconnect_DeviceId() As String
        Get
            Return My.Settings.Softconnect_DeviceId
        End Get
        Set(ByVal value As String)
            My.Settings.Softconnect_DeviceId = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property Softconnect_CompanyId() As String
        Get
            Return My.Settings.Softconnect_CompanyId
        End Get
        Set(ByVal value As String)
            My.Settings.Softconnect_CompanyId = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable, so Nothing means no synchronization time has been recorded; written by name
    ''' through SetConfiguracao, this type goes through the Nullable branch of Case Else, not the
    ''' DateTime branch.
    ''' </summary>
    <JsonProperty()>
    Public Shared Property Softconnect_DeviceLastSincronization() As Nullable(Of DateTime)
        Get
            Return My.Settings.Softconnect_DeviceLastSincronization
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            My.Settings.Softconnect_DeviceLastSincronization = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property Softconnect_DeviceNumber() As String
        Get
            Return My.Settings.Softconnect_DeviceNumber
        End Get
        Set(ByVal value As String)
            My.Settings.Softconnect_DeviceNumber = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property KDS_Habilitado() As Enuns.KDS_TipoHabilitado
        Get
            ' Stored with its enum type, so SetConfiguracao cannot reach it through a typed branch
            ' and falls through to Case Else, which parses the value into the enum.
            Return My.Settings.KDS_Habilitado
        End Get
        Set(ByVal value As Enuns.KDS_TipoHabilitado)
            My.Settings.KDS_Habilitado = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property KDS_PainelKDS() As String
        Get
            Return My.Settings.KDS_PainelKDS
        End Get
        Set(ByVal value As String)
            My.Settings.KDS_PainelKDS = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property KDS_ExibirNomeCliente() As Boolean
        Get
            Return My.Settings.KDS_ExibirNomeCliente
        End Get
        Set(ByVal value As Boolean)
            My.Settings.KDS_ExibirNomeCliente = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property KDS_AtualizacaoAutomaticaDoPainel() As Boolean
        Get
            Return My.Settings.KDS_AtualizacaoAutomaticaDoPainel
        End Get
        Set(ByVal value As Boolean)
            My.Settings.KDS_AtualizacaoAutomaticaDoPainel = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property KDS_ExibirOrigemPedido() As Boolean
        Get
            Return My.Settings.KDS_ExibirOrigemPedido
        End Get
        Set(ByVal value As Boolean)
            My.Settings.KDS_ExibirOrigemPedido = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property KDS_HabilitarBipeParaNovosPedidos() As Boolean
        Get
            Return My.Settings.KDS_HabilitarBipeParaNovosPedidos
        End Get
        Set(ByVal value As Boolean)
            My.Settings.KDS_HabilitarBipeParaNovosPedidos = value
        End Set
    End Property

    ''' <summary>
    ''' No range check: zero or negative page sizes are stored as is, so any limit must be enforced
    ''' by the callers that read it.
    ''' </summary>
    <JsonProperty()>
    Public Shared Property KDS_QuantidadeDePedidosPorPagina() As Integer
        Get
            Return My.Settings.KDS_QuantidadeDePedidosPorPagina
        End Get
        Set(ByVal value As Integer)
            My.Settings.KDS_QuantidadeDePedidosPorPagina = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a plain Integer count of seconds with no lower bound; a zero or negative value
    ''' reaches whatever reads it unchanged.
    ''' </summary>
    <JsonProperty()>
    Public Shared Property KDS_SegundosParaAtualizacaoDoPainel() As Integer
        Get
            Return My.Settings.KDS_SegundosParaAtualizacaoDoPainel
        End Get
        Set(ByVal value As Integer)
            My.Settings.KDS_SegundosParaAtualizacaoDoPainel = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property BAR_ExibirItemCancelado() As Boolean
        Get
            Return My.Settings.BAR_ExibirItemCancelado
        End Get
        Set(ByVal value As Boolean)
            My.Settings.BAR_ExibirItemCancelado = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property BAR_TaNoMenuAceiteAutomatico() As Boolean
        Get
            Return My.Settings.BAR_TaNoMenuAceiteAutomatico
        End Get
        Set(ByVal value As Boolean)
            My.Settings.BAR_TaNoMenuAceiteAutomatico = value
        End Set
    End Property

    ''' <summary>
    ''' Typed as Integer despite reading like a flag, so SetConfiguracao converts it with CInt
    ''' rather than CBool.
    ''' </summary>
    <JsonProperty()>
    Public Shared Property HabilitarFichaConsumo() As Integer
        Get
            Return My.Settings.HabilitarFichaConsumo
        End Get
        Set(ByVal value As Integer)
            My.Settings.HabilitarFichaConsumo = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property Outros_UltimoIdOneSignal() As String
        Get
            Return My.Settings.Outros_UltimoIdOneSignal
        End Get
        Set(ByVal value As String)
            My.Settings.Outros_UltimoIdOneSignal = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property Outros_UltimoIdLidoOneSignal() As String
        Get
            Return My.Settings.Outros_UltimoIdLidoOneSignal
        End Get
        Set(ByVal value As String)
            My.Settings.Outros_UltimoIdLidoOneSignal = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property Outros_MsgLidaOneSignal() As Boolean
        Get
            Return My.Settings.Outros_MsgLidaOneSignal
        End Get
        Set(ByVal value As Boolean)
            My.Settings.Outros_MsgLidaOneSignal = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property Outros_MsgLidaSangria() As Boolean
        Get
            Return My.Settings.Outros_MsgLidaSangria
        End Get
        Set(ByVal value As Boolean)
            My.Settings.Outros_MsgLidaSangria = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property NT2020006_Ativada() As Boolean
        Get
            Return My.Settings.NT2020006_Ativada
        End Get
        Set(ByVal value As Boolean)
            My.Settings.NT2020006_Ativada = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property MODULOS_Gerar_Numero_Chamada() As Boolean
        Get
            Return My.Settings.MODULOS_Gerar_Numero_Chamada
        End Get
        Set(ByVal value As Boolean)
            My.Settings.MODULOS_Gerar_Numero_Chamada = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property Promocoes_IntervaloSincronizacao() As Integer
        Get
            Return My.Settings.Promocoes_IntervaloSincronizacao
        End Get
        Set(ByVal value As Integer)
            My.Settings.Promocoes_IntervaloSincronizacao = value
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable DateTime, so when nothing was ever written it holds the setting's default value
    ''' rather than Nothing.
    ''' </summary>
    <JsonProperty()>
    Public Shared Property Promocoes_DataHoraUltimaAtualizacao() As DateTime
        Get
            Return My.Settings.Promocoes_DataHoraUltimaAtualizacao
        End Get
        Set(ByVal value As DateTime)
            My.Settings.Promocoes_DataHoraUltimaAtualizacao = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property Mireria_MercadoriaDataHoraUltimaAtualizacao() As DateTime
        Get
            Return My.Settings.Mireria_MercadoriaDataHoraUltimaAtualizacao
        End Get
        Set(ByVal value As DateTime)
            My.Settings.Mireria_MercadoriaDataHoraUltimaAtualizacao = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property PreVendaNumero() As Integer
        Get
            Return My.Settings.PreVendaNumero
        End Get
        Set(ByVal value As Integer)
            My.Settings.PreVendaNumero = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property VendaRecuperar_UltimoNumeroPreVenda() As Integer
        Get
            Return My.Settings.VendaRecuperar_UltimoNumeroPreVenda
        End Get
        Set(ByVal value As Integer)
            My.Settings.VendaRecuperar_UltimoNumeroPreVenda = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property DesejaInformarCPF() As Boolean
        Get
            Return My.Settings.DesejaInformarCPF
        End Get
        Set(ByVal value As Boolean)
            My.Settings.DesejaInformarCPF = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property ExibirItemCancelado_Delivery() As Boolean
        Get
            Return My.Settings.ExibirItemCancelado_Delivery
        End Get
        Set(ByVal value As Boolean)
            My.Settings.ExibirItemCancelado_Delivery = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property Auditoria_Habilitar() As Boolean
        Get
            Return My.Settings.Auditoria_Habilitar
        End Get
        Set(ByVal value As Boolean)
            My.Settings.Auditoria_Habilitar = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property Auditoria_ImprimirFechamentoCaixa() As Boolean
        Get
            Return My.Settings.Auditoria_ImprimirFechamentoCaixa
        End Get
        Set(ByVal value As Boolean)
            My.Settings.Auditoria_ImprimirFechamentoCaixa = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property Auditoria_IntervaloVerificarNovamenteEmSegundos() As Integer
        Get
            Return My.Settings.Auditoria_IntervaloVerificarNovamenteEmSegundos
        End Get
        Set(ByVal value As Integer)
            My.Settings.Auditoria_IntervaloVerificarNovamenteEmSegundos = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property Auditoria_DiasParaDeletarAntigas() As Integer
        Get
            Return My.Settings.Auditoria_DiasParaDeletarAntigas
        End Get
        Set(ByVal value As Integer)
            My.Settings.Auditoria_DiasParaDeletarAntigas = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property ExibirItensCombo() As Boolean
        Get
            Return My.Settings.ExibirItensCombo
        End Get
        Set(ByVal value As Boolean)
            My.Settings.ExibirItensCombo = value
        End Set
    End Property

    ''' <summary>
    ''' Reads any setting by its name through the settings indexer and returns it as text. An
    ''' unknown name or a value CStr cannot convert raises inside the Try and yields Nothing, and a
    ''' setting that holds Nothing also yields Nothing, so callers cannot tell these cases apart
    ''' from the result.
    ''' </summary>
    Public Shared Function GetConfigurationValue(ByVal propriedade As String) As String
        Try
            ' CStr on a boxed Boolean gives "True" or "False", and on an Integer its digits, e.g.
            ' 10 becomes "10".
            Return CStr(My.Settings.Item(propriedade))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Enum-typed, so a by-name write through SetConfiguracao reaches it only through the
    ''' Enum.Parse branch.
    ''' </summary>
    <JsonProperty>
    Public Shared Property TipoNumero_Chamada() As Enuns.TipoNumeroChamada
        Get
            Return My.Settings.TipoNumero_Chamada
        End Get
        Set(ByVal value As Enuns.TipoNumeroChamada)
            My.Settings.TipoNumero_Chamada = value
        End Set
    End Property

    ''' <summary>
    ''' Writes a setting named by string after converting mValor to that setting's declared type,
    ''' because assigning a value of the wrong type through the indexer is rejected. Every failure,
    ''' whether an unknown name, a Nothing value or a failed conversion, is swallowed by the empty
    ''' Catch, so the setting keeps its old value and the caller gets no signal. Example:
    ''' SetConfiguracao("TEF_QTD_VIAS", "2") finds Short and stores 2S.
    ''' </summary>
    Public Shared Sub SetConfiguracao(ByVal mNome As String, ByVal mValor As Object)
        Try
            ' Properties returns Nothing for a name that is not a setting, so reading PropertyType
            ' throws and the Catch ends the call without storing anything.
            Dim nTipo As Type = My.Settings.Properties(mNome).PropertyType
            ' Select Case compares the Type objects for equality, so only exact matches hit the
            ' typed branches; enums and Nullable types fall to Case Else.
            Select Case nTipo
                Case GetType(String)
                    ' Calling ToString on a Nothing value throws, so a string setting cannot be
                    ' cleared to Nothing through this method.
                    My.Settings.Item(mNome) = mValor.ToString()
                Case GetType(Integer)
                    ' CInt rounds to the nearest even number on a tie, e.g. 2.5 stores 2 and 3.5
                    ' stores 4; text that is not numeric throws and is swallowed.
                    My.Settings.Item(mNome) = CInt(mValor)
                Case GetType(Boolean)
                    My.Settings.Item(mNome) = CBool(mValor)
                Case GetType(Short)
                    ' CShort throws on values outside -32768..32767, e.g. 40000, and the setting
                    ' is left unchanged.
                    My.Settings.Item(mNome) = CShort(mValor)
                Case GetType(DateTime)
                    ' CDate parses text using the current culture, so the same date string can be
                    ' read differently on machines with different regional settings.
                    My.Settings.Item(mNome) = CDate(mValor)
                Case GetType(Decimal)
                    My.Settings.Item(mNome) = CDec(mValor)
                Case Else
                    If nTipo.IsEnum Then
                        ' Enum.Parse accepts a member name or a numeric string, case-sensitively;
                        ' a numeric string such as "7" parses even when no member has that value.
                        My.Settings.Item(mNome) = [Enum].Parse(nTipo, mValor.ToString())
                    ElseIf Nullable.GetUnderlyingType(nTipo) IsNot Nothing Then
                        ' Nothing clears the nullable setting; any other value is converted to the
                        ' underlying type, which needs mValor to implement IConvertible, so a date
                        ' string becomes a DateTime parsed with the current culture.
                        My.Settings.Item(mNome) = If(mValor Is Nothing, Nothing, Convert.ChangeType(mValor, Nullable.GetUnderlyingType(nTipo)))
                    Else
                        ' Any other declared type receives the value's ToString text.
                        My.Settings.Item(mNome) = mValor.ToString()
                    End If

            End Select
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Código de ativação do sat.
    ''' </summary>
    <JsonProperty()>
    Public Shared Property SAT_CodigoAtivacao() As String
        Get
            ' The members from SAT_Ativado through SAT_DesativarIntegrador have no JsonProperty
            ' attribute, so of the SAT group only this code is marked for Json.NET.
            Return My.Settings.SAT_CodigoAtivacao
        End Get
        Set(ByVal value As String)
            My.Settings.SAT_CodigoAtivacao = value
        End Set
    End Property

    ''' <summary>
    ''' Informa se o sat está ativado.
    ''' </summary>
    Public Shared Property SAT_Ativado() As Boolean
        Get
            ' Read by SAT_MFE, where False rules out the manufacturer check unless
            ' NFCe_MFE_CE_Ativada is set.
            Return My.Settings.SAT_Ativado
        End Get
        Set(ByVal value As Boolean)
            My.Settings.SAT_Ativado = value
        End Set
    End Property

    ''' <summary>
    ''' Número do caixa.
    ''' </summary>
    Public Shared Property SAT_NumeroCaixa() As String
        Get
            Return My.Settings.SAT_NumeroCaixa
        End Get
        Set(ByVal value As String)
            My.Settings.SAT_NumeroCaixa = value
        End Set
    End Property

    ''' <summary>
    ''' Assinatura do aplicativo.
    ''' </summary>
    Public Shared Property SAT_AssinaturaAplicativo() As String
        Get
            Return My.Settings.SAT_AssinaturaAplicativo
        End Get
        Set(ByVal value As String)
            My.Settings.SAT_AssinaturaAplicativo = value
        End Set
    End Property

    ''' <summary>
    ''' CNPJ da empresa.
    ''' </summary>
    Public Shared Property SAT_CNPJ() As String
        Get
            ' Falls back only when the stored value is Nothing or empty; a string of spaces is
            ' returned as is. The setter stores just this setting, so assigning "" makes the
            ' getter show NFCe_CNPJ again.
            If String.IsNullOrEmpty(My.Settings.SAT_CNPJ) Then
                Return NFCe_CNPJ
            Else
                Return My.Settings.SAT_CNPJ
            End If
        End Get
        Set(ByVal value As String)
            My.Settings.SAT_CNPJ = value
        End Set
    End Property

    ''' <summary>
    ''' Inscrição estadual da empresa.
    ''' </summary>
    Public Shared Property SAT_InscricaoEstadual() As String
        Get
            Return My.Settings.SAT_InscricaoEstadual
        End Get
        Set(ByVal value As String)
            My.Settings.SAT_InscricaoEstadual = value
        End Set
    End Property

    ''' <summary>
    ''' Inscrição municipal da empresa.
    ''' </summary>
    Public Shared Property SAT_InscricaoMunicipal() As String
        Get
            Return My.Settings.SAT_InscricaoMunicipal
        End Get
        Set(ByVal value As String)
            My.Settings.SAT_InscricaoMunicipal = value
        End Set
    End Property

    ''' <summary>
    ''' Integer code compared in SAT_MFE, where only the values 3 and 4 enable the result.
    ''' </summary>
    Public Shared Property SAT_Fabricante() As Integer
        Get
            Return My.Settings.SAT_Fabricante
        End Get
        Set(ByVal value As Integer)
            My.Settings.SAT_Fabricante = value
        End Set
    End Property

    ''' <summary>
    ''' Número serial da última emissão do sat (somente para TEF).
    ''' </summary>
    Public Shared Property SAT_NumeroUltimaEmissao() As String
        Get
            Return My.Settings.SAT_NumeroUltimaEmissao
        End Get
        Set(ByVal value As String)
            My.Settings.SAT_NumeroUltimaEmissao = value
        End Set
    End Property

    ''' <summary>
    ''' Armazena o diretório de salvamento dos arquivos da utilização sat.
    ''' </summary>
    Public Shared Property SAT_DiretorioSalvamentoArquivos() As String
        Get
            Return My.Settings.SAT_DiretorioSalvamentoArquivos
        End Get
        Set(ByVal value As String)
            My.Settings.SAT_DiretorioSalvamentoArquivos = value
        End Set
    End Property

    ''' <summary>
    ''' Armazena o diretório de salvamento dos arquivos de output da utilização sat.
    ''' </summary>
    Public Shared Property SAT_DiretorioSalvamentoArquivosOutput() As String
        Get
            Return My.Settings.SAT_DiretorioSalvamentoArquivosOUTPUT
        End Get
        Set(ByVal value As String)
            My.Settings.SAT_DiretorioSalvamentoArquivosOUTPUT = value
        End Set
    End Property

    ''' <summary>
    ''' Armazena o diretório de salvamento dos arquivos de input da utilização sat.
    ''' </summary>
    Public Shared Property SAT_DiretorioSalvamentoArquivosInput() As String
        Get
            Return My.Settings.SAT_DiretorioSalvamentoArquivosINPUT
        End Get
        Set(ByVal value As String)
            My.Settings.SAT_DiretorioSalvamentoArquivosINPUT = value
        End Set
    End Property

    ''' <summary>
    ''' Valor a ser definido para solcitiar cpf ou cnpj caso esteja habilita a opção.
    ''' </summary>
    Public Shared Property SAT_SolicitarCpfCnpjValor() As Decimal
        Get
            Return My.Settings.SAT_SolicitarCpfCnpjValor
        End Get
        Set(ByVal value As Decimal)
            My.Settings.SAT_SolicitarCpfCnpjValor = value
        End Set
    End Property

    ''' <summary>
    ''' Informa se deve solicitar o cpf ou cnpj do customer para a emissão da nota caso tenha.
    ''' </summary>
    Public Shared Property SAT_SolicitarCpfCnpj() As Boolean
        Get
            Return My.Settings.SAT_SolicitarCpfCnpj
        End Get
        Set(ByVal value As Boolean)
            My.Settings.SAT_SolicitarCpfCnpj = value
        End Set
    End Property

    ''' <summary>
    ''' Informa se o SAT está habilitado para emissão de MFe.
    ''' </summary>
    Public Shared ReadOnly Property SAT_MFE() As Boolean
        Get
            ' Truth table: NFCe_MFE_CE_Ativada True gives True whatever the SAT settings are;
            ' otherwise the result is True only when SAT_Ativado is True and SAT_Fabricante is 3
            ' or 4. Example: active with manufacturer 2 gives False. Nothing is stored for this
            ' value; it is recomputed on each read.
            Dim mResultado As Boolean = False

            If NFCe_MFE_CE_Ativada Then
                mResultado = True
            Else
                If Not SAT_Ativado Then
                    mResultado = False
                ElseIf SAT_Fabricante = 3 OrElse SAT_Fabricante = 4 Then
                    mResultado = True
                Else
                    mResultado = False
                End If
            End If

            Return mResultado
        End Get
    End Property

    ''' <summary>
    ''' Plain pass-through with no JsonProperty, so it is not marked for Json.NET.
    ''' </summary>
    Public Shared Property SAT_DesativarIntegrador() As Boolean
        Get
            Return My.Settings.SAT_DesativarIntegrador
        End Get
        Set(ByVal value As Boolean)
            My.Settings.SAT_DesativarIntegrador = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared ReadOnly Property TEF_HABILITAR_POS() As Boolean
        Get
            ' Always False, with no setter and no backing setting; TEF_HABILITAR_POS2 below is the
            ' stored one.
            Return False
        End Get
    End Property

    <JsonProperty>
    Public Shared Property TEF_HABILITAR_POS2() As Boolean
        Get
            Return My.Settings.TEF_HABILITAR_POS2
        End Get
        Set(ByVal value As Boolean)
            My.Settings.TEF_HABILITAR_POS2 = value
        End Set
    End Property

    ''' <summary>
    ''' Informa se a empresa permite vários cartões cadastrados.
    ''' </summary>
    <JsonProperty>
    Public Shared Property TEF_VariosCartoes() As Boolean
        Get
            ' The getter always returns True and ignores the stored value, while the setter still
            ' writes it, so assigning False changes nothing read through this property, yet
            ' GetConfigurationValue("TEF_VariosCartoes") returns what was stored.
            Return True
        End Get
        Set(ByVal value As Boolean)
            My.Settings.TEF_VariosCartoes = value
        End Set
    End Property


    ''' <summary>
    ''' Maps to the setting TEF_TDReq and, unlike the neighbouring file-name settings, has no
    ''' JsonProperty.
    ''' </summary>
    Public Shared Property TEF_TDREQ() As String
        Get
            Return My.Settings.TEF_TDReq
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_TDReq = value
        End Set
    End Property

    ''' <summary>
    ''' Arquivo com a resposta do TEF deveria ser TEF_H2.TXT como definido nos arquivos do TEF padrão.
    ''' </summary>
    <JsonProperty()>
    Public Shared Property TEF_TDRESP() As String
        Get
            Return My.Settings.TEF_TDResp
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_TDResp = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property TEF_HTREQ() As String
        Get
            Return My.Settings.TEF_HTReq
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_HTReq = value
        End Set
    End Property

    ''' <summary>
    ''' Arquivo com a resposta do TEF deveria ser TEF_HT.TXT como definido nos arquivos do TEF padrão.
    ''' </summary>
    <JsonProperty()>
    Public Shared Property TEF_HTRESP() As String
        Get
            Return My.Settings.TEF_HTResp
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_HTResp = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property TEF_FormaVinculadaCartao() As String
        Get
            Return My.Settings.TEF_FormaVinculadaCartao
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_FormaVinculadaCartao = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property TEF_FormaVinculadaDuplicata() As String
        Get
            Return My.Settings.TEF_FormaVinculadaDuplicata
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_FormaVinculadaDuplicata = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property TEF_FormaVinculadaTEFOFF() As String
        Get
            Return My.Settings.TEF_FormaVinculadaTEFOFF
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_FormaVinculadaTEFOFF = value
        End Set
    End Property

    ''' <summary>
    ''' The only TEF_FormaVinculada member without JsonProperty, so it is not marked for Json.NET.
    ''' </summary>
    Public Shared Property TEF_FormaVinculadaOutros() As String
        Get
            Return My.Settings.TEF_FormaVinculadaOutros
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_FormaVinculadaOutros = value
        End Set
    End Property


    ''' <summary>
    ''' TEF_PortaImpressora's setter reads this value to pick which INI file to update, so assign
    ''' the model before the port; setting the port first writes to the previous model's file.
    ''' </summary>
    <JsonProperty()>
    Public Shared Property TEF_ModeloImpressora() As Fiscal.Modelos.Modelo
        Get
            Return My.Settings.TEF_ModeloImpressora
        End Get
        Set(ByVal value As Fiscal.Modelos.Modelo)
            My.Settings.TEF_ModeloImpressora = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property TEF_PortaImpressora() As String
        Get
            Return My.Settings.TEF_PortaImpressora
        End Get
        Set(ByVal value As String)
            ' The setting is stored before the lock is taken, so it changes even when the model is
            ' not one of the three written below.
            My.Settings.TEF_PortaImpressora = value

            ' INI writes run inside SyncLock on thisLock, so two threads setting the port cannot
            ' write a file at the same moment.
            SyncLock thisLock
                If TEF_ModeloImpressora = Fiscal.Modelos.Modelo.BEMATECH Then
                    ' Format argument 1 is the prefix and argument 0 the value, so "3" is written
                    ' as "COM3" and "USB" as "USB". This path uses BematechArquivoConfigIni as
                    ' given, while the ELGIN and SWEDA paths are joined to the executable folder.
                    Kernel.Profile.Escrever("Sistema", "Porta", String.Format("{1}{0}", value, IIf(value = "USB", String.Empty, "COM")), Configuracao.Informacoes.BematechArquivoConfigIni)
                End If

                If TEF_ModeloImpressora = Fiscal.Modelos.Modelo.ELGIN Then
                    Kernel.Profile.Escrever("Sistema", "Porta", String.Format("{1}{0}", value, IIf(value = "USB", String.Empty, "COM")), IO.Path.Combine(Configuracao.Informacoes.PastaExecutavel(), Configuracao.Informacoes.ElginArquivoConfig))
                End If

                If TEF_ModeloImpressora = Fiscal.Modelos.Modelo.SWEDA Then
                    ' Uses section "COMUNICAÇÃO" and key "PORTA" rather than "Sistema" and
                    ' "Porta"; the three checks are independent and models other than these three
                    ' write no INI file at all.
                    Kernel.Profile.Escrever("COMUNICAÇÃO", "PORTA", String.Format("{1}{0}", value, IIf(value = "USB", String.Empty, "COM")), IO.Path.Combine(Configuracao.Informacoes.PastaExecutavel(), Configuracao.Informacoes.SwedaArquivoConfig))
                End If
            End SyncLock

        End Set
    End Property

    <JsonProperty>
    Public Shared Property TEF_PortaVelocidade() As Integer
        Get
            Return My.Settings.TEF_PortaVelocidade
        End Get
        Set(ByVal value As Integer)
            My.Settings.TEF_PortaVelocidade = value
        End Set
    End Property

    ''' <summary>
    ''' Sempre vai ficar como false, conforme iniciativa de 28/6/2018
    ''' </summary>
    <JsonProperty()>
    Public Shared ReadOnly Property TEF_ECFOFF() As Boolean
        Get
            ' Always False, read-only and with no backing setting.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Short-typed, so a by-name write goes through CShort and anything above 32767 is rejected and
    ''' swallowed by SetConfiguracao.
    ''' </summary>
    <JsonProperty()>
    Public Shared Property TEF_QTD_VIAS() As Short
        Get
            Return My.Settings.TEF_QTD_VIAS
        End Get
        Set(ByVal value As Short)
            My.Settings.TEF_QTD_VIAS = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property TEF_PermitirTroco() As Boolean
        Get
            Return My.Settings.TEF_PermitirTroco
        End Get
        Set(ByVal value As Boolean)
            My.Settings.TEF_PermitirTroco = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared ReadOnly Property VENDAS_CarregarTabelaCartoes() As Boolean
        Get
            ' Always True, read-only and with no backing setting.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Enum-typed, so SetConfiguracao reaches it through Enum.Parse, which takes a member name or
    ''' its number as text.
    ''' </summary>
    <JsonProperty()>
    Public Shared Property TEF_TipoVia() As Fiscal.Tipos.TEF.TipoViaTEF
        Get
            Return My.Settings.TEF_TipoVia
        End Get
        Set(ByVal value As Fiscal.Tipos.TEF.TipoViaTEF)
            My.Settings.TEF_TipoVia = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property TEF_Endereco1() As String
        Get
            Return My.Settings.TEF_Endereco1
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_Endereco1 = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property TEF_Endereco2() As String
        Get
            Return My.Settings.TEF_Endereco2
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_Endereco2 = value
        End Set
    End Property

    ''' <summary>
    ''' Ports are kept as strings with no numeric validation, so a non-numeric value is stored as
    ''' is; TEF_Porta2 behaves the same.
    ''' </summary>
    <JsonProperty()>
    Public Shared Property TEF_Porta1() As String
        Get
            Return My.Settings.TEF_Porta1
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_Porta1 = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property TEF_Porta2() As String
        Get
            Return My.Settings.TEF_Porta2
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_Porta2 = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property TEF_Estabelecimento() As String
        Get
            Return My.Settings.TEF_Estabelecimento
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_Estabelecimento = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property TEF_Loja() As String
        Get
            Return My.Settings.TEF_Loja
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_Loja = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property TEF_PDV() As String
        Get
            Return My.Settings.TEF_PDV
        End Get
        Set(ByVal value As String)
            My.Settings.TEF_PDV = value
        End Set
    End Property
End Class
