/*
 * Represents a named function applied to an ordered list of argument expressions. The fixed-arity
 * constructors build a fresh list of one to three parameters, while the list constructor stores
 * the caller's list itself. Both replacement methods treat the node as immutable: they build a new
 * FunctionNode with a new parameter list rather than editing Parameters.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Infragistics.ReportPlus.DataLayer.Api.Json;

namespace Infragistics.Reveal.Core.Query
{
    public class FunctionNode : ExpressionNode
    {
        public string FunctionName { get; private set; }
        public List<ExpressionNode> Parameters { get; private set; }

        public FunctionNode(string function, ExpressionNode parameter)
        {
            this.FunctionName = function;
            this.Parameters = new List<ExpressionNode>();
            this.Parameters.Add(parameter);
        }

        public FunctionNode(string function, ExpressionNode parameter1, ExpressionNode parameter2)
        {
            this.FunctionName = function;
            this.Parameters = new List<ExpressionNode>();
            this.Parameters.Add(parameter1);
            this.Parameters.Add(parameter2);
        }

        public FunctionNode(string function, ExpressionNode parameter1, ExpressionNode parameter2, ExpressionNode parameter3)
        {
            this.FunctionName = function;
            this.Parameters = new List<ExpressionNode>();
            this.Parameters.Add(parameter1);
            this.Parameters.Add(parameter2);
            this.Parameters.Add(parameter3);
        }

        public FunctionNode(string function, List<ExpressionNode> parameters)
        {
            this.FunctionName = function;
            // The list is assigned by reference, so later changes the caller makes to it show up
            // in this node.
            this.Parameters = parameters;
        }

        protected override QueryNode QueryNodeByReplacing(QueryNode oldNode, QueryNode newNode)
        {
            // Only the first parameter that is the same instance as oldNode is swapped; for
            // example, with parameters (a, b, a) and oldNode a, the result is (newNode, b, a).
            for (int i = 0; i < Parameters.Count; i++)
            {
                if (Parameters[i] == oldNode)
                {
                    var parameters = new List<ExpressionNode>();
                    parameters.AddRange(this.Parameters);
                    // RemoveAt followed by Insert at the same index replaces the slot in place and
                    // keeps the other arguments in order.
                    parameters.RemoveAt(i);
                    parameters.Insert(i, (ExpressionNode)newNode);
                    return new FunctionNode(this.FunctionName, parameters);
                }
            }

            // This is reached when no parameter is oldNode by reference, including when Parameters
            // is empty.
            throw new Exception("Invalid replacement element");
        }

        protected internal override QueryNode QueryNodeByReplacingDefines(List<DefineNode> oldDefinesList, List<DefineNode> newDefinesList)
        {
            // Every parameter is rewritten, and the flag records whether any of them came back as
            // a different instance.
            bool changed = false;
            var newParameters = new List<ExpressionNode>();
            for (int i = 0; i < Parameters.Count; i++)
            {
                var parameter = Parameters[i];
                var newParameter = (ExpressionNode)parameter.QueryNodeByReplacingDefines(oldDefinesList, newDefinesList);
                newParameters.Add(newParameter);
                if (newParameter != parameter)
                {
                    changed = true;
                }
            }

            // When nothing changed, the original node is returned so that parents can also keep
            // theirs, and newParameters is discarded.
            if (!changed)
            {
                return this;
            }

            return new FunctionNode(this.FunctionName, newParameters);
        }
    }
}
