/*
 * Parses a lexed filter expression into a syntax tree using precedence climbing. NullDenotation
 * reads the forms that can start an expression: not, a parenthesised group, a function name, an
 * identifier path or a literal. LeftDenotation then attaches infix operators and call parentheses
 * while the next token binds tighter than the caller allows. No state is kept on the parser; every
 * helper takes the token list, a position and the length, and returns a new result holding the
 * node and the advanced position. The first error is returned at once and passed back unchanged up
 * the call chain.
 */
using System;

namespace Infragistics
{
    using System.Collections.Generic;
    using System.Text;

    internal class FilterSyntaxParser
    {
        /// <summary>
        /// The whole text is lexed first, then parsed from token 0 at power 0, so any operator is
        /// allowed at the top level. A successful parse can still stop early at a zero-power token,
        /// such as a stray close paren or a second operand with no operator between. The check
        /// below turns those leftover tokens into an error. When an inner step has already failed,
        /// CurrPosition is where it failed, so this check may add a second message after the first.
        /// </summary>
        public FilterSyntaxParseResult Parse(string text)
        {
            FilterSyntaxLexer lexer = new FilterSyntaxLexer();
            List<FilterSyntaxToken> tokens = lexer.Lex(text);

            FilterSyntaxParseResult result = this.ParseTokens(tokens);

            if (result.CurrPosition != tokens.Count)
            {
                this.Error(result, "content past expected end at: " + result.CurrPosition);
            }

            return result;
        }

        private void Error(FilterSyntaxParseResult result, string v)
        {
            result.Errors.Add(v);
        }

        /// <summary>
        /// Builds a failed result with no node, carrying the given position. Every caller returns
        /// it immediately, and each level above passes it back unchanged, so the first error ends
        /// the parse.
        /// </summary>
        private FilterSyntaxParseResult EmptyError(string v, int currPosition)
        {
            return new FilterSyntaxParseResult() { CurrPosition = currPosition, Errors = { v } };
        }

        private FilterSyntaxParseResult ParseTokens(List<FilterSyntaxToken> tokens)
        {
            int currPosition = 0;
            int fullLen = tokens.Count;
            return this.ParseExpression(tokens, currPosition, fullLen);
        }

        /// <summary>
        /// Parses one prefix form, then keeps folding infix operators into left while the next
        /// token binds tighter than rightBindingPower. Callers pass an operator's own power when
        /// parsing its right operand, so an operator of equal power ends that operand and chains
        /// group to the left. For a sub b sub c, the right side of the first sub is parsed at 100
        /// and stops at the second sub, because 100 is not greater than 100. That gives (a sub b),
        /// and the outer loop at power 0 then adds sub c.
        /// </summary>
        private FilterSyntaxParseResult ParseExpression(List<FilterSyntaxToken> tokens, int currPosition, int fullLen, int rightBindingPower = 0)
        {
            FilterSyntaxParseResult left = this.NullDenotation(tokens, currPosition, fullLen);

            if (left.HasErrors)
            {
                return left;
            }

            currPosition = left.CurrPosition;
            // Tokens with no case in BindingPower return 0; this covers close paren, comma and end
            // of input, and is what ends an argument, a group or the whole expression.
            while (this.BindingPower(tokens, currPosition, fullLen) > rightBindingPower)
            {
                left = this.LeftDenotation(tokens, currPosition, fullLen, left.Result);
                if (left.HasErrors)
                {
                    return left;
                }

                currPosition = left.CurrPosition;
            }

            return new FilterSyntaxParseResult()
            {
                Result = left.Result,
                CurrPosition = currPosition
            };
        }

