using System.Data.SqlClient;
using Infragistics.ReportPlus.DataLayer.Api.Json;

namespace Infragistics.Reveal.Core.Query
{
    /// <summary>
    /// The shared base for nodes with a single operand; the operand is set once in the constructor
    /// and can't be changed afterwards.
    /// </summary>
    public abstract class UnaryOperationNode : ExpressionNode
    {
        public ExpressionNode Operand { get; private set; }

        public UnaryOperationNode(ExpressionNode operand)
        {
            this.Operand = operand;
        }
    }
}
