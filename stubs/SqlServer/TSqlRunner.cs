// Part of the SQL Server stand-in: runs a T-SQL batch as SQL Server would, on MariaDB. Control flow (IF, WHILE,
// DECLARE and SET of @variables, cursors, EXEC of stored procedures and of dynamic SQL) runs here, statement by
// statement; every other statement is rewritten by TSqlTranslator and sent with the variables as parameters.
// A MariaDB warning fails the command, as SQL Server's conversion errors would.
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using Microsoft.SqlServer.TransactSql.ScriptDom;
using MySqlConnector;

namespace SqlServerStandIn
{
    internal sealed class TSqlRunner
    {
        public sealed class Result
        {
            public readonly List<DataTable> Tables = new List<DataTable>();
            public int RowsAffected = -1;
        }

        private sealed class Variable { public DataTypeReference Type; public object Value; }
        private sealed class Cursor { public SelectStatement Select; public IList<TSqlParserToken> Tokens; public DataTable Rows; public int Position; }

        private sealed class Scope
        {
            public readonly Dictionary<string, Variable> Variables = new Dictionary<string, Variable>(StringComparer.OrdinalIgnoreCase);
            public readonly Dictionary<string, Cursor> Cursors = new Dictionary<string, Cursor>(StringComparer.OrdinalIgnoreCase);
            public readonly List<string> TempTables = new List<string>();
            public object ReturnValue;
        }

        private enum Flow { Normal, Break, Continue, Return }

        // Codes of MariaDB warnings that are no silent change of data (deprecated syntax).
        private static readonly HashSet<int> HarmlessWarnings = new HashSet<int> { 1287, 1681 };

        private readonly MySqlConnection connection;
        private readonly MySqlTransaction transaction;
        private readonly int timeout;
        private readonly string login;   // the connection string, password included, for mariadb-dump
        private readonly Result result = new Result();
        private int fetchStatus = -1;
        private long rowCount;

        public TSqlRunner(MySqlConnection connection, MySqlTransaction transaction, int timeout, string login)
        {
            this.connection = connection; this.transaction = transaction; this.timeout = timeout; this.login = login;
        }

        public Result Run(string text, bool storedProcedure, MySqlParameterCollection parameters)
        {
            var scope = new Scope();
            if (storedProcedure)
            {
                var args = parameters.Cast<MySqlParameter>().Where(p => p.Direction != ParameterDirection.ReturnValue)
                    .Select(p => new Argument { Name = ParameterName(p), Value = p.Value, Output = p.Direction != ParameterDirection.Input }).ToList();
                var returned = CallProcedure(text.Trim(), args);
                foreach (MySqlParameter p in parameters)
                {
                    if (p.Direction == ParameterDirection.ReturnValue) p.Value = returned ?? 0;
                    else if (p.Direction != ParameterDirection.Input) p.Value = args.First(a => a.Name == ParameterName(p)).Value ?? DBNull.Value;
                }
                return result;
            }
            foreach (MySqlParameter p in parameters)
                scope.Variables[ParameterName(p)] = new Variable { Value = p.Value is DBNull ? null : p.Value, Type = TypeOf(p.Value) };
            RunText(text, scope);
            foreach (MySqlParameter p in parameters)
                if (p.Direction != ParameterDirection.Input) p.Value = scope.Variables[ParameterName(p)].Value ?? DBNull.Value;
            return result;
        }

        private static string ParameterName(MySqlParameter p) => p.ParameterName.TrimStart('@', '?');

        private static DataTypeReference TypeOf(object value)
        {
            // Only string parameters get a type (NVARCHAR); every other parameter has a null type,
            // so ConvertTo keeps whatever value later assignments give it, where SqlClient infers
            // a fixed SqlDbType from each value.
            if (value is string) return new SqlDataTypeReference { SqlDataTypeOption = SqlDataTypeOption.NVarChar };
            return null;
        }

        // ---- parsing --------------------------------------------------------------------------------------

        internal static TSqlScript Parse(string text)
        {
            // The false argument parses with QUOTED_IDENTIFIER off, so double-quoted text is a
            // string literal; SqlClient sessions run with it on, where the same text names an
            // identifier.
            var parser = new TSql160Parser(false);
            var fragment = parser.Parse(new StringReader(text), out IList<ParseError> errors);
            if (errors.Count > 0)
                throw new StandInException("The SQL Server stand-in can't parse this T-SQL (line " + errors[0].Line + ": " + errors[0].Message + "):\n" + text);
            return (TSqlScript)fragment;
        }

