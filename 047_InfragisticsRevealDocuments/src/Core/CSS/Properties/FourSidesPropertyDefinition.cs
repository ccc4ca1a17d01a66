/*
 * Expands a four-value box shorthand such as margin into its top, right, bottom and left
 * longhands, and also folds those longhands back into one shorthand declaration.
 * GetSubDeclarations maps one to four values onto the sides using the CSS repetition rules. It
 * yields nothing for other counts, or when a multi-value list holds a CSS-wide value.
 * TryMergeSubProperties does the reverse on a StyleDeclarationBlock. It merges only when all four
 * longhands are present with the same importance and equal left and right values, and it replaces
 * them in place.
 */
using Infragistics.Reveal.Documents.Core.CSS.Cascading;
using Infragistics.Reveal.Documents.Core.CSS.Values;
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Core.CSS.Properties
{
    /// <summary>
    /// Represents a property containing four sides, in the form of top, right, bottom and left. This is the typical
    /// configuration for margins and borders.
    /// </summary>
    internal sealed class FourSidesPropertyDefinition : ShorthandPropertyDefinitionBase
    {
        /// <summary>
        /// The sub-properties are read back by index as top, right, bottom and left, so the
        /// arguments must be passed in that order.
        /// </summary>
        public FourSidesPropertyDefinition(string name, PropertyDefinitionBase topProperty, PropertyDefinitionBase rightProperty, PropertyDefinitionBase bottomProperty, PropertyDefinitionBase leftProperty)
            : base(name, topProperty, rightProperty, bottomProperty, leftProperty)
        {
        }

        /// <summary>
        /// Gets the values for the longhand properties contained in this shorthand.
        /// </summary>
        /// <param name="value">The value(s) of the shorthand.</param>
        /// <param name="isValueRaw">Tells whether the <paramref name="value"/> is a raw value.</param>
        protected override IEnumerable<KeyValuePair<PropertyDefinitionBase, object>> GetSubDeclarations(object value, bool isValueRaw)
        {
            // A lone value arrives unwrapped, and wrapping it lets one switch handle every count.
            // An empty array falls to the default case and yields nothing.
            object[] values = value as object[];
            if (values == null)
                values = new object[] { value };

            // Can't use any shorthands if there's a CSSWideValue
            if (values.Length != 1)
                for (var i = 0; i < values.Length; i++)
                    if (CSSUtilities.IsCSSWideValue(values[i], isValueRaw: true))
                        yield break;

            // Convert from shorthand format e.g. 'margin: 4px 0'
            // To longhand format e.g. 'margin-top: 4px; margin-right: 0; margin-bottom: 4px; margin-left: 0'
            PropertyDefinitionBase topProperty = SubProperties[0];
            PropertyDefinitionBase rightProperty = SubProperties[1];
            PropertyDefinitionBase bottomProperty = SubProperties[2];
            PropertyDefinitionBase leftProperty = SubProperties[3];

            object topValue, rightValue, bottomValue, leftValue;
            // Missing sides repeat their opposite side: with 'margin: 1px 2px 3px', top is 1px,
            // right and left are 2px, and bottom is 3px.
            switch (values.Length)
            {
                case 1:
                    topValue = rightValue = bottomValue = leftValue = values[0];
                    break;
                case 2:
                    topValue = bottomValue = values[0];
                    rightValue = leftValue = values[1];
                    break;
                case 3:
                    topValue = values[0];
                    rightValue = leftValue = values[1];
                    bottomValue = values[2];
                    break;
                case 4:
                    topValue = values[0];
                    rightValue = values[1];
                    bottomValue = values[2];
                    leftValue = values[3];
                    break;
                default:
                    // Unknown number of values, so can't convert to longhand format
                    yield break;
            }

            // Declarations are yielded in the box order top, right, bottom, left.
            yield return new KeyValuePair<PropertyDefinitionBase, object>(topProperty, topValue);
            yield return new KeyValuePair<PropertyDefinitionBase, object>(rightProperty, rightValue);
            yield return new KeyValuePair<PropertyDefinitionBase, object>(bottomProperty, bottomValue);
            yield return new KeyValuePair<PropertyDefinitionBase, object>(leftProperty, leftValue);
        }
        public override StyleDeclaration TryMergeSubProperties(CSSCascader cascader, StyleDeclarationBlock style, CSSComputedStyleBase computedStyle)
        {
            // Returns null and leaves the style unchanged if any of the four longhands is absent.
            var topIndex = style.IndexOf(this.SubProperties[0].Name);
            if (topIndex < 0)
                return null;
            var rightIndex = style.IndexOf(this.SubProperties[1].Name);
            if (rightIndex < 0)
                return null;
            var bottomIndex = style.IndexOf(this.SubProperties[2].Name);
            if (bottomIndex < 0)
                return null;
            var leftIndex = style.IndexOf(this.SubProperties[3].Name);
            if (leftIndex < 0)
                return null;

            var topDecl = style[topIndex];
            var rightDecl = style[rightIndex];
            var bottomDecl = style[bottomIndex];
            var leftDecl = style[leftIndex];

            // One shorthand declaration can't mix !important and normal sides, so differing
            // importance blocks the merge.
            if (topDecl.IsImportant != rightDecl.IsImportant ||
                topDecl.IsImportant != bottomDecl.IsImportant ||
                topDecl.IsImportant != leftDecl.IsImportant)
                return null;

            // Every form built below reuses one value for both left and right, so unequal sides
            // can't merge. The four-value form is never produced.
            if (!CSSValueEqualityComparer.Instance.Equals(leftDecl.Value, rightDecl.Value))
                return null;

            object value;
            // For example, top 4px, right 0, bottom 4px, left 0 gives the two-value list [4px, 0].
            // Top 1px, bottom 3px and sides of 2px give [1px, 2px, 3px].
            if (CSSValueEqualityComparer.Instance.Equals(topDecl.Value, bottomDecl.Value))
            {
                if (CSSValueEqualityComparer.Instance.Equals(topDecl.Value, leftDecl.Value))
                    value = topDecl.Value;
                else
                    value = new object[] { topDecl.Value, leftDecl.Value };
            }
            else
            {
                value = new object[] { topDecl.Value, leftDecl.Value, bottomDecl.Value };
            }

            // Remove the now redundant properties
            var index = Math.Min(topIndex, Math.Min(leftIndex, Math.Min(bottomIndex, rightIndex)));
            // The insertion index was taken before these removals. Every removed entry sits at or
            // after it, so the shorthand lands where the first longhand was and the order of the
            // other declarations is kept.
            style.Remove(this.SubProperties[0].Name);
            style.Remove(this.SubProperties[1].Name);
            style.Remove(this.SubProperties[2].Name);
            style.Remove(this.SubProperties[3].Name);
            // The merged declaration takes the importance shared by all four longhands.
            var newDecl = new StyleDeclaration(this.Name, value, topDecl.IsImportant);
            style.Insert(index, newDecl);
            return newDecl;
        }
    }
}