        /// <summary>
        /// Handles the token that follows an operand already parsed. ParseExpression calls this
        /// whenever BindingPower is above zero, and only tokens accepted by
        /// CurrentTokenIsBinaryOperator get past the check below. A token given a power in
        /// BindingPower but missing from that list would therefore fail with expected op, so the
        /// two lists must be kept in step.
        /// </summary>
        private FilterSyntaxParseResult LeftDenotation(List<FilterSyntaxToken> tokens, int currPosition, int fullLen, FilterSyntaxExpressionSyntax left)
        {
            if (currPosition > fullLen - 1)
            {
                return this.EmptyError("expected op", currPosition);
            }

            if (!this.CurrentTokenIsBinaryOperator(tokens, currPosition, fullLen))
            {
                return this.EmptyError("expected op", currPosition);
            }

            FilterSyntaxToken nextToken = tokens[currPosition];
            int bindingPower = this.BindingPower(tokens, currPosition, fullLen);

            // An open paren right after an operand is a call suffix with power 140, above every
            // operator. In a eq f(b), the call therefore binds to f before eq takes its right
            // operand. The paren is not consumed here because ParseMethodCallExpression expects to
            // find it.
            if (nextToken.Type == FilterSyntaxTokenType.OpenParen)
            {
                return this.ParseMethodCallExpression(tokens, currPosition, fullLen, left);
            }
            else
            {
                // The operator is skipped and the right operand is parsed at the operator's own
                // power. With mul at 130 and add at 100, a add b mul c parses the right side of
                // add at 100. That run takes b, sees mul (130 > 100) and folds b mul c, so the
                // tree is a add (b mul c).
                currPosition++;

                FilterSyntaxParseResult result = this.ParseExpression(tokens, currPosition, fullLen, bindingPower);
                if (result.HasErrors)
                {
                    return result;
                }

                currPosition = result.CurrPosition;
                return new FilterSyntaxParseResult()
                {
                    Result = new FilterSyntaxBinaryOperatorExpressionSyntax()
                    {
                        Left = left,
                        Operation = nextToken.Type,
                        Right = result.Result,
                    },

                    CurrPosition = currPosition
                };
            }
        }

        /// <summary>
        /// Tries the branches in a fixed order: not, open paren, function name followed by a paren,
        /// identifier path, then literal. The order matters because an identifier passes both the
        /// method-name test and the member test. Since the method test comes first, a name followed
        /// by a paren becomes a call target, and an identifier becomes a member path only when no
        /// paren follows it.
        /// </summary>
        private FilterSyntaxParseResult NullDenotation(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition > fullLen - 1)
            {
                return this.EmptyError("expected op or expression", currPosition);
            }

            if (this.CurrentTokenIsUnaryOperator(tokens, currPosition, fullLen))
            {
                FilterSyntaxToken token = tokens[currPosition];
                // BindingPower has no case for not, so this is 0 and the operand is parsed like a
                // full top-level expression. As a result, not a eq b and c becomes not (a eq b and
                // c), stopping only at a zero-power token such as close paren, comma or end of
                // input.
                int bindingPower = this.BindingPower(tokens, currPosition, fullLen);

                currPosition++;
                FilterSyntaxParseResult negExprResult = this.ParseExpression(tokens, currPosition, fullLen, bindingPower);
                if (negExprResult.HasErrors)
                {
                    return negExprResult;
                }

                currPosition = negExprResult.CurrPosition;
                return new FilterSyntaxParseResult()
                {
                    Result = new FilterSyntaxUnaryOperatorExpressionSyntax()
                    {
                        Op = token.Type,
                        Expression = negExprResult.Result,
                    },

                    CurrPosition = currPosition
                };
            }
            else if (this.CurrentTokenIs(tokens, currPosition, fullLen, FilterSyntaxTokenType.OpenParen))
            {
                // The inner expression is parsed at power 0 so that any operator is allowed inside
                // the group; it ends at the close paren because that token has power 0.
                currPosition++;
                FilterSyntaxParseResult exprResult = this.ParseExpression(tokens, currPosition, fullLen);
                if (exprResult.HasErrors)
                {
                    return exprResult;
                }

                currPosition = exprResult.CurrPosition;
                if (this.CurrentTokenIs(tokens, currPosition, fullLen, FilterSyntaxTokenType.CloseParen))
                {
                    currPosition++;
                }

                // The group is kept as its own node rather than unwrapped, so visitors can see
                // where the input used parentheses.
                return new FilterSyntaxParseResult()
                {
                    Result = new FilterSyntaxParenthesisExpressionSyntax()
                    {
                        Expression = exprResult.Result,
                    },

                    CurrPosition = currPosition
                };
            }
            else if (this.MatchesMethodName(tokens, currPosition, fullLen))
            {
                // Only the name token is consumed here. The open paren is left for the loop in
                // ParseExpression, which sees its power of 140 and hands it to LeftDenotation as a
                // call.
                return this.ParseMethodName(tokens, currPosition, fullLen);
            }
            else if (this.MatchesMemberExpression(tokens, currPosition, fullLen))
            {
                return this.ParseMemberExpression(tokens, currPosition, fullLen);
            }
            else if (this.MatchesPrimitiveLiteral(tokens, currPosition, fullLen))
            {
                return this.ParsePrimitiveLiteral(tokens, currPosition, fullLen);
            }
            else
            {
                // Reached when no branch accepts the token, for example when an expression starts
                // with eq, a comma or a close paren.
                return this.EmptyError("expected lhs for expression", currPosition);
            }
        }