        private void RunText(string text, Scope scope)
        {
            var script = Parse(text);
            // ScriptDom splits the text on GO and every batch runs here, where SQL Server, given
            // GO through SqlClient, reports a syntax error.
            foreach (var batch in script.Batches)
                foreach (var statement in batch.Statements)
                    if (Execute(statement, script.ScriptTokenStream, scope) == Flow.Return) return;
        }

        private static string Text(TSqlFragment f, IList<TSqlParserToken> tokens)
            => string.Concat(Enumerable.Range(f.FirstTokenIndex, f.LastTokenIndex - f.FirstTokenIndex + 1).Select(i => tokens[i].Text));

        // ---- statements -----------------------------------------------------------------------------------

        private Flow Execute(TSqlStatement statement, IList<TSqlParserToken> tokens, Scope scope)
        {
            try
            {
                return ExecuteStatement(statement, tokens, scope);
            }
            catch (NotSupportedException e)
            {
                throw new StandInException("The SQL Server stand-in can't rewrite " + e.Message + " in this T-SQL:\n" + Text(statement, tokens), e);
            }
        }

        private Flow ExecuteStatement(TSqlStatement statement, IList<TSqlParserToken> tokens, Scope scope)
        {
            switch (statement)
            {
                case BeginEndBlockStatement b:
                    foreach (var s in b.StatementList.Statements)
                    {
                        var flow = Execute(s, tokens, scope);
                        if (flow != Flow.Normal) return flow;
                    }
                    return Flow.Normal;
                case IfStatement i:
                    // 010 CLS_XMLQRDAO.vb: "if exists(select ...) select ... else select 0"
                    if (Predicate(i.Predicate, i.FirstTokenIndex + 1, i.ThenStatement.FirstTokenIndex - 1, tokens, scope)) return Execute(i.ThenStatement, tokens, scope);
                    return i.ElseStatement != null ? Execute(i.ElseStatement, tokens, scope) : Flow.Normal;
                case WhileStatement w:
                    while (Predicate(w.Predicate, w.FirstTokenIndex + 1, w.Statement.FirstTokenIndex - 1, tokens, scope))
                    {
                        var flow = Execute(w.Statement, tokens, scope);
                        if (flow == Flow.Break) break;
                        if (flow == Flow.Return) return flow;
                    }
                    return Flow.Normal;
                case BreakStatement _: return Flow.Break;
                case ContinueStatement _: return Flow.Continue;
                case ReturnStatement r:
                    if (r.Expression != null) scope.ReturnValue = Evaluate(r.Expression, tokens, scope);
                    return Flow.Return;
                // PRINT output is dropped, where SqlClient raises it through
                // SqlConnection.InfoMessage.
                case PrintStatement _: return Flow.Normal;
                case DeclareVariableStatement d:
                    // 012 CLS_RecepcionPagosDAO.vb: "Declare @QUERY NVARCHAR(MAX)"
                    foreach (var v in d.Declarations)
                        scope.Variables[v.VariableName.Value.TrimStart('@')] = new Variable
                        { Type = v.DataType, Value = v.Value == null ? null : ConvertTo(Evaluate(v.Value, tokens, scope), v.DataType) };
                    return Flow.Normal;
                case SetVariableStatement s:
                    {
                        if (s.CursorDefinition != null || s.Expression == null) throw new NotSupportedException("SET of a cursor variable");
                        var target = Lookup(scope, s.Variable.Name);
                        var value = Evaluate(s.Expression, tokens, scope);
                        target.Value = ConvertTo(Combine(target.Value, value, s.AssignmentKind), target.Type);
                        return Flow.Normal;
                    }
                case DeclareCursorStatement c:
                    // 016 CLS_ComprobanteDAO.IssuedTables.vb: "declare #Cursor cursor local for ... open #Cursor fetch #Cursor into @OperationBookId"
                    scope.Cursors[c.Name.Value] = new Cursor { Select = c.CursorDefinition.Select, Tokens = tokens };
                    return Flow.Normal;
                case OpenCursorStatement o:
                    {
                        var cursor = FindCursor(scope, o.Cursor);
                        // OPEN reads every row once, so rows changed after it are not seen, unlike
                        // a DYNAMIC cursor in SQL Server.
                        cursor.Rows = Send(cursor.Select, cursor.Tokens, scope, collect: false) ?? new DataTable();
                        cursor.Position = 0;
                        return Flow.Normal;
                    }
                case FetchCursorStatement f:
                    {
                        var cursor = FindCursor(scope, f.Cursor);
                        if (cursor.Rows == null) throw new StandInException("Cursor " + f.Cursor.Name.Value + " is not open.");
                        if (cursor.Position >= cursor.Rows.Rows.Count) { fetchStatus = -1; return Flow.Normal; }
                        var row = cursor.Rows.Rows[cursor.Position++];
                        // Columns go to the variables by position; fewer variables than columns
                        // are allowed here, where SQL Server fails a FETCH INTO whose counts
                        // differ.
                        for (int k = 0; k < f.IntoVariables.Count; k++)
                        {
                            var v = Lookup(scope, f.IntoVariables[k].Name);
                            v.Value = ConvertTo(row[k], v.Type);
                        }
                        fetchStatus = 0;
                        return Flow.Normal;
                    }
                case CloseCursorStatement c: FindCursor(scope, c.Cursor).Rows = null; return Flow.Normal;
                case DeallocateCursorStatement c: scope.Cursors.Remove(c.Cursor.Name.Value); return Flow.Normal;
                case ExecuteStatement e:
                    Exec(e, tokens, scope);
                    return Flow.Normal;
                case BackupDatabaseStatement b:
                    Backup(b, tokens, scope);
                    return Flow.Normal;
                case CreateDatabaseStatement d:
                    CreateDatabase(d, tokens);
                    return Flow.Normal;
                case ProcedureStatementBody p when p is CreateProcedureStatement || p is AlterProcedureStatement || p is CreateOrAlterProcedureStatement:
                    StoreProcedure(p, tokens);
                    return Flow.Normal;
                case DropProcedureStatement d:
                    foreach (var o in d.Objects)
                    {
                        int n = Server("DELETE FROM standin_procedures WHERE name = " + Literal(o.BaseIdentifier.Value), null, out _);
                        if (n == 0 && !d.IsIfExists) throw new StandInException("Cannot drop the procedure '" + o.BaseIdentifier.Value + "', because it does not exist.");
                    }
                    return Flow.Normal;
                case CreateFunctionStatement f:
                    // database/ebook: "CREATE FUNCTION dbo.fGetNumericValueString(...)" runs in the server: its body is compiled to MariaDB's.
                    Server("DROP FUNCTION IF EXISTS " + TSqlTranslator.Quote(f.Name.BaseIdentifier.Value), Text(f, tokens), out _);
                    Server(new FunctionCompiler(tokens).Compile(f), Text(f, tokens), out _);
                    return Flow.Normal;
                case SelectStatement s when s.QueryExpression is QuerySpecification q && q.SelectElements.Any(e => e is SelectSetVariable):
                    {
                        // 012 CLS_RecepcionPagosDAO.vb: "SELECT @UUID_P=ISNULL(UUID,''),... FROM #TEMP WHERE ..." assigns from the last row.
                        var assignments = q.SelectElements.Cast<SelectSetVariable>().ToList();
                        var translator = Translator(tokens, scope);
                        string sql = translator.Translate(s);
                        foreach (var a in assignments)
                        {
                            string from = translator.Emit(a), to = translator.Emit(a.Expression);
                            sql = ReplaceFirst(sql, from, to);
                        }
                        var table = Query(sql, Text(s, tokens));
                        if (table.Rows.Count > 0)
                        {
                            var row = table.Rows[table.Rows.Count - 1];
                            for (int k = 0; k < assignments.Count; k++)
                            {
                                var v = Lookup(scope, assignments[k].Variable.Name);
                                v.Value = ConvertTo(Combine(v.Value, row[k], assignments[k].AssignmentKind), v.Type);
                            }
                        }
                        return Flow.Normal;
                    }
                default:
                    Send(statement, tokens, scope, collect: true);
                    return Flow.Normal;
            }
        }

