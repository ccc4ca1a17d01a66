/*
 * Matches an element whose class attribute lists a given class name, with specificity of one
 * class. The class attribute is tested with the same space-separated rule that attribute selectors
 * use for "~=".
 */
using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal sealed class ClassSelector : SimpleSelector
    {
        public ClassSelector(string className)
            : base(new SelectorSpecificity(0, 1, 0))
        {
            this.ClassName = className;
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitClassSelector(this);
        }

        public override bool DoesApplyTo(SelectorQueryInfo info)
        {
            if (info.PseudoElementType != null)
                return false;

            // An element without a class attribute never matches. Otherwise "x" matches class="a x
            // b" but not class="ax".
            string classAttribute = info.Element.GetAttributeValue("class", null);
            return classAttribute != null && AttributeSelector.IsConditionalInSpaceSeparatedValue(classAttribute, this.ClassName);
        }

        public override bool IsEquivalentTo(Selector other)
        {
            ClassSelector otherClass = other as ClassSelector;
            // Equivalence ignores case, while matching through the space-separated test is
            // case-sensitive.
            return otherClass != null
                && string.Equals(this.ClassName, otherClass.ClassName, StringUtilities.StringComparisonInvariantCultureIgnoreCase);
        }

        public string ClassName { get; private set; }

        public const string ClassNameDelimiter = ".";
    }
}
