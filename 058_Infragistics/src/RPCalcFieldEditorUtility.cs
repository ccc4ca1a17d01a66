/*
 * Static wrappers forward calculated-field editor requests to the editor service, which is looked
 * up from DataLayerContextManager on each call; results come back through callback blocks or a
 * return value.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using System.Collections.Generic;

namespace Infragistics
{
    public class RPCalcFieldEditorUtility
    {
        public static void GetFunctions(string contextId, ObjectBlock successBlock)
        {
            // The function list goes to the block synchronously, before this method returns.
            successBlock(DataLayerContextManager.EditorService().GetExpressionFunctions());
        }

        public static void ValidateExpression(string contextId, string expression, ObjectBlock resultBlock)
        {
            resultBlock(DataLayerContextManager.EditorService().ValidateExpression(expression));
        }

        public static void GetEditorExpressionInfo(string contextId, string expression, bool isInternalExpression, Field currentField, CPList fields, CPList variables, List<string> availableFunctions, DataLayerObjectSuccessBlock resultBlock, DataLayerErrorBlock errorBlock)
        {
            // The service decides whether resultBlock or errorBlock runs, and when; this method
            // returns nothing itself.
            DataLayerContextManager.EditorService().GetEditorExpressionInfo(expression, currentField, fields, variables, availableFunctions, resultBlock, errorBlock);
        }

        public static string GetEditorExpression(string expression, CPList fields)
        {
            return DataLayerContextManager.EditorService().GetEditorExpression(expression, fields);
        }

    }
}
