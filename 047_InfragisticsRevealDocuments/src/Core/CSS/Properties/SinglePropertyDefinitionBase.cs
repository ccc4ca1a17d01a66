/*
 * Base for CSS properties that each hold one slot in a property table, named by
 * IndexInPropertyTable. A value moves through four stages: a raw value becomes a declared value,
 * then a specified value, then a computed value. Subclasses supply each stage. A null declared
 * value marks input this property rejects, and such input never reaches the cascade or a style
 * block. When no cascaded value exists, the value falls back to the keyword "inherit" or
 * "initial", chosen by IsInherited.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Core.CSS.Cascading;
using Infragistics.Reveal.Documents.Core.CSS.Parsing;
using Infragistics.Reveal.Documents.Core.CSS.Selectors;

namespace Infragistics.Reveal.Documents.Core.CSS.Properties
{
	internal abstract class SinglePropertyDefinitionBase : PropertyDefinitionBase
	{
		private readonly Int32 _indexInPropertyTable;

		protected SinglePropertyDefinitionBase(Int32 indexInPropertyTable, String name)
			: base(name)
		{
			this._indexInPropertyTable = indexInPropertyTable;
		}

		/// <summary>
		/// Because the declared value is null when the raw value is not valid for this property, a
		/// rejected value simply adds no entry to the cascade.
		/// </summary>
		public sealed override void AddDeclaredValues(List<CSSCascader.DeclarationInfo> declarations, Object valueRaw, DeclarationOrigin origin, SelectorSpecificity specificity, Int32 scopeLevel)
		{
			Object declaration = this.GetDeclaredValue(valueRaw);
			if (declaration != null)
			{
				declarations.Add(new CSSCascader.DeclarationInfo(this, declaration, origin, specificity, scopeLevel));
			}
		}

		protected sealed override void AddDeclaredValuesOnStyleAttributeCore(StyleDeclarationBlock style, Object declaredValue, Boolean isImportant)
		{
			StyleDeclaration declaration = this.CreateStyleDeclaration(declaredValue, isImportant);
			if (declaration != null)
			{
				style.Add(declaration);
			}
		}

		public abstract Object GetComputedInitialValue(CSSCascader cascader);
		/// <summary>
		/// The cascaded value is looked up by Name in the cascader's FinalizingComputedStyle. A
		/// missing entry becomes the unset keyword, so a subclass always gets a non-null input.
		/// </summary>
		public Object GetComputedValue(CSSCascader cascader)
		{
			Object cascadedValue = cascader.FinalizingComputedStyle.GetValue(this.Name);
			if (cascadedValue == null)
			{
				cascadedValue = this.UnsetValue;
			}

			return this.GetComputedValue(cascader, cascadedValue);
		}

		/// <summary>
		/// Runs the full pipeline on one raw value outside the cascade. It returns null when the
		/// raw value is rejected.
		/// </summary>
		public Object GetComputedValueFromRaw(CSSCascader cascader, Object valueRaw)
		{
			Object declaredValue = this.GetDeclaredValue(valueRaw);
			if (declaredValue == null)
			{
				return null;
			}

			return this.GetComputedValue(cascader, this.GetSpecifiedValue(declaredValue));
		}

		public abstract Object GetComputedValue(CSSCascader cascader, Object specifiedValue);
		public abstract Object GetDeclaredValue(Object valueRaw);
		public abstract Object GetSpecifiedValue(Object cascadedValue);

		/// <summary>
		/// A null dictionary or a missing Name returns the keyword at once, without calling the
		/// subclass. For example, an inherited property with no entry yields "inherit".
		/// </summary>
		public Object GetSpecifiedValue(Dictionary<String, Object> cascadedValues)
		{
			Object cascadedValue;
			if (cascadedValues == null || !cascadedValues.TryGetValue(this.Name, out cascadedValue))
			{
				return this.UnsetValue;
			}

			return this.GetSpecifiedValue(cascadedValue);
		}

		protected abstract StyleDeclaration CreateStyleDeclaration(Object value, Boolean isImportant = false);
		public Int32 IndexInPropertyTable { get { return this._indexInPropertyTable; } }
		public abstract Boolean IsInherited { get; }
		protected String UnsetValue { get { return this.IsInherited ? "inherit" : "initial"; } }
	}
}
