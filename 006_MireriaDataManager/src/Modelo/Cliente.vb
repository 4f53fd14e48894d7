' Defines the customer record, which maps data to JSON through JsonProperty names, plus two
' equality comparers and two classes of name constants. Cliente keeps most data in
' auto-properties, but some getters change the value on read. CNPJ is passed through
' GetApenasNumeros unless the customer is foreign, and the two date properties return the current
' time while unset. TipoCliente and BriveVo_tipo_cliente_nome read and write one backing property,
' so setting either changes both. Both comparers return a constant hash code, so hashed
' collections decide equality through Equals alone.
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports Mireria.DataManager.CustomExtensions

Namespace Modelo
<System.Serializable>
Public Class Cliente : Inherits ModeloBase
    ''' <summary>
    ''' DefaultValueAttribute only describes a default to serializers and designers; it does not
    ''' assign anything, so the field stays Nothing until set.
    ''' </summary>
    <DefaultValue("NAO INFORMADO")>
    Public mRazaoSocial As String

    <DefaultValue("NAO INFORMADO")>
    Private mNome As String

    Private mCNPJ As String

    Public Sub New()
        ' Int(0D) yields the Decimal 0, which is converted implicitly to the Int32 0.
        mCidade = Int(0D)
    End Sub

    <JsonProperty("razao_social")>
    Public Overloads Property RazaoSocial As String
    Get
            Return mRazaoSocial
        End Get
        Set(value As String)
            mRazaoSocial = value
        End Set
    End Property


    <JsonProperty("nome")>
    Public Property NomeFantasia As String
    Get
            Return mNome
        End Get
        Set(value As String)
            mNome = value
        End Set
    End Property

    Public Property Endereco As String

    <JsonProperty("numero")>
    Public Property EnderecoNumero As String

    <DefaultValue("")>
    Public Property Bairro As String
    <DefaultValue("")>
    Public Property Cidade As String
    Public Property UF As String
    <DefaultValue("")>
    Public Property CEP As String
    <JsonProperty("complemento")>
    Public Property PontoReferencia As String

    Public Property Fone As String

    <JsonProperty("data_nascimento")>
    Public Property DataNascimento As Date?


    Public Property Observacao As String

    <JsonProperty("inscricao_estadual")>
    Public Property IE As String
    Public Property RG As String
    ''' <summary>
    ''' Shared backing store for TipoCliente and BriveVo_tipo_cliente_nome; a JSON
    ''' "tipo_cliente_nome" value therefore also becomes TipoCliente.
    ''' </summary>
    Private Property mTipoCliente As String
    <DefaultValue("CONSUMIDOR")>
    Public Overloads Property TipoCliente As String
        Get
            Return mTipoCliente
        End Get
        Set(value As String)
            mTipoCliente = value
        End Set
    End Property

    Private Property mDataCadastro As Date
    ''' <summary>
    ''' For a Date, Nothing is DateTime.MinValue, so both checks test the same unset state. While
    ''' unset, every read returns a fresh DateTime.Now, so two reads can differ until a value is
    ''' assigned.
    ''' </summary>
    Public Overloads Property DataCadastro As Date
        Get
            If mDataCadastro = Nothing Or mDataCadastro = DateTime.MinValue Then
                Return DateTime.Now
            End If
            Return mDataCadastro
        End Get
        Set(value As Date)
            ' Assigning Nothing (MinValue) stores the current time at that moment, so after any
            ' assignment the stored value is never MinValue.
            mDataCadastro = If(value = Nothing, DateTime.Now, value)
        End Set
    End Property

    Public Property TipoPreco As String

    <JsonProperty("limite_credito_saldo_disponivel")>
    Public Property LimiteCredito As Decimal


    <JsonProperty("funcionario_id")>
    Public Property VendedorCodigo As Int32
    Private Property mCidade As Int32

    <JsonProperty("codigo_cidade")>
    Public Property CodigoCidade As Integer

    <Mireria.DataManager.Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V28)>
    Public Overloads Property Lancamento_Usuario As String

    Private Property mLancamento_DataHora As Date
    ''' <summary>
    ''' Follows the same rule as DataCadastro: an unset value reads as the current time, and
    ''' assigning Nothing stores the time of the assignment.
    ''' </summary>
    Public Overloads Property Lancamento_DataHora As Date
        Get
            If mLancamento_DataHora = Nothing Or mLancamento_DataHora = DateTime.MinValue Then
                Return DateTime.Now
            End If
            Return mLancamento_DataHora
        End Get
        Set(value As Date)
            mLancamento_DataHora = If(value = Nothing, DateTime.Now, value)
        End Set
    End Property

    Public Property TipoPessoa As String
    Public Property Loja As String

    <IgnorarPropriedade>
    Public Property Estrangeiro As Boolean

    <JsonProperty("cpf_cnpj")>
    Public Overloads Property CNPJ As String
    Get
            ' A null CNPJ is returned as null, which keeps GetApenasNumeros from being called on
            ' Nothing.
            If (mCNPJ IsNot Nothing) Then
                ' Foreign customers, marked either by the Estrangeiro flag or by TipoPessoa "E",
                ' keep their document exactly as entered. Every other customer gets the
                ' GetApenasNumeros result on each read, while the stored value keeps whatever was
                ' assigned.
                If (Me.Estrangeiro Or Me.TipoPessoa = "E") Then
                    Return mCNPJ
                Else
                    Return mCNPJ.GetApenasNumeros
                End If
            Else
                Return mCNPJ
            End If
        End Get
        Set(value As String)
            mCNPJ = value
        End Set
    End Property

    <IgnorarPropriedade>
    Public ReadOnly Property SaldoCompras As Decimal
    Get
            ' Derived on each read and never stored: with LimiteCredito 1000 and ValorAberto 250
            ' it returns 750. It goes negative when the open amount exceeds the limit.
            Return Me.LimiteCredito - Me.ValorAberto
        End Get
    End Property
    Public Property ValorAberto As Decimal

    <JsonProperty("contato_email")>
    Public Property Email As String

    <IgnorarPropriedade>
    Public Property TelefonesContatos As List(Of ClienteFone)

    <JsonProperty("tipo_cliente_nome")>
    <IgnorarNoRemoto>
    <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V30)>
    Public Property BriveVo_tipo_cliente_nome As String
    Get
            Return mTipoCliente
        End Get
        Set(value As String)
            mTipoCliente = value
        End Set
    End Property

    <JsonProperty("tipo_cliente_id")>
    <IgnorarNoRemoto>
    <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V30)>
    Public Property BriveVo_tipo_cliente_id As Int32

    ''' <summary>
    ''' NT2015_002 - Destinatário: Indicador da IE do Destinatário
    ''' </summary>
    <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.v76)>
    Public Property indIEDest As Int32

    '    Name                 Description
    '1 – Contribuinte ICMS   Informar o IE do destinatário
    '2 – Contribuinte isento de inscrição no cadastro de Contribuintes do
    'ICMS   Não informar o IE do destinatário
    '9 – Não Contribuinte    Não informar o IE do destinatário

    <IgnorarNoRemoto>
    <JsonProperty("credito_saldo_disponivel")>
    Public Property credito_saldo_disponivel As Decimal

    <JsonProperty("pessoa")>
    <IgnorarNoRemoto>
    <IgnorarPropriedade>
    Public Property mPessoa As String

    <JsonProperty("contato_ddd")>
    <IgnorarNoRemoto>
    <IgnorarPropriedade>
    Public Property mContatoDDD As String

    <JsonProperty("contato_telefone")>
    <IgnorarNoRemoto>
    <IgnorarPropriedade>
    Public Property mContatoTelefone As String

    <JsonProperty("cliente_id")>
    <IgnorarNoRemoto>
    <IgnorarPropriedade>
    Public Property mClienteID As Int32

    <JsonProperty("tabela_preco")>
    <IgnorarNoRemoto>
    <IgnorarPropriedade>
    Public Property TabelaPreco As Object
    Public Property BloquearCliente As Boolean
    Public Property Desativado As Boolean
