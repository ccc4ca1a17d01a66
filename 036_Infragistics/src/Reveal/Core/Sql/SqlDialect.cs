/*
 * Describes a SQL target in two parts: plain schema holders for tables, columns and the
 * relationships between them, and a SqlDialect assembled by a fluent builder. Each builder setter
 * stores one option and returns the builder so calls can chain. Build then passes the collected
 * flags and both function maps to the SqlDialect constructor.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.Reveal.DataLayer.Sql;
using Infragistics.Reveal.DataLayer.Sql.Aspects;
using Infragistics.Reveal.DashboardModel;

namespace Infragistics.Reveal.Core.Sql
{
    public class Table
    {
        public string Id { get; set; }

        public string Name { get; set; }

        public string DisplayName { get; set; }

        /// <summary>
        /// Untyped CPList; nothing here constrains what items it holds or guarantees that it is
        /// non-null.
        /// </summary>
        public CPList Columns { get; set; }

        public CPList Relationships { get; set; }
    }

    public class TableColumn
    {
        public string Name { get; set; }
        public string DisplayName { get; set; }

        public DashboardDataType DataType { get; set; }

        public string Description { get; set; }
    }

    public class TableRelationship
    {
        public string Table1 { get; set; }
        public string Table2 { get; set; }

        public string Column1 { get; set; }
        public string Column2 { get; set; }

        public RelationshipCardinality Cardinality { get; set; }
    }

    public class SqlDialect
    {
        public SqlDialect(SqlIdentifierDelimiterType identifierDelimiter, bool nullsFirstLast, bool ansiSqlLimit, bool collate, CPDictionary functions, CPDictionary aggregationFunctions)
        {
            IdentifierDelimiter = identifierDelimiter;
            NullsFirstLast = nullsFirstLast;
            AnsiSqlLimit = ansiSqlLimit;
            Collate = collate;
            Functions = functions;
            AggregationFunctions = aggregationFunctions;
        }

        /// <summary>
        /// Setters are private, so a dialect's options are fixed once it is constructed. The two
        /// dictionaries, however, are the very instances passed in, so changing them changes the
        /// dialect.
        /// </summary>
        public SqlIdentifierDelimiterType IdentifierDelimiter { get; private set; }
        public bool NullsFirstLast { get; private set; }
        public bool AnsiSqlLimit { get; private set; }
        public bool Collate { get; private set; }
        /// <summary>
        /// Values are either a replacement name string or an ISqlExpressionGenerator, depending on
        /// which SupportsFunction overload recorded the entry.
        /// </summary>
        public CPDictionary Functions { get; private set; }
        public CPDictionary AggregationFunctions { get; private set; }
    }

    public class SqlDialectBuilder
    {
        /// <summary>
        /// Unset options keep C# defaults: false for each flag and the enum's zero value for the
        /// delimiter. Both maps start empty.
        /// </summary>
        private SqlIdentifierDelimiterType _identifierDelimiter;
        private CPDictionary _functions = new CPDictionary();
        private CPDictionary _aggregationFunctions = new CPDictionary();
        private bool _nullsFirstLast;
        private bool _ansiSqlLimit;
        private bool _collate;

        public SqlDialectBuilder SetIdentifierDelimiter(SqlIdentifierDelimiterType identifierDelimiter)
        {
            _identifierDelimiter = identifierDelimiter;
            return this;
        }

        public SqlDialectBuilder SetNullsFirstLast(bool nullsFirstLast)
        {
            _nullsFirstLast = nullsFirstLast;
            return this;
        }

        public SqlDialectBuilder SetAnsiSqlLimit(bool ansiSqlLimit)
        {
            _ansiSqlLimit = ansiSqlLimit;
            return this;
        }

        public SqlDialectBuilder SetCollate(bool collate)
        {
            _collate = collate;
            return this;
        }

        public SqlDialectBuilder SupportsFunction(string name)
        {
            // Maps a name to itself; for example, SupportsFunction("ABS") stores "ABS" -> "ABS".
            return SupportsFunction(name, name);
        }

        public SqlDialectBuilder SupportsFunction(string name, string customName)
        {
            // A later call with the same name overwrites the earlier entry, whether that entry was
            // a string or a generator.
            _functions[name] = customName;
            return this;
        }

        public SqlDialectBuilder SupportsFunction(string name, ISqlExpressionGenerator function)
        {
            _functions[name] = function;
            return this;
        }

        public SqlDialectBuilder MapAggregationFunction(string name, string customName)
        {
            _aggregationFunctions[name] = customName;
            return this;
        }

        public SqlDialect Build()
        {
            // The builder's own dictionaries are handed over rather than copies. SupportsFunction
            // or MapAggregationFunction calls made after Build therefore also show up in dialects
            // already built, and repeated Build calls share the same maps.
            return new SqlDialect(_identifierDelimiter, _nullsFirstLast, _ansiSqlLimit, _collate, _functions, _aggregationFunctions);
        }
    }

}
