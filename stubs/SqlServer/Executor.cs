// Stand-in for the ERP database server (Microsoft SQL Server): runs T-SQL batches, stored procedures and RPC calls statement by statement.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn
{
    sealed record RpcParam(string Name, TType Type, object Value, bool Output);

    sealed partial class Session
    {
        int depth, line = 1;
        static readonly Dictionary<string, TSqlScript> parsed = new();

        int DoneToken => depth > 0 ? 0xFF : 0xFD;

        void Batch(byte[] data)
        {
            var r = new TdsReader(data);
            r.SkipAllHeaders();
            bool ok = Run(r.Unicode((data.Length - r.Pos) / 2));
            w.Done(0xFD, ok ? 0 : Tds.DoneError, 0, 0);
        }

        // Runs the schema script of a new database; its results are not sent.
        public void RunScript(string text)
        {
            long mark = w.Out.Length;
            bool ok = Run(text);
            var tokens = w.Out.ToArray();
            w.Out.SetLength(mark);
            if (!ok) throw new TdsException("The schema script of the stand-in failed: " + System.Text.Encoding.Unicode.GetString(tokens, (int)mark, tokens.Length - (int)mark));
        }

        static TSqlScript Parse(string text, out IList<ParseError> errors)
        {
            lock (parsed)
                if (parsed.TryGetValue(text, out var cached)) { errors = new List<ParseError>(); return cached; }
            var script = (TSqlScript)new TSql160Parser(true).Parse(new StringReader(text), out errors);
            if (errors.Count == 0 && text.Length < 100000) lock (parsed) parsed[text] = script;
            return script;
        }

        // Runs the statements of one batch; an error ends the batch and is sent to the client.
        bool Run(string text)
        {
            var script = Parse(text, out var errors);
            if (errors.Count > 0) { Error(new TdsException(errors[0].Message, 102), errors[0].Line); return false; }
            if (script.Batches.Count > 1) { Error(new TdsException("Incorrect syntax near 'GO'.", 102), script.Batches[1].StartLine); return false; }
            try
            {
                Hoist(script);
                foreach (var st in script.Batches.SelectMany(b => b.Statements)) Exec(st);
                return true;
            }
            catch (ReturnSignal) { return true; }
            catch (NestedFailure) { return false; }
            catch (Exception e) when (IsSqlError(e)) { Error(e, line); return false; }
        }

        static bool IsSqlError(Exception e) => e is not (ReturnSignal or NestedFailure);

        void Done(int status, int curCmd, long count) =>
            w.Done(DoneToken, Tds.DoneMore | status | (noCount || status == Tds.DoneError ? 0 : Tds.DoneCount) | (tranCount > 0 ? Tds.DoneInXact : 0), curCmd, count);

        void Exec(TSqlStatement st)
        {
            line = st.StartLine;
            var tr = new Translator(this);
            switch (st)
            {
                case SelectStatement sel: Select(sel); break;
                case InsertStatement ins: Dml(tr.Insert(ins), tr, 0xC3); break;
                case UpdateStatement up: Dml(tr.Update(up), tr, 0xC5); break;
                case DeleteStatement del: Dml(tr.Delete(del), tr, 0xC4); break;
                case DeclareVariableStatement d:
                    foreach (var v in d.Declarations.Where(v => v.Value != null)) Assign(v.VariableName.Value, Eval(v.Value));
                    break;
                case SetVariableStatement sv:
                    {
                        if (sv.CursorDefinition != null || sv.Identifier != null) throw Translator.No(st);
                        var v = Eval(sv.Expression);
                        if (sv.AssignmentKind != AssignmentKind.Equals)
                        {
                            var op = sv.AssignmentKind switch { AssignmentKind.AddEquals => "+", AssignmentKind.SubtractEquals => "-", AssignmentKind.MultiplyEquals => "*", AssignmentKind.DivideEquals => "/", _ => throw Translator.No(st) };
                            var name = VarName(sv.Variable.Name);
                            using var cmd = Command("SELECT " + (op == "+" && VarType(name)?.IsString == true ? name + " || @__v" : name + " " + op + " @__v"), new[] { name });
                            cmd.Parameters.AddWithValue("@__v", v ?? DBNull.Value);
                            v = cmd.ExecuteScalar() is var x && x is DBNull ? null : x;
                        }
                        Assign(sv.Variable.Name, v);
                        break;
                    }
                case IfStatement i:
                    if (Test(i.Predicate)) Exec(i.ThenStatement); else if (i.ElseStatement != null) Exec(i.ElseStatement);
                    break;
                case BeginEndBlockStatement b: foreach (var x in b.StatementList.Statements) Exec(x); break;
                case ReturnStatement ret: throw new ReturnSignal { Value = ret.Expression == null ? null : Convert.ToInt64(Eval(ret.Expression)) };
                case PredicateSetStatement ps:
                    if ((ps.Options & SetOptions.NoCount) != 0) noCount = ps.IsOn;
                    if ((ps.Options & SetOptions.FmtOnly) != 0) fmtOnly = ps.IsOn;
                    if ((ps.Options & SetOptions.NoBrowsetable) != 0) browse = ps.IsOn;
                    break;
                case SetOnOffStatement or SetTransactionIsolationLevelStatement or SetCommandStatement or SetTextSizeStatement: break;
                case BeginTransactionStatement: Begin(); break;
                case CommitTransactionStatement: Commit(); break;
                case RollbackTransactionStatement: Rollback(); break;
                case CreateTableStatement ct: Exec(tr.CreateTable(ct)); columns.Clear(); break;
                case DropTableStatement dt:
                    foreach (var o in dt.Objects) Exec("DROP TABLE " + (dt.IsIfExists ? "IF EXISTS " : "") + tr.TableName(o, out _));
                    columns.Clear();
                    break;
                case ViewStatementBody v: CreateView(v, tr); break;
                case DropViewStatement dv:
                    foreach (var o in dv.Objects)
                    {
                        Exec("DROP VIEW " + (dv.IsIfExists ? "IF EXISTS " : "") + tr.TableName(o, out var bare));
                        Module(bare, null, null);
                    }
                    columns.Clear();
                    break;
                case ProcedureStatementBody p:
                    {
                        var name = p.ProcedureReference.Name.BaseIdentifier.Value;
                        if (p is CreateProcedureStatement && Definition(name) != null) throw new TdsException($"There is already an object named '{name}' in the database.", 2714);
                        Module(name, "P", Translator.Text(p));
                        break;
                    }
                case DropProcedureStatement dp:
                    foreach (var o in dp.Objects)
                    {
                        if (Definition(o.BaseIdentifier.Value) == null && !dp.IsIfExists) throw new TdsException($"Cannot drop the procedure '{o.BaseIdentifier.Value}', because it does not exist or you do not have permission.", 3701);
                        Module(o.BaseIdentifier.Value, null, null);
                    }
                    break;
                case AlterTableAddTableElementStatement at:
                    foreach (var c in at.Definition.ColumnDefinitions) Exec("ALTER TABLE " + tr.TableName(at.SchemaObjectName, out _) + " ADD COLUMN " + tr.ColumnDef(c, false));
                    columns.Clear();
                    break;
                case AlterTableDropTableElementStatement ad:
                    foreach (var el in ad.AlterTableDropTableElements.Where(e => e.TableElementType == TableElementType.Column))
                        Exec("ALTER TABLE " + tr.TableName(ad.SchemaObjectName, out _) + " DROP COLUMN " + Translator.Quote(el.Name.Value));
                    columns.Clear();
                    break;
                case CreateIndexStatement or DropIndexStatement or SetIdentityInsertStatement: break;
                case ExecuteStatement ex: Execute(ex.ExecuteSpecification); break;
                case UseStatement u: Use(u.DatabaseName.Value); break;
                default: throw Translator.No(st);
            }
        }

        // T-SQL declares a variable for the whole batch or procedure, wherever its DECLARE stands and whether it runs or not.
        void Hoist(TSqlFragment f)
        {
            var v = new Declarations();
            f.Accept(v);
            foreach (var d in v.Found) Declare(d.VariableName.Value, Translator.Type(d.DataType), null);
        }

        sealed class Declarations : TSqlFragmentVisitor
        {
            public readonly List<DeclareVariableElement> Found = new();
            public override void Visit(DeclareVariableElement node) { if (node is not ProcedureParameter) Found.Add(node); }
            public override void ExplicitVisit(CreateProcedureStatement node) { }
            public override void ExplicitVisit(AlterProcedureStatement node) { }
            public override void ExplicitVisit(CreateOrAlterProcedureStatement node) { }
        }

        object Eval(ScalarExpression e)
        {
            var tr = new Translator(this);
            return Scalar("SELECT " + tr.Expr(e, new Scope(null), out _), tr.Vars);
        }

        bool Test(BooleanExpression b)
        {
            var tr = new Translator(this);
            return (long)Scalar("SELECT CASE WHEN " + tr.Bool(b, new Scope(null)) + " THEN 1 ELSE 0 END", tr.Vars) == 1;
        }

        void Dml(Q q, Translator tr, int curCmd)
        {
            if (fmtOnly) { Done(0, curCmd, 0); return; }
            using var cmd = Command(q.Sql, tr.Vars);
            rowCount = cmd.ExecuteNonQuery();
            Done(0, curCmd, rowCount);
        }

        void Select(SelectStatement sel)
        {
            var tr = new Translator(this);
            var q = tr.Select(sel);
            if (sel.Into != null) { SelectInto(sel, q, tr); return; }
            if (q.Cols.Any(c => c.Name.StartsWith("@")))
            {
                if (!q.Cols.All(c => c.Name.StartsWith("@"))) throw new TdsException("A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.", 141);
                using var cmd = Command(q.Sql, tr.Vars);
                using var rd = cmd.ExecuteReader();
                long n = 0;
                while (rd.Read())
                {
                    n++;
                    for (int i = 0; i < q.Cols.Count; i++) Assign(q.Cols[i].Name, rd.IsDBNull(i) ? null : rd.GetValue(i));
                }
                rowCount = n;
                return;
            }
            // With NO_BROWSETABLE (CommandBehavior.KeyInfo) a query of one table tells its table, base columns and key.
            string table = browse && sel.QueryExpression is QuerySpecification { FromClause.TableReferences: [NamedTableReference nt] } ? nt.SchemaObject.BaseIdentifier.Value : null;
            using (var cmd = Command(fmtOnly ? "SELECT * FROM (" + q.Sql + ") LIMIT 0" : q.Sql, tr.Vars))
            using (var rd = cmd.ExecuteReader())
                rowCount = ResultSet(rd, q, table);
            Done(0, 0xC1, rowCount);
        }

        void SelectInto(SelectStatement sel, Q q, Translator tr)
        {
            var name = sel.Into.BaseIdentifier.Value;
            var defs = new List<string>();
            using (var cmd = Command("SELECT * FROM (" + q.Sql + ") LIMIT 0", tr.Vars))
            using (var rd = cmd.ExecuteReader())
                for (int i = 0; i < rd.FieldCount; i++)
                {
                    var t = q.Cols.Count == rd.FieldCount ? q.Cols[i].Type : TType.Parse(rd.GetDataTypeName(i));
                    defs.Add(Translator.Quote(rd.GetName(i)) + " " + (t?.SqliteDecl ?? "") + (t != null && t.IsString ? " COLLATE TSQL" : ""));
                }
            Exec("CREATE " + (name.StartsWith("#") ? "TEMP " : "") + "TABLE " + Translator.Quote(name) + " (" + string.Join(", ", defs) + ")");
            columns.Clear();
            using (var cmd = Command("INSERT INTO " + Translator.Quote(name) + " SELECT * FROM (" + q.Sql + ")", tr.Vars))
                rowCount = cmd.ExecuteNonQuery();
            Done(0, 0xC3, rowCount);
        }

        void CreateView(ViewStatementBody v, Translator tr)
        {
            var name = v.SchemaObjectName.BaseIdentifier.Value;
            if (v is CreateViewStatement && Definition(name) != null) throw new TdsException($"There is already an object named '{name}' in the database.", 2714);
            var q = tr.Select(v.SelectStatement);
            if (tr.Vars.Count > 0) throw Translator.No(v, "a view that reads variables");
            var cols = v.Columns.Count > 0 ? "(" + string.Join(", ", v.Columns.Select(c => Translator.Quote(c.Value))) + ")" : "";
            if (v is not CreateViewStatement) Exec("DROP VIEW IF EXISTS " + Translator.Quote(name));
            Exec("CREATE VIEW " + Translator.Quote(name) + cols + " AS " + q.Sql);
            Module(name, "V", Translator.Text(v));
            columns.Clear();
        }

        string Definition(string name)
        {
            using var cmd = Command("SELECT definition FROM __tsql_modules WHERE name = @n", null);
            cmd.Parameters.AddWithValue("@n", name);
            return cmd.ExecuteScalar() as string;
        }

        void Module(string name, string type, string definition)
        {
            using var cmd = Command(type == null ? "DELETE FROM __tsql_modules WHERE name = @n" : "INSERT OR REPLACE INTO __tsql_modules (name, type, definition) VALUES (@n, @t, @d)", null);
            cmd.Parameters.AddWithValue("@n", name);
            if (type != null) { cmd.Parameters.AddWithValue("@t", type); cmd.Parameters.AddWithValue("@d", definition); }
            cmd.ExecuteNonQuery();
        }

        // ---- result sets ----

        // Sends the rows of a reader with the column types the query shows (or SQLite's column types, or the values' own).
        long ResultSet(SqliteDataReader rd, Q q, string table = null)
        {
            int n = rd.FieldCount;
            var decl = Enumerable.Range(0, n).Select(i => { try { return rd.GetDataTypeName(i); } catch (Exception) { return null; } }).ToList();
            var rows = new List<object[]>();
            while (rd.Read())
            {
                var row = new object[n];
                for (int i = 0; i < n; i++) row[i] = rd.IsDBNull(i) ? null : rd.GetValue(i);
                rows.Add(row);
            }
            bool match = q != null && q.Cols.Count == n;
            var types = new TType[n];
            for (int i = 0; i < n; i++)
            {
                var t = match ? q.Cols[i].Type : null;
                if (t == null && decl[i] is string d && d.Length > 0 && !(d is "INTEGER" or "REAL" or "TEXT" or "BLOB")) t = TType.Parse(d);
                if (t == null || !rows.All(r => t.TryFromStore(r[i], out _))) t = FromValues(rows, i);
                types[i] = Sized(t, rows, i);
            }
            w.Byte(0x81); w.UShort(n);
            for (int i = 0; i < n; i++)
            {
                w.Int(0); w.UShort(!match ? 0x0009 : q.Cols[i].Identity ? 0x0011 : q.Cols[i].Base != null ? 0x0009 : 0x0001);
                w.TypeInfo(types[i]);
                w.BVarChar(match && q.Anonymous[i] ? "" : match ? q.Cols[i].Name : rd.GetName(i));
            }
            if (table != null && match)
            {
                w.Byte(0xA4); w.UShort(1 + 2 + table.Length * 2); w.Byte(1); w.UsVarChar(table);
                var info = new Tds();
                for (int i = 0; i < n; i++)
                {
                    var c = q.Cols[i];
                    bool renamed = c.Base != null && !c.Base.Equals(c.Name, StringComparison.Ordinal);
                    info.Byte(i + 1); info.Byte(c.Base != null ? 1 : 0); info.Byte((c.Key ? 0x08 : 0) | (c.Base == null ? 0x04 : 0) | (renamed ? 0x20 : 0));
                    if (renamed) info.BVarChar(c.Base);
                }
                var bytes = info.Take();
                w.Byte(0xA5); w.UShort(bytes.Length); w.Bytes(bytes);
            }
            foreach (var row in rows)
            {
                w.Byte(0xD1);
                for (int i = 0; i < n; i++) { types[i].TryFromStore(row[i], out var v); w.Value(types[i], v); }
            }
            return rows.Count;
        }

        static TType FromValues(List<object[]> rows, int i)
        {
            var vals = rows.Select(r => r[i]).Where(v => v != null).ToList();
            if (vals.Count == 0) return TType.Int;
            if (vals.All(v => v is long)) return vals.All(v => (long)v >= int.MinValue && (long)v <= int.MaxValue) ? TType.Int : TType.BigInt;
            if (vals.All(v => v is long or double))
            {
                try
                {
                    int scale = vals.Max(v => v is double d ? ((decimal)d).Scale : 0);
                    return TType.Decimal(38, Math.Min(scale, 12));
                }
                catch (OverflowException) { return TType.Float; }
            }
            if (vals.All(v => v is byte[])) return TType.VarBinary(-1);
            return TType.NVarChar(4000);
        }

        // Strings get a length that holds their longest value (max beyond 4000 characters), and Unicode where code page 1252 can't hold them.
        static TType Sized(TType t, List<object[]> rows, int i)
        {
            if (t.IsString)
            {
                int max = rows.Select(r => r[i] != null && t.TryFromStore(r[i], out var v) ? ((string)v).Length : 0).DefaultIfEmpty(0).Max();
                bool ansi = t.Wire == Wire.Ansi && rows.All(r => r[i] == null || t.TryFromStore(r[i], out var v) && Tds.Ansi.GetString(Tds.Ansi.GetBytes((string)v)) == (string)v);
                if (!ansi && t.Wire == Wire.Ansi) t = t with { Name = t.Name == "char" ? "nchar" : "nvarchar" };
                if (t.Len >= 0 && max > t.Len) t = t with { Len = max };
                if (t.Len == 0) t = t with { Len = 1 };
                if (t.Len > (t.Wire == Wire.Ansi ? 8000 : 4000)) t = t with { Len = -1 };
            }
            if (t.Name == "varbinary" && t.Len >= 0)
            {
                int max = rows.Select(r => r[i] is byte[] b ? b.Length : 0).DefaultIfEmpty(0).Max();
                t = t with { Len = max > 8000 ? -1 : Math.Max(Math.Max(max, t.Len), 1) };
            }
            return t;
        }

        // ---- procedures and EXEC ----

        void Execute(ExecuteSpecification spec)
        {
            if (spec.ExecuteContext != null || spec.LinkedServer != null) throw Translator.No(spec);
            switch (spec.ExecutableEntity)
            {
                case ExecutableStringList sl:
                    {
                        var text = string.Concat(sl.Strings.Select(x => Convert.ToString(Eval(x), System.Globalization.CultureInfo.InvariantCulture)));
                        var saved = vars;
                        vars = new(StringComparer.OrdinalIgnoreCase);
                        try { if (!RunNested(text)) throw new NestedFailure(); }
                        finally { vars = saved; }
                        break;
                    }
                case ExecutableProcedureReference pr:
                    {
                        var name = pr.ProcedureReference?.ProcedureReference?.Name?.BaseIdentifier.Value ?? throw Translator.No(spec, "EXEC of a procedure named by a variable");
                        var args = pr.Parameters.Select(p => new RpcParam(p.Variable?.Name, null, p.ParameterValue is DefaultLiteral ? null : Eval(p.ParameterValue), p.IsOutput)).ToList();
                        Dictionary<string, Var> frame;
                        long status = 0;
                        depth++;
                        try
                        {
                            if (name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
                            {
                                frame = ExecuteSql(args.Select((a, i) => i < 2 ? a : a with { Type = DeclaredType(args.ElementAtOrDefault(1)?.Value as string, a.Name) }).ToList(), out bool ok);
                                if (!ok) throw new NestedFailure();
                            }
                            else (status, frame) = CallProc(name, args);
                        }
                        finally { depth--; }
                        for (int i = 0; i < args.Count; i++)
                            if (args[i].Output && pr.Parameters[i].ParameterValue is VariableReference target && frame != null)
                            {
                                var key = args[i].Name ?? frame.Keys.ElementAtOrDefault(i);
                                if (key != null && frame.TryGetValue(key, out var v)) Assign(target.Name, v.Value);
                            }
                        if (spec.Variable != null) Assign(spec.Variable.Name, status);
                        break;
                    }
                default: throw Translator.No(spec);
            }
        }

        // An error already sent by a nested batch ends the outer one too.
        sealed class NestedFailure : TdsException { public NestedFailure() : base("") { } }

        bool RunNested(string text)
        {
            var script = Parse(text, out var errors);
            if (errors.Count > 0) throw new TdsException(errors[0].Message, 102);
            try { Hoist(script); foreach (var st in script.Batches.SelectMany(b => b.Statements)) Exec(st); }
            catch (ReturnSignal) { }
            return true;
        }

        static TType DeclaredType(string decl, string name)
        {
            if (decl == null || name == null) return null;
            var m = Regex.Match(decl, Regex.Escape(name) + @"\s+(?:AS\s+)?(\w+(?:\s*\([^)]*\))?)", RegexOptions.IgnoreCase);
            return m.Success ? TType.Parse(m.Groups[1].Value) : null;
        }

        // sp_executesql: the statement, the parameter declarations, then the values.
        Dictionary<string, Var> ExecuteSql(List<RpcParam> ps, out bool ok)
        {
            var text = ps.Count > 0 ? ps[0].Value as string : null;
            if (text == null) throw new TdsException("Procedure expects parameter '@statement' of type 'ntext/nchar/nvarchar'.", 214);
            var frame = new Dictionary<string, Var>(StringComparer.OrdinalIgnoreCase);
            string decl = ps.Count > 1 ? ps[1].Value as string : null;
            foreach (var p in ps.Skip(2))
            {
                var t = DeclaredType(decl, p.Name) ?? p.Type ?? TType.NVarChar(4000);
                frame[p.Name] = new Var { Type = t, Value = t.ToStore(p.Value) };
            }
            var saved = vars;
            var options = (noCount, fmtOnly, browse);
            vars = frame;
            try { ok = Run(text); }
            finally { vars = saved; (noCount, fmtOnly, browse) = options; }
            return frame;
        }

        (long, Dictionary<string, Var>) CallProc(string name, List<RpcParam> args)
        {
            var def = Definition(name) ?? throw new TdsException($"Could not find stored procedure '{name}'.", 2812);
            var script = Parse(def, out var errors);
            if (errors.Count > 0) throw new TdsException(errors[0].Message, 102);
            var body = script.Batches[0].Statements[0] as ProcedureStatementBody;
            var frame = new Dictionary<string, Var>(StringComparer.OrdinalIgnoreCase);
            for (int i = 0; i < body.Parameters.Count; i++)
            {
                var p = body.Parameters[i];
                var pn = p.VariableName.Value;
                var a = args.FirstOrDefault(x => x.Name != null && x.Name.Equals(pn, StringComparison.OrdinalIgnoreCase)) ?? (i < args.Count && args[i].Name == null ? args[i] : null);
                var t = Translator.Type(p.DataType);
                object v = a != null ? a.Value : p.Value != null ? Eval(p.Value) : p.Modifier == ParameterModifier.Output ? null
                    : throw new TdsException($"Procedure or function '{name}' expects parameter '{pn}', which was not supplied.", 201);
                frame[pn] = new Var { Type = t, Value = t.ToStore(v) };
            }
            foreach (var a in args.Where(a => a.Name != null && !frame.ContainsKey(a.Name)))
                throw new TdsException($"{a.Name} is not a parameter for procedure {name}.", 8145);
            var saved = vars;
            var options = (noCount, fmtOnly, browse);
            vars = frame;
            long status = 0;
            try { Hoist(body.StatementList); foreach (var st in body.StatementList.Statements) Exec(st); }
            catch (ReturnSignal r) { status = r.Value ?? 0; }
            finally { vars = saved; (noCount, fmtOnly, browse) = options; }
            return (status, frame);
        }

        void Rpc(byte[] data)
        {
            var r = new TdsReader(data);
            r.SkipAllHeaders();
            while (r.More)
            {
                int nameLen = r.UShort();
                string name = nameLen == 0xFFFF ? (r.UShort() == 10 ? "sp_executesql" : "procid") : r.Unicode(nameLen);
                r.UShort();
                var ps = new List<RpcParam>();
                while (r.More && data[r.Pos] is not (0x80 or 0xFF or 0xFE))
                {
                    var pn = r.BVarChar();
                    int status = r.Byte();
                    var (t, v) = r.TypedValue();
                    ps.Add(new RpcParam(pn.Length > 0 ? pn : null, t, v, (status & 1) != 0));
                }
                if (r.More) r.Byte();
                RunRpc(Regex.Replace(name, @"^.*\.|[\[\]]", ""), ps, r.More);
            }
        }

        void RunRpc(string name, List<RpcParam> ps, bool more)
        {
            bool ok = true;
            long status = 0;
            Dictionary<string, Var> frame = null;
            depth++;
            try
            {
                if (name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase)) frame = ExecuteSql(ps, out ok);
                else if (name.Equals("sp_reset_connection", StringComparison.OrdinalIgnoreCase)) Reset();
                else (status, frame) = CallProc(name, ps);
            }
            catch (NestedFailure) { ok = false; }
            catch (Exception e) when (IsSqlError(e)) { Error(e, line); ok = false; }
            finally { depth--; }
            if (ok) w.ReturnStatus((int)status);
            for (int i = 0; ok && frame != null && i < ps.Count; i++)
            {
                if (!ps[i].Output) continue;
                var key = ps[i].Name ?? frame.Keys.ElementAtOrDefault(i);
                if (key == null || !frame.TryGetValue(key, out var v)) continue;
                var t = v.Type;
                if (!t.TryFromStore(v.Value, out var val)) { t = TType.NVarChar(4000); t.TryFromStore(v.Value, out val); }
                t = Sized(t, new List<object[]> { new[] { v.Value } }, 0);
                w.Byte(0xAC); w.UShort(i); w.BVarChar(key); w.Byte(1); w.Int(0); w.UShort(0x0009);
                w.TypeInfo(t); w.Value(t, val);
            }
            w.Done(0xFE, (ok ? 0 : Tds.DoneError) | (more ? Tds.DoneMore : 0), 0xE0, 0);
        }

        // ---- transactions ----

        void Begin()
        {
            if (tranCount++ > 0) return;
            Exec("BEGIN");
            tranId++;
            w.EnvChangeBytes(8, BitConverter.GetBytes(tranId), Array.Empty<byte>());
        }

        void Commit()
        {
            if (tranCount == 0) throw new TdsException("The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.", 3902);
            if (--tranCount > 0) return;
            Exec("COMMIT");
            w.EnvChangeBytes(9, Array.Empty<byte>(), BitConverter.GetBytes(tranId));
        }

        void Rollback()
        {
            if (tranCount == 0) throw new TdsException("The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.", 3903);
            tranCount = 0;
            Exec("ROLLBACK");
            w.EnvChangeBytes(10, Array.Empty<byte>(), BitConverter.GetBytes(tranId));
        }

        // Transaction manager requests of SqlTransaction: begin, commit, rollback.
        void TransactionRequest(byte[] data)
        {
            var r = new TdsReader(data);
            r.SkipAllHeaders();
            int type = r.UShort();
            try
            {
                switch (type)
                {
                    case 5: r.Byte(); r.BVarChar(); Begin(); break;
                    case 7: { r.BVarChar(); int flags = r.More ? r.Byte() : 0; Commit(); if ((flags & 1) != 0) Begin(); break; }
                    case 8: { r.BVarChar(); int flags = r.More ? r.Byte() : 0; Rollback(); if ((flags & 1) != 0) Begin(); break; }
                    default: throw new TdsException($"The SQL Server stand-in can't run transaction manager request {type} (save points, distributed transactions).");
                }
                w.Done(0xFD, 0, 0, 0);
            }
            catch (Exception e) when (IsSqlError(e)) { Error(e); w.Done(0xFD, Tds.DoneError, 0, 0); }
        }
    }
}