        private static string ReplaceFirst(string text, string from, string to)
        {
            int i = text.IndexOf(from, StringComparison.Ordinal);
            if (i < 0) throw new NotSupportedException("a variable assignment in a SELECT");
            return text.Substring(0, i) + to + text.Substring(i + from.Length);
        }

        private static object Combine(object current, object value, AssignmentKind kind)
        {
            switch (kind)
            {
                case AssignmentKind.Equals: return value;
                case AssignmentKind.AddEquals:
                    if (current is string || value is string) return Convert.ToString(current, CultureInfo.InvariantCulture) + Convert.ToString(value, CultureInfo.InvariantCulture);
                    return Convert.ToDecimal(current) + Convert.ToDecimal(value);
                case AssignmentKind.SubtractEquals: return Convert.ToDecimal(current) - Convert.ToDecimal(value);
                // Only =, += and -= are handled; SQL Server also has *=, /=, %=, &=, |= and ^=,
                // which fail here.
                default: throw new NotSupportedException("assignment " + kind);
            }
        }

        private static Variable Lookup(Scope scope, string name)
        {
            if (scope.Variables.TryGetValue(name.TrimStart('@'), out var v)) return v;
            throw new StandInException("Must declare the scalar variable \"" + name + "\".");
        }

        private TSqlTranslator Translator(IList<TSqlParserToken> tokens, Scope scope)
            => new TSqlTranslator(tokens, n => TypeOfVariable(scope, n), n =>
                n == "@@fetch_status" ? Literal(fetchStatus) : n == "@@rowcount" ? Literal(rowCount)
                : scope.Variables.TryGetValue(n, out var v) ? Literal(v.Value) : null);

