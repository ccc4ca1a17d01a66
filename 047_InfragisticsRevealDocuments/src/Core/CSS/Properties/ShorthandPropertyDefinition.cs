using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.Core.CSS.Cascading;
using Infragistics.Reveal.Documents.Core.CSS.Selectors;
using Infragistics.Reveal.Documents.Core.CSS.Values;

namespace Infragistics.Reveal.Documents.Core.CSS.Properties {
    /// <summary>
    /// Represents a shorthand CSS property, e.g. "border" or "padding".
    /// </summary>
    internal class ShorthandPropertyDefinition : ShorthandPropertyDefinitionBase {
        /// <summary>
        /// Scratch set reused by each merge check; it is thread-static so concurrent merges on
        /// different threads never share it, and it is cleared at the start and end of each check.
        /// </summary>
        [ThreadStatic]
        private static HashSet<PropertyDefinitionBase> _pendingDependentPropertiesInMerge;
        /// <summary>
        /// Sub-properties that were absent and taken as initial since the last declared
        /// sub-property; a later declared value that one of them could parse would make the merged
        /// shorthand ambiguous.
        /// </summary>
        [ThreadStatic]
        private static List<SinglePropertyDefinitionBase> _skippedSubPropertiesInMerge;

        private readonly bool _isOrderRequired;
        private readonly Dictionary<PropertyDefinitionBase, PropertyDefinitionBase> _dependentPropertyPairs;
        private readonly HashSet<PropertyDefinitionBase> _requiredProperties;

        /// <summary>
        /// Initializes an instance of <see cref="ShorthandPropertyDefinition"/>.
        /// </summary>
        /// <param name="name">Name of the property, e.g. "border"</param>
        /// <param name="subProperties">Array of property definitions comprising the shorthand property.</param>
        public ShorthandPropertyDefinition(string name, params PropertyDefinitionBase[] subProperties) :
            this(name, true, subProperties) {
        }

        /// <summary>
        /// Initializes an instance of <see cref="ShorthandPropertyDefinition"/>.
        /// </summary>
        /// <param name="name">Name of the property, e.g. "border"</param>
        /// <param name="isOrderRequired">Whether the order of specifying subproperties in a declaration value is significant.</param>
        /// <param name="subProperties">Array of property definitions comprising the shorthand property.</param>
        public ShorthandPropertyDefinition(string name, bool isOrderRequired, params PropertyDefinitionBase[] subProperties) :
            base(name, subProperties) {
            // When false, multi-value declarations that fail in written order are retried in every
            // permutation.
            _isOrderRequired = isOrderRequired;

            _dependentPropertyPairs = new Dictionary<PropertyDefinitionBase, PropertyDefinitionBase>();
            _requiredProperties = new HashSet<PropertyDefinitionBase>();
        }

        /// <summary>
        /// Splits a shorthand value into sub-property declarations. Empty input yields nothing. A
        /// lone CSS-wide keyword goes to every sub-property, and a CSS-wide keyword mixed with
        /// other values makes the whole declaration yield nothing.
        /// </summary>
        protected override IEnumerable<KeyValuePair<PropertyDefinitionBase, object>> GetSubDeclarations(object value, bool isValueRaw) {
            object[] values = (value as object[]) ?? new object[] { value };
            if (values.Length == 0)
                yield break;
            if (values.Length == 1) {
                object singleValue = values[0];
                if (CSSUtilities.IsCSSWideValue(singleValue, true)) {
                    // We need to create a shorthand value for each of the sub-properties, e.g. "background: inherit"
                    for (int i = 0; i < SubProperties.Length; i++) {
                        yield return new KeyValuePair<PropertyDefinitionBase, object>(
                            SubProperties[i],
                            singleValue
                        );
                    }
                    yield break;
                }
            } else {
                for (int i = 0; i < values.Length; i++) {
                    if (CSSUtilities.IsCSSWideValue(values[i], true))
                        yield break;
                }
            }

            // ExpandValues returns null when no valid assignment exists, so a null here means the
            // declaration is invalid in this order.
            IEnumerable<KeyValuePair<PropertyDefinitionBase, object>> validateDeclaration = ExpandValues(values, isValueRaw);
            if (validateDeclaration != null) {
                foreach (KeyValuePair<PropertyDefinitionBase, object> subDeclaration in validateDeclaration) yield return subDeclaration;
            } else if (!_isOrderRequired && values.Length > 1) {
                // If we allow specifying sub-values in any particular order as long
                // as all sub-values are unique, we try all permutations of 'values'
                foreach (IEnumerable<object> alternateValues in PermuteValues(values)) {
                    validateDeclaration = ExpandValues(alternateValues.ToArray(), isValueRaw);
                    if (validateDeclaration != null) {
                        foreach (KeyValuePair<PropertyDefinitionBase, object> subDeclaration in validateDeclaration) yield return subDeclaration;
                        // Only the first permutation that expands successfully is used.
                        yield break;
                    }
                }
            }
        }

