' Holds a user record with credentials, profile, a discount limit and permission flags, plus a
' Vendedores class of string constants for field names. Newtonsoft attributes map several
' properties to different JSON keys, and the raw JSON funcao and usuario values land in Object
' properties, which hold JToken instances when they arrive as objects or arrays. Clone produces a
' deep copy through BinaryFormatter. It temporarily detaches those JToken values from this
' instance, copies them with DeepClone and puts them back afterwards.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Newtonsoft.Json.Linq

Namespace Modelo

    ''' <summary>
    ''' Clone below relies on BinaryFormatter, so this class, ModeloBase and the runtime type of
    ''' every field (including the Object-typed properties, unless they hold a JToken, which is
    ''' copied separately) must be serializable, or Clone throws SerializationException.
    ''' </summary>
    <Serializable>
    Public Class Vendedor
        Inherits ModeloBase
        Implements ICloneable

        Public Property Nome As String
        Public Property Senha As String
        <IgnorarPropriedade>
        Public Property Logado As Boolean
        <IgnorarPropriedade>
        Public Property Turno As String
        <IgnorarPropriedade>
        Public Property IntegracaoCaixaId As Integer?
        Public Property Loja As String
        Public Property Perfil As String
        ''' <summary>
        ''' Newtonsoft reads and writes this property under the JSON key desconto_percentual rather
        ''' than under its own name.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty("desconto_percentual")>
        Public Property DescontoMaximo As Decimal
        Public Property Desativado As Boolean
        Public Property Supervisor As Boolean
        Public Property Restaurante_TipoViaImpressao As Integer
        Public Property CodigoFuncao As Integer
        ''' <summary>
        ''' Exchanged in JSON under the key numero_cartao_supervisor.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty("numero_cartao_supervisor")>
        Public Property CodigoAutenticacao As String
        Public Property PermissaoCliente As Boolean
        Public Property PermissaoClienteIncluir As Boolean
        Public Property PermissaoClienteAlterar As Boolean
        Public Property PermissaoBaixarContasaReceber As Boolean

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V18)>
        Public Property HabilitarGarcom As Boolean

        ''' <summary>
        ''' The Description attribute exposes the string Vendas_AlterarDadosAposFaturado to code
        ''' that reads it through System.ComponentModel reflection.
        ''' </summary>
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V23)>
        <ComponentModel.Description("Vendas_AlterarDadosAposFaturado")>
        Public Property PermissaoAlterarVendaFaturada As Boolean

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V29)>
        <IgnorarNoRemoto()>
        Public Property BriveVoEmail As String        '- nvarchar(100)
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V29)>
        <IgnorarNoRemoto()>
        <Newtonsoft.Json.JsonProperty("comissao")>
        Public Property BriveVoPercentualComissao As Decimal '- numeric
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V29)>
        <IgnorarNoRemoto()>
        Public Property BriveVoUsuarioID As Integer        '- int
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V29)>
        <IgnorarNoRemoto()>
        <MemoPropriedade()>
        Public Property BriveVoPerfil As String '  as char(1)
        <IgnorarPropriedade()>
        Public Property BriveVoTipoPerfilSelecionado As String '  as char(1)


        ''' <summary>
        ''' JsonIgnore keeps Newtonsoft from touching this string; the JSON funcao key is bound to
        ''' _funcaoObject below instead.
        ''' </summary>
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.v42)>
        <Newtonsoft.Json.JsonIgnore()>
        <IgnorarNoRemoto()>
        Public Property Funcao As String        '- nvarchar(100)

        'Campos para lidar com o valor de "funcao" vindo do remoto aAPI Alrarel
        <Newtonsoft.Json.JsonProperty("funcao")>
        <IgnorarPropriedade()>
        <IgnorarNoRemoto()>
        Public Property _funcaoObject As Object

        ''' <summary>
        ''' Typed Object so any JSON shape is accepted; Newtonsoft stores objects and arrays here as
        ''' JToken and primitives as plain values.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty("usuario")>
        <IgnorarPropriedade()>
        <IgnorarNoRemoto()>
        Public Property Usuario As Object

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.v82)>
        Public Property PermissaoVendaCancelar As Boolean

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.v82)>
        Public Property PermissaoVendaItemExcluir As Boolean

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim funcaoOriginal As Object = _funcaoObject
            Dim usuarioOriginal As Object = Usuario
            Try
                ' Only JToken values are detached; anything else, such as a String, stays in place
                ' and is copied by the formatter itself.
                If TypeOf funcaoOriginal Is JToken Then _funcaoObject = Nothing
                If TypeOf usuarioOriginal Is JToken Then Usuario = Nothing
                Using memoria As New IO.MemoryStream()
                    Dim formatador As New BinaryFormatter()
                    formatador.Serialize(memoria, Me)
                    ' Serialize leaves the stream at its end, so it must be rewound before
                    ' Deserialize can read the graph back.
                    memoria.Position = 0
                    Dim copia As Vendedor = DirectCast(formatador.Deserialize(memoria), Vendedor)
                    ' DeepClone gives the copy its own tokens, so edits to the copy's JSON never
                    ' reach the original.
                    If TypeOf funcaoOriginal Is JToken Then copia._funcaoObject = DirectCast(funcaoOriginal, JToken).DeepClone()
                    If TypeOf usuarioOriginal Is JToken Then copia.Usuario = DirectCast(usuarioOriginal, JToken).DeepClone()
                    Return copia
                End Using
            Finally
                ' Runs even when serialization throws, so this instance never keeps the Nothing
                ' values set above.
                _funcaoObject = funcaoOriginal
                Usuario = usuarioOriginal
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Field-name strings with mixed casing: some are lowercase and others are PascalCase matching
    ''' property names, so each must be used exactly as written.
    ''' </summary>
    Public Class Vendedores
        Public Const ID As String = "id"
        Public Const NOME As String = "nome"
        Public Const SENHA As String = "senha"
        Public Const LOJA_ORIGEM As String = "lojaorigem"
        Public Const SUPERVISOR As String = "supervisor"
        Public Const PERFIL As String = "perfil"
        Public Const DESATIVADO As String = "desativado"
        Public Const DESCONTOMAXIMO As String = "DescontoMaximo"
        Public Const CODIGO_AUTENTICACAO As String = "CodigoAutenticacao"
        Public Const RESTAURANTE_TIPO_VIA_IMPRESSAO As String = "Restaurante_TipoViaImpressao"
        Public Const CODIGO_FUNCAO As String = "CodigoFuncao"

    End Class

End Namespace