        /// <summary>A value as a MariaDB literal (the server runs with NO_BACKSLASH_ESCAPES: only quotes are doubled).</summary>
        internal static string Literal(object value)
        {
            var c = CultureInfo.InvariantCulture;
            switch (value)
            {
                case null: case DBNull _: return "NULL";
                case string s: return "'" + s.Replace("'", "''") + "'";
                case bool b: return b ? "1" : "0";
                case DateTime d: return "'" + d.ToString("yyyy-MM-dd HH:mm:ss.fff", c) + "'";
                case double d: return d.ToString("R", c);
                case float f: return f.ToString("R", c);
                case Guid g: return "'" + g + "'";
                case byte[] bytes: return bytes.Length == 0 ? "''" : "0x" + string.Concat(bytes.Select(x => x.ToString("X2")));
                case IFormattable f: return f.ToString(null, c);
                default: return Literal(value.ToString());
            }
        }

        private static DataTypeReference TypeOfVariable(Scope scope, string name)
            => scope.Variables.TryGetValue(name.TrimStart('@'), out var v) ? v.Type : null;

        private static Cursor FindCursor(Scope scope, CursorId id)
        {
            if (scope.Cursors.TryGetValue(id.Name.Value, out var c)) return c;
            throw new StandInException("A cursor with the name '" + id.Name.Value + "' does not exist.");
        }

        // ---- expressions ----------------------------------------------------------------------------------

        private bool Predicate(BooleanExpression predicate, int first, int last, IList<TSqlParserToken> tokens, Scope scope)
        {
            string sql = "SELECT CASE WHEN " + Translator(tokens, scope).Translate(predicate, first, last) + " THEN 1 ELSE 0 END";
            return Convert.ToInt32(Query(sql, string.Concat(Enumerable.Range(first, last - first + 1).Select(k => tokens[k].Text))).Rows[0][0]) == 1;
        }

        private object Evaluate(ScalarExpression expression, IList<TSqlParserToken> tokens, Scope scope)
        {
            switch (expression)
            {
                case StringLiteral s: return s.Value;
                // Every integer literal becomes a long, where SQL Server types one in int range as
                // int and a larger one as numeric; one past the long range throws
                // OverflowException here.
                case IntegerLiteral i: return long.Parse(i.Value, CultureInfo.InvariantCulture);
                case NullLiteral _: return null;
                case VariableReference v: return Lookup(scope, v.Name).Value;
            }
            string sql = "SELECT " + Translator(tokens, scope).Translate(expression);
            var value = Query(sql, Text(expression, tokens)).Rows[0][0];
            return value is DBNull ? null : value;
        }

        private static object ConvertTo(object value, DataTypeReference type)
        {
            if (value == null || value is DBNull) return null;
            var option = (type as SqlDataTypeReference)?.SqlDataTypeOption;
            var c = CultureInfo.InvariantCulture;
            string s = value as string;
            switch (option)
            {
                case null: return value;
                case SqlDataTypeOption.Int: case SqlDataTypeOption.BigInt: case SqlDataTypeOption.SmallInt: case SqlDataTypeOption.TinyInt:
                    // No range check: 300 assigned to a TINYINT stays 300 here, where SQL Server
                    // fails with an arithmetic overflow.
                    return s != null ? (s.Trim() == "" ? 0L : long.Parse(s.Trim(), c)) : Convert.ToInt64(value, c);
                case SqlDataTypeOption.Bit:
                    // Any non-empty string other than '0' or 'false' gives true, so 'abc' is true
                    // here, where SQL Server fails converting it to bit.
                    if (s != null) return s.Trim().Equals("true", StringComparison.OrdinalIgnoreCase) || (s.Trim() != "0" && !s.Trim().Equals("false", StringComparison.OrdinalIgnoreCase) && s.Trim() != "");
                    return Convert.ToDecimal(value, c) != 0;
                case SqlDataTypeOption.Decimal: case SqlDataTypeOption.Numeric: case SqlDataTypeOption.Money: case SqlDataTypeOption.SmallMoney:
                    // Declared precision and scale are ignored: 1.239 assigned to DECIMAL(10,2)
                    // stays 1.239 here, where SQL Server stores 1.24.
                    return s != null ? (s.Trim() == "" ? 0m : decimal.Parse(s.Trim(), NumberStyles.Float, c)) : Convert.ToDecimal(value, c);
                case SqlDataTypeOption.Float: case SqlDataTypeOption.Real:
                    return s != null ? (s.Trim() == "" ? 0d : double.Parse(s.Trim(), NumberStyles.Float, c)) : Convert.ToDouble(value, c);
                case SqlDataTypeOption.DateTime: case SqlDataTypeOption.SmallDateTime: case SqlDataTypeOption.DateTime2: case SqlDataTypeOption.Date:
                    // T-SQL turns '' into 1900-01-01.
                    if (s != null) return s.Trim() == "" ? new DateTime(1900, 1, 1) : DateTime.Parse(s, c);
                    return Convert.ToDateTime(value, c);
                default:
                    // Declared lengths are ignored: 'abcdef' assigned to VARCHAR(3) stays whole
                    // here, where SQL Server keeps 'abc'.
                    if (TSqlTranslator.IsTextType(type))
                    {
                        if (value is DateTime d) return d.ToString("yyyy-MM-dd HH:mm:ss", c);
                        if (value is bool b) return b ? "1" : "0";
                        return Convert.ToString(value, c);
                    }
                    return value;
            }
        }

