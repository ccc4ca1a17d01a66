namespace Infragistics
{
	/// <summary>
	/// Determines whether <see cref="DataItem"/> highlight colors are determined dynamically according to the <see cref="DataItem"/> fill or set statically.
	/// </summary>
	public enum HighlightMode
	{
		/// <summary>
		/// Never change the <see cref="DataItem"/> highlight fill. Use the <see cref="DataItem"/> highlight fill as-is for all <see cref="DataItem"/> highlights.
		/// </summary>
		Light,

		/// <summary>
		/// Never change the <see cref="DataItem"/> highlight fill. Use the result of the <see cref="DataItem"/> highlight fill subtracted from the <see cref="RenderColor.White"/> for all <see cref="DataItem"/> highlights, producing a negative effect.
		/// </summary>
		Dark,

		/// <summary>
		/// Always change the <see cref="DataItem"/> highlight fill. Use the result of the <see cref="DataItem"/> highlight fill subtracted from the <see cref="DataItem"/> fill for all <see cref="DataItem"/> highlights.
		/// </summary>
		Custom
	}
}
