// Stands in for the filter-syntax lexer, token, visitor and the two syntax nodes of the vendor core
// that no part holds; written from what FilterSyntaxParser and the syntax nodes call.
using System;
using System.Collections.Generic;
using System.Globalization;

namespace Infragistics
{
    internal enum FilterSyntaxTokenType
    {
        Identifier, StringLiteral, IntegerToken, FloatingPointLiteral, DateTimeLiteral, DateTimeOffsetLiteral, TimeLiteral,
        TrueToken, FalseToken, NullToken, OpenParen, CloseParen, Comma, Colon, Dot, Slash,
        AndToken, OrToken, NotToken, EqToken, NeToken, GtToken, GeToken, LtToken, LeToken,
        AddToken, SubToken, MulToken, DivToken, ModToken,
        CastToken, CeilingToken, ConcatToken, ContainsToken, DateToken, DayToken, DaysToken, EndsWithToken,
        FloorToken, FractionalSecondsToken, HourToken, HoursToken, IndexOfToken, IsOfToken, LengthToken,
        MaxDateTimeToken, MinDateTimeToken, MinuteToken, MinutesToken, MonthToken, NowToken, ReplaceToken,
        RoundToken, SecondToken, SecondsToken, StartsWithToken, SubStringOfToken, SubstringToken, TimeToken,
        ToLowerToken, ToUpperToken, TotalOffsetMinutesToken, TrimToken, YearToken
    }

    internal class FilterSyntaxToken
    {
        public FilterSyntaxTokenType Type { get; set; }

        public object Value { get; set; }
    }

    internal class FilterSyntaxUnaryOperatorExpressionSyntax : FilterSyntaxExpressionSyntax
    {
        public FilterSyntaxTokenType Op { get; set; }

        public FilterSyntaxExpressionSyntax Expression { get; set; }

        public override void Accept(FilterSyntaxVisitor visitor)
        {
            visitor.VisitUnaryOperatorExpression(this);
        }
    }

    internal class FilterSyntaxIdentifierExpressionSyntax : FilterSyntaxExpressionSyntax
    {
        public FilterSyntaxTokenType Token { get; set; }

        public object Value { get; set; }

        public override void Accept(FilterSyntaxVisitor visitor)
        {
            visitor.VisitIdentifierExpression(this);
        }
    }

    internal abstract class FilterSyntaxVisitor
    {
        public virtual void VisitPrimitiveValueExpression(FilterSyntaxPrimitiveValueExpressionSyntax node) { }
        public virtual void VisitNullExpression(FilterSyntaxNullExpressionSyntax node) { }
        public virtual void VisitParenthesisExpression(FilterSyntaxParenthesisExpressionSyntax node) { }
        public virtual void VisitBinaryOperatorExpression(FilterSyntaxBinaryOperatorExpressionSyntax node) { }
        public virtual void VisitMemberExpression(FilterSyntaxMemberExpressionSyntax node) { }
        public virtual void VisitMethodCallExpression(FilterSyntaxMethodCallExpressionSyntax node) { }
        public virtual void VisitUnaryOperatorExpression(FilterSyntaxUnaryOperatorExpressionSyntax node) { }
        public virtual void VisitIdentifierExpression(FilterSyntaxIdentifierExpressionSyntax node) { }
    }

