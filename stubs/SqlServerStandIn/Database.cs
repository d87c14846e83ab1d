// Stand-in for SQL Server (see Program.cs): runs the T-SQL it is sent on SQLite, statement by
// statement, with only the rewrites SQLite needs.
using System.Globalization;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

sealed class Param(string name, string type, object? value, bool output)
{
    public string Name = name, Type = type;
    public object? Value = value;
    public bool Output = output;
}

// One statement's outcome: a result set (Names, Types, Rows) or the count of rows it changed.
sealed record Result(string Verb, string[]? Names, string[]? Types, List<object?[]>? Rows, int Count);

sealed class Database
{
    const RegexOptions I = RegexOptions.IgnoreCase;
    static readonly string[] StatementWords = ["SELECT", "INSERT", "UPDATE", "DELETE", "EXEC", "EXECUTE"];
    readonly string connectionString;
    // The T-SQL types of the schema's columns and its procedures, read from the script at each start.
    readonly Dictionary<string, string> columnTypes = new(StringComparer.OrdinalIgnoreCase);
    readonly Dictionary<string, (List<string> Params, string Body)> procedures = new(StringComparer.OrdinalIgnoreCase);

    public Database(string file, string script)
    {
        connectionString = new SqliteConnectionStringBuilder { DataSource = file }.ToString();
        using var conn = Open();
        bool create = Scalar(conn, "SELECT count(*) FROM sqlite_master", []) is 0L;
        using var tx = create ? conn.BeginTransaction() : null;
        foreach (var part in Regex.Split(script, @"^\s*GO\s*$", RegexOptions.Multiline | I))
        {
            var batch = Regex.Replace(part, "--[^\n]*", "").Trim();
            var proc = Regex.Match(batch, @"^CREATE\s+PROC(?:EDURE)?\s+(\S+)(.*?)\bAS\b(.*)$", RegexOptions.Singleline | I);
            if (proc.Success)
                procedures[Regex.Replace(proc.Groups[1].Value, @"^.*\.|[\[\]]", "")] =
                    (Regex.Matches(proc.Groups[2].Value, @"@\w+").Select(m => m.Value).ToList(), proc.Groups[3].Value);
            if (proc.Success || batch.Length == 0 || Regex.IsMatch(batch, @"^(USE|CREATE\s+DATABASE)\b", I))
                continue;
            if (Regex.IsMatch(batch, @"^CREATE\s+TABLE", I))
            {
                // Column types are keyed by column name alone, so a name used in two tables keeps
                // the type from the later CREATE TABLE, while SQL Server types each result column
                // from its own table.
                foreach (Match c in Regex.Matches(batch[(batch.IndexOf('(') + 1)..], @"^\s*(\w+)\s+(\w+(\s*\([^)]*\))?)", RegexOptions.Multiline))
                    columnTypes[c.Groups[1].Value] = Regex.Replace(c.Groups[2].Value, @"\s", "").ToLowerInvariant();
                // SQLite assigns ids only to an INTEGER PRIMARY KEY column.
                batch = Regex.Replace(batch, @"\w+(\([\d\s,]*\))?\s+IDENTITY(\([\d\s,]*\))?(.*?)PRIMARY\s+KEY", "INTEGER$3PRIMARY KEY AUTOINCREMENT", I);
            }
            if (create)
                Execute(conn, batch, [], _ => { });
        }
        tx?.Commit();
    }

    public SqliteConnection Open()
    {
        var conn = new SqliteConnection(connectionString);
        conn.Open();
        return conn;
    }

