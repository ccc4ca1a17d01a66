namespace Infragistics.Reveal.E2Adapter.Sql
{
	using Infragistics.Core;
	/// <summary>
	/// Utility class to generate unqiue aliases 
	/// </summary>
	/// <remarks>
	/// Currently this class only generates aliases starting at "A" and up to "Z".
	/// </remarks>
	public class TableAliasGenerator
	{
		private char nextAlias;

		public TableAliasGenerator()
		{
			Init();
		}

		private void Init()
		{
			this.nextAlias = 'A';
		}

		/// <summary>
		/// Aliases issued before a reset will be handed out again.
		/// </summary>
		public void Reset()
		{
			Init();
		}

		public string NextAlias()
		{
			string result = NativeStringUtility.CharToString(this.nextAlias);

			// Advance after reading, so a fresh generator returns "A" first, then "B".
			this.nextAlias++;

			return result;
		}
	}
}