    /// <summary>
    /// Splits an OData-style filter string into tokens. String literals keep their escapes (the parser
    /// unescapes them); datetime'…', datetimeoffset'…' and time'…' literals carry the quoted text.
    /// </summary>
    internal class FilterSyntaxLexer
    {
        private static readonly Dictionary<string, FilterSyntaxTokenType> Words = new Dictionary<string, FilterSyntaxTokenType>
        {
            { "and", FilterSyntaxTokenType.AndToken }, { "or", FilterSyntaxTokenType.OrToken }, { "not", FilterSyntaxTokenType.NotToken },
            { "eq", FilterSyntaxTokenType.EqToken }, { "ne", FilterSyntaxTokenType.NeToken }, { "gt", FilterSyntaxTokenType.GtToken },
            { "ge", FilterSyntaxTokenType.GeToken }, { "lt", FilterSyntaxTokenType.LtToken }, { "le", FilterSyntaxTokenType.LeToken },
            { "add", FilterSyntaxTokenType.AddToken }, { "sub", FilterSyntaxTokenType.SubToken }, { "mul", FilterSyntaxTokenType.MulToken },
            { "div", FilterSyntaxTokenType.DivToken }, { "mod", FilterSyntaxTokenType.ModToken },
            { "true", FilterSyntaxTokenType.TrueToken }, { "false", FilterSyntaxTokenType.FalseToken }, { "null", FilterSyntaxTokenType.NullToken },
            { "cast", FilterSyntaxTokenType.CastToken }, { "ceiling", FilterSyntaxTokenType.CeilingToken }, { "concat", FilterSyntaxTokenType.ConcatToken },
            { "contains", FilterSyntaxTokenType.ContainsToken }, { "date", FilterSyntaxTokenType.DateToken }, { "day", FilterSyntaxTokenType.DayToken },
            { "days", FilterSyntaxTokenType.DaysToken }, { "endswith", FilterSyntaxTokenType.EndsWithToken }, { "floor", FilterSyntaxTokenType.FloorToken },
            { "fractionalseconds", FilterSyntaxTokenType.FractionalSecondsToken }, { "hour", FilterSyntaxTokenType.HourToken },
            { "hours", FilterSyntaxTokenType.HoursToken }, { "indexof", FilterSyntaxTokenType.IndexOfToken }, { "isof", FilterSyntaxTokenType.IsOfToken },
            { "length", FilterSyntaxTokenType.LengthToken }, { "maxdatetime", FilterSyntaxTokenType.MaxDateTimeToken },
            { "mindatetime", FilterSyntaxTokenType.MinDateTimeToken }, { "minute", FilterSyntaxTokenType.MinuteToken },
            { "minutes", FilterSyntaxTokenType.MinutesToken }, { "month", FilterSyntaxTokenType.MonthToken }, { "now", FilterSyntaxTokenType.NowToken },
            { "replace", FilterSyntaxTokenType.ReplaceToken }, { "round", FilterSyntaxTokenType.RoundToken }, { "second", FilterSyntaxTokenType.SecondToken },
            { "seconds", FilterSyntaxTokenType.SecondsToken }, { "startswith", FilterSyntaxTokenType.StartsWithToken },
            { "substringof", FilterSyntaxTokenType.SubStringOfToken }, { "substring", FilterSyntaxTokenType.SubstringToken },
            { "time", FilterSyntaxTokenType.TimeToken }, { "tolower", FilterSyntaxTokenType.ToLowerToken }, { "toupper", FilterSyntaxTokenType.ToUpperToken },
            { "totaloffsetminutes", FilterSyntaxTokenType.TotalOffsetMinutesToken }, { "trim", FilterSyntaxTokenType.TrimToken },
            { "year", FilterSyntaxTokenType.YearToken }
        };

        private static readonly Dictionary<string, FilterSyntaxTokenType> QuotedLiterals = new Dictionary<string, FilterSyntaxTokenType>
        {
            { "datetime", FilterSyntaxTokenType.DateTimeLiteral }, { "datetimeoffset", FilterSyntaxTokenType.DateTimeOffsetLiteral },
            { "time", FilterSyntaxTokenType.TimeLiteral }
        };

