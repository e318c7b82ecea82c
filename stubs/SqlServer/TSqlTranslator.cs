// Part of the SQL Server stand-in: rewrites one T-SQL statement, parsed by ScriptDom, into MariaDB's dialect.
// Each rule names the statement of the suite that needs it.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn
{
    /// <summary>
    /// Rewrites one parsed T-SQL statement as MariaDB SQL. Translate first walks the ScriptDom
    /// tree: Visit registers a rule, a function that returns replacement text, for each fragment it
    /// must rewrite, filed under the fragment's first token, and marks tokens to drop. Translate
    /// then emits the token range: at a token where rules start, it runs the widest one that fits
    /// the range and is not already running, and jumps past that fragment's tokens; otherwise it
    /// copies the token with quoting, variables and N prefixes adjusted. Rules call Emit on their
    /// parts, so nested rewrites compose.
    /// </summary>
    internal sealed class TSqlTranslator : TSqlFragmentVisitor
    {
        private readonly IList<TSqlParserToken> tokens;
        private readonly Func<string, DataTypeReference> variableType;
        private readonly bool serverVariables;   // inside a function body: @x becomes the local v_x
        private readonly Func<string, string> variableValue;   // elsewhere: @x becomes its value, as a literal
        private readonly Dictionary<int, List<TSqlFragment>> rulesByStart = new Dictionary<int, List<TSqlFragment>>();
        private readonly Dictionary<TSqlFragment, Func<string>> rules = new Dictionary<TSqlFragment, Func<string>>();
        private readonly HashSet<TSqlFragment> active = new HashSet<TSqlFragment>();
        private readonly HashSet<int> skipped = new HashSet<int>();
        private readonly HashSet<QueryExpression> unionMembers = new HashSet<QueryExpression>();
        private readonly HashSet<DataTypeReference> columnTypes = new HashSet<DataTypeReference>();
        private readonly HashSet<ScalarExpression> dateParts = new HashSet<ScalarExpression>();

        public TSqlTranslator(IList<TSqlParserToken> tokens, Func<string, DataTypeReference> variableType, Func<string, string> variableValue, bool serverVariables = false)
        {
            this.tokens = tokens;
            this.variableType = variableType ?? (_ => null);
            this.variableValue = variableValue;
            this.serverVariables = serverVariables;
        }

        public string Translate(TSqlFragment fragment)
        {
            fragment.Accept(this);
            return Emit(fragment).Trim().TrimEnd(';').Trim();
        }

        /// <summary>Translates the tokens first..last, with the rules of the fragment that they hold (IF and WHILE conditions:
        /// ScriptDom's EXISTS predicate leaves its keyword out of its own range).</summary>
        public string Translate(TSqlFragment fragment, int first, int last)
        {
            fragment.Accept(this);
            return EmitRange(first, last).Trim();
        }

        // ---- emission -------------------------------------------------------------------------------------

        public string Emit(TSqlFragment f) => f == null ? "" : EmitRange(f.FirstTokenIndex, f.LastTokenIndex);

        private string EmitRange(int first, int last)
        {
            var sb = new StringBuilder();
            for (int i = first; i <= last; i++)
            {
                if (skipped.Contains(i)) continue;
                if (rulesByStart.TryGetValue(i, out var list))
                {
                    var f = list.Where(x => !active.Contains(x) && x.LastTokenIndex <= last).OrderByDescending(x => x.LastTokenIndex).FirstOrDefault();
                    if (f != null)
                    {
                        active.Add(f);
                        try { sb.Append(rules[f]()); } finally { active.Remove(f); }
                        i = f.LastTokenIndex;
                        continue;
                    }
                }
                sb.Append(TokenText(i));
            }
            return sb.ToString();
        }

        private string TokenText(int i)
        {
            if (skipped.Contains(i)) return "";
            var t = tokens[i];
            string text = t.Text;
            switch (t.TokenType)
            {
                case TSqlTokenType.QuotedIdentifier:
                    return Quote(text.Substring(1, text.Length - 2).Replace(text[0] == '[' ? "]]" : "\"\"", text[0] == '[' ? "]" : "\""));
                case TSqlTokenType.UnicodeStringLiteral:
                    return text.Substring(1);
                case TSqlTokenType.SingleLineComment:
                case TSqlTokenType.MultilineComment:
                    return " ";
                case TSqlTokenType.Variable:
                    return Variable(text);
                case TSqlTokenType.Identifier:
                    if (text.StartsWith("#")) return Quote(text);
                    if (text.Equals("NONCLUSTERED", StringComparison.OrdinalIgnoreCase) || text.Equals("CLUSTERED", StringComparison.OrdinalIgnoreCase)) return "";
                    return text;
                default:
                    if (text.Equals("CLUSTERED", StringComparison.OrdinalIgnoreCase) || text.Equals("NONCLUSTERED", StringComparison.OrdinalIgnoreCase)) return "";
                    return text;
            }
        }

        private string Variable(string text)
        {
            if (text.StartsWith("@@"))
            {
                switch (text.ToLowerInvariant())
                {
                    case "@@fetch_status": case "@@rowcount": return variableValue(text.ToLowerInvariant());
                    // LAST_INSERT_ID() gives the value generated for the first row of a multi-row
                    // INSERT, while SQL Server's @@IDENTITY gives the last one.
                    case "@@identity": return "LAST_INSERT_ID()";
                    default: return text;
                }
            }
            if (serverVariables) return "v_" + text.Substring(1);
            return variableValue?.Invoke(text.Substring(1)) ?? throw new StandInException("Must declare the scalar variable \"" + text + "\".");
        }

        internal static string Quote(string name) => "`" + name.Replace("`", "``") + "`";

        private void Rule(TSqlFragment f, Func<string> rule)
        {
            if (f == null || f.FirstTokenIndex < 0) return;
            rules[f] = rule;
            if (!rulesByStart.TryGetValue(f.FirstTokenIndex, out var list)) rulesByStart[f.FirstTokenIndex] = list = new List<TSqlFragment>();
            list.Add(f);
        }

        private void Skip(int first, int last) { for (int i = first; i <= last; i++) skipped.Add(i); }

        private int FindToken(int from, int to, string text, int step = 1)
        {
            for (int i = from; step > 0 ? i <= to : i >= to; i += step)
                if (tokens[i].Text.Equals(text, StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }

        private static Exception Unsupported(string what) => new NotSupportedException(what);

        // ---- rules ----------------------------------------------------------------------------------------

        public override void Visit(TSqlFragment node)
        {
            switch (node)
            {
                case BinaryQueryExpression b:
                    // 016 CLS_ComprobanteDAO.IssuedTables.vb: "... union select top 1 OperationBookId from ..."
                    unionMembers.Add(b.FirstQueryExpression); unionMembers.Add(b.SecondQueryExpression);
                    break;
                case QuerySpecification q when q.TopRowFilter != null:
                    // 002 xFEC500210.Reinvoicing.vb: "SELECT TOP(1) ..." -> "SELECT ... LIMIT 1"
                    if (q.TopRowFilter.Percent) throw Unsupported("TOP … PERCENT");
                    Skip(q.TopRowFilter.FirstTokenIndex, q.TopRowFilter.LastTokenIndex);
                    Rule(q, () =>
                    {
                        var e = q.TopRowFilter.Expression;
                        while (e is ParenthesisExpression p) e = p.Expression;
                        for (int k = e.FirstTokenIndex; k <= e.LastTokenIndex; k++) skipped.Remove(k);
                        string limit = Emit(e);
                        Skip(q.TopRowFilter.FirstTokenIndex, q.TopRowFilter.LastTokenIndex);
                        string s = EmitRange(q.FirstTokenIndex, q.LastTokenIndex) + " LIMIT " + limit;
                        return unionMembers.Contains(q) ? "(" + s + ")" : s;
                    });
                    break;
                case SelectStatement s when s.Into != null:
                    // 016 CLS_ComprobanteDAO.MiscQueries.vb: "select ... into #con1 from ..." -> CREATE TEMPORARY TABLE ... AS SELECT
                    int into = FindToken(s.Into.FirstTokenIndex - 1, s.FirstTokenIndex, "into", -1);
                    Skip(into, s.Into.LastTokenIndex);
                    Rule(s, () => "CREATE " + (IsTemp(s.Into) ? "TEMPORARY " : "") + "TABLE " + Name(s.Into) + " AS " + EmitRange(s.FirstTokenIndex, s.LastTokenIndex));
                    break;
                case BinaryExpression b when b.BinaryExpressionType == BinaryExpressionType.Add && IsString(b):
                    // 016 CLS_TacticaDAO.vb: "Nombre + ' ' + Apellido" -> CONCAT(...)
                    Rule(b, () => "CONCAT(" + string.Join(", ", Operands(b).Select(Emit)) + ")");
                    break;
                case SelectScalarExpression e when e.ColumnName != null && e.ColumnName.FirstTokenIndex >= 0 && e.ColumnName.FirstTokenIndex < e.Expression.FirstTokenIndex:
                    // 003 xFEC501010.SeriesLoad.vb: "select ..., [Total] = SUM(x)" -> "SUM(x) AS [Total]"
                    Rule(e, () => Emit(e.Expression) + " AS " + Emit(e.ColumnName));
                    break;
                case CastCall c:
                    Rule(c, () => Cast(c.Parameter, c.DataType, null));
                    break;
                case ConvertCall c:
                    // 016 CLS_ComprobanteDAO.vb: "CONVERT(nvarchar(50), ...)" -> CAST(... AS CHAR)
                    Rule(c, () => Cast(c.Parameter, c.DataType, c.Style));
                    break;
                case FunctionCall f:
                    FunctionRule(f);
                    break;
                case StringLiteral l when LiteralTargets.TryGetValue(l, out string type):
                    // A text stored into a column of another type is converted as SQL Server converts it (016 CLS_SAPB1DAO.vb and
                    // 010 CLS_InterfazMsDynamicsGPDAO.vb quote every value; their dates are 'MM/dd/yyyy', read month first).
                    string converted = ConvertLiteral(l.Value, type);
                    if (converted != null) Rule(l, () => converted);
                    break;
                case BooleanComparisonExpression c:
                    // 016 CLS_ComprobanteDAO.vb: "SendToHub='False'" compares a bit with a string.
                    foreach (var side in new[] { c.FirstExpression, c.SecondExpression })
                        if (side is StringLiteral l && (l.Value.Equals("true", StringComparison.OrdinalIgnoreCase) || l.Value.Equals("false", StringComparison.OrdinalIgnoreCase)))
                            Rule(l, () => l.Value.Equals("true", StringComparison.OrdinalIgnoreCase) ? "1" : "0");
                    break;
                case SelectStarExpression st when st.Qualifier != null && st.Qualifier.Identifiers.Count > 1 && st.Qualifier.Identifiers[0].Value.Equals("dbo", StringComparison.OrdinalIgnoreCase):
                    // 003 xFEC500610.vb: "SELECT dbo.Fec_Sucursal.* FROM dbo.Fec_Sucursal" -> "SELECT `Fec_Sucursal`.* ..."
                    Rule(st, () => string.Join(".", st.Qualifier.Identifiers.Skip(1).Select(i => Quote(i.Value))) + ".*");
                    break;
                case SchemaObjectName n when !(n is ChildObjectName):
                    Rule(n, () => Name(n));
                    break;
                case UpdateSpecification u when u.FromClause != null:
                    UpdateFromRule(u);
                    break;
                case CreateTableStatement c:
                    CreateTableRule(c);
                    break;
                case ColumnDefinition c:
                    if (c.DataType != null) columnTypes.Add(c.DataType);
                    if (c.IdentityOptions != null)
                    {
                        bool key = c.Constraints.OfType<UniqueConstraintDefinition>().Any(u => u.IsPrimaryKey);
                        Rule(c.IdentityOptions, () => key ? "AUTO_INCREMENT" : "AUTO_INCREMENT UNIQUE");
                    }
                    break;
                case DataTypeReference d when columnTypes.Contains(d):
                    Rule(d, () => ColumnType(d));
                    break;
                case AlterTableAddTableElementStatement a:
                    // 016 CLS_ComprobanteDAO.HeaderFieldsCheck.vb: "ALTER TABLE t ADD [c1] type, [c2] type" -> ADD COLUMN each
                    Rule(a, () => "ALTER TABLE " + Name(a.SchemaObjectName) + " " + string.Join(", ",
                        a.Definition.ColumnDefinitions.Select(c => "ADD COLUMN " + Emit(c))
                        .Concat(a.Definition.TableConstraints.Select(c => "ADD " + Emit(c)))));
                    break;
                case AlterTableAlterColumnStatement a:
                    // 016 CLS_ComprobanteDAO.HeaderFieldsCheck.vb: "ALTER TABLE t ALTER COLUMN email nvarchar(500)" -> MODIFY COLUMN
                    if (a.DataType == null) throw Unsupported("ALTER COLUMN without a type");
                    columnTypes.Add(a.DataType);
                    Rule(a, () => "ALTER TABLE " + Name(a.SchemaObjectName) + " MODIFY COLUMN " + Emit(a.ColumnIdentifier) + " " + EmitRange(a.DataType.FirstTokenIndex, a.LastTokenIndex));
                    break;
                case DropIndexStatement d:
                    // 016 CLS_ComprobanteDAO.HeaderFieldsCheck.vb: "DROP INDEX t.[i]" -> DROP INDEX i ON t
                    Rule(d, () => string.Join("; ", d.DropIndexClauses.Select(c =>
                        c is BackwardsCompatibleDropIndexClause b
                            ? "DROP INDEX " + Quote(b.Index.ChildIdentifier.Value) + " ON " + Quote(b.Index.BaseIdentifier.Value)
                            : "DROP INDEX " + Quote(((DropIndexClause)c).Index.Value) + " ON " + Name(((DropIndexClause)c).Object))));
                    break;
                case CreateIndexStatement c:
                    // 016 CLS_ComprobanteDAO.HeaderFieldsCheck.vb: "CREATE INDEX [idx_…] ON [dbo].[t] (…)"
                    Rule(c, () => "CREATE " + (c.Unique ? "UNIQUE " : "") + "INDEX " + Quote(c.Name.Value) + " ON " + Name(c.OnName) + " (" +
                        string.Join(", ", c.Columns.Select(col => Emit(col.Column) + (col.SortOrder == SortOrder.Descending ? " DESC" : ""))) + ")");
                    break;
                case DropTableStatement d when d.Objects.Any(IsTemp):
                    // 012 CLS_RecepcionPagosDAO.vb: "DROP TABLE #TEMP"
                    Rule(d, () => "DROP TEMPORARY TABLE " + (d.IsIfExists ? "IF EXISTS " : "") + string.Join(", ", d.Objects.Select(Name)));
                    break;
            }
            base.Visit(node);
        }

        /// <summary>The string literals that a statement stores into columns, with the MariaDB data type of each column.</summary>
        public Dictionary<StringLiteral, string> LiteralTargets { get; } = new Dictionary<StringLiteral, string>();

        private static string ConvertLiteral(string value, string type)
        {
            switch (type)
            {
                case "int": case "bigint": case "smallint": case "mediumint": case "tinyint": case "double": case "float":
                    if (value.Trim() == "") return "0";
                    if (type == "tinyint" && value.Trim().Equals("true", StringComparison.OrdinalIgnoreCase)) return "1";
                    if (type == "tinyint" && value.Trim().Equals("false", StringComparison.OrdinalIgnoreCase)) return "0";
                    return null;
                case "datetime": case "date": case "timestamp":
                    if (value.Trim() == "") return "'1900-01-01'";
                    var m = Regex.Match(value, @"^\s*\d{1,2}/\d{1,2}/\d{4}(\s+\d{1,2}:\d{2}(:\d{2})?)?\s*$");
                    if (m.Success) return "STR_TO_DATE('" + value.Trim() + "', '%m/%d/%Y" + (m.Groups[1].Success ? (m.Groups[2].Success ? " %H:%i:%s" : " %H:%i") : "") + "')";
                    return null;
                default: return null;
            }
        }

        private void FunctionRule(FunctionCall f)
        {
            string name = f.FunctionName.Value.ToUpperInvariant();
            bool dbo = f.CallTarget is MultiPartIdentifierCallTarget t && t.MultiPartIdentifier.Identifiers.Count == 1
                       && t.MultiPartIdentifier.Identifiers[0].Value.Equals("dbo", StringComparison.OrdinalIgnoreCase);
            string Args(int from = 0) => string.Join(", ", f.Parameters.Skip(from).Select(Emit));
            switch (name)
            {
                case "ISNULL": Rule(f, () => "IFNULL(" + Args() + ")"); break;        // 002 xFEC500210.Reinvoicing.vb
                case "GETDATE": Rule(f, () => "NOW(3)"); break;                         // 016 CLS_TacticaDAO.vb
                case "LEN": Rule(f, () => "CHAR_LENGTH(RTRIM(" + Args() + "))"); break;
                case "SERVERPROPERTY":
                    // 016 CLS_ComprobanteDAO.HeaderFieldsCheck.vb: "SELECT CAST(SERVERPROPERTY('productversion') AS VARCHAR)": the stand-in speaks SQL Server 2022's dialect.
                    Rule(f, () => "'16.0.1000.6'"); break;
                case "STR":
                    // 002 xFEC500210.CfdGeneration.vb: STR(x[, length[, decimals]]) right-justifies a number in a field of 10 by default.
                    Rule(f, () =>
                    {
                        string len = f.Parameters.Count > 1 ? Emit(f.Parameters[1]) : "10", dec = f.Parameters.Count > 2 ? Emit(f.Parameters[2]) : "0";
                        // When the rounded number is longer than the length, SQL Server's STR
                        // returns asterisks, while LPAD here cuts the text down to that length.
                        return "LPAD(CAST(ROUND(" + Emit(f.Parameters[0]) + ", " + dec + ") AS DECIMAL(38, " + dec + ")), " + len + ", ' ')";
                    });
                    break;
                case "DB_NAME":
                    // 009 CLS_ProductsProcess.vb HasBackupPermission: "DB_NAME()" is the database of the connection.
                    if (f.Parameters.Count > 0) throw Unsupported("DB_NAME of a database id");
                    Rule(f, () => "DATABASE()"); break;
                case "HAS_PERMS_BY_NAME":
                    // 009 CLS_ProductsProcess.vb: "HAS_PERMS_BY_NAME(DB_NAME(), 'DATABASE', 'BACKUP DATABASE')" is 1 when the login's grants,
                    // global or on that database, hold what mariadb-dump needs to back it up (SELECT and SHOW VIEW).
                    if (f.Parameters.Count != 3 || !(f.Parameters[1] is StringLiteral c) || !c.Value.Equals("DATABASE", StringComparison.OrdinalIgnoreCase)
                        || !(f.Parameters[2] is StringLiteral p) || !p.Value.Equals("BACKUP DATABASE", StringComparison.OrdinalIgnoreCase))
                        throw Unsupported("HAS_PERMS_BY_NAME other than for BACKUP DATABASE");
                    Rule(f, () => "(SELECT COUNT(DISTINCT PRIVILEGE_TYPE) = 2 FROM (SELECT GRANTEE, PRIVILEGE_TYPE FROM information_schema.USER_PRIVILEGES UNION ALL " +
                        "SELECT GRANTEE, PRIVILEGE_TYPE FROM information_schema.SCHEMA_PRIVILEGES WHERE " + Emit(f.Parameters[0]) + " LIKE TABLE_SCHEMA) g " +
                        "WHERE GRANTEE = CONCAT('''', REPLACE(CURRENT_USER(), '@', '''@'''), '''') AND PRIVILEGE_TYPE IN ('SELECT', 'SHOW VIEW'))");
                    break;
                case "DATEADD":
                    dateParts.Add(f.Parameters[0]);
                    Rule(f, () => "DATE_ADD(" + DateArgument(f.Parameters[2]) + ", INTERVAL " + Emit(f.Parameters[1]) + " " + DatePart(f.Parameters[0]) + ")"); break;
                case "DATEDIFF":
                    dateParts.Add(f.Parameters[0]);
                    // TIMESTAMPDIFF counts whole units elapsed, while SQL Server's DATEDIFF counts
                    // unit boundaries crossed: for day, 23:59 to 00:01 the next day gives 1 in SQL
                    // Server and 0 here.
                    Rule(f, () => "TIMESTAMPDIFF(" + DatePart(f.Parameters[0]) + ", " + DateArgument(f.Parameters[1]) + ", " + DateArgument(f.Parameters[2]) + ")"); break;
                default:
                    // 016 CLS_ComprobanteDAO.MiscQueries.vb: "dbo.fGetNumericValueString(...)"
                    if (dbo) Rule(f, () => f.FunctionName.Value + "(" + Args() + ")");
                    break;
            }
        }

        // 012 CLS_RecepcionPagosDAO.vb: "dateadd(dd, datediff(dd, 0, FechaPago), 0)": a number stands for days since 1900-01-01.
        private string DateArgument(ScalarExpression e)
        {
            if (e is IntegerLiteral i)
                return i.Value == "0" ? "CAST('1900-01-01' AS DATETIME)" : "DATE_ADD(CAST('1900-01-01' AS DATETIME), INTERVAL " + i.Value + " DAY)";
            return Emit(e);
        }

        private string DatePart(ScalarExpression e)
        {
            string p = Emit(e).Trim().Trim('`').ToLowerInvariant();
            switch (p)
            {
                case "year": case "yy": case "yyyy": return "YEAR";
                case "quarter": case "qq": case "q": return "QUARTER";
                case "month": case "mm": case "m": return "MONTH";
                case "day": case "dd": case "d": case "dayofyear": case "dy": case "y": return "DAY";
                case "week": case "wk": case "ww": return "WEEK";
                case "hour": case "hh": return "HOUR";
                case "minute": case "mi": case "n": return "MINUTE";
                case "second": case "ss": case "s": return "SECOND";
                default: throw Unsupported("date part " + p);
            }
        }

        private void UpdateFromRule(UpdateSpecification u)
        {
            // 012 CLS_RecepcionPagosDAO.vb: "UPDATE A SET ... FROM t A INNER JOIN ... WHERE ..." -> "UPDATE t A INNER JOIN ... SET ... WHERE ..."
            if (!(u.Target is NamedTableReference target)) throw Unsupported("UPDATE of " + u.Target.GetType().Name);
            string targetName = target.SchemaObject.BaseIdentifier.Value;
            bool inFrom = false;
            foreach (var r in u.FromClause.TableReferences) r.Accept(new NamedTableFinder(n =>
            {
                if (targetName.Equals(n.Alias?.Value, StringComparison.OrdinalIgnoreCase) ||
                    (n.Alias == null && targetName.Equals(n.SchemaObject.BaseIdentifier.Value, StringComparison.OrdinalIgnoreCase))) inFrom = true;
            }));
            Rule(u, () =>
            {
                var sb = new StringBuilder("UPDATE ");
                if (!inFrom) sb.Append(Emit(target)).Append(", ");
                sb.Append(string.Join(", ", u.FromClause.TableReferences.Select(Emit)));
                sb.Append(" SET ").Append(string.Join(", ", u.SetClauses.Select(c =>
                    c is AssignmentSetClause a && a.Column != null && a.Column.MultiPartIdentifier.Count == 1
                        ? Quote(targetName) + "." + Emit(a.Column) + " = " + Emit(a.NewValue) : Emit(c))));
                if (u.WhereClause != null) sb.Append(' ').Append(Emit(u.WhereClause));
                return sb.ToString();
            });
        }

        private sealed class NamedTableFinder : TSqlFragmentVisitor
        {
            private readonly Action<NamedTableReference> found;
            public NamedTableFinder(Action<NamedTableReference> found) { this.found = found; }
            public override void Visit(NamedTableReference node) => found(node);
        }

        private void CreateTableRule(CreateTableStatement c)
        {
            // 012 CLS_RecepcionPagosDAO.vb: "CREATE TABLE #TEMP (BOOKID INT, ...)" -> CREATE TEMPORARY TABLE; "ON [PRIMARY]" goes.
            if (c.SelectStatement != null) throw Unsupported("CREATE TABLE AS SELECT");
            int open = FindToken(c.SchemaObjectName.LastTokenIndex + 1, c.LastTokenIndex, "(");
            int depth = 0, close = -1;
            for (int i = open; i <= c.LastTokenIndex && close < 0; i++)
            {
                if (tokens[i].TokenType == TSqlTokenType.LeftParenthesis) depth++;
                else if (tokens[i].TokenType == TSqlTokenType.RightParenthesis && --depth == 0) close = i;
            }
            Rule(c, () => "CREATE " + (IsTemp(c.SchemaObjectName) ? "TEMPORARY " : "") + "TABLE " + Name(c.SchemaObjectName) + " " + EmitRange(open, close));
        }

        // ---- names and types ------------------------------------------------------------------------------

        internal static bool IsTemp(SchemaObjectName n) => n.BaseIdentifier.Value.StartsWith("#");

        private string Name(SchemaObjectName n)
        {
            // dbo. goes; sys.tables becomes the stand-in's view sys_tables; INFORMATION_SCHEMA and a database name stay.
            string schema = n.SchemaIdentifier?.Value, db = n.DatabaseIdentifier?.Value, name = n.BaseIdentifier.Value;
            if (schema != null && schema.Equals("sys", StringComparison.OrdinalIgnoreCase)) return Quote("sys_" + name);
            if (schema != null && !schema.Equals("dbo", StringComparison.OrdinalIgnoreCase)) return schema + "." + Quote(name);
            return (db != null ? Quote(db) + "." : "") + Quote(name);
        }

        private static int? Length(SqlDataTypeReference s, int index = 0)
        {
            if (s.Parameters.Count <= index) return null;
            if (s.Parameters[index] is MaxLiteral) return int.MaxValue;
            return int.Parse(s.Parameters[index].Value);
        }

        internal static string ColumnType(DataTypeReference d)
        {
            if (!(d is SqlDataTypeReference s))
            {
                string u = d.Name.BaseIdentifier.Value.ToLowerInvariant();
                if (u == "sysname") return "VARCHAR(128)";
                throw Unsupported("type " + u);
            }
            int? n = Length(s);
            switch (s.SqlDataTypeOption)
            {
                case SqlDataTypeOption.Char: case SqlDataTypeOption.NChar: return "CHAR(" + (n ?? 1) + ")";
                case SqlDataTypeOption.VarChar: case SqlDataTypeOption.NVarChar:
                    // Wide columns go to TEXT: MariaDB counts varchar bytes against a 64 KB row.
                    return n == int.MaxValue ? "LONGTEXT" : (n ?? 1) > 255 ? "TEXT" : "VARCHAR(" + (n ?? 1) + ")";
                case SqlDataTypeOption.Text: case SqlDataTypeOption.NText: return "LONGTEXT";
                case SqlDataTypeOption.Int: return "INT";
                case SqlDataTypeOption.BigInt: return "BIGINT";
                case SqlDataTypeOption.SmallInt: return "SMALLINT";
                case SqlDataTypeOption.TinyInt: return "TINYINT UNSIGNED";
                case SqlDataTypeOption.Bit: return "TINYINT(1)";
                case SqlDataTypeOption.Float: return n.HasValue && n <= 24 ? "FLOAT" : "DOUBLE";
                case SqlDataTypeOption.Real: return "FLOAT";
                case SqlDataTypeOption.Decimal: case SqlDataTypeOption.Numeric: return "DECIMAL(" + (n ?? 18) + "," + (Length(s, 1) ?? 0) + ")";
                case SqlDataTypeOption.Money: return "DECIMAL(19,4)";
                case SqlDataTypeOption.SmallMoney: return "DECIMAL(10,4)";
                // SQL Server stores smalldatetime to the minute, while DATETIME(3) keeps seconds
                // and milliseconds.
                case SqlDataTypeOption.DateTime: case SqlDataTypeOption.SmallDateTime: return "DATETIME(3)";
                case SqlDataTypeOption.DateTime2: return "DATETIME(6)";
                case SqlDataTypeOption.Date: return "DATE";
                case SqlDataTypeOption.Time: return "TIME";
                case SqlDataTypeOption.UniqueIdentifier: return "CHAR(36)";
                case SqlDataTypeOption.VarBinary: case SqlDataTypeOption.Binary: case SqlDataTypeOption.Image: return "LONGBLOB";
                default: throw Unsupported("type " + s.SqlDataTypeOption);
            }
        }

        private string Cast(ScalarExpression value, DataTypeReference type, ScalarExpression style)
        {
            var s = type as SqlDataTypeReference;
            var option = s?.SqlDataTypeOption;
            bool date = option == SqlDataTypeOption.DateTime || option == SqlDataTypeOption.SmallDateTime || option == SqlDataTypeOption.DateTime2 || option == SqlDataTypeOption.Date;
            // SQL Server's CONVERT applies the style to format or parse the value; here any style
            // is refused.
            if (style != null) throw Unsupported("CONVERT with a style");
            // 003 xRALVONEX.SearchAndReplace.vb: "cast('31/03/2024' as datetime)" relies on the server's day-month-year format.
            if (date && value is StringLiteral l)
            {
                var m = Regex.Match(l.Value, @"^\s*(\d{1,2})/(\d{1,2})/(\d{4})(\s+\d{1,2}:\d{2}(:\d{2})?)?\s*$");
                if (m.Success) return "STR_TO_DATE('" + l.Value.Trim() + "', '%d/%m/%Y" + (m.Groups[4].Success ? (m.Groups[5].Success ? " %H:%i:%s" : " %H:%i") : "") + "')";
            }
            if (option == SqlDataTypeOption.Bit) return "(" + Emit(value) + " <> 0)";
            return "CAST(" + Emit(value) + " AS " + CastType(type) + ")";
        }

        internal static string CastType(DataTypeReference d)
        {
            var s = d as SqlDataTypeReference;
            if (s == null) return "CHAR";
            switch (s.SqlDataTypeOption)
            {
                case SqlDataTypeOption.Char: case SqlDataTypeOption.NChar: case SqlDataTypeOption.VarChar: case SqlDataTypeOption.NVarChar:
                case SqlDataTypeOption.Text: case SqlDataTypeOption.NText: case SqlDataTypeOption.UniqueIdentifier:
                    return "CHAR";
                case SqlDataTypeOption.Int: case SqlDataTypeOption.BigInt: case SqlDataTypeOption.SmallInt: case SqlDataTypeOption.TinyInt: return "SIGNED";
                case SqlDataTypeOption.Float: case SqlDataTypeOption.Real: return "DOUBLE";
                case SqlDataTypeOption.Decimal: case SqlDataTypeOption.Numeric: return "DECIMAL(" + (Length(s) ?? 18) + "," + (Length(s, 1) ?? 0) + ")";
                case SqlDataTypeOption.Money: case SqlDataTypeOption.SmallMoney: return "DECIMAL(19,4)";
                case SqlDataTypeOption.DateTime: case SqlDataTypeOption.SmallDateTime: case SqlDataTypeOption.DateTime2: return "DATETIME(3)";
                case SqlDataTypeOption.Date: return "DATE";
                case SqlDataTypeOption.Time: return "TIME";
                default: throw Unsupported("CAST to " + s.SqlDataTypeOption);
            }
        }

        internal static bool IsTextType(DataTypeReference d)
        {
            var o = (d as SqlDataTypeReference)?.SqlDataTypeOption;
            return o == SqlDataTypeOption.Char || o == SqlDataTypeOption.NChar || o == SqlDataTypeOption.VarChar || o == SqlDataTypeOption.NVarChar
                   || o == SqlDataTypeOption.Text || o == SqlDataTypeOption.NText || (d is UserDataTypeReference u && u.Name.BaseIdentifier.Value.Equals("sysname", StringComparison.OrdinalIgnoreCase));
        }

        private static readonly HashSet<string> StringFunctions = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "LTRIM", "RTRIM", "TRIM", "SUBSTRING", "UPPER", "LOWER", "REPLACE", "STR", "CONCAT", "REPLICATE", "SPACE", "CHAR", "NCHAR", "FORMAT", "STUFF", "QUOTENAME", "DB_NAME", "REVERSE" };

        private bool IsString(ScalarExpression e)
        {
            switch (e)
            {
                case StringLiteral _: return true;
                case VariableReference v: var t = variableType(v.Name); return t != null && IsTextType(t);
                case ParenthesisExpression p: return IsString(p.Expression);
                case BinaryExpression b: return b.BinaryExpressionType == BinaryExpressionType.Add && (IsString(b.FirstExpression) || IsString(b.SecondExpression));
                case CastCall c: return IsTextType(c.DataType);
                case ConvertCall c: return IsTextType(c.DataType);
                case LeftFunctionCall _: case RightFunctionCall _: return true;
                case FunctionCall f:
                    string n = f.FunctionName.Value;
                    if (n.Equals("ISNULL", StringComparison.OrdinalIgnoreCase) || n.Equals("COALESCE", StringComparison.OrdinalIgnoreCase)) return f.Parameters.Any(IsString);
                    return StringFunctions.Contains(n);
                case SearchedCaseExpression s: return s.WhenClauses.Any(w => IsString(w.ThenExpression)) || (s.ElseExpression != null && IsString(s.ElseExpression));
                case SimpleCaseExpression s: return s.WhenClauses.Any(w => IsString(w.ThenExpression)) || (s.ElseExpression != null && IsString(s.ElseExpression));
                default: return false;
            }
        }

        private IEnumerable<ScalarExpression> Operands(ScalarExpression e)
        {
            if (e is BinaryExpression b && b.BinaryExpressionType == BinaryExpressionType.Add && IsString(b))
                return Operands(b.FirstExpression).Concat(Operands(b.SecondExpression));
            return new[] { e };
        }
    }
}