        /// <summary>
        /// Higher numbers bind tighter. The multiplicative operators (130) sit above the
        /// additive ones (100), then comparisons (30-80), then and (20), then or (10). Each
        /// comparison has a distinct value, so even comparisons that belong together, like lt (80)
        /// and le (60), do not share a precedence level.
        /// </summary>
        private int BindingPower(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            // Past the end there is no operator, so returning 0 stops every ParseExpression loop
            // at end of input.
            if (currPosition >= fullLen)
            {
                return 0;
            }

            switch (tokens[currPosition].Type)
            {
                case FilterSyntaxTokenType.AndToken:
                    return 20;
                case FilterSyntaxTokenType.OrToken:
                    return 10;
                case FilterSyntaxTokenType.EqToken:
                    return 40;
                case FilterSyntaxTokenType.NeToken:
                    return 30;
                case FilterSyntaxTokenType.LtToken:
                    return 80;
                case FilterSyntaxTokenType.LeToken:
                    return 60;
                case FilterSyntaxTokenType.GtToken:
                    return 70;
                case FilterSyntaxTokenType.GeToken:
                    return 50;
                case FilterSyntaxTokenType.AddToken:
                    return 100;
                case FilterSyntaxTokenType.SubToken:
                    return 100;
                case FilterSyntaxTokenType.MulToken:
                    return 130;
                case FilterSyntaxTokenType.DivToken:
                    return 130;
                case FilterSyntaxTokenType.ModToken:
                    return 130;
                case FilterSyntaxTokenType.OpenParen:
                    // Open paren ranks above every operator so that a call suffix attaches to the
                    // operand just before it first.
                    return 140;
                default:
                    // Everything else returns 0, including not, comma, close paren, literals and
                    // identifiers, so these tokens can never continue an expression.
                    return 0;
            }
        }

        // member-expression = identifier-expression *("/" identifier-expressions)
        private FilterSyntaxParseResult ParseMemberExpression(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition > fullLen - 1)
            {
                return this.EmptyError("expected identifier", currPosition);
            }

            if (tokens[currPosition].Type != FilterSyntaxTokenType.Identifier)
            {
                return this.EmptyError("expected identifier", currPosition);
            }

            // The first identifier is taken here, and if a dot or slash follows, the rest of the
            // path is parsed recursively. Either separator is accepted at each step, so a/b.c is a
            // valid path.
            FilterSyntaxParseResult parseIdentifierResult = this.ParseIdentifier(tokens, currPosition, fullLen);
            if (parseIdentifierResult.HasErrors)
            {
                return parseIdentifierResult;
            }

            currPosition = parseIdentifierResult.CurrPosition;

            if (this.CurrentTokenIs(tokens, currPosition, fullLen, FilterSyntaxTokenType.Dot) || this.CurrentTokenIs(tokens, currPosition, fullLen, FilterSyntaxTokenType.Slash))
            {
                // The recursion nests to the right: a/b/c becomes Member a with SubMember (Member
                // b with SubMember c). A separator that is not followed by an identifier fails
                // with expected identifier.
                return this.ParseComplexMemberExpression(parseIdentifierResult.Result, tokens, currPosition, fullLen);
            }