    // Runs a batch; emit receives each statement's outcome as it completes.
    public void Execute(SqliteConnection conn, string sql, IList<Param> ps, Action<Result> emit)
    {
        foreach (var statement in Split(sql))
        {
            var aliasTypes = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            var text = Rewrite(statement, aliasTypes);
            var exec = Regex.Match(text, @"^\s*EXEC(?:UTE)?\s+(?:(@\w+)\s*=\s*)?\[?(\w+)\]?(.*)$", RegexOptions.Singleline | I);
            if (exec.Success)
            {
                Call(conn, exec, ps, emit);
                continue;
            }
            using var cmd = Command(conn, text, ps);
            using var r = cmd.ExecuteReader();
            var verb = Regex.Match(text, @"\w+").Value.ToUpperInvariant();
            if (r.FieldCount == 0)
            {
                emit(new Result(verb, null, null, null, r.RecordsAffected));
                continue;
            }
            var names = Enumerable.Range(0, r.FieldCount).Select(r.GetName).ToArray();
            var rows = new List<object?[]>();
            while (r.Read())
                rows.Add(Enumerable.Range(0, r.FieldCount).Select(i => r.IsDBNull(i) ? null : r.GetValue(i)).ToArray());
            // A column that has neither a converted alias nor a name in the schema gets a type
            // guessed from its values. One with no rows or only nulls is described as int, where
            // SQL Server would give its actual type.
            var types = names.Select((n, i) => aliasTypes.GetValueOrDefault(n) ?? columnTypes.GetValueOrDefault(n) ?? TypeOfValues(rows, i)).ToArray();
            emit(new Result(verb, names, types, rows, rows.Count));
        }
    }

    // EXEC [@ret =] proc [@name =] value, ...: runs the procedure's body with its parameters bound.
    void Call(SqliteConnection conn, Match exec, IList<Param> ps, Action<Result> emit)
    {
        if (!procedures.TryGetValue(exec.Groups[2].Value, out var proc))
            throw new InvalidOperationException($"Could not find stored procedure '{exec.Groups[2].Value}'.");
        // Parameters that are not given stay null, whereas SQL Server rejects a call that omits a
        // parameter without a default.
        var args = proc.Params.Select(p => new Param(p, "", null, false)).ToList();
        var given = SplitTop(exec.Groups[3].Value, ',').Where(a => a.Trim().Length > 0).ToList();
        for (int i = 0; i < given.Count; i++)
        {
            var a = Regex.Match(given[i], @"^\s*(?:(@\w+)\s*=\s*)?(.+?)\s*$", RegexOptions.Singleline);
            var arg = a.Groups[1].Success ? args.Find(p => p.Name.Equals(a.Groups[1].Value, StringComparison.OrdinalIgnoreCase)) : args.ElementAtOrDefault(i);
            if (arg == null)
                throw new InvalidOperationException($"Procedure {exec.Groups[2].Value} has too many arguments or no parameter {a.Groups[1].Value}.");
            arg.Value = Scalar(conn, "SELECT " + a.Groups[2].Value, ps);
        }
        Execute(conn, proc.Body, args, emit);
        var ret = exec.Groups[1].Success ? ps.FirstOrDefault(p => p.Name.Equals(exec.Groups[1].Value, StringComparison.OrdinalIgnoreCase)) : null;
        // The return-status variable is always set to 0, while SQL Server would set it from the
        // procedure's RETURN statement.
        if (ret != null)
            ret.Value = 0;
    }

    static object? Scalar(SqliteConnection conn, string sql, IList<Param> ps)
    {
        using var cmd = Command(conn, sql, ps);
        var v = cmd.ExecuteScalar();
        return v is DBNull ? null : v;
    }

    static SqliteCommand Command(SqliteConnection conn, string sql, IList<Param> ps)
    {
        var cmd = conn.CreateCommand();
        cmd.CommandText = sql;
        foreach (var p in ps)
            cmd.Parameters.AddWithValue(p.Name, p.Value switch
            {
                null => DBNull.Value,
                decimal d when d == decimal.Truncate(d) && Math.Abs(d) < long.MaxValue => (long)d,
                decimal d => (double)d,
                bool b => b ? 1L : 0L,
                var v => v,
            });
        return cmd;
    }

    static string TypeOfValues(List<object?[]> rows, int i)
    {
        var values = rows.Select(r => r[i]).Where(v => v != null).ToList();
        return values.FirstOrDefault() switch
        {
            long when values.All(v => (long)v! is >= int.MinValue and <= int.MaxValue) => "int",
            long => "bigint",
            double => "float",
            null => "int",
            _ => "nvarchar(max)",
        };
    }

