// Stands in for the value conditions of Infragistics.Win (ICondition, OperatorCondition, ComplementCondition, ConditionValueAppearance): the appearance of a cell picked by its value.
using System;
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win
{
    public interface ICondition
    {
        /// <summary>Whether the given value meets the condition.</summary>
        bool Meets(object value);
    }

    public class OperatorCondition : ICondition
    {
        public OperatorCondition(ConditionOperator conditionOperator, object compareValue, bool caseSensitive, Type valueType)
        {
            Operator = conditionOperator; CompareValue = compareValue; CaseSensitive = caseSensitive; ValueType = valueType ?? typeof(object);
        }

        public ConditionOperator Operator { get; set; }
        public object CompareValue { get; set; }
        public bool CaseSensitive { get; set; }
        public Type ValueType { get; set; }

        public bool Meets(object value)
        {
            bool isNull = value == null || value is DBNull;
            switch (Operator)
            {
                case ConditionOperator.IsNull: return isNull;
                case ConditionOperator.IsNotNull: return !isNull;
                case ConditionOperator.IsNullOrEmpty: return isNull || value.ToString().Length == 0;
            }
            if (isNull) return Operator == ConditionOperator.NotEquals;
            var cmpType = StringComparison.CurrentCultureIgnoreCase;
            if (CaseSensitive) cmpType = StringComparison.CurrentCulture;
            string sv = Convert.ToString(value), sc = Convert.ToString(CompareValue);
            switch (Operator)
            {
                case ConditionOperator.Contains: return sv.IndexOf(sc, cmpType) >= 0;
                case ConditionOperator.DoesNotContain: return sv.IndexOf(sc, cmpType) < 0;
                case ConditionOperator.StartsWith: return sv.StartsWith(sc, cmpType);
                case ConditionOperator.EndsWith: return sv.EndsWith(sc, cmpType);
            }
            int c = Compare(value, CompareValue, cmpType);
            switch (Operator)
            {
                case ConditionOperator.Equals: case ConditionOperator.Is2: return c == 0;
                case ConditionOperator.NotEquals: return c != 0;
                case ConditionOperator.LessThan: return c < 0;
                case ConditionOperator.LessThanOrEqualTo: return c <= 0;
                case ConditionOperator.GreaterThan: return c > 0;
                case ConditionOperator.GreaterThanOrEqualTo: return c >= 0;
            }
            return false;
        }

        /// <summary>Numbers, dates and booleans compare by value (an empty compare value counts as 0); other values as text.</summary>
        public static int Compare(object value, object compareValue, StringComparison cmpType)
        {
            if (value is IConvertible && !(value is string) && !(value is bool) && !(value is DateTime))
            {
                string s = Convert.ToString(compareValue);
                decimal a, b;
                try { a = Convert.ToDecimal(value); }
                catch (Exception) { return string.Compare(Convert.ToString(value), s, cmpType); }
                if (string.IsNullOrEmpty(s)) b = 0;
                else if (!decimal.TryParse(s, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, out b)) return string.Compare(Convert.ToString(value), s, cmpType);
                return a.CompareTo(b);
            }
            if (value is DateTime d && compareValue != null && DateTime.TryParse(Convert.ToString(compareValue), out var d2)) return d.CompareTo(d2);
            if (value is bool bo && compareValue != null && bool.TryParse(Convert.ToString(compareValue), out var b2)) return bo.CompareTo(b2);
            return string.Compare(Convert.ToString(value), Convert.ToString(compareValue), cmpType);
        }
    }

    public class ComplementCondition : ICondition
    {
        public ComplementCondition(ICondition condition) { Condition = condition; }
        public ICondition Condition { get; set; }
        public bool Meets(object value) { return Condition != null && !Condition.Meets(value); }
    }

    /// <summary>Pairs of condition and appearance; the first condition met picks the appearance (all of them with ApplyAllMatchingConditions).</summary>
    public class ConditionValueAppearance
    {
        private readonly List<KeyValuePair<ICondition, Appearance>> items = new List<KeyValuePair<ICondition, Appearance>>();

        public ConditionValueAppearance() { }
        public ConditionValueAppearance(ICondition[] conditions, Appearance[] appearances)
        {
            for (int i = 0; i < conditions.Length; i++) Add(conditions[i], appearances[i]);
        }

        public bool ApplyAllMatchingConditions { get; set; }

        public void Add(ICondition condition, Appearance appearance) { items.Add(new KeyValuePair<ICondition, Appearance>(condition, appearance)); }

        /// <summary>The appearances whose conditions the value meets.</summary>
        public IEnumerable<Appearance> Matches(object value)
        {
            foreach (var kv in items)
            {
                if (kv.Key != null && kv.Key.Meets(value))
                {
                    yield return kv.Value;
                    if (!ApplyAllMatchingConditions) yield break;
                }
            }
        }
    }
}
