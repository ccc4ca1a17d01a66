// Stand-in for the ERP database server (Microsoft SQL Server): rewrites parsed T-SQL (ScriptDom) as SQLite SQL.
// What it has no rewrite for fails with a clear error; nothing is guessed.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn
{
    // A result or table column; Base is the table column it shows (for browse-mode metadata), Key marks a primary-key column.
    sealed record Col(string Name, TType Type, bool Identity = false, string Base = null, bool Key = false);

    // The result of a query: its SQL and its columns (Anonymous: a column SQL Server sends without a name).
    sealed record Q(string Sql, List<Col> Cols, List<bool> Anonymous);

    sealed class Source { public string Alias; public List<Col> Cols; }

    sealed class Scope
    {
        public Scope Parent;
        public List<Source> Sources = new();
        public Scope(Scope parent) { Parent = parent; }
    }

    sealed class Translator
    {
        readonly Session s;
        public readonly HashSet<string> Vars = new(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<string, List<Col>> ctes = new(StringComparer.OrdinalIgnoreCase);

        public Translator(Session session) { s = session; }

        public static NotSupportedException No(TSqlFragment f, string what = null) =>
            new NotSupportedException($"The SQL Server stand-in can't run {what ?? f.GetType().Name} (line {f.StartLine}): {Text(f)}");

        public static string Text(TSqlFragment f) =>
            f.ScriptTokenStream == null ? f.ToString() : string.Concat(f.ScriptTokenStream.Skip(f.FirstTokenIndex).Take(f.LastTokenIndex - f.FirstTokenIndex + 1).Select(t => t.Text));

        public static string Quote(string name) => "\"" + name.Replace("\"", "\"\"") + "\"";

        // ---- names ----

        // A table name as SQLite sees it: no schema, temp tables as "#name", catalog views by their stand-in names, other databases attached.
        public string TableName(SchemaObjectName n, out string bare)
        {
            bare = n.BaseIdentifier.Value;
            var schema = n.SchemaIdentifier?.Value;
            if (schema != null && (schema.Equals("sys", StringComparison.OrdinalIgnoreCase) || schema.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase)))
                return Quote(s.CatalogView(schema + "." + bare, n));
            if (schema == null && bare.Equals("sysobjects", StringComparison.OrdinalIgnoreCase)) return Quote(s.CatalogView("sysobjects", n));
            var db = n.DatabaseIdentifier?.Value;
            if (db != null && !bare.StartsWith("#") && !db.Equals(s.Database, StringComparison.OrdinalIgnoreCase))
                return Quote(s.Attach(db)) + "." + Quote(bare);
            return Quote(bare);
        }

        List<Col> TableCols(SchemaObjectName n, string bare) =>
            n.SchemaIdentifier == null && ctes.TryGetValue(bare, out var c) ? c : s.Columns(n.DatabaseIdentifier?.Value, bare);

        // ---- queries ----

        public Q Select(SelectStatement st, Scope parent = null)
        {
            if (st.ComputeClauses?.Count > 0 || st.On != null) throw No(st);
            string with = Ctes(st.WithCtesAndXmlNamespaces, parent);
            var q = Query(st.QueryExpression, parent);
            return q with { Sql = with + q.Sql };
        }

        string Ctes(WithCtesAndXmlNamespaces w, Scope parent)
        {
            if (w == null) return "";
            if (w.XmlNamespaces != null) throw No(w);
            var parts = new List<string>();
            foreach (var cte in w.CommonTableExpressions)
            {
                var name = cte.ExpressionName.Value;
                List<Col> seed = null;
                if (cte.QueryExpression is BinaryQueryExpression b) seed = Query(First(b), parent).Cols;
                if (seed != null) ctes[name] = Rename(seed, cte.Columns);
                var q = Query(cte.QueryExpression, parent);
                ctes[name] = Rename(q.Cols, cte.Columns);
                var cols = cte.Columns.Count > 0 ? "(" + string.Join(", ", cte.Columns.Select(c => Quote(c.Value))) + ")" : "";
                parts.Add(Quote(name) + cols + " AS (" + q.Sql + ")");
            }
            return "WITH RECURSIVE " + string.Join(", ", parts) + " ";
        }

        static QueryExpression First(BinaryQueryExpression b) => b.FirstQueryExpression is BinaryQueryExpression f ? First(f) : b.FirstQueryExpression;

        static List<Col> Rename(List<Col> cols, IList<Identifier> names) =>
            names == null || names.Count == 0 ? cols : cols.Select((c, i) => i < names.Count ? c with { Name = names[i].Value } : c).ToList();

        public Q Query(QueryExpression qe, Scope parent)
        {
            switch (qe)
            {
                case QuerySpecification qs: return Spec(qs, parent);
                case QueryParenthesisExpression p:
                    {
                        var inner = Query(p.QueryExpression, parent);
                        return Tail(inner, p, parent);
                    }
                case BinaryQueryExpression b:
                    {
                        var l = Member(b.FirstQueryExpression, parent);
                        var r = Member(b.SecondQueryExpression, parent);
                        string op = b.BinaryQueryExpressionType switch
                        {
                            BinaryQueryExpressionType.Union => b.All ? " UNION ALL " : " UNION ",
                            BinaryQueryExpressionType.Except => " EXCEPT ",
                            _ => " INTERSECT ",
                        };
                        var cols = l.Cols.Select((c, i) => i < r.Cols.Count ? c with { Type = TType.Higher(c.Type, r.Cols[i].Type) } : c).ToList();
                        var q = new Q(l.Sql + op + r.Sql, cols, l.Anonymous);
                        if (b.OffsetClause != null) throw No(b.OffsetClause, "OFFSET … FETCH");
                        if (b.OrderByClause == null) return q;
                        var order = " ORDER BY " + string.Join(", ", b.OrderByClause.OrderByElements.Select(o =>
                            (o.Expression is ColumnReferenceExpression c && c.MultiPartIdentifier != null ? Quote(c.MultiPartIdentifier.Identifiers.Last().Value) : Expr(o.Expression, new Scope(parent), out _))
                            + (o.SortOrder == SortOrder.Descending ? " DESC" : "")));
                        return q with { Sql = q.Sql + order };
                    }
                default: throw No(qe);
            }
        }

        Q Tail(Q inner, QueryExpression outer, Scope parent)
        {
            if (outer.OffsetClause != null) throw No(outer.OffsetClause, "OFFSET … FETCH");
            if (outer.OrderByClause == null) return inner;
            var sc = new Scope(parent);
            sc.Sources.Add(new Source { Alias = "__p", Cols = inner.Cols });
            return inner with { Sql = "SELECT * FROM (" + inner.Sql + ") AS \"__p\"" + OrderBy(outer.OrderByClause, sc) };
        }

        // A member of UNION/EXCEPT/INTERSECT: SQLite takes no parentheses or ORDER BY there, so those become a subquery.
        Q Member(QueryExpression qe, Scope parent)
        {
            var q = Query(qe, parent);
            bool wrap = qe is QueryParenthesisExpression || qe.OrderByClause != null || (qe is QuerySpecification qs && qs.TopRowFilter != null);
            return wrap ? q with { Sql = "SELECT * FROM (" + q.Sql + ")" } : q;
        }

        Q Spec(QuerySpecification qs, Scope parent)
        {
            // FOR XML PATH('') of one unnamed column joins the values into one text.
            bool concat = qs.ForClause != null;
            if (concat && !(qs.ForClause is XmlForClause xf && xf.Options.Count == 1 && xf.Options[0].OptionKind == XmlForClauseOptions.Path
                && string.IsNullOrEmpty(xf.Options[0].Value?.Value) && qs.SelectElements.Count == 1
                && qs.SelectElements[0] is SelectScalarExpression { ColumnName: null or { Value: "text()" } }))
                throw No(qs.ForClause, "this FOR XML/JSON");
            var sc = new Scope(parent);
            string from = qs.FromClause == null ? "" : " FROM " + string.Join(", ", qs.FromClause.TableReferences.Select(t => Table(t, sc)));
            var sel = new List<string>();
            var cols = new List<Col>();
            var anon = new List<bool>();
            int n = 0;
            foreach (var el in qs.SelectElements)
            {
                n++;
                switch (el)
                {
                    case SelectStarExpression star:
                        {
                            var q = star.Qualifier?.Identifiers.Last().Value;
                            foreach (var src in sc.Sources.Where(x => q == null || x.Alias.Equals(q, StringComparison.OrdinalIgnoreCase)))
                                foreach (var c in src.Cols ?? new List<Col>()) { cols.Add(c); anon.Add(false); }
                            sel.Add(q == null ? "*" : Quote(q) + ".*");
                            break;
                        }
                    case SelectScalarExpression sse:
                        {
                            var sql = Expr(sse.Expression, sc, out var t);
                            var cr = sse.Expression as ColumnReferenceExpression;
                            string name = sse.ColumnName?.Value ?? (cr?.ColumnType == ColumnType.Regular ? cr.MultiPartIdentifier.Identifiers.Last().Value : null);
                            var baseCol = cr?.ColumnType == ColumnType.Regular ? Lookup(cr.MultiPartIdentifier.Identifiers, sc, out _) : null;
                            cols.Add(baseCol != null ? baseCol with { Name = name } : new Col(name ?? "__c" + n, t));
                            anon.Add(name == null);
                            sel.Add(sql + " AS " + Quote(name ?? "__c" + n));
                            break;
                        }
                    case SelectSetVariable sv:
                        {
                            if (sv.AssignmentKind != AssignmentKind.Equals) throw No(sv);
                            var sql = Expr(sv.Expression, sc, out var t);
                            cols.Add(new Col(sv.Variable.Name, t));
                            anon.Add(true);
                            sel.Add(sql + " AS " + Quote("__v" + n));
                            break;
                        }
                    default: throw No(el);
                }
            }
            var sb = new System.Text.StringBuilder("SELECT ");
            if (qs.UniqueRowFilter == UniqueRowFilter.Distinct) sb.Append("DISTINCT ");
            sb.Append(string.Join(", ", sel)).Append(from);
            if (qs.WhereClause != null) sb.Append(" WHERE ").Append(Where(qs.WhereClause, sc));
            if (qs.GroupByClause != null)
            {
                if (qs.GroupByClause.GroupByOption != GroupByOption.None || qs.GroupByClause.All) throw No(qs.GroupByClause, "GROUP BY ALL/ROLLUP/CUBE");
                sb.Append(" GROUP BY ").Append(string.Join(", ", qs.GroupByClause.GroupingSpecifications.Select(g =>
                    g is ExpressionGroupingSpecification eg ? Expr(eg.Expression, sc, out _) : throw No(g, "this GROUP BY"))));
            }
            if (qs.HavingClause != null) sb.Append(" HAVING ").Append(Bool(qs.HavingClause.SearchCondition, sc));
            var sql0 = sb.ToString();
            if (qs.OrderByClause != null) sb.Append(" ORDER BY " + string.Join(", ", qs.OrderByClause.OrderByElements.Select(o =>
                (o.Expression is ColumnReferenceExpression c && c.MultiPartIdentifier?.Count == 1 && cols.Any(x => x.Name.Equals(c.MultiPartIdentifier.Identifiers[0].Value, StringComparison.OrdinalIgnoreCase))
                    ? Quote(c.MultiPartIdentifier.Identifiers[0].Value) : Expr(o.Expression, sc, out _)) + (o.SortOrder == SortOrder.Descending ? " DESC" : ""))));
            if (qs.TopRowFilter != null)
            {
                var top = qs.TopRowFilter;
                if (top.WithTies) throw No(top, "TOP … WITH TIES");
                var lim = Expr(top.Expression, sc, out _);
                if (top.Percent) lim = "(SELECT (COUNT(*) * (" + lim + ") + 99) / 100 FROM (" + sql0 + "))";
                sb.Append(" LIMIT ").Append(lim);
            }
            else if (qs.OffsetClause != null) throw No(qs.OffsetClause, "OFFSET … FETCH");
            if (concat)
                return new Q("SELECT group_concat(replace(replace(replace(" + Quote(cols[0].Name) + ", '&', '&amp;'), '<', '&lt;'), '>', '&gt;'), '') FROM (" + sb + ")",
                    new List<Col> { new Col("__c1", TType.NVarChar(-1)) }, new List<bool> { true });
            return new Q(sb.ToString(), cols, anon);
        }

        string OrderBy(OrderByClause ob, Scope sc) => " ORDER BY " + string.Join(", ", ob.OrderByElements.Select(o => Expr(o.Expression, sc, out _) + (o.SortOrder == SortOrder.Descending ? " DESC" : "")));

        string Where(WhereClause w, Scope sc) => w.Cursor != null ? throw No(w, "WHERE CURRENT OF") : Bool(w.SearchCondition, sc);

        string Table(TableReference tr, Scope sc)
        {
            switch (tr)
            {
                case NamedTableReference nt:
                    {
                        if (nt.TableSampleClause != null || nt.TemporalClause != null) throw No(nt);
                        var name = TableName(nt.SchemaObject, out var bare);
                        var alias = nt.Alias?.Value ?? bare;
                        sc.Sources.Add(new Source { Alias = alias, Cols = name.StartsWith("\"sys") || name.StartsWith("\"INFORMATION_SCHEMA") ? null : TableCols(nt.SchemaObject, bare) });
                        return nt.Alias != null ? name + " AS " + Quote(alias) : name;
                    }
                case QualifiedJoin j:
                    {
                        var l = Table(j.FirstTableReference, sc);
                        var r = Table(j.SecondTableReference, sc);
                        if (j.SecondTableReference is JoinTableReference) r = "(" + r + ")";
                        var kind = j.QualifiedJoinType switch
                        {
                            QualifiedJoinType.Inner => " INNER JOIN ",
                            QualifiedJoinType.LeftOuter => " LEFT OUTER JOIN ",
                            QualifiedJoinType.RightOuter => " RIGHT OUTER JOIN ",
                            _ => " FULL OUTER JOIN ",
                        };
                        return l + kind + r + " ON " + Bool(j.SearchCondition, sc);
                    }
                case UnqualifiedJoin u when u.UnqualifiedJoinType == UnqualifiedJoinType.CrossJoin:
                    return Table(u.FirstTableReference, sc) + " CROSS JOIN " + (u.SecondTableReference is JoinTableReference ? "(" + Table(u.SecondTableReference, sc) + ")" : Table(u.SecondTableReference, sc));
                case JoinParenthesisTableReference p: return "(" + Table(p.Join, sc) + ")";
                case QueryDerivedTable d:
                    {
                        var q = Query(d.QueryExpression, sc.Parent);
                        var alias = d.Alias?.Value ?? throw No(d, "a derived table without an alias");
                        var cols = Rename(q.Cols, d.Columns);
                        sc.Sources.Add(new Source { Alias = alias, Cols = cols });
                        var sql = d.Columns.Count == 0 ? q.Sql : "SELECT " + string.Join(", ", q.Cols.Select((c, i) => Quote(c.Name) + " AS " + Quote(cols[i].Name))) + " FROM (" + q.Sql + ")";
                        return "(" + sql + ") AS " + Quote(alias);
                    }
                default: throw No(tr);
            }
        }

        // ---- expressions ----

        // The type of a column, and for a bare name the alias of the one source that has it (so that SQLite never finds it ambiguous).
        Col Lookup(IList<Identifier> ids, Scope sc, out string owner)
        {
            string col = ids.Last().Value, q = ids.Count >= 2 ? ids[ids.Count - 2].Value : null;
            owner = null;
            for (var x = sc; x != null; x = x.Parent)
            {
                var hits = x.Sources.Where(src => q == null || src.Alias.Equals(q, StringComparison.OrdinalIgnoreCase))
                    .Select(src => (src, c: src.Cols?.FirstOrDefault(c => c.Name.Equals(col, StringComparison.OrdinalIgnoreCase)))).ToList();
                var found = hits.Where(h => h.c != null).ToList();
                if (found.Count > 0)
                {
                    if (q == null && found.Count == 1 && hits.All(h => h.src.Cols != null)) owner = found[0].src.Alias;
                    return found[0].c;
                }
                if (hits.Any(h => h.src.Cols == null)) return null;
            }
            return null;
        }

        public string Expr(ScalarExpression e, Scope sc, out TType t)
        {
            t = null;
            switch (e)
            {
                case ColumnReferenceExpression c:
                    {
                        if (c.ColumnType != ColumnType.Regular || c.MultiPartIdentifier == null) throw No(c);
                        var ids = c.MultiPartIdentifier.Identifiers;
                        t = Lookup(ids, sc, out var owner)?.Type;
                        return ids.Count == 1 ? (owner != null ? Quote(owner) + "." : "") + Quote(ids[0].Value) : Quote(ids[ids.Count - 2].Value) + "." + Quote(ids.Last().Value);
                    }
                case IntegerLiteral i:
                    t = long.Parse(i.Value) > int.MaxValue ? TType.BigInt : TType.Int; return i.Value;
                case NumericLiteral nl:
                    {
                        var v = nl.Value; int dot = v.IndexOf('.');
                        t = TType.Decimal(Math.Max(v.Replace(".", "").Length, 1), dot < 0 ? 0 : v.Length - dot - 1);
                        return v.StartsWith(".") ? "0" + v : v.EndsWith(".") ? v + "0" : v;
                    }
                case RealLiteral rl: t = TType.Float; return double.Parse(rl.Value, CultureInfo.InvariantCulture).ToString("R", CultureInfo.InvariantCulture);
                case MoneyLiteral ml: t = TType.Money; return ml.Value.TrimStart('$');
                case StringLiteral sl:
                    t = sl.IsNational ? TType.NVarChar(Math.Max(sl.Value.Length, 1)) : TType.VarChar(Math.Max(sl.Value.Length, 1));
                    return "'" + sl.Value.Replace("'", "''") + "'";
                case NullLiteral: return "NULL";
                case BinaryLiteral bl: t = TType.VarBinary(-1); return "X'" + bl.Value.Substring(2) + "'";
                case VariableReference vr:
                    {
                        t = s.VarType(vr.Name) ?? throw new TdsException($"Must declare the scalar variable \"{vr.Name}\".", 137);
                        var name = s.VarName(vr.Name);
                        Vars.Add(name);
                        return name;
                    }
                case GlobalVariableExpression g: return Global(g, out t);
                case ParenthesisExpression p: return "(" + Expr(p.Expression, sc, out t) + ")";
                case UnaryExpression u:
                    {
                        var x = Expr(u.Expression, sc, out t);
                        return u.UnaryExpressionType switch { UnaryExpressionType.Negative => "(- " + x + ")", UnaryExpressionType.Positive => x, _ => "(~ " + x + ")" };
                    }
                case BinaryExpression b: return Binary(b, sc, out t);
                case FunctionCall f: return Function(f, sc, out t);
                case LeftFunctionCall lf: t = TType.VarChar(8000); return "tsql_left(" + Expr(lf.Parameters[0], sc, out _) + ", " + Expr(lf.Parameters[1], sc, out _) + ")";
                case RightFunctionCall rf: t = TType.VarChar(8000); return "tsql_right(" + Expr(rf.Parameters[0], sc, out _) + ", " + Expr(rf.Parameters[1], sc, out _) + ")";
                case CastCall cc: return Convert(cc.DataType, cc.Parameter, null, sc, out t);
                case ConvertCall cv: return Convert(cv.DataType, cv.Parameter, cv.Style, sc, out t);
                case TryCastCall tc: return Convert(tc.DataType, tc.Parameter, null, sc, out t);
                case TryConvertCall tv: return Convert(tv.DataType, tv.Parameter, tv.Style, sc, out t);
                case SearchedCaseExpression sce:
                    {
                        var sb = new System.Text.StringBuilder("(CASE");
                        foreach (var w in sce.WhenClauses) { sb.Append(" WHEN ").Append(Bool(w.WhenExpression, sc)).Append(" THEN ").Append(Expr(w.ThenExpression, sc, out var tw)); t = TType.Higher(t, tw); }
                        if (sce.ElseExpression != null) { sb.Append(" ELSE ").Append(Expr(sce.ElseExpression, sc, out var te)); t = TType.Higher(t, te); }
                        return sb.Append(" END)").ToString();
                    }
                case SimpleCaseExpression sce2:
                    {
                        var input = Expr(sce2.InputExpression, sc, out var ti);
                        var sb = new System.Text.StringBuilder("(CASE ").Append(input);
                        if (ti != null && ti.IsString) sb.Append(" COLLATE TSQL");
                        foreach (var w in sce2.WhenClauses)
                        {
                            var wv = Expr(w.WhenExpression, sc, out var twv);
                            if (ti != null && ti.IsDate && (twv == null || !twv.IsDate)) wv = "tsql_dt(" + wv + ")";
                            sb.Append(" WHEN ").Append(wv).Append(" THEN ").Append(Expr(w.ThenExpression, sc, out var tw)); t = TType.Higher(t, tw);
                        }
                        if (sce2.ElseExpression != null) { sb.Append(" ELSE ").Append(Expr(sce2.ElseExpression, sc, out var te)); t = TType.Higher(t, te); }
                        return sb.Append(" END)").ToString();
                    }
                case NullIfExpression ni: return "nullif(" + Expr(ni.FirstExpression, sc, out t) + ", " + Expr(ni.SecondExpression, sc, out _) + ")";
                case ScalarSubquery sq:
                    {
                        var q = Query(sq.QueryExpression, sc);
                        t = q.Cols.FirstOrDefault()?.Type;
                        return "(" + q.Sql + ")";
                    }
                default: throw No(e);
            }
        }

        string Global(GlobalVariableExpression g, out TType t)
        {
            t = TType.Int;
            switch (g.Name.ToUpperInvariant())
            {
                case "@@ROWCOUNT": Vars.Add("@@ROWCOUNT"); return "@__rowcount";
                case "@@TRANCOUNT": Vars.Add("@@TRANCOUNT"); return "@__trancount";
                case "@@VERSION": t = TType.NVarChar(300); return "'" + Session.Version + "'";
                default: throw No(g);
            }
        }

        string Binary(BinaryExpression b, Scope sc, out TType t)
        {
            var l = Expr(b.FirstExpression, sc, out var tl);
            var r = Expr(b.SecondExpression, sc, out var tr);
            t = TType.Higher(tl, tr);
            switch (b.BinaryExpressionType)
            {
                case BinaryExpressionType.Add:
                    if (tl != null && tl.IsDate && tr != null && tr.IsNumeric) return "tsql_dateadd('day', " + r + ", " + l + ")";
                    if (tr != null && tr.IsDate && tl != null && tl.IsNumeric) return "tsql_dateadd('day', " + l + ", " + r + ")";
                    if (tl != null && tr != null && tl.IsString && tr.IsString) { t = t with { Name = t.Name switch { "char" => "varchar", "nchar" => "nvarchar", var x => x }, Len = tl.Len < 0 || tr.Len < 0 ? -1 : tl.Len + tr.Len }; return "(" + l + " || " + r + ")"; }
                    if (tl != null && tr != null && tl.IsNumeric && tr.IsNumeric) { t = Arith(tl, tr, '+'); return "(" + l + " + " + r + ")"; }
                    if (tl != null && tl.IsString && (tr == null) || tr != null && tr.IsString && tl == null) { t = TType.NVarChar(8000); return "(" + l + " || " + r + ")"; }
                    return "tsql_add(" + l + ", " + r + ")";
                case BinaryExpressionType.Subtract:
                    if (tl != null && tl.IsDate && tr != null && tr.IsNumeric) return "tsql_dateadd('day', - (" + r + "), " + l + ")";
                    if (tl != null && tl.IsDate || tr != null && tr.IsDate) throw No(b, "date subtraction");
                    t = Arith(tl, tr, '-'); return "(" + l + " - " + r + ")";
                case BinaryExpressionType.Multiply: t = Arith(tl, tr, '*'); return "(" + l + " * " + r + ")";
                case BinaryExpressionType.Divide: t = Arith(tl, tr, '/'); return "(" + l + " / " + r + ")";
                case BinaryExpressionType.Modulo: return "(" + l + " % " + r + ")";
                case BinaryExpressionType.BitwiseAnd: return "(" + l + " & " + r + ")";
                case BinaryExpressionType.BitwiseOr: return "(" + l + " | " + r + ")";
                default: return "((" + l + " | " + r + ") - (" + l + " & " + r + "))";
            }
        }

        // The decimal scale SQL Server gives an arithmetic result (close enough for what the programs show).
        static TType Arith(TType a, TType b, char op)
        {
            var t = TType.Higher(a, b);
            if (t?.Name != "decimal") return t;
            int sa = a?.Name == "decimal" ? a.Scale : 0, sb = b?.Name == "decimal" ? b.Scale : 0;
            return TType.Decimal(38, op switch { '*' => Math.Min(sa + sb, 12), '/' => Math.Max(6, Math.Min(sa + 4, 12)), _ => Math.Max(sa, sb) });
        }

        string Arg(FunctionCall f, int i, Scope sc) => Expr(f.Parameters[i], sc, out _);
        static string Part(ScalarExpression e) => e is StringLiteral sl ? "'" + sl.Value + "'"
            : System.Text.RegularExpressions.Regex.IsMatch(Text(e), @"^[A-Za-z]+$") ? "'" + Text(e) + "'" : throw No(e, "a date part");

        string Function(FunctionCall f, Scope sc, out TType t)
        {
            t = null;
            if (f.CallTarget != null || f.WithinGroupClause != null) throw No(f);
            var name = f.FunctionName.Value.ToUpperInvariant();
            var p = f.Parameters;
            string Simple(string fn) => fn + "(" + string.Join(", ", p.Select(x => Expr(x, sc, out _))) + ")";
            string sql;
            switch (name)
            {
                case "ISNULL":
                    {
                        // The result has the first argument's type: the second is converted to it (as CAST does).
                        var a = Expr(p[0], sc, out t);
                        var b = Expr(p[1], sc, out var t1);
                        sql = "ifnull(" + a + ", " + (t == null || p[1] is NullLiteral ? b : To(t, b, t1, "0")) + ")";
                        t ??= t1;
                        break;
                    }
                case "GETDATE": t = TType.DateTime; sql = "tsql_getdate()"; break;
                case "DATEADD": t = TType.DateTime; sql = "tsql_dateadd(" + Part(p[0]) + ", " + Arg(f, 1, sc) + ", " + Arg(f, 2, sc) + ")"; break;
                case "DATEDIFF": t = TType.Int; sql = "tsql_datediff(" + Part(p[0]) + ", " + Arg(f, 1, sc) + ", " + Arg(f, 2, sc) + ")"; break;
                case "DATEPART": t = TType.Int; sql = "tsql_datepart(" + Part(p[0]) + ", " + Arg(f, 1, sc) + ")"; break;
                case "DATENAME": t = TType.NVarChar(30); sql = "tsql_datename(" + Part(p[0]) + ", " + Arg(f, 1, sc) + ")"; break;
                case "YEAR": case "MONTH": case "DAY": t = TType.Int; sql = "tsql_datepart('" + name + "', " + Arg(f, 0, sc) + ")"; break;
                case "LEN": t = TType.Int; sql = Simple("tsql_len"); break;
                case "SUBSTRING": t = TType.NVarChar(8000); sql = Simple("substr"); break;
                case "CHARINDEX": t = TType.Int; sql = "tsql_charindex(" + Arg(f, 0, sc) + ", " + Arg(f, 1, sc) + ", " + (p.Count > 2 ? Arg(f, 2, sc) : "1") + ")"; break;
                case "REPLACE": t = TType.NVarChar(8000); sql = Simple("tsql_replace"); break;
                case "LTRIM": case "RTRIM": case "TRIM": case "UPPER": case "LOWER": sql = name.ToLowerInvariant() + "(" + Expr(p[0], sc, out t) + ")"; break;
                case "REPLICATE": t = TType.NVarChar(8000); sql = Simple("tsql_replicate"); break;
                case "CHAR": case "NCHAR": t = TType.NChar(1); sql = Simple("char"); break;
                case "ABS": sql = "abs(" + Expr(p[0], sc, out t) + ")"; break;
                case "ROUND": sql = "tsql_round(" + Expr(p[0], sc, out t) + ", " + Arg(f, 1, sc) + ", " + (p.Count > 2 ? Arg(f, 2, sc) : "0") + ")"; break;
                case "QUOTENAME": t = TType.NVarChar(258); sql = Simple("tsql_quotename"); break;
                case "OBJECT_ID":
                    t = TType.Int;
                    sql = "(SELECT object_id FROM " + Quote(s.CatalogView("sys.objects", f)) + " WHERE name = tsql_objname(" + Arg(f, 0, sc) + ") COLLATE TSQL"
                        + (p.Count > 1 ? " AND type = " + Arg(f, 1, sc) + " COLLATE TSQL" : "") + ")";
                    break;
                case "SUM": case "MIN": case "MAX":
                    sql = name.ToLowerInvariant() + "(" + (f.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "") + Expr(p[0], sc, out t) + ")";
                    if (name == "SUM" && t?.Name == "decimal") t = TType.Decimal(38, t.Scale);
                    if (name == "SUM" && t != null && (t.Name is "tinyint" or "smallint" or "bit")) t = TType.Int;
                    break;
                case "AVG":
                    sql = "avg(" + (f.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "") + Expr(p[0], sc, out t) + ")";
                    if (t != null && t.IsInteger) { sql = "CAST(" + sql + " AS INTEGER)"; t = TType.Int; }
                    else if (t?.Name == "decimal") t = TType.Decimal(38, Math.Max(t.Scale, 6));
                    break;
                case "COUNT": case "COUNT_BIG":
                    t = name == "COUNT" ? TType.Int : TType.BigInt;
                    sql = "count(" + (f.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "") + (p.Count == 1 && p[0] is ColumnReferenceExpression { ColumnType: ColumnType.Wildcard } ? "*" : Arg(f, 0, sc)) + ")";
                    break;
                case "STDEV": t = TType.Float; sql = Simple("tsql_stdev"); break;
                case "ROW_NUMBER": t = TType.BigInt; sql = "row_number()"; break;
                default: throw No(f, "the function " + name);
            }
            if (f.OverClause != null) sql += " " + Over(f.OverClause, sc);
            return sql;
        }

        string Over(OverClause o, Scope sc)
        {
            if (o.WindowFrameClause != null) throw No(o, "a window frame");
            var parts = new List<string>();
            if (o.Partitions.Count > 0) parts.Add("PARTITION BY " + string.Join(", ", o.Partitions.Select(x => Expr(x, sc, out _))));
            if (o.OrderByClause != null) parts.Add(OrderBy(o.OrderByClause, sc).Trim());
            return "OVER (" + string.Join(" ", parts) + ")";
        }

        public static TType Type(DataTypeReference d)
        {
            var name = d.Name.BaseIdentifier.Value;
            var args = d is ParameterizedDataTypeReference pd ? pd.Parameters.Select(x => x is MaxLiteral ? "max" : x.Value).ToList() : new List<string>();
            return TType.Parse(name + (args.Count > 0 ? "(" + string.Join(",", args) + ")" : "")) ?? throw No(d, "the type " + name);
        }

        // CAST/CONVERT: numbers by SQLite's CAST (decimals rounded to their scale), texts and dates by the stand-in's functions.
        string Convert(DataTypeReference dt, ScalarExpression arg, ScalarExpression style, Scope sc, out TType t)
        {
            t = Type(dt);
            if (t.IsString && !(dt is ParameterizedDataTypeReference pd && pd.Parameters.Count > 0)) t = t with { Len = 30 };
            var x = Expr(arg, sc, out var src);
            return To(t, x, src, style == null ? "0" : Expr(style, sc, out _));
        }

        // x, of type src, converted to t with the style st.
        static string To(TType t, string x, TType src, string st)
        {
            switch (t.Name)
            {
                case "int": case "bigint": case "smallint": case "tinyint": return "CAST(" + x + " AS INTEGER)";
                case "bit": return "(CAST(" + x + " AS REAL) <> 0)";
                case "decimal": return "round(CAST(" + x + " AS REAL), " + t.Scale + ")";
                case "money": return "round(CAST(" + x + " AS REAL), 4)";
                case "float": case "real": return "CAST(" + x + " AS REAL)";
                case "datetime": return "tsql_todt(" + x + ", " + st + ")";
                case "date": return "tsql_date(tsql_todt(" + x + ", " + st + "))";
                case "varbinary": return "CAST(" + x + " AS BLOB)";
                default:
                    {
                        int len = Math.Max(t.Len, 0);
                        var srcName = src == null ? "" : src.Name == "decimal" ? $"decimal({src.Prec},{src.Scale})" : src.Name;
                        return "tsql_tostr(" + x + ", '" + srcName + "', " + len + ", " + st + ")";
                    }
            }
        }

        // ---- predicates ----

        public string Bool(BooleanExpression b, Scope sc)
        {
            switch (b)
            {
                case BooleanBinaryExpression bb: return "(" + Bool(bb.FirstExpression, sc) + (bb.BinaryExpressionType == BooleanBinaryExpressionType.And ? " AND " : " OR ") + Bool(bb.SecondExpression, sc) + ")";
                case BooleanNotExpression n: return "(NOT " + Bool(n.Expression, sc) + ")";
                case BooleanParenthesisExpression p: return "(" + Bool(p.Expression, sc) + ")";
                case BooleanIsNullExpression isn: return "(" + Expr(isn.Expression, sc, out _) + (isn.IsNot ? " IS NOT NULL)" : " IS NULL)");
                case BooleanComparisonExpression c:
                    {
                        string op = c.ComparisonType switch
                        {
                            BooleanComparisonType.Equals => "=", BooleanComparisonType.GreaterThan => ">", BooleanComparisonType.LessThan => "<",
                            BooleanComparisonType.GreaterThanOrEqualTo => ">=", BooleanComparisonType.LessThanOrEqualTo => "<=",
                            BooleanComparisonType.NotEqualToBrackets or BooleanComparisonType.NotEqualToExclamation => "<>",
                            BooleanComparisonType.NotLessThan => ">=", BooleanComparisonType.NotGreaterThan => "<=",
                            _ => throw No(c, "an old-style outer join (*=)"),
                        };
                        var (l, r) = Pair(c.FirstExpression, c.SecondExpression, sc, out bool text);
                        return "(" + l + " " + op + " " + r + (text ? " COLLATE TSQL)" : ")");
                    }
                case BooleanTernaryExpression te:
                    {
                        var x = Expr(te.FirstExpression, sc, out var tx);
                        var lo = Coerce(te.SecondExpression, tx, sc); var hi = Coerce(te.ThirdExpression, tx, sc);
                        var coll = tx != null && tx.IsString ? " COLLATE TSQL" : "";
                        return "(" + x + coll + (te.TernaryExpressionType == BooleanTernaryExpressionType.NotBetween ? " NOT" : "") + " BETWEEN " + lo + " AND " + hi + ")";
                    }
                case LikePredicate lp:
                    return "(" + Expr(lp.FirstExpression, sc, out _) + (lp.NotDefined ? " NOT LIKE " : " LIKE ") + Expr(lp.SecondExpression, sc, out _)
                        + (lp.EscapeExpression != null ? " ESCAPE " + Expr(lp.EscapeExpression, sc, out _) : "") + ")";
                case InPredicate ip:
                    {
                        var x = Expr(ip.Expression, sc, out var tx);
                        var coll = tx != null && tx.IsString ? " COLLATE TSQL" : "";
                        var list = ip.Subquery != null ? Query(ip.Subquery.QueryExpression, sc).Sql : string.Join(", ", ip.Values.Select(v => Coerce(v, tx, sc)));
                        return "(" + x + coll + (ip.NotDefined ? " NOT IN (" : " IN (") + list + "))";
                    }
                case ExistsPredicate ex: return "(EXISTS (" + Query(ex.Subquery.QueryExpression, sc).Sql + "))";
                default: throw No(b);
            }
        }

        // Both sides of a comparison; a text compared with a date is read as a date, and texts compare as SQL Server's collation does.
        (string, string) Pair(ScalarExpression a, ScalarExpression b, Scope sc, out bool text)
        {
            var l = Expr(a, sc, out var ta);
            var r = Expr(b, sc, out var tb);
            if (ta != null && ta.IsDate && (tb == null || !tb.IsDate) && !(b is NullLiteral)) r = "tsql_dt(" + r + ")";
            else if (tb != null && tb.IsDate && (ta == null || !ta.IsDate) && !(a is NullLiteral)) l = "tsql_dt(" + l + ")";
            text = ta != null && ta.IsString && (tb == null || tb.IsString) || tb != null && tb.IsString && ta == null;
            return (l, r);
        }

        string Coerce(ScalarExpression e, TType target, Scope sc)
        {
            var x = Expr(e, sc, out var t);
            return target != null && target.IsDate && (t == null || !t.IsDate) && !(e is NullLiteral) ? "tsql_dt(" + x + ")" : x;
        }

        // A value written to a column: dates are stored in the canonical text.
        public string Stored(ScalarExpression e, TType target, Scope sc)
        {
            if (e is DefaultLiteral) throw No(e, "DEFAULT here");
            var x = Expr(e, sc, out var t);
            if (target == null || e is NullLiteral) return x;
            if (target.IsDate) return target.Name == "date" ? "tsql_date(" + x + ")" : t != null && t.Name == "datetime" ? x : "tsql_dt(" + x + ")";
            if (target.Name == "bit" && t != null && t.IsString) return "(CAST(" + x + " AS REAL) <> 0)";
            return x;
        }

        // ---- DML ----

        public Q Insert(InsertStatement st)
        {
            var spec = st.InsertSpecification;
            if (spec.OutputClause != null || spec.OutputIntoClause != null || spec.TopRowFilter != null) throw No(st);
            var target = spec.Target as NamedTableReference ?? throw No(spec.Target, "an INSERT into this target");
            string with = Ctes(st.WithCtesAndXmlNamespaces, null);
            var name = TableName(target.SchemaObject, out var bare);
            var tcols = TableCols(target.SchemaObject, bare) ?? throw new TdsException($"Invalid object name '{bare}'.", 208);
            var cols = spec.Columns.Count > 0
                ? spec.Columns.Select(c => { var n = c.MultiPartIdentifier.Identifiers.Last().Value; return tcols.FirstOrDefault(x => x.Name.Equals(n, StringComparison.OrdinalIgnoreCase)) ?? throw new TdsException($"Invalid column name '{n}'.", 207); }).ToList()
                : tcols.Where(c => !c.Identity).ToList();
            var colList = "(" + string.Join(", ", cols.Select(c => Quote(c.Name))) + ")";
            var sc = new Scope(null);
            switch (spec.InsertSource)
            {
                case ValuesInsertSource v when v.IsDefaultValues: return new Q(with + "INSERT INTO " + name + " DEFAULT VALUES", null, null);
                case ValuesInsertSource v:
                    {
                        var rows = v.RowValues.Select(r =>
                        {
                            if (r.ColumnValues.Count != cols.Count) throw new TdsException("There are more columns in the INSERT statement than values specified in the VALUES clause.", 109);
                            return "(" + string.Join(", ", r.ColumnValues.Select((x, i) => Stored(x, cols[i].Type, sc))) + ")";
                        });
                        return new Q(with + "INSERT INTO " + name + " " + colList + " VALUES " + string.Join(", ", rows), null, null);
                    }
                case SelectInsertSource si:
                    {
                        var q = Query(si.Select, null);
                        var conv = cols.Select((c, i) => Stored(c.Type, q.Cols.ElementAtOrDefault(i)?.Type, "\"__i\"." + Quote(q.Cols.ElementAtOrDefault(i)?.Name ?? "?"))).ToList();
                        return new Q(with + "INSERT INTO " + name + " " + colList + " SELECT " + string.Join(", ", conv) + " FROM (" + q.Sql + ") AS \"__i\"", null, null);
                    }
                default: throw No(spec.InsertSource, "INSERT … EXEC");
            }
        }

        static string Stored(TType target, TType src, string x) =>
            target != null && target.IsDate && (src == null || !src.IsDate) ? (target.Name == "date" ? "tsql_date(" + x + ")" : "tsql_dt(" + x + ")") : x;

        // UPDATE/DELETE with a FROM clause: the target row is found again by its rowid among the rows of the FROM clause.
        (string name, string alias, List<Col> cols, string from, Scope sc) Target(TableReference targetRef, FromClause fromClause)
        {
            var target = targetRef as NamedTableReference ?? throw No(targetRef, "this UPDATE/DELETE target");
            var sc = new Scope(null);
            string from = null, tableName, alias = null;
            List<Col> cols;
            SchemaObjectName obj = target.SchemaObject;
            if (fromClause != null)
            {
                from = string.Join(", ", fromClause.TableReferences.Select(t => Table(t, sc)));
                var key = target.SchemaObject.BaseIdentifier.Value;
                var named = fromClause.TableReferences.SelectMany(Named).ToList();
                var match = named.FirstOrDefault(n => n.Alias != null && n.Alias.Value.Equals(key, StringComparison.OrdinalIgnoreCase))
                    ?? named.FirstOrDefault(n => n.Alias == null && n.SchemaObject.BaseIdentifier.Value.Equals(key, StringComparison.OrdinalIgnoreCase));
                if (match != null) { obj = match.SchemaObject; alias = match.Alias?.Value ?? match.SchemaObject.BaseIdentifier.Value; }
            }
            tableName = TableName(obj, out var bare);
            cols = TableCols(obj, bare) ?? throw new TdsException($"Invalid object name '{bare}'.", 208);
            if (fromClause != null && alias == null)
            {
                alias = "__t";
                from = tableName + " AS \"__t\", " + from;
                sc.Sources.Add(new Source { Alias = "__t", Cols = cols });
            }
            if (fromClause == null) sc.Sources.Add(new Source { Alias = bare, Cols = cols });
            return (tableName, alias, cols, from, sc);
        }

        static IEnumerable<NamedTableReference> Named(TableReference t) => t switch
        {
            NamedTableReference n => new[] { n },
            JoinTableReference j => Named(j.FirstTableReference).Concat(Named(j.SecondTableReference)),
            JoinParenthesisTableReference p => Named(p.Join),
            _ => Enumerable.Empty<NamedTableReference>(),
        };

        public Q Update(UpdateStatement st)
        {
            var spec = st.UpdateSpecification;
            if (spec.OutputClause != null || spec.OutputIntoClause != null || spec.TopRowFilter != null) throw No(st);
            string with = Ctes(st.WithCtesAndXmlNamespaces, null);
            var (name, alias, cols, from, sc) = Target(spec.Target, spec.FromClause);
            var sets = spec.SetClauses.Select(c =>
            {
                if (c is not AssignmentSetClause a || a.Variable != null || a.Column == null) throw No(c, "this SET clause");
                var cn = a.Column.MultiPartIdentifier.Identifiers.Last().Value;
                var col = cols.FirstOrDefault(x => x.Name.Equals(cn, StringComparison.OrdinalIgnoreCase)) ?? throw new TdsException($"Invalid column name '{cn}'.", 207);
                var v = Stored(a.NewValue, col.Type, sc);
                if (a.AssignmentKind != AssignmentKind.Equals)
                {
                    var op = a.AssignmentKind switch { AssignmentKind.AddEquals => col.Type.IsString ? "||" : "+", AssignmentKind.SubtractEquals => "-", AssignmentKind.MultiplyEquals => "*", AssignmentKind.DivideEquals => "/", _ => throw No(c) };
                    v = "(" + (alias != null ? Quote(alias) + "." : "") + Quote(col.Name) + " " + op + " " + v + ")";
                }
                return Quote(col.Name) + " = " + v;
            }).ToList();
            var where = spec.WhereClause != null ? Where(spec.WhereClause, sc) : null;
            if (from == null) return new Q(with + "UPDATE " + name + " SET " + string.Join(", ", sets) + (where != null ? " WHERE " + where : ""), null, null);
            return new Q(with + "UPDATE " + name + " AS \"__u\" SET " + string.Join(", ", sets) + " FROM " + from
                + " WHERE \"__u\".rowid = " + Quote(alias) + ".rowid" + (where != null ? " AND " + where : ""), null, null);
        }

        public Q Delete(DeleteStatement st)
        {
            var spec = st.DeleteSpecification;
            if (spec.OutputClause != null || spec.OutputIntoClause != null || spec.TopRowFilter != null) throw No(st);
            string with = Ctes(st.WithCtesAndXmlNamespaces, null);
            var (name, alias, cols, from, sc) = Target(spec.Target, spec.FromClause);
            var where = spec.WhereClause != null ? Where(spec.WhereClause, sc) : null;
            if (from == null) return new Q(with + "DELETE FROM " + name + (where != null ? " WHERE " + where : ""), null, null);
            return new Q(with + "DELETE FROM " + name + " WHERE rowid IN (SELECT " + Quote(alias) + ".rowid FROM " + from + (where != null ? " WHERE " + where : "") + ")", null, null);
        }

        // ---- DDL ----

        public string ColumnDef(ColumnDefinition c, bool identityKey)
        {
            if (c.ComputedColumnExpression != null) throw No(c, "a computed column");
            var name = Quote(c.ColumnIdentifier.Value);
            if (c.IdentityOptions != null && identityKey) return name + " INTEGER PRIMARY KEY AUTOINCREMENT";
            var t = Type(c.DataType);
            var sb = new System.Text.StringBuilder(name + " " + t.SqliteDecl);
            foreach (var k in c.Constraints)
            {
                if (k is NullableConstraintDefinition nc && !nc.Nullable) sb.Append(" NOT NULL");
                else if (k is UniqueConstraintDefinition u) sb.Append(u.IsPrimaryKey ? " PRIMARY KEY" : " UNIQUE");
            }
            if (t.IsString) sb.Append(" COLLATE TSQL");
            if (c.DefaultConstraint != null)
            {
                var d = c.DefaultConstraint.Expression;
                while (d is ParenthesisExpression pe) d = pe.Expression;
                sb.Append(" DEFAULT (" + Stored(d, t, new Scope(null)) + ")");
            }
            return sb.ToString();
        }

        public string CreateTable(CreateTableStatement st)
        {
            var name = st.SchemaObjectName.BaseIdentifier.Value;
            var def = st.Definition ?? throw No(st);
            var identity = def.ColumnDefinitions.FirstOrDefault(c => c.IdentityOptions != null);
            var parts = def.ColumnDefinitions.Select(c => ColumnDef(c, c == identity)).ToList();
            foreach (var k in def.TableConstraints.OfType<UniqueConstraintDefinition>())
            {
                var cols = k.Columns.Select(x => x.Column.MultiPartIdentifier.Identifiers.Last().Value).ToList();
                if (identity != null && k.IsPrimaryKey && cols.Count == 1 && cols[0].Equals(identity.ColumnIdentifier.Value, StringComparison.OrdinalIgnoreCase)) continue;
                parts.Add((k.IsPrimaryKey && identity == null ? "PRIMARY KEY (" : "UNIQUE (") + string.Join(", ", cols.Select(Quote)) + ")");
            }
            return "CREATE " + (name.StartsWith("#") ? "TEMP " : "") + "TABLE " + Quote(name) + " (" + string.Join(", ", parts) + ")";
        }
    }
}
