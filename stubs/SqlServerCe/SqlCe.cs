// Stand-in for Microsoft SQL Server Compact (System.Data.SqlServerCe) and ErikEJ.SqlCeBulkCopy,
// which are not served here. Only the members that 006's Driver/Core/SqlServer.vb calls exist.
// The .sdf file named by "Data Source" becomes a SQLite file, reached through Mono's own
// Mono.Data.Sqlite (libsqlite3 at run time); the SQL CE phrases that SqlServer.vb sends
// (@@IDENTITY, GETDATE(), INFORMATION_SCHEMA.COLUMNS, multi-column ADD COLUMN, IDENTITY columns)
// are rewritten to SQLite before they run.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data.SqlServerCe
{
    public class SqlCeConnection : DbConnection
    {
        internal readonly SqliteConnection Inner;
        private string connectionString;

        public SqlCeConnection(string connectionString)
        {
            this.connectionString = connectionString;
            var builder = new DbConnectionStringBuilder { ConnectionString = connectionString };
            var arquivo = builder["Data Source"].ToString().Replace('\\', '/');
            var pasta = Path.GetDirectoryName(Path.GetFullPath(arquivo));
            if (!string.IsNullOrEmpty(pasta)) Directory.CreateDirectory(pasta);
            Inner = new SqliteConnection("Data Source=" + arquivo);
        }

        public override string ConnectionString { get => connectionString; set => connectionString = value; }
        public override string Database => Inner.Database;
        public override string DataSource => Inner.DataSource;
        public override string ServerVersion => Inner.ServerVersion;
        public override ConnectionState State => Inner.State;
        public override void Open() => Inner.Open();
        public override void Close() => Inner.Close();
        public override void ChangeDatabase(string databaseName) => Inner.ChangeDatabase(databaseName);
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) => Inner.BeginTransaction(isolationLevel);
        protected override DbCommand CreateDbCommand() => new SqlCeCommand(null, this);

        /// <summary>Only "Tables": TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, TABLE_TYPE.</summary>
        public override DataTable GetSchema(string collectionName)
        {
            var tabela = new DataTable("Tables");
            foreach (var c in new[] { "TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE" }) tabela.Columns.Add(c);
            using (var cmd = new SqliteCommand("SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite_%'", Inner))
            using (var r = cmd.ExecuteReader())
                while (r.Read()) tabela.Rows.Add(null, null, r.GetString(0), "TABLE");
            return tabela;
        }

        internal List<string> Colunas(string tabela)
        {
            var lista = new List<string>();
            using (var cmd = new SqliteCommand("SELECT name FROM pragma_table_info(@t)", Inner))
            {
                cmd.Parameters.Add(new SqliteParameter("@t", tabela.Trim('[', ']')));
                using (var r = cmd.ExecuteReader())
                    while (r.Read()) lista.Add(r.GetString(0));
            }
            return lista;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) Inner.Dispose();
            base.Dispose(disposing);
        }
    }

    public class SqlCeCommand : DbCommand
    {
        private readonly SqlCeParameterCollection parametros = new SqlCeParameterCollection();
        private SqlCeConnection conexao;

        public SqlCeCommand(string commandText, SqlCeConnection connection)
        {
            CommandText = commandText;
            conexao = connection;
        }

        public override string CommandText { get; set; }
        public override int CommandTimeout { get; set; }
        public override CommandType CommandType { get; set; } = CommandType.Text;
        public override bool DesignTimeVisible { get; set; }
        public override UpdateRowSource UpdatedRowSource { get; set; }
        protected override DbConnection DbConnection { get => conexao; set => conexao = (SqlCeConnection)value; }
        protected override DbParameterCollection DbParameterCollection => parametros;
        protected override DbTransaction DbTransaction { get; set; }
        public override void Cancel() { }
        public override void Prepare() { }
        protected override DbParameter CreateDbParameter() => new SqlCeParameter();

        /// <summary>The SQLite command that runs this one: translated text and copied parameters.</summary>
        internal SqliteCommand Interno()
        {
            var cmd = new SqliteCommand(Traduzir(CommandText), conexao.Inner);
            foreach (DbParameter p in parametros)
            {
                var nome = p.ParameterName.StartsWith("@") ? p.ParameterName : "@" + p.ParameterName;
                var valor = p.Value ?? DBNull.Value;
                if (p.DbType == DbType.DateTime && valor is string texto) valor = DateTime.Parse(texto);
                cmd.Parameters.Add(new SqliteParameter(nome, valor));
            }
            return cmd;
        }

        private T Executar<T>(Func<SqliteCommand, T> acao)
        {
            var abriu = conexao.State != ConnectionState.Open;
            if (abriu) conexao.Open();
            try { using (var cmd = Interno()) return acao(cmd); }
            finally { if (abriu) conexao.Close(); }
        }

        public override int ExecuteNonQuery() => Executar(c => c.ExecuteNonQuery());
        public override object ExecuteScalar() => Executar(c => c.ExecuteScalar());
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior)
        {
            if (conexao.State != ConnectionState.Open) conexao.Open();
            return Interno().ExecuteReader(behavior);
        }

        private static readonly Regex AddColumn = new Regex(@"^\s*ALTER\s+TABLE\s+(\S+)\s+ADD\s+COLUMN\s+(.+)$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
        private static readonly Regex Identity = new Regex(@"\bBIGINT\s+NOT\s+NULL\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)", RegexOptions.IgnoreCase);

        /// <summary>SQL Server Compact text to SQLite text.</summary>
        internal static string Traduzir(string sql)
        {
            sql = Regex.Replace(sql, @"@@IDENTITY", "last_insert_rowid()", RegexOptions.IgnoreCase);
            sql = Regex.Replace(sql, @"\bGETDATE\(\)", "datetime('now','localtime')", RegexOptions.IgnoreCase);
            sql = Regex.Replace(sql, @"\bINFORMATION_SCHEMA\.COLUMNS\b", "(SELECT m.name AS TABLE_NAME, p.name AS COLUMN_NAME FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type = 'table')", RegexOptions.IgnoreCase);
            var add = AddColumn.Match(sql);
            if (!add.Success) return sql;
            // SQLite adds one column per ALTER TABLE and has no IDENTITY: such a column is filled
            // from the rowid by a trigger after each insert that leaves it empty.
            var tabela = add.Groups[1].Value;
            var saida = new StringBuilder();
            foreach (var definicao in DividirCampos(add.Groups[2].Value))
            {
                var campo = definicao.Trim();
                if (Identity.IsMatch(campo))
                {
                    var nome = campo.Split(' ')[0];
                    saida.Append($"ALTER TABLE {tabela} ADD COLUMN {nome} INTEGER;");
                    saida.Append($"CREATE TRIGGER {tabela}_{nome}_identity AFTER INSERT ON {tabela} WHEN NEW.{nome} IS NULL BEGIN UPDATE {tabela} SET {nome} = NEW.rowid WHERE rowid = NEW.rowid; END;");
                }
                else saida.Append($"ALTER TABLE {tabela} ADD COLUMN {campo};");
            }
            return saida.ToString();
        }

        private static IEnumerable<string> DividirCampos(string lista)
        {
            int nivel = 0, inicio = 0;
            for (int i = 0; i < lista.Length; i++)
            {
                if (lista[i] == '(') nivel++;
                else if (lista[i] == ')') nivel--;
                else if (lista[i] == ',' && nivel == 0) { yield return lista.Substring(inicio, i - inicio); inicio = i + 1; }
            }
            yield return lista.Substring(inicio);
        }
    }

    public class SqlCeParameter : DbParameter
    {
        public SqlCeParameter() { }
        public SqlCeParameter(string parameterName, SqlDbType dbType, int size)
        {
            ParameterName = parameterName;
            Size = size;
            DbType = dbType == SqlDbType.NVarChar ? DbType.String : DbType.Object;
        }

        public override DbType DbType { get; set; }
        public override ParameterDirection Direction { get; set; } = ParameterDirection.Input;
        public override bool IsNullable { get; set; }
        public override string ParameterName { get; set; } = "";
        public override int Size { get; set; }
        public override string SourceColumn { get; set; } = "";
        public override bool SourceColumnNullMapping { get; set; }
        public override DataRowVersion SourceVersion { get; set; }
        public override object Value { get; set; }
        public override void ResetDbType() => DbType = DbType.Object;
    }

    internal class SqlCeParameterCollection : DbParameterCollection
    {
        private readonly List<DbParameter> lista = new List<DbParameter>();
        public override int Count => lista.Count;
        public override object SyncRoot => lista;
        public override int Add(object value) { lista.Add((DbParameter)value); return lista.Count - 1; }
        public override void AddRange(Array values) { foreach (var v in values) Add(v); }
        public override void Clear() => lista.Clear();
        public override bool Contains(object value) => lista.Contains(value);
        public override bool Contains(string value) => IndexOf(value) >= 0;
        public override void CopyTo(Array array, int index) => ((ICollection)lista).CopyTo(array, index);
        public override IEnumerator GetEnumerator() => lista.GetEnumerator();
        protected override DbParameter GetParameter(int index) => lista[index];
        protected override DbParameter GetParameter(string parameterName) => lista[IndexOf(parameterName)];
        public override int IndexOf(object value) => lista.IndexOf((DbParameter)value);
        public override int IndexOf(string parameterName) => lista.FindIndex(p => p.ParameterName == parameterName);
        public override void Insert(int index, object value) => lista.Insert(index, (DbParameter)value);
        public override void Remove(object value) => lista.Remove((DbParameter)value);
        public override void RemoveAt(int index) => lista.RemoveAt(index);
        public override void RemoveAt(string parameterName) => lista.RemoveAt(IndexOf(parameterName));
        protected override void SetParameter(int index, DbParameter value) => lista[index] = value;
        protected override void SetParameter(string parameterName, DbParameter value) => lista[IndexOf(parameterName)] = value;
    }

    public class SqlCeDataAdapter : IDisposable
    {
        private readonly SqlCeCommand comando;

        public SqlCeDataAdapter(string selectCommandText, SqlCeConnection connection)
        {
            comando = new SqlCeCommand(selectCommandText, connection);
        }

        public int Fill(DataTable dataTable)
        {
            using (var da = new SqliteDataAdapter(comando.Interno()))
                return da.Fill(dataTable);
        }

        public void Dispose() => comando.Dispose();
    }
}