        /// <summary>
        /// Yields all n! orderings of items by decoding each index p into one insertion position
        /// per value, with p % 2, p % 3 and so on up to p % n. For example, three items give 2 * 3
        /// = 6 orderings. This needs at least two items, because for one item the Aggregate over an
        /// empty range throws. The cost grows factorially with the number of values.
        /// </summary>
        private static IEnumerable<IEnumerable<T>> PermuteValues<T>(IEnumerable<T> items) {
            return
                from p in Enumerable.Range(0, Enumerable.Range(2, items.Count() - 1).Aggregate((a, b) => a * b))
                let mods = Enumerable.Range(2, items.Count() - 1).Select(m => p % m).ToArray()
                select mods.Aggregate(items.Take(1).ToArray(), (s, i) => s.Take(i).Concat(items.Skip(s.Length).Take(1)).Concat(s.Skip(i)).ToArray());
        }

        /// <summary>
        /// Registers the given sub-property definitions as required properties of the shorthand property,
        /// i.e. the shorthand declaration becomes invalid if any of these properties is not specified as
        /// part of the declaration.
        /// </summary>
        /// <param name="requiredProperties">One or more sub-property definitions.</param>
        /// <returns>The same instance of <see cref="ShorthandPropertyDefinition"/> for fluent-style method chaining.</returns>
        public ShorthandPropertyDefinition SetRequiredProperties(params PropertyDefinitionBase[] requiredProperties) {
            // Required properties are checked in ExpandValues and CanMergeSubProperties. A
            // property that never appears in SubProperties has no effect.
            _requiredProperties.UnionWith(requiredProperties);
            return this;
        }

        /// <summary>
        /// Registers the given two subproperties of a shorthand property as a dependent pair,
        /// i.e. if one of the sub-properties is specified as part of the shorthand declaration,
        /// the other one must be specified too. In other words, missing one sub-property of the dependent pair
        /// makes the entire shorthand declaration invalid, even if one of the shorthand sub-properties
        /// uses wildcard syntax to match multiple sub-properties (e.g. font-variant: lining-nums oldstyle-nums),
        /// </summary>
        /// <param name="property1">A sub-property of a shorthand property, such as "font-family".</param>
        /// <param name="property2">A sub-property of a shorthand property, such as "font-size".</param>
        /// <returns>The same instance of <see cref="ShorthandPropertyDefinition"/> for fluent-style method chaining.</returns>
        public ShorthandPropertyDefinition SetDependentPropertyPair(PropertyDefinitionBase property1, PropertyDefinitionBase property2) {
            // Dictionary.Add throws on a duplicate key, so a property can belong to only one pair.
            // Both directions are stored so either member can find its partner.
            _dependentPropertyPairs.Add(property1, property2);
            _dependentPropertyPairs.Add(property2, property1);
            return this;
        }