        // ---- EXEC -----------------------------------------------------------------------------------------

        private sealed class Argument { public string Name; public object Value; public bool Output; public string CallerVariable; }

        private void Exec(ExecuteStatement e, IList<TSqlParserToken> tokens, Scope scope)
        {
            var spec = e.ExecuteSpecification;
            if (spec.ExecutableEntity is ExecutableStringList list)
            {
                // EXEC(@sql): the string runs as a batch of its own.
                string text = string.Concat(list.Strings.Select(s => Convert.ToString(Evaluate(s, tokens, scope), CultureInfo.InvariantCulture)));
                RunNested(text, new Scope());
                return;
            }
            var reference = (ExecutableProcedureReference)spec.ExecutableEntity;
            string name = reference.ProcedureReference.ProcedureVariable != null
                ? Convert.ToString(Lookup(scope, reference.ProcedureReference.ProcedureVariable.Name).Value)
                : reference.ProcedureReference.ProcedureReference.Name.BaseIdentifier.Value;
            var args = reference.Parameters.Select(p => new Argument
            {
                Name = p.Variable?.Name.TrimStart('@'),
                Value = Evaluate(p.ParameterValue, tokens, scope),
                Output = p.IsOutput,
                CallerVariable = p.IsOutput && p.ParameterValue is VariableReference v ? v.Name : null,
            }).ToList();

            object returned;
            if (name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
            {
                // 012 CLS_RecepcionPagosDAO.vb: "EXECUTE SP_EXECUTESQL @queryOT,N'@OPERTYPEOUT nvarchar(50) output',@OPERTYPEOUT = @OPERTYPE output"
                var inner = new Scope();
                if (args.Count > 1 && !string.IsNullOrWhiteSpace(Convert.ToString(args[1].Value)))
                {
                    var declarations = Parse("DECLARE " + Regex.Replace(Convert.ToString(args[1].Value), @"\b(output|out)\b", "", RegexOptions.IgnoreCase));
                    var declare = (DeclareVariableStatement)declarations.Batches[0].Statements[0];
                    for (int k = 0; k < declare.Declarations.Count; k++)
                    {
                        var d = declare.Declarations[k];
                        string n = d.VariableName.Value.TrimStart('@');
                        var arg = args.Skip(2).FirstOrDefault(a => n.Equals(a.Name, StringComparison.OrdinalIgnoreCase)) ?? (args.Count > k + 2 && args[k + 2].Name == null ? args[k + 2] : null);
                        inner.Variables[n] = new Variable { Type = d.DataType, Value = ConvertTo(arg?.Value, d.DataType) };
                        if (arg != null) arg.Name = n;
                    }
                }
                RunNested(Convert.ToString(args[0].Value), inner);
                foreach (var a in args.Skip(2).Where(a => a.CallerVariable != null && a.Name != null))
                    Assign(scope, a.CallerVariable, inner.Variables[a.Name].Value);
                returned = 0;
            }
            else
            {
                returned = CallProcedure(name, args);
                foreach (var a in args.Where(a => a.CallerVariable != null)) Assign(scope, a.CallerVariable, a.Value);
            }
            if (spec.Variable != null) Assign(scope, spec.Variable.Name, returned);
        }

        private static void Assign(Scope scope, string name, object value)
        {
            var v = Lookup(scope, name);
            v.Value = ConvertTo(value, v.Type);
        }

        private void RunNested(string text, Scope inner)
        {
            // A #temp table made inside EXEC or a procedure goes when it ends, as in SQL Server.
            try { RunText(text, inner); }
            finally
            {
                foreach (var t in inner.TempTables)
                    Server("DROP TEMPORARY TABLE IF EXISTS " + TSqlTranslator.Quote(t), null, out _);
            }
        }

        private void StoreProcedure(ProcedureStatementBody p, IList<TSqlParserToken> tokens)
        {
            // Procedures are kept as T-SQL in the table standin_procedures of each database and run here when called.
            string name = p.ProcedureReference.Name.BaseIdentifier.Value;
            string definition = Text(p, tokens);
            Server("CREATE TABLE IF NOT EXISTS standin_procedures (name VARCHAR(128) PRIMARY KEY, definition LONGTEXT NOT NULL, created DATETIME NOT NULL)", null, out _);
            bool exists = Convert.ToInt32(Query("SELECT COUNT(*) FROM standin_procedures WHERE name = " + Literal(name), null).Rows[0][0]) > 0;
            if (p is CreateProcedureStatement && exists) throw new StandInException("There is already an object named '" + name + "' in the database.");
            if (p is AlterProcedureStatement && !exists) throw new StandInException("Could not find stored procedure '" + name + "'.");
            Server("REPLACE INTO standin_procedures (name, definition, created) VALUES (" + Literal(name) + ", " + Literal(definition) + ", NOW())", null, out _);
        }

        private object CallProcedure(string name, List<Argument> args)
        {
            var table = Query("SELECT definition FROM standin_procedures WHERE name = " + Literal(name.Trim('[', ']')), null, missingTableIsEmpty: true);
            if (table.Rows.Count == 0) throw new StandInException("Could not find stored procedure '" + name + "'.");
            var script = Parse(Convert.ToString(table.Rows[0][0]));
            var body = (ProcedureStatementBody)script.Batches[0].Statements[0];
            var inner = new Scope();
            for (int k = 0; k < body.Parameters.Count; k++)
            {
                var p = body.Parameters[k];
                string n = p.VariableName.Value.TrimStart('@');
                var arg = args.FirstOrDefault(a => n.Equals(a.Name, StringComparison.OrdinalIgnoreCase)) ?? (k < args.Count && args[k].Name == null ? args[k] : null);
                if (arg == null && p.Value == null) throw new StandInException("Procedure or function '" + name + "' expects parameter '@" + n + "', which was not supplied.");
                if (arg != null) arg.Name = n;
                inner.Variables[n] = new Variable { Type = p.DataType, Value = ConvertTo(arg != null ? arg.Value : Evaluate(p.Value, script.ScriptTokenStream, inner), p.DataType) };
            }
            try
            {
                foreach (var s in body.StatementList?.Statements ?? new List<TSqlStatement>())
                    if (Execute(s, script.ScriptTokenStream, inner) == Flow.Return) break;
            }
            finally
            {
                foreach (var t in inner.TempTables) Server("DROP TEMPORARY TABLE IF EXISTS " + TSqlTranslator.Quote(t), null, out _);
            }
            foreach (var a in args.Where(a => a.Output && a.Name != null)) a.Value = inner.Variables[a.Name].Value;
            return inner.ReturnValue ?? 0;
        }

        // ---- BACKUP ---------------------------------------------------------------------------------------

        // framework CoreFoundation CLS_Project.BackupProject: "BACKUP DATABASE [<db>] TO DISK = '<folder>/<db>_<time>.bak'".
        // The file gets mariadb-dump's SQL of the whole database: tables and rows, views, functions, the procedures' table.
        private void Backup(BackupDatabaseStatement b, IList<TSqlParserToken> tokens, Scope scope)
        {
            if (b.Devices.Count != 1 || b.Devices[0].DeviceType != DeviceType.Disk || b.Files.Count > 0 || b.Options.Count > 0)
                throw new NotSupportedException("a BACKUP other than of a whole database to one file on disk");
            string database = b.DatabaseName.Identifier?.Value ?? Convert.ToString(Evaluate(b.DatabaseName.ValueExpression, tokens, scope));
            string path = Convert.ToString(Evaluate(b.Devices[0].PhysicalDevice, tokens, scope));
            var target = new MySqlConnectionStringBuilder(login);
            // Mono hands the arguments to the program as a shell would read them: inside double quotes, \ and \" are escapes.
            string Arg(string a) => "\"" + a.Replace("\\", "\\\\").Replace("\"", "\\\"") + "\"";
            var start = new ProcessStartInfo("mariadb-dump", string.Join(" ", new[] { "--host=" + target.Server, "--port=" + target.Port, "--user=" + target.UserID,
                "--single-transaction", "--routines", "--databases", database }.Select(Arg)))
            { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true };
            start.EnvironmentVariables["MYSQL_PWD"] = target.Password ?? "";
            int exit;
            string errors;
            try
            {
                using (var file = File.Create(path))
                using (var process = Process.Start(start))
                {
                    var stderr = process.StandardError.ReadToEndAsync();
                    process.StandardOutput.BaseStream.CopyTo(file);
                    process.WaitForExit();
                    exit = process.ExitCode;
                    errors = stderr.Result;
                }
            }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException || e is System.ComponentModel.Win32Exception)
            {
                throw new StandInException("Cannot open backup device '" + path + "': " + e.Message + "\nBACKUP DATABASE is terminating abnormally.\nT-SQL: " + Text(b, tokens), e);
            }
            if (exit == 0) return;
            File.Delete(path);
            throw new StandInException(errors.Trim() + "\nBACKUP DATABASE is terminating abnormally.\nT-SQL: " + Text(b, tokens));
        }

