/*
 * Lists the kinds of pivot edit: adding, inserting, removing and moving fields, plus adding or
 * removing filters and summarization filters.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public enum RPEditorPivotInstructionType
    {
        Add,
        Insert,
        Remove,
        Move,

        AddFilter,
        RemoveFilter,

        AddSummarizationFilter,
        RemoveSummarizationFilter
    }
}