        /// <summary>
        /// Greedy assignment: each sub-property except the last takes the next value if it can
        /// parse or convert it, and otherwise gets "initial". The last sub-property takes all
        /// remaining values, so with "font-family: Times, Arial" the last receives {Times, Arial}.
        /// Returns null when a required property is skipped, a leftover value fits nothing, or a
        /// dependent pair is half set.
        /// </summary>
        private List<KeyValuePair<PropertyDefinitionBase, object>> ExpandValues(object[] values, bool areValuesRaw) {
            List<KeyValuePair<PropertyDefinitionBase, object>> ret = new List<KeyValuePair<PropertyDefinitionBase, object>>();
            HashSet<PropertyDefinitionBase> dependentPropertiesWithValidValues = null;

            int valueIndex = 0;
            // Throws on an empty array. GetSubDeclarations returns before calling this when there
            // are no values.
            object value = values[valueIndex];
            for (int i = 0; i < SubProperties.Length - 1; i++) {
                PropertyDefinitionBase subProperty = SubProperties[i];
                if (!"initial".Equals(value)) {
                    bool canAssignValue = areValuesRaw ? subProperty.CanParseSingleValue(value) : subProperty.CanConvertSingleValueToCSSValue(value);
                    if (canAssignValue) {
                        if (_dependentPropertyPairs.ContainsKey(subProperty)) {
                            if (dependentPropertiesWithValidValues == null)
                                dependentPropertiesWithValidValues = new HashSet<PropertyDefinitionBase>();
                            dependentPropertiesWithValidValues.Add(subProperty);
                        }
                        ret.Add(new KeyValuePair<PropertyDefinitionBase, object>(subProperty, value));
                        if (++valueIndex < values.Length) {
                            value = values[valueIndex];
                        } else {
                            // Once the values run out, "initial" is the sentinel that skips the
                            // check above, so each remaining sub-property falls through to the
                            // initial path.
                            value = "initial";
                        }
                        continue;
                    }
                }
                if (_requiredProperties.Contains(subProperty))
                    return null;
                ret.Add(new KeyValuePair<PropertyDefinitionBase, object>(subProperty, "initial"));
            }

            PropertyDefinitionBase lastSubProperty = SubProperties[SubProperties.Length - 1];
            int remainingValues = values.Length - valueIndex;
            if (remainingValues > 0) {
                object lastValue;
                if (remainingValues == 1) {
                    // Mostly true for singleValue == "initial", but could be a different shorthand
                    lastValue = values[valueIndex];
                } else {
                    // We concatenate remaining values together
                    // E.g. font-family: Times, Arial
                    object[] subarray = new object[remainingValues];
                    Array.Copy(values, valueIndex, subarray, 0, remainingValues);
                    lastValue = subarray;
                }

                if (areValuesRaw ? lastSubProperty.CanParseSingleValue(lastValue) : lastSubProperty.CanConvertSingleValueToCSSValue(lastValue)) {
                    if (_dependentPropertyPairs.ContainsKey(lastSubProperty)) {
                        if (dependentPropertiesWithValidValues == null)
                            dependentPropertiesWithValidValues = new HashSet<PropertyDefinitionBase>();
                        dependentPropertiesWithValidValues.Add(lastSubProperty);
                    }
                    ret.Add(new KeyValuePair<PropertyDefinitionBase, object>(lastSubProperty, lastValue));
                } else {
                    return null;
                }
            } else {
                if (_requiredProperties.Contains(lastSubProperty))
                    return null;
                ret.Add(new KeyValuePair<PropertyDefinitionBase, object>(lastSubProperty, "initial"));
            }

            if (dependentPropertiesWithValidValues != null) {
                foreach (var property1 in dependentPropertiesWithValidValues) {
                    // Every dependent property that received a value needs its partner to have
                    // received one too.
                    if (!dependentPropertiesWithValidValues.Contains(_dependentPropertyPairs[property1]))
                        return null;
                }
            }
            return ret;
        }

        public override StyleDeclaration TryMergeSubProperties(CSSCascader cascader, StyleDeclarationBlock style, CSSComputedStyleBase computedStyle) {
            if (!CanMergeSubProperties(cascader, style, computedStyle))
                return null;

            return MergeSubPropertyValues(cascader, style);
        }