        public List<FilterSyntaxToken> Lex(string text)
        {
            List<FilterSyntaxToken> tokens = new List<FilterSyntaxToken>();
            int i = 0;
            while (text != null && i < text.Length)
            {
                char c = text[i];
                if (char.IsWhiteSpace(c))
                {
                    i++;
                }
                else if ("(),:./".IndexOf(c) >= 0)
                {
                    FilterSyntaxTokenType type = c == '(' ? FilterSyntaxTokenType.OpenParen : c == ')' ? FilterSyntaxTokenType.CloseParen
                        : c == ',' ? FilterSyntaxTokenType.Comma : c == ':' ? FilterSyntaxTokenType.Colon
                        : c == '.' ? FilterSyntaxTokenType.Dot : FilterSyntaxTokenType.Slash;
                    tokens.Add(new FilterSyntaxToken { Type = type, Value = c.ToString() });
                    i++;
                }
                else if (c == '\'')
                {
                    int end = QuoteEnd(text, i);
                    tokens.Add(new FilterSyntaxToken { Type = FilterSyntaxTokenType.StringLiteral, Value = text.Substring(i + 1, end - i - 1) });
                    i = end + 1;
                }
                else if (char.IsDigit(c) || (c == '-' && i + 1 < text.Length && char.IsDigit(text[i + 1])))
                {
                    int start = i++;
                    bool floating = false;
                    while (i < text.Length && (char.IsDigit(text[i]) || (text[i] == '.' && i + 1 < text.Length && char.IsDigit(text[i + 1]))
                        || ((text[i] == 'e' || text[i] == 'E') && i + 1 < text.Length && (char.IsDigit(text[i + 1]) || text[i + 1] == '-' || text[i + 1] == '+'))
                        || ((text[i] == '-' || text[i] == '+') && (text[i - 1] == 'e' || text[i - 1] == 'E'))))
                    {
                        floating |= !char.IsDigit(text[i]);
                        i++;
                    }

                    string number = text.Substring(start, i - start);
                    long integer;
                    if (!floating && long.TryParse(number, NumberStyles.Integer, CultureInfo.InvariantCulture, out integer))
                    {
                        tokens.Add(new FilterSyntaxToken { Type = FilterSyntaxTokenType.IntegerToken, Value = integer });
                    }
                    else
                    {
                        tokens.Add(new FilterSyntaxToken { Type = FilterSyntaxTokenType.FloatingPointLiteral, Value = double.Parse(number, CultureInfo.InvariantCulture) });
                    }
                }
                else if (char.IsLetter(c) || c == '_' || c == '$')
                {
                    int start = i;
                    while (i < text.Length && (char.IsLetterOrDigit(text[i]) || text[i] == '_' || text[i] == '$'))
                    {
                        i++;
                    }

                    string word = text.Substring(start, i - start);
                    FilterSyntaxTokenType type;
                    if (i < text.Length && text[i] == '\'' && QuotedLiterals.TryGetValue(word, out type))
                    {
                        int end = QuoteEnd(text, i);
                        tokens.Add(new FilterSyntaxToken { Type = type, Value = text.Substring(i + 1, end - i - 1) });
                        i = end + 1;
                    }
                    else if (Words.TryGetValue(word, out type))
                    {
                        object value = type == FilterSyntaxTokenType.TrueToken ? true : type == FilterSyntaxTokenType.FalseToken ? false
                            : type == FilterSyntaxTokenType.NullToken ? null : (object)word;
                        tokens.Add(new FilterSyntaxToken { Type = type, Value = value });
                    }
                    else
                    {
                        tokens.Add(new FilterSyntaxToken { Type = FilterSyntaxTokenType.Identifier, Value = word });
                    }
                }
                else
                {
                    throw new FormatException("unexpected character '" + c + "' at: " + i);
                }
            }

            return tokens;
        }

        // Index of the quote closing the literal that opens at start; '' and a backslash escape.
        private static int QuoteEnd(string text, int start)
        {
            for (int i = start + 1; i < text.Length; i++)
            {
                if (text[i] == '\\')
                {
                    i++;
                }
                else if (text[i] == '\'')
                {
                    if (i + 1 < text.Length && text[i + 1] == '\'')
                    {
                        i++;
                    }
                    else
                    {
                        return i;
                    }
                }
            }

            throw new FormatException("unterminated literal at: " + start);
        }
    }
}
