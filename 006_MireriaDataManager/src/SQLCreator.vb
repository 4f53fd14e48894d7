' Builds SQL text and IDbCommand objects from model objects by reflection, and maps DataTable rows
' back into model instances. Each builder walks the model's public properties and filters them by
' marker attributes such as IgnorarPropriedade, IgnorarAoInserir, IgnorarNaAtualizacao,
' IgnorarNoRemoto and VersaoBancoDados. Where a method supports it, the column name comes from a
' DescriptionAttribute. The shared VersaoBanco and VersaoBancoRestaurante values should be set
' before building, since a property tagged with a newer VersaoBancoDados is left out. Callers pass
' in a command created on their side; the builders add parameters to it and set its CommandText,
' and ConfigurarComandoParaInserirModelo also records an inlined-value copy of its INSERT for
' GetLastSql.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports MySql.Data.Types
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Versionamento

''' <summary>
''' All members are Shared, so the version properties and the last recorded SQL are process-wide
''' state read by every builder.
''' </summary>
Public Class SQLCreator
    ''' <summary>
    ''' Holds the inlined-value INSERT written by the most recent ConfigurarComandoParaInserirModelo
    ''' call. It is shared by all callers, so each call replaces the previous text.
    ''' </summary>
    Private Shared mSql As String
    ''' <summary>
    ''' Returns text that this class never executes: the command itself always carries the
    ''' parameterised form of the same INSERT.
    ''' </summary>
    Public Shared ReadOnly Property GetLastSql As String
        Get
            Return mSql
        End Get
    End Property

    Private Shared mVersaoBanco As String

    ''' <summary>
    ''' Schema version compared against each property's VersaoBancoDados tag for models whose class
    ''' lacks the BaseRestaurante attribute. For example, with 11 set, a property tagged 12 drops
    ''' out of every statement.
    ''' </summary>
    Public Shared Property VersaoBanco As Integer
        Get
            Return mVersaoBanco
        End Get
        Set(ByVal value As Integer)
            mVersaoBanco = value

        End Set
    End Property

    Public Shared Property VersaoMemoriaFiscal As Integer

    Private Shared mVersaoBancoRestaurante As Integer

    ''' <summary>
    ''' Used instead of VersaoBanco when the model's class carries the BaseRestaurante attribute, so
    ''' those models follow their own version numbering.
    ''' </summary>
    Public Shared Property VersaoBancoRestaurante As Integer
        Get
            Return mVersaoBancoRestaurante
        End Get
        Set(ByVal value As Integer)
            mVersaoBancoRestaurante = value

        End Set
    End Property
    Public Shared Property LojaMemoriaFiscal As Modelo.Empresa

    ''' <summary>
    ''' Returns a StringBuilder holding 'Select col1, col2 From nomeTabela'. Unlike the insert and
    ''' update builders it keeps ID and reads no values, so any instance of the model type works.
    ''' stringConexao must not be Nothing, because it is classified for every property even when
    ''' forcarRemoto is True.
    ''' </summary>
    Public Shared Function CriarSelectSql(ByVal nomeTabela As String, ByVal modelo As Mireria.DataManager.Modelo.ModeloBase, ByVal stringConexao As String, Optional ByVal forcarRemoto As Boolean = False) As System.Text.StringBuilder
        Dim sql As New System.Text.StringBuilder
        sql.Append("Select ")
        Dim listaPropriedades As PropertyInfo() = modelo.GetType.GetProperties()

        ' Class-level attributes are read once; only whether BaseRestaurante is present matters,
        ' to pick the version to compare against.
        Dim savedAttributes As IList(Of CustomAttributeData) = modelo.GetType().GetCustomAttributesData()
        For i = 0 To listaPropriedades.Length - 1
            Dim propriedade As PropertyInfo = listaPropriedades(i)
            If Attribute.GetCustomAttributes(propriedade).Any(Function(x) x.Match(New IgnorarPropriedade)) Then
                Continue For
            End If

            ' Or evaluates both sides, so DetectarTipoLocal runs even when forcarRemoto is set.
            ' IgnorarNoRemoto properties are dropped when the connection classifies as Local or
            ' the caller forces it; Remoto and Cache connections keep them otherwise.
            If DetectarTipoLocal(stringConexao) = TipoLocal.Local Or forcarRemoto Then 'Verificar o tipo de servidor para verificar atributos limitantes
                If Attribute.GetCustomAttributes(propriedade).Any(Function(x) x.Match(New IgnorarNoRemoto)) Then
                    Continue For
                End If
            End If


            ' A property tagged with a version newer than the current one is skipped: with a tag
            ' of 12 and a current version of 11 the column is left out, while a current version of
            ' 12 or higher keeps it.
            If Attribute.GetCustomAttributes(propriedade).Any(Function(x) TypeOf (x) Is VersaoBancoDados) Then
                Dim versao As VersaoBanco = CType((Attribute.GetCustomAttributes(propriedade).Where(Function(z) TypeOf (z) Is VersaoBancoDados).First), VersaoBancoDados).Versao
                Dim versaoAtual = VersaoBanco
                If savedAttributes.Any(Function(x) x.Constructor.DeclaringType Is GetType(BaseRestaurante)) Then
                    versaoAtual = VersaoBancoRestaurante
                End If
                If versaoAtual < versao Then
                    Continue For
                End If
            End If

            ' The Description text, when present, is used as the column name; otherwise the
            ' property name is used verbatim.
            If Attribute.GetCustomAttributes(propriedade).Any(Function(y) TypeOf (y) Is DescriptionAttribute) Then
                Dim atributoNome As Attribute = Attribute.GetCustomAttributes(propriedade).Where(Function(z) TypeOf (z) Is DescriptionAttribute).First
                sql.Append(CType(atributoNome, DescriptionAttribute).Description)
            Else
                sql.Append(propriedade.Name)
            End If


            ' A comma is written after every property except the last in the array. If that last
            ' one was skipped, the text ends in ', ', which the Replace below cleans up.
            If i <> listaPropriedades.Length - 1 Then
                sql.Append(", ")
            End If
        Next
        sql.Append(" From ")
        ' With properties A, B and C where C is skipped, the text is 'Select A, B, ' plus ' From
        ' ', giving 'Select A, B,  From ' with two spaces, which becomes 'Select A, B From '.
        ' Skipped properties in the middle append nothing, not even a comma.
        sql = sql.Replace(",  From ", " From ")
        sql.Append(nomeTabela)

        Return sql
    End Function

    ''' <summary>
    ''' Builds a parameterised INSERT on comandoParaInserir with one parameter per property that
    ''' passes the filters and has a value, and stores an inlined-value twin for GetLastSql. Column
    ''' names are always property names here; DescriptionAttribute is not consulted. ID is left out
    ''' unless preservarValoresPK is True, so the key value is then left to the table.
    ''' </summary>
    Public Shared Sub ConfigurarComandoParaInserirModelo(ByVal modelo As Mireria.DataManager.Modelo.ModeloBase, ByVal comandoParaInserir As IDbCommand, ByVal nomeTabela As String, Optional preservarValoresPK As Boolean = False, Optional ByVal servidorTipoBanco As Mireria.Configuracao.Enuns.TipoServidor = Enuns.TipoServidor.None, Optional ByVal servidorTipoLocal As Mireria.Configuracao.Enuns.TipoLocal = Enuns.TipoLocal.Local)
        ' TipoServidor.None means the configured MireriaConfig.ServidorTipo is used. The
        ' server type then decides how Double and Decimal values are shaped.
        If servidorTipoBanco = Enuns.TipoServidor.None Then
            servidorTipoBanco = MireriaConfig.ServidorTipo
        End If
        Dim savedAttributes As IList(Of CustomAttributeData) = modelo.GetType().GetCustomAttributesData()

        comandoParaInserir.CommandType = CommandType.Text
        Dim texto As New StringBuilder
        Dim listaCampos As New StringBuilder
        Dim listaParametros As New StringBuilder
        Dim listaValores As New StringBuilder
        Dim propriedades As List(Of System.Reflection.PropertyInfo) = Nothing
        If preservarValoresPK Then
            propriedades = modelo.GetType().GetProperties().ToList()
        Else
            ' ID is excluded by exact, case-sensitive name; a key property with any other name
            ' still goes into the INSERT.
            propriedades = modelo.GetType().GetProperties().Where(Function(x) x.Name <> "ID").ToList()
        End If

        For Each prop As System.Reflection.PropertyInfo In propriedades
            If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IgnorarPropriedade).Count > 0 Then
                Continue For
            End If


            If Attribute.GetCustomAttributes(prop).Any(Function(x) TypeOf (x) Is VersaoBancoDados) Then
                Dim versao As VersaoBanco = CType((Attribute.GetCustomAttributes(prop).Where(Function(z) TypeOf (z) Is VersaoBancoDados).First), VersaoBancoDados).Versao
                Dim versaoAtual = VersaoBanco
                If savedAttributes.Any(Function(x) x.Constructor.DeclaringType Is GetType(BaseRestaurante)) Then
                    versaoAtual = VersaoBancoRestaurante
                End If
                If versaoAtual < versao Then
                    Continue For
                End If
            End If

            If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IgnorarAoInserir).Count > 0 Then
                Continue For
            End If

            ' The classification comes from the servidorTipoLocal argument, not from a connection
            ' string. With the default Local, every IgnorarNoRemoto property is dropped.
            If servidorTipoLocal = Enuns.TipoLocal.Local Then
                If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IgnorarNoRemoto).Count > 0 Then
                    Continue For
                End If
            End If

            ' A property with no value, or whose ToString is empty such as an empty string, is
            ' left out entirely. The column then takes whatever the table supplies, rather than an
            ' explicit NULL or ''.
            If prop.GetValue(modelo, Nothing) Is Nothing Then
                Continue For
            ElseIf prop.GetValue(modelo, Nothing).ToString.Equals(String.Empty) Then
                Continue For
            End If

            ' A Date equal to the default Date value counts as unset and is also omitted.
            If prop.PropertyType.Equals(GetType(Date)) Then
                If prop.GetValue(modelo, Nothing) = New Date Then
                    Continue For
                End If
            End If

            ' The column, parameter and value lists grow in lockstep, each entry followed by ', ',
            ' so their positions line up. The trailing separators are removed after the loop.
            listaCampos.Append(prop.Name)
            listaParametros.Append("@" & prop.Name)
            listaCampos.Append(", ")
            listaParametros.Append(", ")
            Dim par As IDbDataParameter = comandoParaInserir.CreateParameter()
            Dim value As Object = prop.GetValue(modelo, Nothing)
            par.Value = value
            par.ParameterName = prop.Name
            ' On SQLExpress a Double is sent as four-decimal text, so 3.14159 becomes '3.1416',
            ' with the separator following the current culture. On other servers it stays numeric
            ' and is rounded to five places, so 2.1234567 becomes 2.12346.
            If prop.PropertyType.Equals(GetType(Double)) Then
                If servidorTipoBanco = Configuracao.Enuns.TipoServidor.SQLExpress Then
                    par.Value = Decimal.Parse(DecimalFromDouble(value.ToString)).ToString("#0.0000")
                Else
                    par.Value = Math.Round(DecimalFromDouble(CDbl(par.Value)), 5)
                End If
                par.DbType = DbType.Double
                ' The inlined copy swaps ',' for '.', so a culture that writes 3,1416 still logs
                ' 3.1416.
                listaValores.Append(par.Value.ToString.Replace(",", "."))
            ElseIf prop.PropertyType.Equals(GetType(Decimal)) Then

                ' Decimals take the same two paths as Double without the DecimalFromDouble step,
                ' and are also typed DbType.Double.
                If servidorTipoBanco = Configuracao.Enuns.TipoServidor.SQLExpress Then
                    par.Value = Decimal.Parse(value.ToString).ToString("#0.0000")
                Else
                    par.Value = Math.Round(par.Value, 5)
                End If
                par.DbType = DbType.Double
                listaValores.Append(par.Value.ToString.Replace(",", "."))
            ElseIf prop.PropertyType.Equals(GetType(Boolean)) Then
                ' The Boolean goes through its string form and Boolean.Parse, so the parameter
                ' holds a plain Boolean and the inlined copy shows True or False.
                par.Value = CBool(CBool(CBool(Boolean.Parse(prop.GetValue(modelo, Nothing).ToString))))
                par.DbType = DbType.Boolean
                listaValores.Append(par.Value.ToString)
            ElseIf prop.PropertyType.Equals(GetType(Date)) Then
                ' Dates are sent as 'yyyy-MM-dd HH:mm:ss' text typed DbType.DateTime, so fractions
                ' of a second are dropped. The inlined copy wraps that text in quotes.
                par.Value = CDate(value).ToString("yyyy-MM-dd HH:mm:ss")
                par.DbType = DbType.DateTime
                listaValores.Append("'" & par.Value.ToString & "'")
            ElseIf prop.PropertyType.Equals(GetType(String)) Then
                'nova regra, se por qualquer motivo a coluna não for definida como MemoPropriedade
                'tem ne truncar manualmente para não gerar erros
                If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is MemoPropriedade).Count = 0 Then
                    ' A 300-character value keeps its first 255 characters, shorter values pass
                    ' unchanged, and MemoPropriedade properties are never cut.
                    par.Value = value.ToString.Substring(0, Math.Min(value.ToString.Length, 255))
                End If
                listaValores.Append("'" & par.Value.ToString & "'")
            Else
                ' Other types, such as Integer, are inlined through ToString without quotes, while
                ' the parameter keeps the raw value.
                listaValores.Append(par.Value.ToString)
            End If


            comandoParaInserir.Parameters.Add(par)
            listaValores.Append(", ")

        Next

        ' Each list ends with ', ', which is removed here. If every property was filtered out, the
        ' builders are empty and Remove throws ArgumentOutOfRangeException, so at least one column
        ' must carry a value.
        listaCampos.Remove(listaCampos.Length - 2, 2)
        listaParametros.Remove(listaParametros.Length - 2, 2)
        listaValores.Remove(listaValores.Length - 2, 2)

        Dim sqlInserirParametros = "INSERT INTO " & nomeTabela & " ( " & listaCampos.ToString & " ) VALUES ( " & listaParametros.ToString & "  )"
        Dim sqlInserirValores = "INSERT INTO " & nomeTabela & " ( " & listaCampos.ToString & " ) VALUES ( " & listaValores.ToString & "  )"

        ' Only the parameterised text goes to the command; the inlined one is kept in mSql.
        comandoParaInserir.CommandText = sqlInserirParametros
        mSql = sqlInserirValores

    End Sub

    Public Shared Sub ConfigurarComandoParaAtualizarModelo(ByVal modelo As Mireria.DataManager.Modelo.ModeloBase, ByVal comandoParaAtualizar As IDbCommand, ByVal nomeTabela As String, Optional ByVal AtualizarTodosRegistros As Boolean = False, Optional ByVal verificarCampoAtualizar As Boolean = False, Optional ByVal servidorTipoBanco As Mireria.Configuracao.Enuns.TipoServidor = Enuns.TipoServidor.None, Optional ByVal servidorTipoLocal As Mireria.Configuracao.Enuns.TipoLocal = Enuns.TipoLocal.Local, Optional ByVal modeloIDEspecifico As String = "ID")
        If servidorTipoBanco = Enuns.TipoServidor.None Then
            servidorTipoBanco = MireriaConfig.ServidorTipo
        End If
        Dim savedAttributes As IList(Of CustomAttributeData) = modelo.GetType().GetCustomAttributesData()
        comandoParaAtualizar.CommandType = CommandType.Text
        Dim sqlAtualizarRegistro As New StringBuilder
        sqlAtualizarRegistro.Append(String.Format("UPDATE {0} SET ", nomeTabela))
        ' ID is never part of the SET list; it only identifies the row.
        Dim propriedades As List(Of System.Reflection.PropertyInfo) = (modelo.GetType().GetProperties.Where(Function(x) x.Name <> "ID")).ToList
        For Each prop As PropertyInfo In propriedades
            If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IgnorarPropriedade).Count > 0 Then
                Continue For
            End If
            If Attribute.GetCustomAttributes(prop).Any(Function(x) TypeOf (x) Is VersaoBancoDados) Then
                Dim versao As VersaoBanco = CType((Attribute.GetCustomAttributes(prop).Where(Function(z) TypeOf (z) Is VersaoBancoDados).First), VersaoBancoDados).Versao
                Dim versaoAtual = VersaoBanco
                If savedAttributes.Any(Function(x) x.Constructor.DeclaringType Is GetType(BaseRestaurante)) Then
                    versaoAtual = VersaoBancoRestaurante
                End If
                If versaoAtual < versao Then
                    Continue For
                End If
            End If
            If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IgnorarNaAtualizacao).Count > 0 Then
                Continue For
            End If

            ' As in the insert, the servidorTipoLocal argument decides, and IgnorarNoRemoto
            ' properties are dropped for Local.
            If servidorTipoLocal = Enuns.TipoLocal.Local Then
                If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IgnorarNoRemoto).Count > 0 Then
                    Continue For
                End If
            End If

            ' Unset Dates are skipped, so this method never writes a default Date into a date
            ' column.
            If prop.PropertyType.Equals(GetType(Date)) Then
                If prop.GetValue(modelo, Nothing) = New Date Then
                    Continue For
                End If
            End If

            ' A property whose value is Nothing is skipped rather than written as NULL, so that
            ' column keeps its stored value. Unlike the insert, an empty string is still written.
            If Not prop.GetValue(modelo, Nothing) Is Nothing Then
                If prop.PropertyType.Equals(GetType(Date)) Then
                    If prop.GetValue(modelo, Nothing) = New Date Then
                        Continue For
                    End If
                End If
                sqlAtualizarRegistro.Append(String.Format("{0}=@{0}, ", prop.Name))
                Dim parameter As IDbDataParameter = comandoParaAtualizar.CreateParameter()
                Dim value As Object = prop.GetValue(modelo, Nothing)
                parameter.Value = value
                parameter.ParameterName = prop.Name

                ' Double and Decimal follow the insert's rules: SQLExpress gets four-decimal text
                ' and other servers get a number rounded to five places. No DbType is set for them
                ' here, so the provider infers it from the value.
                If prop.PropertyType.Equals(GetType(Double)) Then
                    If servidorTipoBanco = Configuracao.Enuns.TipoServidor.SQLExpress Then
                        parameter.Value = Decimal.Parse(DecimalFromDouble(value).ToString).ToString("#0.0000")
                    Else
                        parameter.Value = Math.Round(parameter.Value, 5)
                    End If

                ElseIf prop.PropertyType.Equals(GetType(Decimal)) Then
                    If servidorTipoBanco = Configuracao.Enuns.TipoServidor.SQLExpress Then
                        parameter.Value = Decimal.Parse(value.ToString).ToString("#0.0000")
                    Else
                        parameter.Value = Math.Round(parameter.Value, 5)
                    End If

                ElseIf prop.PropertyType.Equals(GetType(Boolean)) Then
                    parameter.Value = CBool(CBool(CBool(Boolean.Parse(prop.GetValue(modelo, Nothing).ToString))))
                ElseIf prop.PropertyType.Equals(GetType(Date)) Then
                    ' Dates go out as 'yyyy-MM-dd HH:mm:ss' text typed DateTime, matching the
                    ' insert.
                    parameter.Value = CType(value, Date).ToString("yyyy-MM-dd HH:mm:ss")
                    parameter.DbType = DbType.DateTime
                End If

                comandoParaAtualizar.Parameters.Add(parameter)
            End If
        Next
        ' Drops the trailing ', ' after the last SET pair.
        sqlAtualizarRegistro.Remove(sqlAtualizarRegistro.Length - 2, 2)

        ' The key parameter is added after all SET parameters. Its name 'ID' cannot clash with a
        ' SET parameter, because ID is excluded from the SET list.
        If Not AtualizarTodosRegistros Then
            Dim parametroPK As IDbDataParameter = comandoParaAtualizar.CreateParameter()
            parametroPK.ParameterName = "ID"
            parametroPK.Value = modelo.ID
            comandoParaAtualizar.Parameters.Add(parametroPK)
            sqlAtualizarRegistro.Append(" WHERE " & modeloIDEspecifico & "=@ID")
        End If

        comandoParaAtualizar.CommandText = sqlAtualizarRegistro.ToString
    End Sub


    ''' <summary>
    ''' Formats a value for inlining in SQL text. A String is wrapped in single quotes, so abc gives
    ''' 'abc'; Nothing gives an empty string; any other value is returned through its implicit
    ''' string conversion, so 5 gives the text 5.
    ''' </summary>
    Public Shared Function GetCampoFormatado(ByVal filter As Object) As String
        If filter Is Nothing Then Return String.Empty
        If filter.GetType Is GetType(String) Then
            Return "'" & filter & "'"
        Else
            Return filter
        End If
    End Function
    ''' <summary>
    ''' Fills registros with one new tipo instance per row, created through its parameterless
    ''' constructor. Each column is matched to a property by name, ignoring case, or failing that by
    ''' DescriptionAttribute text, and unmatched columns are ignored. Rows where a value cannot be
    ''' converted are left out, while other exceptions propagate to the caller.
    ''' </summary>
    Public Shared Sub Mapear(ByVal registros As IList, ByVal dataTableModelos As DataTable, ByVal tipo As Type,
                             Optional ByVal ExceptionIfDataTableModelosIsNothing As Boolean = True)

        If (Not ExceptionIfDataTableModelosIsNothing AndAlso dataTableModelos Is Nothing) Then
            Exit Sub
        End If

        If dataTableModelos IsNot Nothing Then
            For Each row As DataRow In dataTableModelos.Rows
                ' A fresh object is created per row and is added only if every matched column
                ' converts.
                Dim project As Object = Activator.CreateInstance(tipo)
                Dim linhaValida As Boolean = True
                Dim propriedades As PropertyInfo() = tipo.GetProperties()

                ' A type with no public properties ends the whole call on the first row, not just
                ' that row, so registros receives nothing.
                If propriedades Is Nothing OrElse propriedades.Length = 0 Then
                    Exit Sub
                End If
                ' Columns are visited in alphabetical order of name, so when two columns feed the
                ' same property, the later one in that order wins.
                For Each col As DataColumn In (From c As DataColumn In dataTableModelos.Columns.Cast(Of DataColumn)() Order By c.ColumnName)

                    ' An exact name match, ignoring case, takes precedence over a Description
                    ' match. A column named like one property and described on another therefore
                    ' goes to the first property.
                    Dim p = propriedades.FirstOrDefault(Function(prop) prop.Name.Equals(col.ColumnName, StringComparison.OrdinalIgnoreCase))
                    If p Is Nothing Then
                        p = propriedades.FirstOrDefault(Function(prop)
                                                            Return prop.GetCustomAttributes(GetType(DescriptionAttribute), True).Cast(Of DescriptionAttribute) _
                                                            .Any(Function(attr) attr.Description.Equals(col.ColumnName, StringComparison.OrdinalIgnoreCase))
                                                        End Function)
                    End If


                    ' DBNull reads as an empty string here, so null and empty cells leave the
                    ' property at its constructor value. When the property has a DefaultValue
                    ' attribute, that value is set on the mapped object.
                    If p Is Nothing OrElse String.IsNullOrEmpty(row(col.ColumnName).ToString()) Then
                        If Not p Is Nothing Then
                            Dim prop = TryCast(p.GetCustomAttribute(GetType(DefaultValueAttribute)), DefaultValueAttribute)
                            If Not prop Is Nothing Then
                                ' ChangeType targets the underlying type, so a DefaultValue of 0
                                ' can be stored in an Integer? property.
                                p.SetValue(project, Convert.ChangeType(prop.Value, If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)))
                            End If
                        End If
                    Else
                        Try
                            Dim dbValue As Object

                            'MySQLDateTime é uma struct que não é facilmente convertida
                            'Não podemos usar .ToDateTime em caso de erro de conversão, pois,
                            'para MySQL a conversão é um metodo pelo que não temos aqui
                            'a possibilidade de escapar a excepção através de uma propriedade.
                            If col.DataType Is GetType(MySqlDateTime) Then
                                Try
                                    dbValue = Convert.ChangeType(row(col.ColumnName), p.PropertyType)
                                Catch ex As MySqlConversionException
                                    'dbValue = null é suficiente para escapar a invocação de 'SetValue'
                                    dbValue = Nothing
                                End Try
                            Else
                                ' Convert.ChangeType cannot target Nullable(Of T), so the
                                ' underlying type is used. A column bound to Integer? converts
                                ' to Integer. An enum property (e.g. Pedido.NFCe_Status) takes the stored number, also
                                ' when the cache's text column holds it ("0").
                                Dim type As Type = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
                                ' Enum.Parse accepts either a member name or a numeric string, so
                                ' both forms map. Numeric cells go through Int64 first, so any
                                ' integral column width works.
                                dbValue = If(type.IsEnum, If(TypeOf row(col.ColumnName) Is String, [Enum].Parse(type, CStr(row(col.ColumnName))), [Enum].ToObject(type, Convert.ToInt64(row(col.ColumnName)))), Convert.ChangeType(row(col.ColumnName), type))
                            End If

                            ' Decimal properties without ManterCasasDecimais are rounded to four
                            ' places, so 12.34567 becomes 12.3457.
                            If p.PropertyType Is GetType(Decimal) Then
                                ' With ManterCasasDecimais the value is only reparsed through its
                                ' string form and keeps every digit, so 12.34567 stays 12.34567.
                                If p.GetCustomAttributes(GetType(ManterCasasDecimais), True).Any Then
                                    dbValue = Decimal.Parse(dbValue.ToString)
                                Else
                                    dbValue = Decimal.Round(Decimal.Parse(dbValue.ToString), 4)
                                End If
                            End If
                            ' The value is set as soon as it converts, even if a later column then
                            ' marks the row invalid.
                            p.SetValue(project, dbValue)
                        Catch ex As InvalidCastException
                            ' Conversion failures mark the row invalid but the loop carries on
                            ' with the remaining columns, and the row is dropped at the end.
                            linhaValida = False
                        Catch ex As FormatException
                            linhaValida = False
                        Catch ex As ArgumentNullException
                            linhaValida = False
                        Catch ex As Exception
                            ' Any other exception is rethrown and ends the whole mapping, leaving
                            ' registros with the rows added so far.
                            Throw
                        End Try
                    End If

                Next
                If linhaValida Then
                    registros.Add(project)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Insert builder for any object. Column names come from DescriptionAttribute when present,
    ''' parameter names from the property name, and numbers are passed as read, with no rounding and
    ''' no SQLExpress text form. The IgnorarNoRemoto check reads comandoParaInserir.Connection, so
    ''' the command must already have a connection. No inlined copy is stored, so GetLastSql is
    ''' unchanged.
    ''' </summary>
    Public Shared Sub GetComandoParaInserir(ByVal modelo As Object, ByVal comandoParaInserir As IDbCommand, ByVal nomeTabela As String, Optional preservarValoresPK As Boolean = False)

        Dim savedAttributes As IList(Of CustomAttributeData) = modelo.GetType().GetCustomAttributesData()

        comandoParaInserir.CommandType = CommandType.Text
        Dim texto As New StringBuilder
        Dim listaCampos As New StringBuilder
        Dim listaParametros As New StringBuilder


        Dim propriedades As List(Of System.Reflection.PropertyInfo) = Nothing
        If preservarValoresPK Then
            propriedades = modelo.GetType().GetProperties().ToList()
        Else
            propriedades = modelo.GetType().GetProperties().Where(Function(x) x.Name <> "ID").ToList()
        End If

        For Each prop As System.Reflection.PropertyInfo In propriedades
            If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IgnorarPropriedade).Count > 0 Then
                Continue For
            End If

            If Attribute.GetCustomAttributes(prop).Any(Function(x) TypeOf (x) Is VersaoBancoDados) Then
                Dim versao As VersaoBanco = CType((Attribute.GetCustomAttributes(prop).Where(Function(z) TypeOf (z) Is VersaoBancoDados).First), VersaoBancoDados).Versao
                Dim versaoAtual = VersaoBanco
                If savedAttributes.Any(Function(x) x.Constructor.DeclaringType Is GetType(BaseRestaurante)) Then
                    versaoAtual = VersaoBancoRestaurante
                End If
                If versaoAtual < versao Then
                    Continue For
                End If
            End If

            If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IgnorarAoInserir).Count > 0 Then
                Continue For
            End If

            ' The classification comes from the command's connection string, and IgnorarNoRemoto
            ' properties are dropped only when it reads as Local.
            If DetectarTipoLocal(comandoParaInserir.Connection.ConnectionString) = Enuns.TipoLocal.Local Then
                If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IgnorarNoRemoto).Count > 0 Then
                    Continue For
                End If
            End If

            If prop.GetValue(modelo, Nothing) Is Nothing Then
                Continue For
            ElseIf prop.GetValue(modelo, Nothing).ToString.Equals(String.Empty) Then
                Continue For
            End If

            If prop.PropertyType.Equals(GetType(Date)) Then
                If prop.GetValue(modelo, Nothing) = New Date Then
                    Continue For
                End If
            End If



            ' The column name and the parameter name can differ: a property Valor described as
            ' VL_TOTAL yields column VL_TOTAL with parameter @Valor.
            If Attribute.GetCustomAttributes(prop).Any(Function(y) TypeOf (y) Is DescriptionAttribute) Then
                Dim atributoNome As Attribute = Attribute.GetCustomAttributes(prop).Where(Function(z) TypeOf (z) Is DescriptionAttribute).First
                listaCampos.Append(CType(atributoNome, DescriptionAttribute).Description)
            Else
                listaCampos.Append(prop.Name)
            End If
            listaParametros.Append("@" & prop.Name)
            listaCampos.Append(", ")
            listaParametros.Append(", ")
            Dim par As IDbDataParameter = comandoParaInserir.CreateParameter()
            Dim value = prop.GetValue(modelo, Nothing)
            par.Value = value

            par.ParameterName = prop.Name
            If prop.PropertyType.Equals(GetType(Double)) Then
                par.DbType = DbType.Double
            ElseIf prop.PropertyType.Equals(GetType(Decimal)) Then
                par.DbType = DbType.Double
            ElseIf prop.PropertyType.Equals(GetType(Boolean)) Then
                par.DbType = DbType.Boolean
            ElseIf prop.PropertyType.Equals(GetType(Date)) Then
                par.Value = CDate(value).ToString("yyyy-MM-dd HH:mm:ss")
                par.DbType = DbType.DateTime
            ElseIf prop.PropertyType.Equals(GetType(String)) Then
                ' Strings are truncated to 255 characters unless marked MemoPropriedade, as in
                ' ConfigurarComandoParaInserirModelo.
                If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is MemoPropriedade).Count = 0 Then
                    par.Value = value.ToString.Substring(0, Math.Min(value.ToString.Length, 255))
                End If
            ElseIf prop.PropertyType.Equals(GetType(Integer)) Then
                ' Integers are explicitly typed Int32; other unlisted types keep a
                ' provider-inferred DbType.
                par.DbType = DbType.Int32
                par.Value = If(value Is Nothing, 0, value)

            End If

            comandoParaInserir.Parameters.Add(par)

        Next

        ' Removes the trailing ', ', and throws ArgumentOutOfRangeException if no property
        ' produced a column.
        listaCampos.Remove(listaCampos.Length - 2, 2)
        listaParametros.Remove(listaParametros.Length - 2, 2)

        Dim sqlInserirRegistro = "INSERT INTO " & nomeTabela & " ( " & listaCampos.ToString & " ) VALUES ( " & listaParametros.ToString & "  )"


        comandoParaInserir.CommandText = sqlInserirRegistro

    End Sub

    ''' <summary>
    ''' Builds an INSERT for one DataRow. The table name comes from the columns' owning DataTable,
    ''' and each non-DBNull cell becomes a column plus a parameter named after it. Strings are
    ''' always truncated to 255 characters, since there is no attribute here to exempt them. Any
    ''' exception is caught and discarded, leaving the command with whatever parameters were already
    ''' added.
    ''' </summary>
    Public Shared Sub GetComandoParaInserir(ByVal colunas As DataColumnCollection, ByVal linha As DataRow, ByVal comandoParaInserir As IDbCommand)

        Try
            comandoParaInserir.CommandType = CommandType.Text
            Dim texto As New StringBuilder
            Dim listaCampos As New StringBuilder
            Dim listaParametros As New StringBuilder

            ' colunas(0) throws on an empty collection, and the outer Catch absorbs that, so
            ' CommandText is not set.
            Dim nomeTabela As String = colunas(0).Table.TableName

            For Each col As DataColumn In colunas
                If Not col.DataType.Equals(GetType(DBNull)) Then
                    ' DBNull cells are omitted, so the table's own default applies to those
                    ' columns.
                    If Not IsDBNull(linha(col.ColumnName)) Then
                        Dim par As IDbDataParameter = comandoParaInserir.CreateParameter()
                        Dim value = linha(col.ColumnName)
                        par.Value = value
                        par.ParameterName = col.ColumnName
                        If col.DataType.Equals(GetType(Double)) Then
                            par.DbType = DbType.Double
                        ElseIf col.DataType.Equals(GetType(Decimal)) Then
                            par.DbType = DbType.Double
                        ElseIf col.DataType.Equals(GetType(Boolean)) Then
                            par.DbType = DbType.Boolean
                        ElseIf col.DataType.Equals(GetType(Date)) Then
                            ' Dates become 'yyyy-MM-dd HH:mm:ss' text typed DateTime, as in the
                            ' model-based builders.
                            par.Value = CDate(value).ToString("yyyy-MM-dd HH:mm:ss")
                            par.DbType = DbType.DateTime
                        ElseIf col.DataType.Equals(GetType(String)) Then
                            par.Value = value.ToString.Substring(0, Math.Min(value.ToString.Length, 255))
                        ElseIf col.DataType.Equals(GetType(Integer)) Then
                            par.DbType = DbType.Int32
                            par.Value = If(value Is Nothing, 0, value)

                        End If
                        ' The parameter is added first, then the column and parameter names are
                        ' appended, so both lists advance only for cells that are written.
                        comandoParaInserir.Parameters.Add(par)
                        listaCampos.Append(col.ColumnName)
                        listaParametros.Append("@" & col.ColumnName)
                        listaCampos.Append(", ")
                        listaParametros.Append(", ")
                    End If
                End If


            Next


            ' A row whose cells are all DBNull leaves both lists empty, so Remove throws here and
            ' the Catch swallows it.
            listaCampos.Remove(listaCampos.Length - 2, 2)
            listaParametros.Remove(listaParametros.Length - 2, 2)

            Dim sqlInserirRegistro = "INSERT INTO " & nomeTabela & " ( " & listaCampos.ToString & " ) VALUES ( " & listaParametros.ToString & "  )"
            comandoParaInserir.CommandText = sqlInserirRegistro
        Catch ex As Exception
        End Try
    End Sub


    Public Shared Sub GetComandoParaAtualizar(ByVal modelo As Object, ByVal command As IDbCommand, ByVal nomeTabela As String)
        Dim savedAttributes As IList(Of CustomAttributeData) = modelo.GetType().GetCustomAttributesData()

        command.CommandType = CommandType.Text

        Dim texto As New StringBuilder

        texto.Append(String.Format("UPDATE {0} SET ", nomeTabela))
        Dim nomeCampo As String
        Dim nomeCampoID As Object = Nothing

        Dim propriedades As List(Of System.Reflection.PropertyInfo) = modelo.GetType().GetProperties().Where(Function(x) x.Name <> "ID").ToList()
        Dim propriedadesID As List(Of System.Reflection.PropertyInfo) = modelo.GetType().GetProperties().Where(Function(x) x.Name = "ID").ToList()
        For Each prop In propriedades

            nomeCampo = prop.Name

            If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IgnorarPropriedade).Count > 0 Then
                Continue For
            End If
            If Attribute.GetCustomAttributes(prop).Any(Function(x) TypeOf (x) Is VersaoBancoDados) Then
                Dim versao As VersaoBanco = CType((Attribute.GetCustomAttributes(prop).Where(Function(z) TypeOf (z) Is VersaoBancoDados).First), VersaoBancoDados).Versao
                Dim versaoAtual = VersaoBanco
                If savedAttributes.Any(Function(x) x.Constructor.DeclaringType Is GetType(BaseRestaurante)) Then
                    versaoAtual = VersaoBancoRestaurante
                End If
                If versaoAtual < versao Then
                    Continue For
                End If
            End If
            ' The key column is captured before the IgnorarNaAtualizacao and value checks. An
            ' IdTabela property can therefore name the WHERE column even when it is itself kept
            ' out of the SET list, and if several carry IdTabela, the last one found wins.
            If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IdTabela).Count > 0 Then
                If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is DescriptionAttribute).Count > 0 Then
                    nomeCampoID = CType((Attribute.GetCustomAttributes(prop).Where(Function(z) TypeOf (z) Is DescriptionAttribute).First), DescriptionAttribute).Description
                Else
                    nomeCampoID = prop.Name
                End If
            End If

            If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is DescriptionAttribute).Count > 0 Then
                nomeCampo = CType((Attribute.GetCustomAttributes(prop).Where(Function(z) TypeOf (z) Is DescriptionAttribute).First), DescriptionAttribute).Description
            End If

            If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IgnorarNaAtualizacao).Count > 0 Then
                Continue For
            End If

            If DetectarTipoLocal(command.Connection.ConnectionString) = Enuns.TipoLocal.Local Then
                If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IgnorarNoRemoto).Count > 0 Then
                    Continue For
                End If
            End If

            ' An unset Date is skipped unless the property carries RetirarDaInstrucaoSqlSeNulo.
            If prop.PropertyType.Equals(GetType(Date)) Then
                If prop.GetValue(modelo, Nothing) = New Date Then
                    If Not Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is RetirarDaInstrucaoSqlSeNulo).Count > 0 Then
                        Continue For
                    End If
                End If
            End If
            ' A value is written when it is not Nothing and not an unset Date. Otherwise it is
            ' written only with RetirarDaInstrucaoSqlSeNulo, so such a column is set from a
            ' Nothing value or, for a Date, from the default Date formatted as text.
            If Not prop.GetValue(modelo, Nothing) Is Nothing AndAlso (Not prop.PropertyType.Equals(GetType(Date)) OrElse Not prop.GetValue(modelo, Nothing) = New Date) Then
            Else
                If Not Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is RetirarDaInstrucaoSqlSeNulo).Count > 0 Then
                    Continue For
                End If
            End If
            ' Each SET pair uses the column name on the left and the property name as the
            ' parameter, for example 'VL_TOTAL=@Valor, '.
            texto.Append(String.Format("{0}=@{1}, ", nomeCampo, prop.Name))
            Dim param As IDbDataParameter = command.CreateParameter
            Dim value = prop.GetValue(modelo, Nothing)
            param.Value = value
            param.ParameterName = prop.Name

            If prop.PropertyType.Equals(GetType(Double)) Then
                param.DbType = DbType.Double
            ElseIf prop.PropertyType.Equals(GetType(Decimal)) Then
                param.DbType = DbType.Double
            ElseIf prop.PropertyType.Equals(GetType(Boolean)) Then
                param.DbType = DbType.Boolean
            ElseIf prop.PropertyType.Equals(GetType(Date)) Then
                param.Value = CDate(value).ToString("yyyy-MM-dd HH:mm:ss")
                param.DbType = DbType.DateTime
            End If
            command.Parameters.Add(param)
        Next
        texto.Remove(texto.Length - 2, 2)

        ' Without an IdTabela property the key falls back to the property named ID. With neither,
        ' InvalidOperationException is thrown before CommandText is set, although the SET
        ' parameters are already on the command.
        If nomeCampoID Is Nothing AndAlso propriedadesID.Count = 0 Then
            Throw New InvalidOperationException("ID da tabela não foi definido")
        ElseIf nomeCampoID Is Nothing Then
            nomeCampoID = propriedadesID.FirstOrDefault.Name
        End If

        ' @ID is added after all SET parameters, and the SET list never holds ID, so the name is
        ' unique.
        Dim param_ID As IDbDataParameter = command.CreateParameter
        param_ID.ParameterName = "ID"
        param_ID.Value = modelo.ID
        command.Parameters.Add(param_ID)

        texto.Append(" WHERE " & nomeCampoID & "=@ID")
        command.CommandText = texto.ToString

    End Sub

    ''' <summary>
    ''' Lists the usable columns of modelBase: each public property that is not tagged
    ''' IgnorarPropriedade and not newer than versaoBanco yields a CampoValido. Only the versaoBanco
    ''' argument is compared; the shared VersaoBanco and the BaseRestaurante switch do not apply.
    ''' </summary>
    Public Shared Function GetCamposValidos(ByVal nomeTabela As String, ByVal modelBase As System.Type, ByVal versaoBanco As Integer) As List(Of CampoValido)
        Dim listaRetorno As New List(Of CampoValido)
        Dim savedAttributes As IList(Of CustomAttributeData) = modelBase.GetCustomAttributesData()
        Dim properties As PropertyInfo() = modelBase.GetProperties()
        For Each p In properties
            Dim campo As CampoValido = New CampoValido
            campo.SQLCampo = New StringBuilder
            Dim nomeCampo = p.Name
            If Attribute.GetCustomAttributes(p).Where(Function(x) TypeOf (x) Is DescriptionAttribute).Count > 0 Then
                nomeCampo = CType((Attribute.GetCustomAttributes(p).Where(Function(z) TypeOf (z) Is DescriptionAttribute).First), DescriptionAttribute).Description
            End If
            ' IsID is set before the ignore check, but an ignored property never reaches the list,
            ' so its flag is discarded.
            If Attribute.GetCustomAttributes(p).Where(Function(x) TypeOf (x) Is IdTabela).Count > 0 Then
                campo.IsID = True
            End If
            If Not Attribute.GetCustomAttributes(p).Where(Function(x) TypeOf (x) Is IgnorarPropriedade).Count > 0 Then
                If Attribute.GetCustomAttributes(p).Any(Function(x) TypeOf (x) Is VersaoBancoDados) Then
                    Dim versao As VersaoBanco = CType((Attribute.GetCustomAttributes(p).Where(Function(z) TypeOf (z) Is VersaoBancoDados).First), VersaoBancoDados).Versao
                    ' With versaoBanco 11, a property tagged 12 is dropped, while one tagged 11 or
                    ' lower stays.
                    If versaoBanco < versao Then
                        Continue For
                    End If
                End If

                campo.Propriedade = p
                campo.NomeCampo = nomeCampo
                listaRetorno.Add(campo)
            End If
        Next
        ' Without an IdTabela property the ID column is the key, as GetComandoParaAtualizar takes it.
        Dim indiceID = If(listaRetorno.Any(Function(c) c.IsID), -1, listaRetorno.FindIndex(Function(c) c.NomeCampo.Equals("ID", StringComparison.OrdinalIgnoreCase)))
        ' CampoValido is a Structure, so the list hands out copies. The flag is set on a copy that
        ' is then written back into the list.
        If indiceID >= 0 Then
            Dim campoID = listaRetorno(indiceID)
            campoID.IsID = True
            listaRetorno(indiceID) = campoID
        End If
        Return listaRetorno
    End Function

    Public Shared Sub GetComandoParaExcluir(ByVal modelo As Object, ByVal command As IDbCommand, ByVal nomeTabela As String)
        Dim savedAttributes As IList(Of CustomAttributeData) = modelo.GetType().GetCustomAttributesData()

        command.CommandType = CommandType.Text

        Dim texto As New StringBuilder

        texto.Append(String.Format("DELETE FROM {0} ", nomeTabela))
        Dim nomeCampo As String
        Dim nomeCampoID As Object = Nothing

        Dim propriedades As List(Of System.Reflection.PropertyInfo) = modelo.GetType().GetProperties().Where(Function(x) x.Name <> "ID").ToList()
        Dim propriedadesID As List(Of System.Reflection.PropertyInfo) = modelo.GetType().GetProperties().Where(Function(x) x.Name = "ID").ToList()
        For Each prop In propriedades

            nomeCampo = prop.Name

            If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IgnorarPropriedade).Count > 0 Then
                Continue For
            End If
            If Attribute.GetCustomAttributes(prop).Any(Function(x) TypeOf (x) Is VersaoBancoDados) Then
                Dim versao As VersaoBanco = CType((Attribute.GetCustomAttributes(prop).Where(Function(z) TypeOf (z) Is VersaoBancoDados).First), VersaoBancoDados).Versao
                Dim versaoAtual = VersaoBanco
                If savedAttributes.Any(Function(x) x.Constructor.DeclaringType Is GetType(BaseRestaurante)) Then
                    versaoAtual = VersaoBancoRestaurante
                End If
                If versaoAtual < versao Then
                    Continue For
                End If
            End If
            ' As in GetComandoParaAtualizar, the last IdTabela property found names the key
            ' column, by its Description when present.
            If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IdTabela).Count > 0 Then
                If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is DescriptionAttribute).Count > 0 Then
                    nomeCampoID = CType((Attribute.GetCustomAttributes(prop).Where(Function(z) TypeOf (z) Is DescriptionAttribute).First), DescriptionAttribute).Description
                Else
                    nomeCampoID = prop.Name
                End If
            End If

            If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is DescriptionAttribute).Count > 0 Then
                nomeCampo = CType((Attribute.GetCustomAttributes(prop).Where(Function(z) TypeOf (z) Is DescriptionAttribute).First), DescriptionAttribute).Description
            End If

            If Attribute.GetCustomAttributes(prop).Where(Function(x) TypeOf (x) Is IgnorarNaAtualizacao).Count > 0 Then
                Continue For
            End If

            If prop.PropertyType.Equals(GetType(Date)) Then
                If prop.GetValue(modelo, Nothing) = New Date Then
                    Continue For
                End If
            End If
            If Not prop.GetValue(modelo, Nothing) Is Nothing Then
                If prop.PropertyType.Equals(GetType(Date)) Then
                    If prop.GetValue(modelo, Nothing) = New Date Then
                        Continue For
                    End If
                End If
                Dim param As IDbDataParameter = command.CreateParameter
                Dim value = prop.GetValue(modelo, Nothing)
                param.Value = value
                param.ParameterName = prop.Name

                If prop.PropertyType.Equals(GetType(Double)) Then
                    param.DbType = DbType.Double
                ElseIf prop.PropertyType.Equals(GetType(Decimal)) Then
                    param.DbType = DbType.Double
                ElseIf prop.PropertyType.Equals(GetType(Boolean)) Then
                    param.DbType = DbType.Boolean
                ElseIf prop.PropertyType.Equals(GetType(Date)) Then
                    param.Value = CDate(value).ToString("yyyy-MM-dd HH:mm:ss")
                    param.DbType = DbType.DateTime
                End If
            End If
        Next

        If nomeCampoID Is Nothing Then
            Throw New InvalidOperationException("ID da tabela não foi definido")
        End If

        ' The command's @ID parameter takes modelo.ID through late binding, so the object must
        ' expose an ID member.
        Dim param_ID As IDbDataParameter = command.CreateParameter
        param_ID.ParameterName = "ID"
        param_ID.Value = modelo.ID
        command.Parameters.Add(param_ID)

        texto.Append(" WHERE " + nomeCampoID + "=@ID")
        command.CommandText = texto.ToString

    End Sub
    ''' <summary>
    ''' One entry per usable column. NomeCampo is the Description or the property name, IsID
    ''' marks IdTabela (else the ID column), and SQLCampo starts empty.
    ''' </summary>
    Public Structure CampoValido
        Public NomeCampo As String
        Public IsID As Boolean
        Public SQLCampo As StringBuilder
        Public Propriedade As System.Reflection.PropertyInfo
    End Structure

    ''' <summary>
    ''' Classifies a connection string by substring tests in a fixed order, and the first match
    ''' wins. Jet 4.0 strings are Cache when they contain 'cache' and Local otherwise; a pool-size
    ''' setting means Remoto; a password or integrated security means Local; '.sdf' means Cache.
    ''' Anything else falls through to the enum's default value, and a Nothing argument throws
    ''' NullReferenceException.
    ''' </summary>
    Private Shared ReadOnly Property DetectarTipoLocal(ByVal stringConexao As String) As Configuracao.Enuns.TipoLocal
        Get
            ' Case matters for 'Microsoft.Jet.OLEDB.4.0', 'cache', both pool-size spellings and
            ' '.sdf'. Only the password and integrated-security tests lowercase the string first.
            If stringConexao.Contains("Microsoft.Jet.OLEDB.4.0") Then

                If stringConexao.Contains("cache") Then
                    Return Configuracao.Enuns.TipoLocal.Cache
                Else
                    Return Configuracao.Enuns.TipoLocal.Local
                End If
            ElseIf stringConexao.Contains("Maximum Pool Size") Or stringConexao.Contains("maximumpoolsize") Then
                Return Configuracao.Enuns.TipoLocal.Remoto
            ElseIf stringConexao.ToLower.Contains("password") Then
                Return Configuracao.Enuns.TipoLocal.Local
            ElseIf stringConexao.ToLower.Contains("integrated security") Then
                Return Configuracao.Enuns.TipoLocal.Local
            ElseIf stringConexao.Contains(".sdf") Then
                Return Configuracao.Enuns.TipoLocal.Cache
            End If
        End Get
    End Property

    ''' <summary>
    ''' Converts through the Double's string form. When the string has a positive exponent, the
    ''' Double is converted directly with CDec. Any failure is swallowed and the function returns 0.
    ''' </summary>
    Private Shared Function DecimalFromDouble(ByVal argument As Double) As Decimal
        Try
            Dim stringFromDouble = CStr(argument)
            ' CStr(1E+20) gives '1E+20', so the '+' check sends large exponent forms to CDec on
            ' the number itself.
            If InStr(stringFromDouble, "+") > 0 Then
                Return CDec(argument)
            End If
            ' For example, 2.5 becomes '2.5' and then 2.5D. The string is read back under the same
            ' current culture that CStr wrote it in.
            Return CDec(stringFromDouble)

        Catch ex As Exception

        End Try
    End Function
End Class