namespace ErikEJ.SqlCe
{
    using System.Data.SqlServerCe;

    /// <summary>Writes rows into DestinationTableName, matching the table's columns by name.</summary>
    public class SqlCeBulkCopy : IDisposable
    {
        private readonly SqlCeConnection conexao;

        public SqlCeBulkCopy(string connectionString)
        {
            conexao = new SqlCeConnection(connectionString);
        }

        public string DestinationTableName { get; set; }

        public void WriteToServer(DataTable dataTable)
        {
            Gravar(dataTable.Rows.Cast<DataRow>(), dataTable.Columns.Cast<DataColumn>().Select(c => c.ColumnName), (linha, coluna) => ((DataRow)linha)[coluna]);
        }

        public void WriteToServer(IEnumerable lista, Type tipo)
        {
            Gravar(lista.Cast<object>(), tipo.GetProperties().Select(p => p.Name), (item, nome) => tipo.GetProperty(nome).GetValue(item, null));
        }

        private void Gravar(IEnumerable<object> linhas, IEnumerable<string> nomes, Func<object, string, object> valor)
        {
            conexao.Open();
            var existentes = conexao.Colunas(DestinationTableName);
            var colunas = nomes.Where(n => existentes.Contains(n, StringComparer.OrdinalIgnoreCase)).ToList();
            using (var transacao = conexao.Inner.BeginTransaction())
            {
                foreach (var linha in linhas)
                {
                    var sql = $"INSERT INTO {DestinationTableName} ({string.Join(", ", colunas)}) VALUES ({string.Join(", ", colunas.Select((c, i) => "@p" + i))})";
                    using (var cmd = new SqliteCommand(sql, conexao.Inner, transacao))
                    {
                        for (int i = 0; i < colunas.Count; i++) cmd.Parameters.Add(new SqliteParameter("@p" + i, valor(linha, colunas[i]) ?? DBNull.Value));
                        cmd.ExecuteNonQuery();
                    }
                }
                transacao.Commit();
            }
            conexao.Close();
        }

        public void Dispose() => conexao.Dispose();
    }
}
