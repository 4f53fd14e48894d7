' Exposes integration options, grouped by name prefix, as shared properties on MireriaConfig; each
' getter reads and each setter writes the My.Settings entry of the same name. There is no cache
' and no validation in between, so a write is seen by the next read anywhere in the process, and
' it reaches the settings file only when My.Settings.Save runs. QueroBonus_ExibirEmPagamentos is
' the one property that converts explicitly, showing a Boolean setting as a String. Properties
' carrying JsonPropertyAttribute are marked for Json.NET, which uses the property name as the key
' because the attribute gives no name.
Partial Public Class MireriaConfig

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property IFOOD_EditarPedido() As Boolean
        Get
            ' Each call reads the live settings value, so whatever the setter last stored, or what
            ' a reload put into My.Settings, is what comes back. Because the attribute carries no
            ' name, Json.NET keys this under IFOOD_EditarPedido; renaming the property renames the
            ' JSON key, and JSON written under the old name no longer maps onto it.
            Return My.Settings.IFOOD_EditarPedido
        End Get
        Set(value As Boolean)
            ' This assignment compiles only because the setting is user-scoped: the settings
            ' designer generates read-only members for application-scoped entries. The new value
            ' stays in memory until My.Settings.Save runs, so if the process ends without saving,
            ' the change is lost.
            My.Settings.IFOOD_EditarPedido = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property IFOOD_QrcodeViaEntregador() As Boolean
        Get
            ' Boolean settings are value types and never read as Nothing; until something assigns
            ' the setting, the getter returns the default declared for it.
            Return My.Settings.IFOOD_QrcodeViaEntregador
        End Get
        Set(value As Boolean)
            My.Settings.IFOOD_QrcodeViaEntregador = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property IFOOD_ClientId() As String
        Get
            ' A blank or whitespace-only string passes through unchanged; nothing here trims or
            ' rejects it, so any check for a missing id has to happen where the value is used.
            Return My.Settings.IFOOD_ClientId
        End Get
        Set(value As String)
            My.Settings.IFOOD_ClientId = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property IFOOD_ClientSecret() As String
        Get
            Return My.Settings.IFOOD_ClientSecret
        End Get
        Set(value As String)
            ' Credential-style strings in this group are stored and returned exactly as given, and
            ' because they carry the attribute they are serialized along with the rest of the
            ' marked set.
            My.Settings.IFOOD_ClientSecret = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property IFOOD_MerchanteUsername() As String
        Get
            Return My.Settings.IFOOD_MerchanteUsername
        End Get
        Set(value As String)
            My.Settings.IFOOD_MerchanteUsername = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property IFOOD_MerchantePassword() As String
        Get
            ' The property name must match the generated My.Settings member exactly, spelling
            ' included, because each setting is exposed there as a strongly typed member; renaming
            ' either side without the other fails to compile.
            Return My.Settings.IFOOD_MerchantePassword
        End Get
        Set(value As String)
            My.Settings.IFOOD_MerchantePassword = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property IFOOD_MerchanteId() As String
        Get
            ' The merchant id, username and password are three independent settings; updating one
            ' leaves the other two as they were.
            Return My.Settings.IFOOD_MerchanteId
        End Get
        Set(value As String)
            My.Settings.IFOOD_MerchanteId = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property IFOOD_UserCode() As String
        Get
            Return My.Settings.IFOOD_UserCode
        End Get
        Set(value As String)
            My.Settings.IFOOD_UserCode = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property IFOOD_UserCodeUrl() As String
        Get
            ' Held as plain text; no format check is made on the stored value.
            Return My.Settings.IFOOD_UserCodeUrl
        End Get
        Set(value As String)
            My.Settings.IFOOD_UserCodeUrl = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property IFOOD_AutrizationCodeVerifier() As String
        Get
            Return My.Settings.IFOOD_AutrizationCodeVerifier
        End Get
        Set(value As String)
            ' The code verifier, user code and activation code are separate entries, and nothing
            ' in this class links them: writing one neither clears nor refreshes the others, so a
            ' caller that replaces one must write the rest itself if they belong together.
            My.Settings.IFOOD_AutrizationCodeVerifier = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property IFOOD_AtivationCode() As String
        Get
            Return My.Settings.IFOOD_AtivationCode
        End Get
        Set(value As String)
            My.Settings.IFOOD_AtivationCode = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property IFOOD_Token() As String
        Get
            Return My.Settings.IFOOD_Token
        End Get
        Set(value As String)
            ' Each write replaces the stored token outright; no expiry or timestamp is kept beside
            ' it in this class.
            My.Settings.IFOOD_Token = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property IFOOD_ApiVersionCardapio() As String
        Get
            ' Stored as a string, so no version format is enforced.
            Return My.Settings.IFOOD_ApiVersionCardapio
        End Get
        Set(value As String)
            My.Settings.IFOOD_ApiVersionCardapio = value
        End Set
    End Property

    ''' <summary>
    ''' The NorteNex options are the last group marked for export before the unmarked block that
    ''' starts with Uber Eats.
    ''' </summary>
    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property NorteNex_Ativado() As Boolean
        Get
            ' NorteNex_Ativado is stored apart from the credentials below, so turning it off
            ' leaves the username and password in settings.
            Return My.Settings.NorteNex_Ativado
        End Get
        Set(value As Boolean)
            My.Settings.NorteNex_Ativado = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property NorteNex_Username() As String
        Get
            ' Returned as stored, with no trimming.
            Return My.Settings.NorteNex_Username
        End Get
        Set(value As String)
            My.Settings.NorteNex_Username = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property NorteNex_Password() As String
        Get
            Return My.Settings.NorteNex_Password
        End Get
        Set(value As String)
            My.Settings.NorteNex_Password = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property NorteNex_AmbienteTeste() As Boolean
        Get
            ' Changing this flag only updates the stored value; nothing in this class reloads
            ' other settings or connections when it flips.
            Return My.Settings.NorteNex_AmbienteTeste
        End Get
        Set(value As Boolean)
            My.Settings.NorteNex_AmbienteTeste = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property NorteNex_AvisoSonoro() As Boolean
        Get
            Return My.Settings.NorteNex_AvisoSonoro
        End Get
        Set(value As Boolean)
            My.Settings.NorteNex_AvisoSonoro = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property NorteNex_ImprimirDeliveryAoAceitar() As Boolean
        Get
            ' This print-on-accept flag and the print-on-dispatch flag below are independent, so
            ' both, one or neither may be true.
            Return My.Settings.NorteNex_ImprimirDeliveryAoAceitar
        End Get
        Set(value As Boolean)
            My.Settings.NorteNex_ImprimirDeliveryAoAceitar = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property NorteNex_ImprimirDeliveryAoDespachar() As Boolean
        Get
            ' Unlike the later groups, whose print flags are named ImprimirAo..., this group names
            ' them ImprimirDeliveryAo...; a search for one spelling misses the other.
            Return My.Settings.NorteNex_ImprimirDeliveryAoDespachar
        End Get
        Set(value As Boolean)
            My.Settings.NorteNex_ImprimirDeliveryAoDespachar = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property NorteNex_RetiradaTefOff() As Boolean
        Get
            ' A plain Boolean passthrough with no dependency on the other NorteNex flags.
            Return My.Settings.NorteNex_RetiradaTefOff
        End Get
        Set(value As Boolean)
            My.Settings.NorteNex_RetiradaTefOff = value
        End Set
    End Property

    ''' <summary>
    ''' From here on, no property carries JsonPropertyAttribute until the pre-sale checking group.
    ''' The Uber Eats, Pedeai, AiqFome, QuadeRix, QueroDelivery, Pix, QueroBonus and VendaMais
    ''' options are therefore outside the marked export set. Adding the attribute moves an option
    ''' into that set.
    ''' </summary>
    Public Shared Property UberEats_Ativado() As Boolean
        Get
            ' The enable flag and the ClientId, ClientSecret and StoreId entries are stored
            ' separately, so disabling the integration leaves the identifiers in settings.
            Return My.Settings.UberEats_Ativado
        End Get
        Set(value As Boolean)
            My.Settings.UberEats_Ativado = value
        End Set
    End Property

    Public Shared Property UberEats_ClientId() As String
        Get
            Return My.Settings.UberEats_ClientId
        End Get
        Set(value As String)
            My.Settings.UberEats_ClientId = value
        End Set
    End Property

    Public Shared Property UberEats_ClientSecret() As String
        Get
            Return My.Settings.UberEats_ClientSecret
        End Get
        Set(value As String)
            My.Settings.UberEats_ClientSecret = value
        End Set
    End Property

    Public Shared Property UberEats_StoreId() As String
        Get
            ' The store id is a string here, so no numeric range applies.
            Return My.Settings.UberEats_StoreId
        End Get
        Set(value As String)
            My.Settings.UberEats_StoreId = value
        End Set
    End Property

    Public Shared Property UberEats_TocarAvisoSonoro() As Boolean
        Get
            ' The sound and print flags in this group are independent Booleans; this class does
            ' not require the integration to be enabled before they can be set.
            Return My.Settings.UberEats_TocarAvisoSonoro
        End Get
        Set(value As Boolean)
            My.Settings.UberEats_TocarAvisoSonoro = value
        End Set
    End Property

    Public Shared Property UberEats_ImprimirAoDespachar() As Boolean
        Get
            Return My.Settings.UberEats_ImprimirAoDespachar
        End Get
        Set(value As Boolean)
            My.Settings.UberEats_ImprimirAoDespachar = value
        End Set
    End Property

    Public Shared Property UberEats_ImprimirAoAceitar() As Boolean
        Get
            Return My.Settings.UberEats_ImprimirAoAceitar
        End Get
        Set(value As Boolean)
            My.Settings.UberEats_ImprimirAoAceitar = value
        End Set
    End Property

    Public Shared Property UberEats_Homologacao() As Boolean
        Get
            ' This group calls its test-environment flag _Homologacao, where several other groups
            ' use _AmbienteTeste, SoftDelivery uses _AmbienteDeTestes and Pix uses
            ' _AmbienteTestes, so a search for one suffix will not find the others.
            Return My.Settings.UberEats_Homologacao
        End Get
        Set(value As Boolean)
            My.Settings.UberEats_Homologacao = value
        End Set
    End Property

    Public Shared Property Pedeai_Ativado() As Boolean
        Get
            Return My.Settings.Pedeai_Ativado
        End Get
        Set(value As Boolean)
            My.Settings.Pedeai_Ativado = value
        End Set
    End Property

    Public Shared Property Pedeai_MerchantId() As String
        Get
            ' This group stores only a merchant id, with no client secret or password of its own.
            Return My.Settings.Pedeai_MerchantId
        End Get
        Set(value As String)
            My.Settings.Pedeai_MerchantId = value
        End Set
    End Property

    Public Shared Property Pedeai_AmbienteTeste() As Boolean
        Get
            ' Read straight from settings each time; toggling it takes effect on the next read,
            ' with no restart step here.
            Return My.Settings.Pedeai_AmbienteTeste
        End Get
        Set(value As Boolean)
            My.Settings.Pedeai_AmbienteTeste = value
        End Set
    End Property

    Public Shared Property Pedeai_TocarAvisoSonoro() As Boolean
        Get
            Return My.Settings.Pedeai_TocarAvisoSonoro
        End Get
        Set(value As Boolean)
            My.Settings.Pedeai_TocarAvisoSonoro = value
        End Set
    End Property

    Public Shared Property Pedeai_ImprimirAoDespachar() As Boolean
        Get
            Return My.Settings.Pedeai_ImprimirAoDespachar
        End Get
        Set(value As Boolean)
            My.Settings.Pedeai_ImprimirAoDespachar = value
        End Set
    End Property

    Public Shared Property Pedeai_ImprimirAoAceitar() As Boolean
        Get
            Return My.Settings.Pedeai_ImprimirAoAceitar
        End Get
        Set(value As Boolean)
            My.Settings.Pedeai_ImprimirAoAceitar = value
        End Set
    End Property

    Public Shared Property AiqFome_Ativado() As Boolean
        Get
            ' The enable flag does not gate the other AiqFome properties; each can be read and
            ' written whatever it holds.
            Return My.Settings.AiqFome_Ativado
        End Get
        Set(value As Boolean)
            My.Settings.AiqFome_Ativado = value
        End Set
    End Property

    Public Shared Property AiqFome_StoreId() As Integer
        Get
            ' An Integer setting, so the store id must fit in Int32 and reads as the setting's
            ' declared default until assigned. AiqFome_Stores is a separate String setting;
            ' writing this id does not change it, nor the reverse.
            Return My.Settings.AiqFome_StoreId
        End Get
        Set(value As Integer)
            My.Settings.AiqFome_StoreId = value
        End Set
    End Property

    Public Shared Property AiqFome_UserName() As String
        Get
            Return My.Settings.AiqFome_UserName
        End Get
        Set(value As String)
            My.Settings.AiqFome_UserName = value
        End Set
    End Property

    Public Shared Property AiqFome_Password() As String
        Get
            ' Returned exactly as stored.
            Return My.Settings.AiqFome_Password
        End Get
        Set(value As String)
            My.Settings.AiqFome_Password = value
        End Set
    End Property

    Public Shared Property AiqFome_AmbienteTeste() As Boolean
        Get
            Return My.Settings.AiqFome_AmbienteTeste
        End Get
        Set(value As Boolean)
            My.Settings.AiqFome_AmbienteTeste = value
        End Set
    End Property

    Public Shared Property AiqFome_TocarAvisoSonoro() As Boolean
        Get
            Return My.Settings.AiqFome_TocarAvisoSonoro
        End Get
        Set(value As Boolean)
            My.Settings.AiqFome_TocarAvisoSonoro = value
        End Set
    End Property

    Public Shared Property AiqFome_ImprimirAoDespachar() As Boolean
        Get
            Return My.Settings.AiqFome_ImprimirAoDespachar
        End Get
        Set(value As Boolean)
            My.Settings.AiqFome_ImprimirAoDespachar = value
        End Set
    End Property

    Public Shared Property AiqFome_ImprimirAoAceitar() As Boolean
        Get
            Return My.Settings.AiqFome_ImprimirAoAceitar
        End Get
        Set(value As Boolean)
            My.Settings.AiqFome_ImprimirAoAceitar = value
        End Set
    End Property

    Public Shared Property AiqFome_Stores() As String
        Get
            ' The whole value is one string; this accessor does no parsing, so whatever structure
            ' it holds is kept and returned as given.
            Return My.Settings.AiqFome_Stores
        End Get
        Set(value As String)
            My.Settings.AiqFome_Stores = value
        End Set
    End Property

    ''' <summary>
    ''' QuadeRix keeps its establishment id as a string, unlike AiqFome_StoreId.
    ''' </summary>
    Public Shared Property QuadeRix_Ativado() As Boolean
        Get
            Return My.Settings.QuadeRix_Ativado
        End Get
        Set(value As Boolean)
            My.Settings.QuadeRix_Ativado = value
        End Set
    End Property

    Public Shared Property QuadeRix_TokenEstabelecimento() As String
        Get
            ' The token and the establishment id are independent entries; replacing one does not
            ' update the other.
            Return My.Settings.QuadeRix_TokenEstabelecimento
        End Get
        Set(value As String)
            My.Settings.QuadeRix_TokenEstabelecimento = value
        End Set
    End Property

    Public Shared Property QuadeRix_IdEstabelecimento() As String
        Get
            Return My.Settings.QuadeRix_IdEstabelecimento
        End Get
        Set(value As String)
            My.Settings.QuadeRix_IdEstabelecimento = value
        End Set
    End Property

    Public Shared Property QuadeRix_AmbienteTeste() As Boolean
        Get
            ' Only the stored flag changes; no other QuadeRix setting depends on it here.
            Return My.Settings.QuadeRix_AmbienteTeste
        End Get
        Set(value As Boolean)
            My.Settings.QuadeRix_AmbienteTeste = value
        End Set
    End Property

    Public Shared Property QuadeRix_TocarAvisoSonoro() As Boolean
        Get
            Return My.Settings.QuadeRix_TocarAvisoSonoro
        End Get
        Set(value As Boolean)
            My.Settings.QuadeRix_TocarAvisoSonoro = value
        End Set
    End Property

    Public Shared Property QuadeRix_ImprimirAoDespachar() As Boolean
        Get
            Return My.Settings.QuadeRix_ImprimirAoDespachar
        End Get
        Set(value As Boolean)
            My.Settings.QuadeRix_ImprimirAoDespachar = value
        End Set
    End Property

    Public Shared Property QuadeRix_ImprimirAoAceitar() As Boolean
        Get
            Return My.Settings.QuadeRix_ImprimirAoAceitar
        End Get
        Set(value As Boolean)
            My.Settings.QuadeRix_ImprimirAoAceitar = value
        End Set
    End Property

    ''' <summary>
    ''' QueroDelivery has the same flag layout as Pedeai and QuadeRix, with a place id and token as
    ''' its identifiers.
    ''' </summary>
    Public Shared Property QueroDelivery_Ativado() As Boolean
        Get
            Return My.Settings.QueroDelivery_Ativado
        End Get
        Set(value As Boolean)
            My.Settings.QueroDelivery_Ativado = value
        End Set
    End Property

    Public Shared Property QueroDelivery_PlaceId() As String
        Get
            ' The place id and token below are stored as given, with no format check.
            Return My.Settings.QueroDelivery_PlaceId
        End Get
        Set(value As String)
            My.Settings.QueroDelivery_PlaceId = value
        End Set
    End Property

    Public Shared Property QueroDelivery_Token() As String
        Get
            Return My.Settings.QueroDelivery_Token
        End Get
        Set(value As String)
            My.Settings.QueroDelivery_Token = value
        End Set
    End Property

    Public Shared Property QueroDelivery_AmbienteTeste() As Boolean
        Get
            ' Flag passthrough; the value written is the value next read.
            Return My.Settings.QueroDelivery_AmbienteTeste
        End Get
        Set(value As Boolean)
            My.Settings.QueroDelivery_AmbienteTeste = value
        End Set
    End Property

    Public Shared Property QueroDelivery_TocarAvisoSonoro() As Boolean
        Get
            Return My.Settings.QueroDelivery_TocarAvisoSonoro
        End Get
        Set(value As Boolean)
            My.Settings.QueroDelivery_TocarAvisoSonoro = value
        End Set
    End Property

    Public Shared Property QueroDelivery_ImprimirAoDespachar() As Boolean
        Get
            Return My.Settings.QueroDelivery_ImprimirAoDespachar
        End Get
        Set(value As Boolean)
            My.Settings.QueroDelivery_ImprimirAoDespachar = value
        End Set
    End Property

    Public Shared Property QueroDelivery_ImprimirAoAceitar() As Boolean
        Get
            Return My.Settings.QueroDelivery_ImprimirAoAceitar
        End Get
        Set(value As Boolean)
            My.Settings.QueroDelivery_ImprimirAoAceitar = value
        End Set
    End Property

    Public Shared Property Pix_Ativado() As Boolean
        Get
            ' The enable flag is a separate setting from the password-prompt, print and account
            ' options below, and none of those read it here.
            Return My.Settings.Pix_Ativado
        End Get
        Set(value As Boolean)
            My.Settings.Pix_Ativado = value
        End Set
    End Property

    Public Shared Property Pix_SolicitarSenhaExtrato() As Boolean
        Get
            ' The statement, transfer and refund-screen password prompts are three independent
            ' flags, so enabling one does not enable the others.
            Return My.Settings.Pix_SolicitarSenhaExtrato
        End Get
        Set(value As Boolean)
            My.Settings.Pix_SolicitarSenhaExtrato = value
        End Set
    End Property

    Public Shared Property Pix_ExibirTelaPagamento() As Boolean
        Get
            Return My.Settings.Pix_ExibirTelaPagamento
        End Get
        Set(value As Boolean)
            My.Settings.Pix_ExibirTelaPagamento = value
        End Set
    End Property

    Public Shared Property Pix_SolicitarSenhaTransferencia() As Boolean
        Get
            Return My.Settings.Pix_SolicitarSenhaTransferencia
        End Get
        Set(value As Boolean)
            My.Settings.Pix_SolicitarSenhaTransferencia = value
        End Set
    End Property

    Public Shared Property Pix_SolicitarSenhaTelaEstorno() As Boolean
        Get
            Return My.Settings.Pix_SolicitarSenhaTelaEstorno
        End Get
        Set(value As Boolean)
            My.Settings.Pix_SolicitarSenhaTelaEstorno = value
        End Set
    End Property

    Public Shared Property Pix_AmbienteTestes() As Boolean
        Get
            ' Note the suffix _AmbienteTestes, which differs from the _AmbienteTeste used by
            ' several other groups; use it as it stands.
            Return My.Settings.Pix_AmbienteTestes
        End Get
        Set(value As Boolean)
            My.Settings.Pix_AmbienteTestes = value
        End Set
    End Property

    Public Shared Property Pix_ImprimirPagamento() As Boolean
        Get
            ' Payment, refund and transfer printing are separate flags, each read on its own.
            Return My.Settings.Pix_ImprimirPagamento
        End Get
        Set(value As Boolean)
            My.Settings.Pix_ImprimirPagamento = value
        End Set
    End Property

    Public Shared Property Pix_ImprimirEstorno() As Boolean
        Get
            Return My.Settings.Pix_ImprimirEstorno
        End Get
        Set(value As Boolean)
            My.Settings.Pix_ImprimirEstorno = value
        End Set
    End Property

    Public Shared Property Pix_ImprimirTransferencia() As Boolean
        Get
            Return My.Settings.Pix_ImprimirTransferencia
        End Get
        Set(value As Boolean)
            My.Settings.Pix_ImprimirTransferencia = value
        End Set
    End Property

    Public Shared Property Pix_PortaPinpad() As String
        Get
            ' The pinpad port is free text, so any port naming is accepted and nothing is checked
            ' here.
            Return My.Settings.Pix_PortaPinpad
        End Get
        Set(value As String)
            My.Settings.Pix_PortaPinpad = value
        End Set
    End Property

    Public Shared Property Pix_ClientId() As String
        Get
            Return My.Settings.Pix_ClientId
        End Get
        Set(value As String)
            My.Settings.Pix_ClientId = value
        End Set
    End Property

    Public Shared Property Pix_ClientSecret() As String
        Get
            Return My.Settings.Pix_ClientSecret
        End Get
        Set(value As String)
            My.Settings.Pix_ClientSecret = value
        End Set
    End Property

    Public Shared Property Pix_ContaPrincipalId() As String
        Get
            ' The account id, bank name and institution name are three unlinked settings;
            ' switching the main account means writing all three, or the names keep describing the
            ' previous account.
            Return My.Settings.Pix_ContaPrincipalId
        End Get
        Set(value As String)
            My.Settings.Pix_ContaPrincipalId = value
        End Set
    End Property

    Public Shared Property Pix_ContaPrincipalBankName() As String
        Get
            Return My.Settings.Pix_ContaPrincipalBankName
        End Get
        Set(value As String)
            My.Settings.Pix_ContaPrincipalBankName = value
        End Set
    End Property

    Public Shared Property Pix_ContaPrincipalInstitutionName() As String
        Get
            Return My.Settings.Pix_ContaPrincipalInstitutionName
        End Get
        Set(value As String)
            My.Settings.Pix_ContaPrincipalInstitutionName = value
        End Set
    End Property

    Public Shared Property Pix_ValorMinimo() As Double
        Get
            ' A Double setting: amounts are stored as binary floating point, so a value such as
            ' 0.1 is held as the nearest Double, and comparisons with currency amounts may need
            ' rounding. Negative values are not rejected here.
            Return My.Settings.Pix_ValorMinimo
        End Get
        Set(value As Double)
            My.Settings.Pix_ValorMinimo = value
        End Set
    End Property

    Public Shared Property Pix_ContasBancarias() As String
        Get
            ' Kept as a single string; no parsing or validation happens in this accessor.
            Return My.Settings.Pix_ContasBancarias
        End Get
        Set(value As String)
            My.Settings.Pix_ContasBancarias = value
        End Set
    End Property

    Public Shared Property QueroBonus_Ativado() As Boolean
        Get
            ' The enable flag does not gate the credential or test-status properties below.
            Return My.Settings.QueroBonus_Ativado
        End Get
        Set(value As Boolean)
            My.Settings.QueroBonus_Ativado = value
        End Set
    End Property

    Public Shared Property QueroBonus_AmbienteTeste() As Boolean
        Get
            Return My.Settings.QueroBonus_AmbienteTeste
        End Get
        Set(value As Boolean)
            My.Settings.QueroBonus_AmbienteTeste = value
        End Set
    End Property

    Public Shared Property QueroBonus_ClientId() As String
        Get
            Return My.Settings.QueroBonus_ClientId
        End Get
        Set(value As String)
            My.Settings.QueroBonus_ClientId = value
        End Set
    End Property

    Public Shared Property QueroBonus_ClientSecret() As String
        Get
            Return My.Settings.QueroBonus_ClientSecret
        End Get
        Set(value As String)
            My.Settings.QueroBonus_ClientSecret = value
        End Set
    End Property

    Public Shared Property QueroBonus_ExibirEmPagamentos() As String
        Get
            ' The Boolean setting is shown as a String: CStr gives "True" or "False", so a value
            ' read here and written back through the setter round-trips unchanged.
            Return CStr(My.Settings.QueroBonus_ExibirEmPagamentos)
        End Get
        Set(value As String)
            ' CBool accepts "True" or "False" in any letter case and also numeric text, so "0"
            ' stores False and "2" stores True. Text it cannot convert, such as "yes" or an empty
            ' string, raises InvalidCastException and the setting is left as it was.
            My.Settings.QueroBonus_ExibirEmPagamentos = CBool(value)
        End Set
    End Property

    Public Shared Property QueroBonus_TesteRealizado() As Boolean
        Get
            Return My.Settings.QueroBonus_TesteRealizado
        End Get
        Set(value As Boolean)
            My.Settings.QueroBonus_TesteRealizado = value
        End Set
    End Property

    Public Shared Property QueroBonus_DataTesteRealizado() As Date
        Get
            ' Date is a value type, so this never reads as Nothing. The date is stored apart from
            ' QueroBonus_TesteRealizado, so setting that flag does not stamp a date here; both
            ' must be written.
            Return My.Settings.QueroBonus_DataTesteRealizado
        End Get
        Set(value As Date)
            My.Settings.QueroBonus_DataTesteRealizado = value
        End Set
    End Property

    Public Shared Property QueroBonus_VerificationCodeActive() As Boolean
        Get
            ' Plain Boolean passthrough, independent of the other QueroBonus flags.
            Return My.Settings.QueroBonus_VerificationCodeActive
        End Get
        Set(value As Boolean)
            My.Settings.QueroBonus_VerificationCodeActive = value
        End Set
    End Property

    Public Shared Property CupomDescontoVendaMais_Ativado() As Boolean
        Get
            ' The enable flag does not block reading or writing the company id, test flag or
            ' address below.
            Return My.Settings.CupomDescontoVendaMais_Ativado
        End Get
        Set(value As Boolean)
            My.Settings.CupomDescontoVendaMais_Ativado = value
        End Set
    End Property

    Public Shared Property vendamais_company_id() As String
        Get
            ' This setting uses the prefix vendamais_ while the rest of the group uses
            ' CupomDescontoVendaMais_, so a search by the group prefix misses it.
            Return My.Settings.vendamais_company_id
        End Get
        Set(value As String)
            My.Settings.vendamais_company_id = value
        End Set
    End Property

    Public Shared Property CupomDescontoVendaMais_AmbienteTeste() As Boolean
        Get
            Return My.Settings.CupomDescontoVendaMais_AmbienteTeste
        End Get
        Set(value As Boolean)
            My.Settings.CupomDescontoVendaMais_AmbienteTeste = value
        End Set
    End Property

    ''' <summary>
    ''' Address of the VendaMais coupon service (VendasMaisUtil).
    ''' </summary>
    Public Shared Property CupomDescontoVendaMais_Url() As String
        Get
            ' The address is kept as text and is not parsed as a URI here, so a malformed value is
            ' stored without complaint.
            Return My.Settings.CupomDescontoVendaMais_Url
        End Get
        Set(value As String)
            My.Settings.CupomDescontoVendaMais_Url = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property ConferenciaPreVenda_Ativar() As Boolean
        Get
            ' From here the attribute is applied again, so these options are keyed in JSON by
            ' their property names.
            Return My.Settings.ConferenciaPreVenda_Ativar
        End Get
        Set(value As Boolean)
            My.Settings.ConferenciaPreVenda_Ativar = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property ConferenciaPreVenda_ObrigarConferirTodosItens() As Boolean
        Get
            ' This flag can be stored as true while ConferenciaPreVenda_Ativar is false; nothing
            ' in this class ties the two together.
            Return My.Settings.ConferenciaPreVenda_ObrigarConferirTodosItens
        End Get
        Set(value As Boolean)
            My.Settings.ConferenciaPreVenda_ObrigarConferirTodosItens = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property SoftDelivery_HabilitarIntegracao() As Boolean
        Get
            ' The enable, test-environment and credential settings of this group are independent
            ' entries.
            Return My.Settings.SoftDelivery_HabilitarIntegracao
        End Get
        Set(value As Boolean)
            My.Settings.SoftDelivery_HabilitarIntegracao = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property SoftDelivery_AmbienteDeTestes() As Boolean
        Get
            Return My.Settings.SoftDelivery_AmbienteDeTestes
        End Get
        Set(value As Boolean)
            My.Settings.SoftDelivery_AmbienteDeTestes = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property SoftDelivery_ClientId() As String
        Get
            Return My.Settings.SoftDelivery_ClientId
        End Get
        Set(value As String)
            My.Settings.SoftDelivery_ClientId = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property SoftDelivery_ClientSecret() As String
        Get
            Return My.Settings.SoftDelivery_ClientSecret
        End Get
        Set(value As String)
            My.Settings.SoftDelivery_ClientSecret = value
        End Set
    End Property

    Public Shared Property SoftDelivery_AddressGuid() As String
        Get
            ' Unlike the rest of the SoftDelivery group, this property and
            ' SoftDelivery_AddressJson carry no JsonPropertyAttribute, so they are outside the
            ' marked set.
            Return My.Settings.SoftDelivery_AddressGuid
        End Get
        Set(value As String)
            My.Settings.SoftDelivery_AddressGuid = value
        End Set
    End Property

    Public Shared Property SoftDelivery_AddressJson() As String
        Get
            ' JSON text is kept as a plain string and not parsed or validated here; it is also not
            ' tied to SoftDelivery_AddressGuid, so writing one does not update the other.
            Return My.Settings.SoftDelivery_AddressJson
        End Get
        Set(value As String)
            My.Settings.SoftDelivery_AddressJson = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property Softconnect_HabilitarIntegracao() As Boolean
        Get
            ' The enable flag and test flag of this group are separate settings; neither changes
            ' the other.
            Return My.Settings.Softconnect_HabilitarIntegracao
        End Get
        Set(value As Boolean)
            My.Settings.Softconnect_HabilitarIntegracao = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property Softconnect_AmbienteDeTestes() As Boolean
        Get
            Return My.Settings.Softconnect_AmbienteDeTestes
        End Get
        Set(value As Boolean)
            My.Settings.Softconnect_AmbienteDeTestes = value
        End Set
    End Property

    <Global.Newtonsoft.Json.JsonPropertyAttribute()> _
    Public Shared Property Softconnect_ClientId() As String
        Get
            ' Returned exactly as stored; a blank id passes through unchanged.
            Return My.Settings.Softconnect_ClientId
        End Get
        Set(value As String)
            My.Settings.Softconnect_ClientId = value
        End Set
    End Property
End Class
