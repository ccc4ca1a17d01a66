/*
 * Evaluates a fixed list of calculated-field expressions against one data row at a time. The
 * constructor parses each expression once into an evaluator, and every evaluator reads through the
 * same shared expression data provider. CalculateValues then runs the evaluators in list order and
 * appends each result to the provider's CalculatedValues list, which it also returns.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
    public class CalculationsEvaluator
    {
        CPList Evaluators { get; set; }

        CalculationsEvaluatorExprDataProvider ExprDataProvider { get; set; }

        public CalculationsEvaluator(
            List<Field> sortedCalculatedFields,
            IDataRow dataRow,
            List<Field> dataRowSchema,
            IDataLayerContext context
            )
        {
            this.Evaluators = new CPList();

            this.ExprDataProvider = new CalculationsEvaluatorExprDataProvider(sortedCalculatedFields, dataRow, dataRowSchema);
            this.ExprDataProvider.CalculatedValues = new CPList();

            int numberOfFieldsToCalculate = sortedCalculatedFields.Count;
            for (int i = 0; i < numberOfFieldsToCalculate; i++)
            {
                ExprParsedExpression pe = ExpressionParser.Parse(sortedCalculatedFields[i].Expression);
                ExprEvaluator evaluator = new ExprEvaluator(new ExprEvaluationContext(this.ExprDataProvider, context), pe.Nodes);
                Evaluators.Add(evaluator);
            }
        }

        public CPList CalculateValues()
        {
            // Clearing first leaves the list with exactly one value per evaluator, in field order,
            // for the current row. The same list instance is returned on every call, so a caller
            // that keeps it sees it overwritten by the next call.
            this.ExprDataProvider.CalculatedValues.Clear();
            int numberOfFieldsToCalculate = Evaluators.Count;
            for (int i = 0; i < numberOfFieldsToCalculate; i++)
            {
                object value = ((ExprEvaluator)Evaluators[i]).Evaluate();
                ExprDataProvider.CalculatedValues.Add(value);
            }

            return ExprDataProvider.CalculatedValues;
        }
    }
}
