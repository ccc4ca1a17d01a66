/*
 * Placeholder definition for a property that is not recognized, shared through the single
 * Instance. It has table index -1 and an empty name. Its parse checks return false, and its
 * declared and computed values are null. Because of this, the base class adds nothing to the
 * cascade or to a style block for it.
 */
using System;
using Infragistics.Reveal.Documents.Core.CSS.Cascading;
using Infragistics.Reveal.Documents.Core.CSS.Parsing;

namespace Infragistics.Reveal.Documents.Core.CSS.Properties
{
	internal sealed class UnknownPropertyDefinition : SinglePropertyDefinitionBase
	{
		private UnknownPropertyDefinition()
			: base(-1, String.Empty)
		{
		}

		public override Boolean CanConvertSingleValueToCSSValue(Object declaredValue)
		{
			return false;
		}

		public override Boolean CanParseSingleValue(Object value)
		{
			return false;
		}

		protected override StyleDeclaration CreateStyleDeclaration(Object value, bool isImportant = false)
		{
			return null;
		}

		public override Object GetComputedInitialValue(CSSCascader cascader)
		{
			return null;
		}

		public override Object GetComputedValue(CSSCascader cascader, Object specifiedValue)
		{
			return null;
		}

		public override Object GetDeclaredValue(Object valueRaw)
		{
			return null;
		}

		/// <summary>
		/// This returns an empty string, not null, so code that reads a specified value still gets
		/// a non-null result.
		/// </summary>
		public override Object GetSpecifiedValue(Object cascadedValue)
		{
			return String.Empty;
		}

		public override Boolean IsInherited => false;
		public override Boolean IsKnown => false;
		public static readonly UnknownPropertyDefinition Instance = new UnknownPropertyDefinition();
	}
}