End Class

Public Class ClienteCodigoComparer : Implements IEqualityComparer(Of Cliente)
    ''' <summary>
    ''' x must not be Nothing, because x.Equals is called on it. Two distinct instances with the
    ''' same ID count as equal, whatever their other fields hold.
    ''' </summary>
    Public Overloads Function Equals(x As Cliente, y As Cliente) As Boolean Implements IEqualityComparer(Of Cliente).Equals
        If x.Equals(y) Then
            Return True
        ElseIf x.ID = y.ID Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Overloads Function GetHashCode(obj As Cliente) As Integer Implements IEqualityComparer(Of Cliente).GetHashCode
        ' A constant hash puts every customer in one bucket, so Distinct, HashSet or Dictionary
        ' fall back to Equals for each comparison. That keeps hashing consistent with an Equals
        ' that matches on ID alone.
        Return 0
    End Function
End Class

Public Class ClienteComparer : Implements IEqualityComparer(Of Cliente)
    ''' <summary>
    ''' Matches only when the ID and every listed field agree. VB string "=" treats Nothing and ""
    ''' as equal, so a missing Bairro matches an empty one. CNPJ is compared through its getter,
    ''' after the foreign-customer rule is applied. Comparing SaldoCompras also brings ValorAberto
    ''' into the comparison.
    ''' </summary>
    Public Overloads Function Equals(x As Cliente, y As Cliente) As Boolean Implements IEqualityComparer(Of Cliente).Equals
        If x.Equals(y) Then
            Return True
        ElseIf x.ID = y.ID AndAlso
               x.RazaoSocial = y.RazaoSocial AndAlso
               x.NomeFantasia = y.NomeFantasia AndAlso
               x.CNPJ = y.CNPJ AndAlso
               x.Endereco = y.Endereco AndAlso
               x.LimiteCredito = y.LimiteCredito AndAlso
               x.SaldoCompras = y.SaldoCompras AndAlso
               x.BloquearCliente = y.BloquearCliente AndAlso
               x.Bairro = y.Bairro AndAlso
               x.Cidade = y.Cidade AndAlso
               x.CodigoCidade = y.CodigoCidade AndAlso
               x.Fone = y.Fone AndAlso
               x.TipoPreco = y.TipoPreco AndAlso
               x.EnderecoNumero = y.EnderecoNumero AndAlso
               x.TipoPessoa = y.TipoPessoa Then

            Return True
        Else
            Return False
        End If
    End Function
    Public Overloads Function GetHashCode(obj As Cliente) As Integer Implements IEqualityComparer(Of Cliente).GetHashCode
        ' Constant hash code, for the same reason as in ClienteCodigoComparer: equality is decided
        ' in Equals alone.
        Return 0
    End Function