        // ---- CREATE DATABASE ------------------------------------------------------------------------------

        // framework CoreFoundation Catalogs.CreateDatabase (xFEC640110's "Crear base de datos"): "CREATE DATABASE [<db>]" on the
        // master database. As SQL Server gives each new database its system catalog, the new one gets the stand-in's (shims.mariadb.sql).
        private void CreateDatabase(CreateDatabaseStatement d, IList<TSqlParserToken> tokens)
        {
            string database = d.DatabaseName.Value, current = connection.Database;
            Server("CREATE DATABASE " + TSqlTranslator.Quote(database) + " CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci", Text(d, tokens), out _);
            string shims;
            using (var stream = typeof(TSqlRunner).Assembly.GetManifestResourceStream("shims.mariadb.sql"))
            using (var reader = new StreamReader(stream)) shims = reader.ReadToEnd();
            try { Server("USE " + TSqlTranslator.Quote(database) + ";\n" + shims, Text(d, tokens), out _); }
            finally { Server("USE " + TSqlTranslator.Quote(current), null, out _); }
        }

        // ---- the server -----------------------------------------------------------------------------------

        private DataTable Send(TSqlStatement statement, IList<TSqlParserToken> tokens, Scope scope, bool collect)
        {
            var translator = Translator(tokens, scope);
            TargetColumns(statement, translator.LiteralTargets);
            string sql = translator.Translate(statement);
            if (statement is CreateTableStatement c && TSqlTranslator.IsTemp(c.SchemaObjectName)) scope.TempTables.Add(c.SchemaObjectName.BaseIdentifier.Value);
            if (statement is SelectStatement s && s.Into != null && TSqlTranslator.IsTemp(s.Into)) scope.TempTables.Add(s.Into.BaseIdentifier.Value);
            var table = Run(sql, Text(statement, tokens), out int affected);
            // As SqlClient: the rows of INSERT, UPDATE, DELETE and SELECT INTO count; DDL gives no count.
            bool counts = statement is InsertStatement || statement is UpdateStatement || statement is DeleteStatement || (statement is SelectStatement si && si.Into != null);
            if (counts && affected >= 0) result.RowsAffected = (result.RowsAffected < 0 ? 0 : result.RowsAffected) + affected;
            // Only statements sent to the server set @@ROWCOUNT here; DECLARE, SET and control
            // flow leave the last count, where in SQL Server a simple assignment sets it to 1.
            rowCount = table != null ? table.Rows.Count : Math.Max(affected, 0);
            if (collect && table != null) result.Tables.Add(table);
            return table;
        }

