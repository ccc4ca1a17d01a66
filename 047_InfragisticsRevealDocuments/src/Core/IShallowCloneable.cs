namespace Infragistics.Reveal.Documents.Core
{
	/// <summary>
	/// Implemented by supporting classes to return a shallow-cloned copy of itself.
	/// </summary>
	internal interface IShallowCloneable
	{
		/// <summary>
		/// Returns a copy of this object.
		/// </summary>
		IShallowCloneable CloneShallow();
    }
}