End Class

''' <summary>
''' String constants holding the names "CodigoCliente", "Nome", "DDD", "Fone" and "Tipo", as listed
''' in the comment below.
''' </summary>
Public Class ClienteFones
    'Variaveis para controlar variaveis ClienteFone.
    Public Const CODIGO_CLIENTE = "CodigoCliente"
    Public Const NOME = "Nome"
    Public Const DDD = "DDD"
    Public Const FONE = "Fone"
    Public Const TIPO = "Tipo"

End Class

''' <summary>
''' Name constants for customer fields. Names with spaces or accents are wrapped in square brackets,
''' as in "[limite crédito]"; plain ones such as "UF" and "CNPJ" are not.
''' </summary>
Public Class Clientes
    Public Const ID = "id"
    Public Const NomeRazaoSocial = "[Razão Social]"
    Public Const NomeFantasia = "[nome do cliente]"
    Public Const Endereco = "[endereço]"
    Public Const EnderecoNumero = "[num]"
    Public Const Bairro = "[Bairro]"
    Public Const Cidade = "[cidade]"
    Public Const UF = "UF"
    Public Const Fone = "Fone"
    Public Const DataNascimento = "[datanasc]"
    Public Const Observacoes = "[observações]"
    Public Const CEP = "[cep]"
    Public Const CNPJ = "CNPJ"
    Public Const IE = "[inscrição estadual]"
    Public Const Contato = "[contato]"
    Public Const TipoCliente = "[tipo de cliente]"
    Public Const Vendedor = "[vendedor]"
    Public Const DataCadastro = "[dt cadastro]"
    Public Const Pessoa = "[Pessoa]"
    Public Const RG = "[rg]"
    Public Const Desativado = "[desativado]"
    Public Const ValorAberto = "[valor aberto]"
    Public Const LimiteCredito = "[limite crédito]"
    Public Const BloquearCliente = "[bloquear cliente]"
    Public Const PossuiFoto = "[possuifoto]"
    Public Const TipoPreco = "[tipopreco]"
    Public Const Email = "[Email]"
    Public Const TipoPessoa = "[TipoPessoa]"

End Class
End Namespace