    // dbo.X -> X, SCOPE_IDENTITY() -> last_insert_rowid() as numeric(38,0), (max) dropped, CONVERT(t, x) -> CAST(x AS t);
    // the type of a CONVERT that names a column ("AS [value]") is kept for that column.
    static string Rewrite(string sql, Dictionary<string, string> aliasTypes)
    {
        sql = Regex.Replace(sql, @"(\[dbo\]|\bdbo)\s*\.\s*", "", I);
        sql = Regex.Replace(sql, @"\bSCOPE_IDENTITY\s*\(\s*\)", "CONVERT(decimal(38,0), last_insert_rowid())", I);
        for (Match m; (m = Regex.Match(sql, @"\bCONVERT\s*\(", I)).Success;)
        {
            int open = m.Index + m.Length - 1, close = Skip(sql, open);
            var parts = SplitTop(sql[(open + 1)..(close - 1)], ',');
            var alias = Regex.Match(sql[close..], @"^\s+AS\s+\[?(\w+)\]?", I);
            if (alias.Success)
                aliasTypes[alias.Groups[1].Value] = Regex.Replace(parts[0], @"\s", "").ToLowerInvariant();
            sql = $"{sql[..m.Index]}CAST({parts[1]} AS {parts[0]}){sql[close..]}";
        }
        return Regex.Replace(sql, @"\(\s*max\s*\)", "", I);
    }

    // The statements of a batch: split at ';' and at a statement keyword that starts a line
    // outside parentheses (as LINQ to SQL lays out INSERT ... followed by SELECT SCOPE_IDENTITY()).
    static IEnumerable<string> Split(string sql)
    {
        int start = 0, depth = 0;
        bool lineStart = true;
        string previous = "";
        for (int i = 0; i < sql.Length;)
        {
            char c = sql[i];
            if (char.IsLetter(c) || c == '_')
            {
                int j = i;
                while (j < sql.Length && (char.IsLetterOrDigit(sql[j]) || sql[j] == '_' || sql[j] == '@'))
                    j++;
                var word = sql[i..j].ToUpperInvariant();
                if (depth == 0 && lineStart && StatementWords.Contains(word) && previous is not ("UNION" or "ALL" or "EXCEPT" or "INTERSECT"))
                {
                    if (sql[start..i].Trim().Length > 0)
                        yield return sql[start..i];
                    start = i;
                }
                previous = word;
                lineStart = false;
                i = j;
                continue;
            }
            if (c == ';' && depth == 0)
            {
                if (sql[start..i].Trim().Length > 0)
                    yield return sql[start..i];
                start = i + 1;
            }
            depth += c == '(' ? 1 : c == ')' ? -1 : 0;
            lineStart = c == '\n' || (lineStart && char.IsWhiteSpace(c));
            i = c is '(' or ')' ? i + 1 : Skip(sql, i);
        }
        if (sql[start..].Trim().Length > 0)
            yield return sql[start..];
    }

    // Index after the token at i: a quoted string or name, a parenthesised group, or one character.
    static int Skip(string s, int i)
    {
        char close = s[i] switch { '\'' => '\'', '"' => '"', '[' => ']', '(' => ')', _ => '\0' };
        if (close == '\0')
            return i + 1;
        for (int j = i + 1; j < s.Length;)
        {
            if (s[j] == close)
            {
                if (close != ')' && j + 1 < s.Length && s[j + 1] == close)
                {
                    j += 2;
                    continue;
                }
                return j + 1;
            }
            j = close == ')' ? Skip(s, j) : j + 1;
        }
        return s.Length;
    }

    static List<string> SplitTop(string s, char separator)
    {
        var parts = new List<string>();
        int start = 0;
        for (int i = 0; i < s.Length;)
        {
            if (s[i] == separator)
            {
                parts.Add(s[start..i].Trim());
                start = i + 1;
            }
            i = Skip(s, i);
        }
        parts.Add(s[start..].Trim());
        return parts;
    }
}
