// Compile-only stand-in for the outside WPF control library's core assembly (Infragistics.Windows.Controls:
// TabItemEx, filter conditions): the members the parts' XAML and code use. WPF does not run under Mono.
using System.Windows.Controls;

namespace Infragistics.Windows.Controls
{
    public class TabItemEx : TabItem
    {
    }

    public interface ICondition
    {
    }

    public enum ComparisonOperator { Equals, NotEquals, Like, NotLike, Contains, DoesNotContain, StartsWith, DoesNotStartWith }

    public enum LogicalOperator { And, Or }

    public class ComparisonCondition : ICondition
    {
        public ComparisonCondition(ComparisonOperator comparisonOperator, object value)
        {
            Operator = comparisonOperator;
            Value = value;
        }

        public ComparisonOperator Operator { get; }
        public object Value { get; }
    }
}
