/*
 * Editor-side property models: each kind holds a typed value and defines ValueSet, which the
 * editor model uses for required-field and dependency checks.
 */
using Infragistics.Reveal;

namespace Infragistics
{
	public abstract class EditorBaseProperty
	{
		public string Name { get; set; }
		public string Label { get; set; }

		public bool Required { get; set; }
		public abstract bool ValueSet { get; }
	}

	public class EditorStringProperty : EditorBaseProperty
	{
		public string Value { get; set; }
		
		public override bool ValueSet 
		{ 
			get
			{
				// An empty string counts as unset, the same as null.
				return !string.IsNullOrEmpty(Value);
			} 
		}
	}

	public class EditorIntProperty : EditorBaseProperty
	{
		public int? Value { get; set; }
		public override bool ValueSet 
		{ 
			get
			{
				return !NativeNullableUtility.IsNullInt(Value);
			} 
		}
	}

	public class EditorCredentialProperty : EditorBaseProperty
	{
		public LabelIdentifierPair Value { get; set; }
		public override bool ValueSet 
		{ 
			get { return Value != null; } 
		}
	}

	public class EditorDropdownProperty : EditorBaseProperty
	{
		public bool Disabled { get; set; }
		public CPList Values { get; set; }
		public string SelectedValue { get; set; }
		public override bool ValueSet 
		{ 
			get
			{
				// Only the selection matters; loaded Values alone do not make a dropdown set.
				return SelectedValue != null;
			} 
		}
	}
}
