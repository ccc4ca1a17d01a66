/*
 * Animation phases for moving a compact month view to the previous or next month.
 */
namespace Infragistics
{
     enum CPCompactMonthViewAnimation
     {
         NotAnimating,
         InitializeForPreviousMonth,
         InitializeForNextMonth,
         PreviousMonth,
         NextMonth
     }
}
