// Part of the SQL Server stand-in: a T-SQL scalar function runs inside queries, so it is compiled into a MariaDB
// function (DECLARE, SET, IF, WHILE, RETURN), with @x becoming the local variable v_x.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn
{
    internal sealed class FunctionCompiler
    {
        private readonly IList<TSqlParserToken> tokens;
        private readonly Dictionary<string, DataTypeReference> types = new Dictionary<string, DataTypeReference>(StringComparer.OrdinalIgnoreCase);

        public FunctionCompiler(IList<TSqlParserToken> tokens) { this.tokens = tokens; }

        public string Compile(CreateFunctionStatement f)
        {
            // Only scalar functions are compiled. SQL Server also has inline and multi-statement
            // table-valued functions, and here those throw NotSupportedException.
            if (!(f.ReturnType is ScalarFunctionReturnType r)) throw new NotSupportedException("a function that returns a table");
            foreach (var p in f.Parameters) types[p.VariableName.Value.TrimStart('@')] = p.DataType;
            var declarations = new StringBuilder();
            var walker = new DeclarationFinder(d =>
            {
                types[d.VariableName.Value.TrimStart('@')] = d.DataType;
                declarations.Append("DECLARE v_").Append(d.VariableName.Value.TrimStart('@')).Append(' ').Append(TSqlTranslator.ColumnType(d.DataType)).Append("; ");
            });
            f.StatementList.Accept(walker);
            return "CREATE FUNCTION " + TSqlTranslator.Quote(f.Name.BaseIdentifier.Value) + "(" +
                   string.Join(", ", f.Parameters.Select(p => "v_" + p.VariableName.Value.TrimStart('@') + " " + TSqlTranslator.ColumnType(p.DataType))) +
                   ") RETURNS " + TSqlTranslator.ColumnType(r.DataType) + " DETERMINISTIC BEGIN " + declarations +
                   string.Concat(f.StatementList.Statements.Select(Statement)) + " END";
        }

        private sealed class DeclarationFinder : TSqlFragmentVisitor
        {
            private readonly Action<DeclareVariableElement> found;
            public DeclarationFinder(Action<DeclareVariableElement> found) { this.found = found; }
            public override void Visit(DeclareVariableStatement node) { foreach (var d in node.Declarations) found(d); }
        }

        private string Expression(TSqlFragment e) => new TSqlTranslator(tokens, n => types.TryGetValue(n.TrimStart('@'), out var t) ? t : null, null, true).Translate(e);

        private string Expression(TSqlFragment e, int first, int last) => new TSqlTranslator(tokens, n => types.TryGetValue(n.TrimStart('@'), out var t) ? t : null, null, true).Translate(e, first, last);

        private string Statement(TSqlStatement s)
        {
            switch (s)
            {
                case DeclareVariableStatement d:
                    return string.Concat(d.Declarations.Where(v => v.Value != null).Select(v => "SET v_" + v.VariableName.Value.TrimStart('@') + " = " + Expression(v.Value) + "; "));
                // Only a plain = assignment is compiled. Forms that T-SQL accepts, such as SET @x
                // += 1, SELECT @x = …, TRY blocks or cursors, fall to the default case and throw.
                case SetVariableStatement v when v.AssignmentKind == AssignmentKind.Equals && v.Expression != null:
                    return "SET v_" + v.Variable.Name.TrimStart('@') + " = " + Expression(v.Expression) + "; ";
                case IfStatement i:
                    return "IF " + Expression(i.Predicate, i.FirstTokenIndex + 1, i.ThenStatement.FirstTokenIndex - 1) + " THEN " + Statement(i.ThenStatement) + (i.ElseStatement != null ? " ELSE " + Statement(i.ElseStatement) : "") + " END IF; ";
                case WhileStatement w:
                    return "WHILE " + Expression(w.Predicate, w.FirstTokenIndex + 1, w.Statement.FirstTokenIndex - 1) + " DO " + Statement(w.Statement) + " END WHILE; ";
                case BeginEndBlockStatement b:
                    return string.Concat(b.StatementList.Statements.Select(Statement));
                case ReturnStatement r:
                    return "RETURN " + Expression(r.Expression) + "; ";
                default:
                    throw new NotSupportedException(s.GetType().Name + " in a function");
            }
        }
    }
}
