/*
 * Pairs a conditional-formatting condition with an integer priority; both can be set, and they
 * start as null and zero.
 */
using Infragistics.Reveal.Documents.Excel.ConditionalFormatting;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8 {
internal
 class ConditionPriority { 
 public ConditionBase Condition { get; set; }
 public int Priority { get; set; }
				}






}