        // The column types of the string literals that an INSERT ... VALUES or an UPDATE ... SET stores into a table.
        private void TargetColumns(TSqlStatement statement, Dictionary<StringLiteral, string> targets)
        {
            NamedTableReference table = null;
            var pairs = new List<KeyValuePair<string, ScalarExpression>>();
            if (statement is InsertStatement i && i.InsertSpecification.Target is NamedTableReference it && i.InsertSpecification.InsertSource is ValuesInsertSource values)
            {
                table = it;
                var columns = i.InsertSpecification.Columns.Select(c => c.MultiPartIdentifier.Identifiers.Last().Value).ToList();
                if (columns.Count == 0) columns = null;
                foreach (var row in values.RowValues)
                    for (int k = 0; k < row.ColumnValues.Count; k++)
                        pairs.Add(new KeyValuePair<string, ScalarExpression>(columns == null ? "#" + k : k < columns.Count ? columns[k] : null, row.ColumnValues[k]));
            }
            else if (statement is UpdateStatement u && u.UpdateSpecification.Target is NamedTableReference ut)
            {
                table = ut;
                string alias = ut.SchemaObject.BaseIdentifier.Value;
                u.UpdateSpecification.FromClause?.Accept(new NamedTables(n => { if (alias.Equals(n.Alias?.Value, StringComparison.OrdinalIgnoreCase)) table = n; }));
                foreach (var a in u.UpdateSpecification.SetClauses.OfType<AssignmentSetClause>().Where(a => a.Column != null))
                    pairs.Add(new KeyValuePair<string, ScalarExpression>(a.Column.MultiPartIdentifier.Identifiers.Last().Value, a.NewValue));
            }
            if (table == null || TSqlTranslator.IsTemp(table.SchemaObject) || !pairs.Any(p => p.Value is StringLiteral)) return;
            var types = Query("SELECT COLUMN_NAME, DATA_TYPE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = " +
                              (table.SchemaObject.DatabaseIdentifier != null ? Literal(table.SchemaObject.DatabaseIdentifier.Value) : "DATABASE()") +
                              " AND TABLE_NAME = " + Literal(table.SchemaObject.BaseIdentifier.Value) + " ORDER BY ORDINAL_POSITION", null).Rows.Cast<DataRow>().ToList();
            foreach (var p in pairs.Where(p => p.Key != null && p.Value is StringLiteral))
            {
                var row = p.Key.StartsWith("#") ? types.ElementAtOrDefault(int.Parse(p.Key.Substring(1)))
                    : types.FirstOrDefault(r => p.Key.Equals((string)r[0], StringComparison.OrdinalIgnoreCase));
                if (row != null) targets[(StringLiteral)p.Value] = ((string)row[1]).ToLowerInvariant();
            }
        }

