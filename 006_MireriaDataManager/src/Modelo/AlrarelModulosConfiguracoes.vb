' Holds one stored configuration record for a CNPJ, whose actual settings are kept as JSON text in
' Configuracao_Json. AlrarelModulosConfiguracoesGetFieldJson is a typed view over that text:
' reading it deserializes with Newtonsoft.Json into an AlrarelModulosConfiguracoesFieldJson, and
' writing it serializes back, so the string is the only stored state. Clone makes a deep copy by a
' BinaryFormatter round trip. The comparers count two records as duplicates either by CNPJ, type
' and JSON text or by ID alone.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Newtonsoft.Json

Namespace Modelo

    ''' <summary>
    ''' BinaryFormatter throws a SerializationException for types not marked Serializable, so Clone
    ''' depends on this attribute.
    ''' </summary>
    <Serializable>
    Public Class AlrarelModulosConfiguracoes
        Inherits ModeloBase
        Implements ICloneable

        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V66)>
        Public Property CNPJ As String
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V66)>
        Public Property Configuracao_Tipo As String
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V66)>
        Public Property Configuracao_Json As String
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V66)>
        Public Property DataHoraUltimaAlteracao As DateTime
            Get
                Return _DataHoraUltimaAlteracao
            End Get
            Set(value As DateTime)
                _DataHoraUltimaAlteracao = value
            End Set
        End Property

        ''' <summary>
        ''' Armazena as configurações que serão salvas na tabela Alrarel_Modulos_Configuracoes no campo Configuracao_Json
        ''' </summary>
        <IgnorarPropriedade>
        Public Property AlrarelModulosConfiguracoesGetFieldJson() As AlrarelModulosConfiguracoesFieldJson
            Get
                ' Null or empty JSON yields Nothing rather than an empty settings object, so
                ' callers must check for Nothing before reading any field.
                If String.IsNullOrEmpty(Configuracao_Json) Then
                    Return Nothing
                Else
                    Try
                        ' Each read parses the text anew, so changing a field on the returned
                        ' object leaves Configuracao_Json untouched until that object is assigned
                        ' back through the setter.
                        Return JsonConvert.DeserializeObject(Of AlrarelModulosConfiguracoesFieldJson)(Configuracao_Json)
                    Catch ex As Exception
                        ' The caller gets a plain Exception carrying only the deserializer's
                        ' message; the original exception type and stack trace are not attached.
                        Throw New Exception(ex.Message)
                    End Try
                End If
            End Get
            Set(value As AlrarelModulosConfiguracoesFieldJson)
                If IsNothing(value) Then
                    Configuracao_Json = ""
                Else
                    ' Newtonsoft writes each public property under its own name, so renaming a
                    ' property of AlrarelModulosConfiguracoesFieldJson stops previously stored
                    ' text from filling it.
                    Configuracao_Json = JsonConvert.SerializeObject(value)
                End If
            End Set
        End Property

        Private _DataHoraUltimaAlteracao As DateTime, _SincronizacaoAutomaticaAtiva As Boolean
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.V66)>
        Public Property SincronizacaoAutomaticaAtiva As Boolean
            Get
                Return _SincronizacaoAutomaticaAtiva
            End Get
            Set(value As Boolean)
                _SincronizacaoAutomaticaAtiva = value
            End Set
        End Property

        ''' <summary>
        ''' Serializes the whole object graph, private backing fields included, into memory and
        ''' reads it back, giving a copy that shares no references with the original.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Using stream As New MemoryStream()
                Dim formatter As New BinaryFormatter()
                formatter.Serialize(stream, Me)
                stream.Position = 0
                Return CType(formatter.Deserialize(stream), AlrarelModulosConfiguracoes)
            End Using
        End Function


        ''' <summary>
        ''' Nested duplicate of the namespace-level AlrarelModulosConfiguracoesComparer, with
        ''' identical rules.
        ''' </summary>
        Public Class AlrarelModulosConfiguracoesComparer
            Implements IEqualityComparer(Of AlrarelModulosConfiguracoes)
            Public Function Equals1(x As AlrarelModulosConfiguracoes, y As AlrarelModulosConfiguracoes) As Boolean Implements IEqualityComparer(Of AlrarelModulosConfiguracoes).Equals
                If x.Equals(y) Then
                    Return True
                ElseIf x.CNPJ = y.CNPJ AndAlso
                        x.Configuracao_Tipo = y.Configuracao_Tipo AndAlso
                        x.Configuracao_Json = y.Configuracao_Json Then
                    Return True
                End If

                Return False
            End Function

            Public Function GetHashCode1(obj As AlrarelModulosConfiguracoes) As Integer Implements IEqualityComparer(Of AlrarelModulosConfiguracoes).GetHashCode
                Return 0
            End Function
        End Class

    End Class

    Public Class AlrarelModulosConfiguracoesComparer
        Implements IEqualityComparer(Of AlrarelModulosConfiguracoes)
        Public Function Equals1(x As AlrarelModulosConfiguracoes, y As AlrarelModulosConfiguracoes) As Boolean Implements IEqualityComparer(Of AlrarelModulosConfiguracoes).Equals
            ' A Nothing x raises NullReferenceException here, and if x.Equals(y) is False, a
            ' Nothing y fails on the next test.
            If x.Equals(y) Then
                Return True
            ElseIf x.CNPJ = y.CNPJ AndAlso
                        x.Configuracao_Tipo = y.Configuracao_Tipo AndAlso
                        x.Configuracao_Json = y.Configuracao_Json Then
                Return True
            End If

            Return False
        End Function

        Public Function GetHashCode1(obj As AlrarelModulosConfiguracoes) As Integer Implements IEqualityComparer(Of AlrarelModulosConfiguracoes).GetHashCode
            ' A constant hash puts every item in one bucket, so Distinct or a HashSet still give
            ' correct results but compare each pair through Equals1.
            Return 0
        End Function
    End Class

    ''' <summary>
    ''' Treats two records as duplicates whenever their ID values match, regardless of CNPJ, type or
    ''' JSON content.
    ''' </summary>
    Public Class AlrarelModulosConfiguracoesCodigoComparer
        Implements IEqualityComparer(Of AlrarelModulosConfiguracoes)
        Public Function Equals1(x As AlrarelModulosConfiguracoes, y As AlrarelModulosConfiguracoes) As Boolean Implements IEqualityComparer(Of AlrarelModulosConfiguracoes).Equals
            If x.Equals(y) Then
                Return True
            ElseIf x.ID = y.ID Then
                Return True
            End If

            Return False
        End Function

        Public Function GetHashCode1(obj As AlrarelModulosConfiguracoes) As Integer Implements IEqualityComparer(Of AlrarelModulosConfiguracoes).GetHashCode
            Return 0
        End Function
    End Class

    Public Class AlrarelModulosConfiguracoesFieldJson

        Public Property SoftDelivery_HabilitarIntegracao As Boolean
        Public Property SoftDelivery_AmbienteDeTestes As Boolean
        Public Property SoftDelivery_ClientId As String
        Public Property SoftDelivery_ClientSecret As String

    End Class

End Namespace