            return parseIdentifierResult;
        }

        private FilterSyntaxParseResult ParseComplexMemberExpression(FilterSyntaxExpressionSyntax left, List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition > fullLen - 1)
            {
                return this.EmptyError("expected member separator", currPosition);
            }

            if (tokens[currPosition].Type != FilterSyntaxTokenType.Dot && tokens[currPosition].Type != FilterSyntaxTokenType.Slash)
            {
                return this.EmptyError("expected member separator", currPosition);
            }

            currPosition++;
            FilterSyntaxParseResult parseMemberResult = this.ParseMemberExpression(tokens, currPosition, fullLen);
            if (parseMemberResult.HasErrors)
            {
                return parseMemberResult;
            }

            currPosition = parseMemberResult.CurrPosition;

            return new FilterSyntaxParseResult()
            {
                Result = new FilterSyntaxMemberExpressionSyntax()
                {
                    Member = left,
                    SubMember = parseMemberResult.Result,
                },

                CurrPosition = currPosition
            };
        }

        // identifier-expression: “identifier”
        private FilterSyntaxParseResult ParseIdentifier(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition > fullLen - 1)
            {
                return this.EmptyError("expected identifier", currPosition);
            }

            if (tokens[currPosition].Type != FilterSyntaxTokenType.Identifier)
            {
                return this.EmptyError("expected identifier", currPosition);
            }

            // The node records the Identifier token type and the token's value, and the position
            // moves past exactly one token.
            return new FilterSyntaxParseResult()
            {
                Result = new FilterSyntaxIdentifierExpressionSyntax()
                {
                    Token = FilterSyntaxTokenType.Identifier,
                    Value = tokens[currPosition].Value,
                },

                CurrPosition = currPosition + 1
            };
        }

        /// <summary>
        /// Only one token is examined, so any identifier qualifies; whether a separator follows is
        /// decided later in ParseMemberExpression.
        /// </summary>
        private bool MatchesMemberExpression(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition > fullLen - 1)
            {
                return false;
            }

            if (tokens[currPosition].Type != FilterSyntaxTokenType.Identifier)
            {
                return false;
            }

            return true;
        }

        // paren-expr = “open-paren” expr “close-paren”
        private FilterSyntaxParseResult ParseParenthesisExpression(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition > fullLen - 1)
            {
                return this.EmptyError("expected open paren at: " + currPosition, currPosition);
            }

            if (tokens[currPosition].Type != FilterSyntaxTokenType.OpenParen)
            {
                return this.EmptyError("expected open paren at: " + currPosition, currPosition);
            }

            currPosition++;
            FilterSyntaxParseResult exprResult = this.ParseExpression(tokens, currPosition, fullLen);
            if (exprResult.HasErrors)
            {
                return exprResult;
            }

            currPosition = exprResult.CurrPosition;
            if (currPosition > fullLen - 1)
            {
                return this.EmptyError("expected close paren at: " + currPosition, currPosition);
            }

            if (tokens[currPosition].Type != FilterSyntaxTokenType.CloseParen)
            {
                return this.EmptyError("expected close paren at: " + currPosition, currPosition);
            }

            currPosition++;

            FilterSyntaxParenthesisExpressionSyntax leftParenExpression = new FilterSyntaxParenthesisExpressionSyntax()
            {
                Expression = exprResult.Result,
            };

            return new FilterSyntaxParseResult()
            {
                Result = leftParenExpression,
                CurrPosition = currPosition
            };
        }

        private bool MatchesParenthesisExpression(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition > fullLen - 1)
            {
                return false;
            }

            if (tokens[currPosition].Type == FilterSyntaxTokenType.OpenParen)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Builds a call node from left, the callee already parsed, and the expressions between the
        /// parentheses. Each argument is parsed at power 0 and ends at the first zero-power token,
        /// normally a comma or the close paren. A comma after an argument is consumed when present,
        /// and the loop stops only at a close paren or end of input. Reaching the end first gives
        /// expected close paren. For f(), the loop body never runs and Arguments is an empty array.
        /// </summary>
        private FilterSyntaxParseResult ParseMethodCallExpression(List<FilterSyntaxToken> tokens, int currPosition, int fullLen, FilterSyntaxExpressionSyntax left)
        {
            if (!this.CurrentTokenIs(tokens, currPosition, fullLen, FilterSyntaxTokenType.OpenParen))
            {
                return this.EmptyError("expected open paren", currPosition);
            }

            currPosition++;

            // -------start argument list loop-------
            List<FilterSyntaxExpressionSyntax> args = new List<FilterSyntaxExpressionSyntax>();
            while (currPosition < fullLen && tokens[currPosition].Type != FilterSyntaxTokenType.CloseParen)
            {
                FilterSyntaxParseResult argResult = this.ParseExpression(tokens, currPosition, fullLen);
                if (argResult.HasErrors)
                {
                    return argResult;
                }

                currPosition = argResult.CurrPosition;
                args.Add(argResult.Result);

                if (currPosition < fullLen && tokens[currPosition].Type == FilterSyntaxTokenType.Comma)
                {
                    currPosition++;
                }
            }

            if (currPosition >= fullLen || tokens[currPosition].Type != FilterSyntaxTokenType.CloseParen)
            {
                return this.EmptyError("expected close paren", currPosition);
            }

            if (currPosition < fullLen && tokens[currPosition].Type == FilterSyntaxTokenType.CloseParen)
            {
                currPosition++;
            }

            return new FilterSyntaxParseResult()
            {
                Result = new FilterSyntaxMethodCallExpressionSyntax()
                {
                    Method = left,
                    Arguments = args.ToArray(),
                },
                CurrPosition = currPosition
            };
        }

        /// <summary>
        /// This reads tokens[currPosition] without a bounds check, so callers must ensure
        /// currPosition &lt; fullLen; NullDenotation does this at its start. A name alone is not
        /// enough, because it must be followed directly by an open paren. Without the paren, an
        /// identifier falls through to the member branch, while a function keyword such as now
        /// matches no branch and fails.
        /// </summary>
        private bool MatchesMethodName(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (this.IsMethodNameToken(tokens[currPosition]) && this.NextTokenIs(tokens, currPosition, fullLen, FilterSyntaxTokenType.OpenParen))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Unlike ParseIdentifier, the node keeps the actual token type, so a keyword such as
        /// contains stays distinct from a plain identifier used as a call target.
        /// </summary>
        private FilterSyntaxParseResult ParseMethodName(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (!IsMethodNameToken(tokens[currPosition]))
            {
                return this.EmptyError("expected method name", currPosition);
            }

            return new FilterSyntaxParseResult()
            {
                Result = new FilterSyntaxIdentifierExpressionSyntax() { Token = tokens[currPosition].Type, Value = tokens[currPosition].Value },

                CurrPosition = currPosition + 1
            };
        }

        private bool MatchesMethodCallExpression(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (this.IsMethodNameToken(tokens[currPosition]) && this.NextTokenIs(tokens, currPosition, fullLen, FilterSyntaxTokenType.OpenParen))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Positions out of range give false instead of throwing, so callers can probe a token at
        /// end of input without checking bounds themselves.
        /// </summary>
        private bool CurrentTokenIs(List<FilterSyntaxToken> tokens, int currPosition, int fullLen, FilterSyntaxTokenType targetToken)
        {
            if (currPosition >= fullLen)
            {
                return false;
            }

            return tokens[currPosition].Type == targetToken;
        }

        /// <summary>
        /// This checks the token at currPosition + 1 and gives false when that index is past the
        /// end, for example when a function name is the last token.
        /// </summary>
        private bool NextTokenIs(List<FilterSyntaxToken> tokens, int currPosition, int fullLen, FilterSyntaxTokenType targetToken)
        {
            if (currPosition + 1 >= fullLen)
            {
                return false;
            }

            return tokens[currPosition + 1].Type == targetToken;
        }

        /// <summary>
        /// Lists the tokens that may name a call. Identifier is included, so any plain name
        /// followed directly by an open paren is parsed as a call target. A new function keyword
        /// needs a case here; otherwise a paren after it is never accepted in NullDenotation.
        /// </summary>
        private bool IsMethodNameToken(FilterSyntaxToken filterSyntaxToken)
        {
            switch (filterSyntaxToken.Type)
            {
                case FilterSyntaxTokenType.ReplaceToken:
                case FilterSyntaxTokenType.LengthToken:
                case FilterSyntaxTokenType.CeilingToken:
                case FilterSyntaxTokenType.ConcatToken:
                case FilterSyntaxTokenType.ContainsToken:
                case FilterSyntaxTokenType.DateToken:
                case FilterSyntaxTokenType.DaysToken:
                case FilterSyntaxTokenType.DayToken:
                case FilterSyntaxTokenType.EndsWithToken:
                case FilterSyntaxTokenType.FractionalSecondsToken:
                case FilterSyntaxTokenType.HoursToken:
                case FilterSyntaxTokenType.HourToken:
                case FilterSyntaxTokenType.Identifier:
                case FilterSyntaxTokenType.IndexOfToken:
                case FilterSyntaxTokenType.IsOfToken:
                case FilterSyntaxTokenType.MaxDateTimeToken:
                case FilterSyntaxTokenType.MinDateTimeToken:
                case FilterSyntaxTokenType.MinutesToken:
                case FilterSyntaxTokenType.MinuteToken:
                case FilterSyntaxTokenType.MonthToken:
                case FilterSyntaxTokenType.NowToken:
                case FilterSyntaxTokenType.RoundToken:
                case FilterSyntaxTokenType.SecondsToken:
                case FilterSyntaxTokenType.SecondToken:
                case FilterSyntaxTokenType.StartsWithToken:
                case FilterSyntaxTokenType.SubStringOfToken:
                case FilterSyntaxTokenType.SubstringToken:
                case FilterSyntaxTokenType.TimeToken:
                case FilterSyntaxTokenType.ToLowerToken:
                case FilterSyntaxTokenType.TotalOffsetMinutesToken:
                case FilterSyntaxTokenType.ToUpperToken:
                case FilterSyntaxTokenType.TrimToken:
                case FilterSyntaxTokenType.YearToken:
                case FilterSyntaxTokenType.FloorToken:
                case FilterSyntaxTokenType.CastToken:
                    return true;
            }

            return false;
        }

        // !filter-expression
        private FilterSyntaxParseResult ParseNegateOperatorExpression(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (!this.CurrentTokenIs(tokens, currPosition, fullLen, FilterSyntaxTokenType.NotToken))
            {
                return this.EmptyError("expected token not", currPosition);
            }

            currPosition++;
            FilterSyntaxParseResult negExprResult = this.ParseExpression(tokens, currPosition, fullLen);
            if (negExprResult.HasErrors)
            {
                return negExprResult;
            }

            currPosition = negExprResult.CurrPosition;
            return new FilterSyntaxParseResult()
            {
                Result = new FilterSyntaxUnaryOperatorExpressionSyntax()
                {
                    Op = FilterSyntaxTokenType.NotToken,
                    Expression = negExprResult.Result,
                },
                CurrPosition = currPosition
            };
        }

        private bool MatchesNegateOperatorExpression(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (this.CurrentTokenIs(tokens, currPosition, fullLen, FilterSyntaxTokenType.NotToken))
            {
                return true;
            }

            return false;
        }

        private FilterSyntaxParseResult ParseBinaryOperatorExpression(FilterSyntaxExpressionSyntax left, List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (!this.CurrentTokenIsBinaryOperator(tokens, currPosition, fullLen))
            {
                return this.EmptyError("expected binary expression operator", currPosition);
            }

            FilterSyntaxTokenType op = tokens[currPosition].Type;
            currPosition++;
            FilterSyntaxParseResult right = this.ParseExpression(tokens, currPosition, fullLen);
            if (right.HasErrors)
            {
                return right;
            }

            currPosition = right.CurrPosition;
            return new FilterSyntaxParseResult()
            {
                Result = new FilterSyntaxBinaryOperatorExpressionSyntax()
                {
                    Left = left,
                    Right = right.Result,
                    Operation = op,
                },
                CurrPosition = currPosition
            };
        }

        /// <summary>
        /// This must list the same tokens that have a nonzero power in BindingPower, open paren
        /// included, because LeftDenotation relies on the two agreeing.
        /// </summary>
        private bool CurrentTokenIsBinaryOperator(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition >= fullLen)
            {
                return false;
            }

            switch (tokens[currPosition].Type)
            {
                case FilterSyntaxTokenType.OpenParen:
                case FilterSyntaxTokenType.AndToken:
                case FilterSyntaxTokenType.OrToken:
                case FilterSyntaxTokenType.EqToken:
                case FilterSyntaxTokenType.NeToken:
                case FilterSyntaxTokenType.LtToken:
                case FilterSyntaxTokenType.LeToken:
                case FilterSyntaxTokenType.GtToken:
                case FilterSyntaxTokenType.GeToken:
                case FilterSyntaxTokenType.AddToken:
                case FilterSyntaxTokenType.SubToken:
                case FilterSyntaxTokenType.MulToken:
                case FilterSyntaxTokenType.DivToken:
                case FilterSyntaxTokenType.ModToken:
                    return true;
            }

            return false;
        }

        /// <summary>
        /// not is the only prefix operator here; a leading sub token, for example, matches no
        /// branch in NullDenotation and fails with expected lhs for expression.
        /// </summary>
        private bool CurrentTokenIsUnaryOperator(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition >= fullLen)
            {
                return false;
            }

            FilterSyntaxTokenType op = tokens[currPosition].Type;
            if (op == FilterSyntaxTokenType.NotToken)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Tries the literal kinds in the same order as MatchesPrimitiveLiteral. The two must
        /// accept the same token types, because NullDenotation calls this only after that check
        /// passes.
        /// </summary>
        private FilterSyntaxParseResult ParsePrimitiveLiteral(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (this.MatchesString(tokens, currPosition, fullLen))
            {
                return this.ParseString(tokens, currPosition, fullLen);
            }
            else if (this.MatchesDateTime(tokens, currPosition, fullLen))
            {
                return this.ParseDateTime(tokens, currPosition, fullLen);
            }
            else if (this.MatchesNumber(tokens, currPosition, fullLen))
            {
                return this.ParseNumber(tokens, currPosition, fullLen);
            }
            else if (this.MatchesBoolean(tokens, currPosition, fullLen))
            {
                return this.ParseBoolean(tokens, currPosition, fullLen);
            }
            else if (this.MatchesNull(tokens, currPosition, fullLen))
            {
                return this.ParseNull(tokens, currPosition, fullLen);
            }

            throw new InvalidOperationException("expected json value at: " + currPosition);
        }

        private bool MatchesPrimitiveLiteral(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (this.MatchesString(tokens, currPosition, fullLen))
            {
                return true;
            }
            else if (this.MatchesDateTime(tokens, currPosition, fullLen))
            {
                return true;
            }
            else if (this.MatchesNumber(tokens, currPosition, fullLen))
            {
                return true;
            }
            else if (this.MatchesBoolean(tokens, currPosition, fullLen))
            {
                return true;
            }
            else if (this.MatchesNull(tokens, currPosition, fullLen))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Null gets its own node type, separate from the other literals, and keeps the token's
        /// value and type as given.
        /// </summary>
        private FilterSyntaxParseResult ParseNull(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            FilterSyntaxToken token = tokens[currPosition];
            currPosition++;
            if (token.Type != FilterSyntaxTokenType.NullToken)
            {
                throw new InvalidOperationException("expected null value at: " + currPosition);
            }

            FilterSyntaxNullExpressionSyntax node = new FilterSyntaxNullExpressionSyntax()
            {
                Value = token.Value,
                ValueType = token.Type
            };

            return new FilterSyntaxParseResult()
            {
                Result = node,
                CurrPosition = currPosition
            };
        }

        private bool MatchesNull(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition > fullLen - 1)
            {
                return false;
            }

            if (tokens[currPosition].Type == FilterSyntaxTokenType.NullToken)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// True and false share one node type; ValueType records which token it was, and Value is
        /// the token's value as the lexer stored it.
        /// </summary>
        private FilterSyntaxParseResult ParseBoolean(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            FilterSyntaxToken token = tokens[currPosition];
            currPosition++;
            if (token.Type != FilterSyntaxTokenType.TrueToken && token.Type != FilterSyntaxTokenType.FalseToken)
            {
                throw new InvalidOperationException("expected boolean at: " + currPosition);
            }

            FilterSyntaxPrimitiveValueExpressionSyntax node = new FilterSyntaxPrimitiveValueExpressionSyntax()
            {
                Value = token.Value,
                ValueType = token.Type
            };

            return new FilterSyntaxParseResult()
            {
                Result = node,
                CurrPosition = currPosition
            };
        }

        private bool MatchesBoolean(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition > fullLen - 1)
            {
                return false;
            }

            if (tokens[currPosition].Type == FilterSyntaxTokenType.TrueToken || tokens[currPosition].Type == FilterSyntaxTokenType.FalseToken)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Integer and floating-point literals share one node type; ValueType tells them apart, and
        /// Value is passed through without conversion.
        /// </summary>
        private FilterSyntaxParseResult ParseNumber(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            FilterSyntaxToken token = tokens[currPosition];
            currPosition++;
            if (token.Type != FilterSyntaxTokenType.FloatingPointLiteral && token.Type != FilterSyntaxTokenType.IntegerToken)
            {
                throw new InvalidOperationException("expected number at: " + currPosition);
            }

            FilterSyntaxPrimitiveValueExpressionSyntax node = new FilterSyntaxPrimitiveValueExpressionSyntax()
            {
                Value = token.Value,
                ValueType = token.Type
            };

            return new FilterSyntaxParseResult()
            {
                Result = node,
                CurrPosition = currPosition
            };
        }

        private bool MatchesNumber(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition > fullLen - 1)
            {
                return false;
            }

            if (tokens[currPosition].Type == FilterSyntaxTokenType.FloatingPointLiteral || tokens[currPosition].Type == FilterSyntaxTokenType.IntegerToken)
            {
                return true;
            }

            return false;
        }

        private bool MatchesComma(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition > fullLen - 1)
            {
                return false;
            }

            if (tokens[currPosition].Type == FilterSyntaxTokenType.Comma)
            {
                return true;
            }

            return false;
        }

        private bool MatchesColon(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition > fullLen - 1)
            {
                return false;
            }

            if (tokens[currPosition].Type == FilterSyntaxTokenType.Colon)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// The cast requires the lexer to store string-literal values as string. The node's Value
        /// is the unescaped text, and ValueType is always StringLiteral.
        /// </summary>
        private FilterSyntaxParseResult ParseString(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            FilterSyntaxToken token = tokens[currPosition];
            currPosition++;
            if (token.Type != FilterSyntaxTokenType.StringLiteral)
            {
                return this.EmptyError("expected string" + " at: " + currPosition, currPosition);
            }

            FilterSyntaxPrimitiveValueExpressionSyntax node = new FilterSyntaxPrimitiveValueExpressionSyntax()
            {
                Value = this.Unescape((string)token.Value),
                ValueType = FilterSyntaxTokenType.StringLiteral
            };

            return new FilterSyntaxParseResult()
            {
                Result = node,
                CurrPosition = currPosition
            };
        }

        /// <summary>
        /// Accepts three literal kinds and stores the token value as the lexer produced it;
        /// ValueType tells date-time, date-time-offset and time apart.
        /// </summary>
        private FilterSyntaxParseResult ParseDateTime(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            FilterSyntaxToken token = tokens[currPosition];
            currPosition++;
            if (token.Type != FilterSyntaxTokenType.DateTimeLiteral && token.Type != FilterSyntaxTokenType.DateTimeOffsetLiteral && token.Type != FilterSyntaxTokenType.TimeLiteral)
            {
                return this.EmptyError("expected datetime literal" + " at: " + currPosition, currPosition);
            }

            FilterSyntaxPrimitiveValueExpressionSyntax node = new FilterSyntaxPrimitiveValueExpressionSyntax()
            {
                ValueType = token.Type
            };

            node.Value = token.Value;

            return new FilterSyntaxParseResult()
            {
                Result = node,
                CurrPosition = currPosition
            };
        }

        /// <summary>
        /// Walks the text once, using escapeStart as a flag: -1 means plain text, and any other
        /// value means the previous character was a backslash. Two single quotes in a row become
        /// one. After a backslash, n, r and t become their control characters, while a double quote
        /// or another backslash becomes itself. Any other escaped character is kept together with
        /// its backslash. For example, it''s gives it's, and a, backslash, n, b gives a newline
        /// between a and b. Null input returns null.
        /// </summary>
        private string Unescape(string val)
        {
            if (val == null)
            {
                return null;
            }

            int escapeStart = -1;
            StringBuilder builder = new StringBuilder();
            for (int i = 0; i < val.Length; i++)
            {
                char current = val[i];
                if (escapeStart == -1)
                {
                    if (current == '\\')
                    {
                        escapeStart = i;
                    }
                    else if (current == '\'' && i + 1 < val.Length && val[i + 1] == '\'')
                    {
                        builder.Append('\'');
                        // The extra increment skips the second quote, so it cannot start another
                        // pair; four quotes in a row therefore give two.
                        i++;
                    }
                    else
                    {
                        builder.Append(current);
                    }

                    continue;
                }

                switch (current)
                {
                    case 'n':
                        builder.Append("\n");
                        break;
                    case 'r':
                        builder.Append("\r");
                        break;
                    case 't':
                        builder.Append("\t");
                        break;
                    case '"':
                        builder.Append("\"");
                        break;
                    case '\\':
                        builder.Append("\\");
                        break;
                    default:
                        // Unknown escapes keep their backslash, so backslash followed by d passes
                        // through as those same two characters.
                        builder.Append("\\" + current.ToString());
                        break;
                }

                // The flag is reset after every escaped character, so an escape covers exactly one
                // character.
                escapeStart = -1;
            }

            return builder.ToString();
        }

        private bool MatchesString(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition > fullLen - 1)
            {
                return false;
            }

            if (tokens[currPosition].Type == FilterSyntaxTokenType.StringLiteral)
            {
                return true;
            }

            return false;
        }

        private bool MatchesDateTime(List<FilterSyntaxToken> tokens, int currPosition, int fullLen)
        {
            if (currPosition > fullLen - 1)
            {
                return false;
            }

            // This must accept the same three types that ParseDateTime accepts, because
            // ParsePrimitiveLiteral chooses ParseDateTime on this test alone.
            FilterSyntaxTokenType type = tokens[currPosition].Type;
            if (type == FilterSyntaxTokenType.DateTimeLiteral || type == FilterSyntaxTokenType.DateTimeOffsetLiteral || type == FilterSyntaxTokenType.TimeLiteral)
            {
                return true;
            }

            return false;
        }
    }
}
