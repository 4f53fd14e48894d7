' Builds a data-control object for entity type T that is bound to one of several databases. Each
' Get method asks StringConexaoFactory for that database's connection string and hands it, with
' the ControleBase(Of T) type, to GetControle. It then casts the result back. GetControle searches
' the assembly found by AssemblyCache for an implementing type and instantiates it with the
' connection string.
Imports System.Reflection

Namespace Util
Public Class ControleFactory(Of T As Class)
    ''' <summary>
    ''' Computed once per T, since each closed generic class has its own shared fields.
    ''' </summary>
    Private Shared ReadOnly TipoControle As Type = GetType(Mireria.DataManager.Controle.ControleBase(Of T))

    Public Shared Function GetLocal() As Controle.ControleBase(Of T)
        Dim conexao As String = StringConexaoFactory.GetDefaultStringConnectionLocal()
        Return DirectCast(GetControle(TipoControle, conexao), Controle.ControleBase(Of T))
    End Function

    Public Shared Function GetServer() As Controle.ControleBase(Of T)
        Dim conexao As String = StringConexaoFactory.GetDefaultStringConnectionRemoto()
        Return DirectCast(GetControle(TipoControle, conexao), Controle.ControleBase(Of T))
    End Function

    ''' <summary>
    ''' Retorna o banco subscrito pelos clientes em ambiente Enterprise
    ''' </summary>
    Public Shared Function GetMesas() As Controle.ControleBase(Of T)
        Dim conexao As String = StringConexaoFactory.GetDefaultStringConnectionMesas()
        Return DirectCast(GetControle(TipoControle, conexao), Controle.ControleBase(Of T))
    End Function

    ''' <summary>
    ''' Retorna o banco temporario de cache, para ser usado em vendas
    ''' </summary>
    Public Shared Function GetCacheTemporario() As Controle.ControleBase(Of T)
        Dim conexao As String = StringConexaoFactory.GetDefaultStringConnectionCacheTemporario()
        Return DirectCast(GetControle(TipoControle, conexao), Controle.ControleBase(Of T))
    End Function

    ''' <summary>
    ''' retorna o banco registrado para manter o cache com um ano de dados historicos
    ''' </summary>
    Public Shared Function GetCacheLegado() As Controle.ControleBase(Of T)
        Dim conexao As String = StringConexaoFactory.GetDefaultStringConnectionCacheLegado()
        Return DirectCast(GetControle(TipoControle, conexao), Controle.ControleBase(Of T))
    End Function

    Public Shared Function GetControle(tipo As Type, cnx As String) As Object
        ' Takes the first type in GetTypes order that is assignable to the requested type and
        ' lacks IgnorarControleFactory, then calls its constructor with the string as the single
        ' argument; with no match, CreateInstance receives Nothing and throws.
        Return Activator.CreateInstance(AssemblyCache.DataManagerAssembly.GetTypes.FirstOrDefault(Function(p) tipo.IsAssignableFrom(p) AndAlso p.CustomAttributes.All(Function(e) e.AttributeType IsNot GetType(Controle.IgnorarControleFactory))), cnx)
    End Function


End Class
End Namespace