        private sealed class NamedTables : TSqlFragmentVisitor
        {
            private readonly Action<NamedTableReference> found;
            public NamedTables(Action<NamedTableReference> found) { this.found = found; }
            public override void Visit(NamedTableReference node) => found(node);
        }

        private DataTable Query(string sql, string original, bool missingTableIsEmpty = false)
        {
            try
            {
                return Run(sql, original, out _) ?? new DataTable();
            }
            catch (StandInException e) when (missingTableIsEmpty && e.InnerException is MySqlException m && m.ErrorCode == MySqlErrorCode.NoSuchTable)
            {
                return new DataTable();
            }
        }

        private int Server(string sql, string original, out DataTable table)
        {
            table = Run(sql, original, out int affected);
            return affected;
        }

        private DataTable Run(string sql, string original, out int affected)
        {
            using (var command = new MySqlCommand(sql, connection, transaction) { CommandTimeout = timeout })
            {
                DataTable table = null;
                try
                {
                    using (var reader = command.ExecuteReader())
                    {
                        do
                        {
                            if (reader.FieldCount > 0 && table == null) table = Load(reader);
                        } while (reader.NextResult());
                        affected = reader.RecordsAffected;
                    }
                }
                catch (MySqlException e)
                {
                    // Errors reach the caller as a StandInException with MariaDB's message;
                    // SqlClient would throw a SqlException carrying SQL Server's error number and
                    // text.
                    throw new StandInException(e.Message + "\nT-SQL: " + (original ?? sql) + "\nsent to MariaDB as: " + sql, e);
                }
                CheckWarnings(sql, original);
                return table;
            }
        }

        private static DataTable Load(MySqlDataReader reader)
        {
            var table = new DataTable();
            for (int i = 0; i < reader.FieldCount; i++)
            {
                string name = reader.GetName(i);
                if (string.IsNullOrEmpty(name)) name = "Column" + (i + 1);
                string unique = name;
                for (int k = 1; table.Columns.Contains(unique); k++) unique = name + k;
                table.Columns.Add(unique, reader.GetFieldType(i));
            }
            var row = new object[reader.FieldCount];
            table.BeginLoadData();
            while (reader.Read())
            {
                reader.GetValues(row);
                table.LoadDataRow(row, true);
            }
            table.EndLoadData();
            return table;
        }

        private void CheckWarnings(string sql, string original)
        {
            using (var command = new MySqlCommand("SHOW WARNINGS", connection, transaction))
            using (var reader = command.ExecuteReader())
            {
                while (reader.Read())
                {
                    string level = reader.GetString(0);
                    int code = reader.GetInt32(1);
                    if (level == "Note" || HarmlessWarnings.Contains(code)) continue;
                    throw new StandInException("MariaDB " + level.ToLowerInvariant() + " " + code + " (SQL Server would fail here): " + reader.GetString(2)
                                               + "\nT-SQL: " + (original ?? sql) + "\nsent to MariaDB as: " + sql);
                }
            }
        }
    }
}