        /// <summary>
        /// A merge is allowed only if every non-delimiter sub-property is either declared, or
        /// absent but non-inherited with a computed value equal to its initial value. Declared
        /// sub-properties must share one !important flag, and dependent pairs must be complete.
        /// </summary>
        private bool CanMergeSubProperties(CSSCascader cascader, StyleDeclarationBlock style, CSSComputedStyleBase computedStyle) {
            if (_pendingDependentPropertiesInMerge == null) {
                _pendingDependentPropertiesInMerge = new HashSet<PropertyDefinitionBase>();
            } else {
                _pendingDependentPropertiesInMerge.Clear();
            }
            if (_skippedSubPropertiesInMerge == null) {
                _skippedSubPropertiesInMerge = new List<SinglePropertyDefinitionBase>();
            } else {
                _skippedSubPropertiesInMerge.Clear();
            }
            bool? isImportant = null;
            foreach (PropertyDefinitionBase subProperty in SubProperties) {
                if (subProperty is DelimiterPlaceholderProperty)
                    continue;

                StyleDeclaration subDeclaration = style[subProperty.Name];
                object subDeclarationValue;
                if (subDeclaration == null) {
                    // Sub-property missing in declaration
                    if (_requiredProperties.Contains(subProperty))
                        return false;

                    if (!(subProperty is SinglePropertyDefinitionBase))
                        return false;
                    SinglePropertyDefinitionBase singleSubProperty = (SinglePropertyDefinitionBase)subProperty;

                    // An absent inherited sub-property cannot be written as the shorthand's
                    // implicit "initial" without changing the result.
                    if (singleSubProperty.IsInherited)
                        return false;

                    object initialSubPropValue = singleSubProperty.GetComputedInitialValue(cascader);
                    object currentValue = computedStyle != null ? computedStyle.GetValue(singleSubProperty.Name) : null;
                    if (currentValue != null && !CSSValueEqualityComparer.Instance.Equals(currentValue, initialSubPropValue))
                        return false;

                    _skippedSubPropertiesInMerge.Add(singleSubProperty);
                    subDeclarationValue = "initial";
                } else {
                    // If a declared value could also be parsed by an earlier skipped sub-property,
                    // re-expanding the shorthand would assign it to the wrong slot, so merging is
                    // refused.
                    for (int i = 0; i < _skippedSubPropertiesInMerge.Count; i++) {
                        if (_skippedSubPropertiesInMerge[i].CanParseSingleValue(subDeclaration.Value))
                            return false;
                    }
                    _skippedSubPropertiesInMerge.Clear();
                    if (!isImportant.HasValue) {
                        isImportant = subDeclaration.IsImportant;
                    } else if (isImportant != subDeclaration.IsImportant) {
                        return false;
                    }
                    subDeclarationValue = subDeclaration.Value;
                }

                // A multi-value sub-declaration cannot be placed positionally inside the
                // shorthand. FontFamily is the exception because it is the variadic tail.
                if (subDeclarationValue is object[] && subProperty != CSSPropertyTable.FontFamily) // Font-family is variadic
                    return false; // Sub-property declaration not simple, we can't merge it back into the shorthand
                // Toggle logic: the first member of a pair adds its partner as pending, and seeing
                // the partner removes it. Pairs with a delimiter placeholder are not tracked here.
                if (subDeclaration != null && !_pendingDependentPropertiesInMerge.Remove(subProperty) && _dependentPropertyPairs.TryGetValue(subProperty, out PropertyDefinitionBase otherProp) && !(otherProp is DelimiterPlaceholderProperty)) {
                    _pendingDependentPropertiesInMerge.Add(otherProp);
                }
            }

            bool ret = _pendingDependentPropertiesInMerge.Count == 0;
            _pendingDependentPropertiesInMerge.Clear();
            _skippedSubPropertiesInMerge.Clear();
            return ret;
        }

        /// <summary>
        /// Removes the declared sub-properties from style and inserts one shorthand at the earliest
        /// removed position. The !important flag comes from the last sub-declaration, which
        /// CanMergeSubProperties has shown to be uniform.
        /// </summary>
        private StyleDeclaration MergeSubPropertyValues(CSSCascader cascader, StyleDeclarationBlock style) {
            List<object> mergedValue = new List<object>();
            int mergedPosition = int.MaxValue;
            bool isImportant = false;

            for (int i = 0; i < SubProperties.Length; i++) {
                PropertyDefinitionBase subProperty = SubProperties[i];
                if (subProperty is DelimiterPlaceholderProperty) {
                    // A delimiter token is emitted unless it is paired with a sub-property that is
                    // not declared.
                    if (!_dependentPropertyPairs.TryGetValue(subProperty, out PropertyDefinitionBase otherProp) || style[otherProp.Name] != null)
                        mergedValue.Add(subProperty.Name);
                    continue;
                }

                int subPropIndex = style.IndexOf(subProperty.Name);
                if (subPropIndex < 0)
                    continue;

                StyleDeclaration subPropDecl = style[subPropIndex];
                isImportant = subPropDecl.IsImportant;
                mergedPosition = Math.Min(mergedPosition, subPropIndex);
                style.RemoveAt(subPropIndex);
                object[] multipleValues = subPropDecl.Value as object[];
                if (multipleValues != null) {
                    mergedValue.AddRange(multipleValues);
                    // A multi-value sub-declaration ends the merge, so anything after it is not
                    // merged. CanMergeSubProperties allows this only for font-family.
                    break;
                }
                mergedValue.Add(subPropDecl.Value);
            }

            // No sub-properties were declared, so style is left unchanged.
            if (mergedValue.Count == 0)
                return null;

            StyleDeclaration ret = new StyleDeclaration(Name, mergedValue.ToArray(), isImportant);
            style.Insert(mergedPosition, ret);

            return ret;
        }
    }
}
